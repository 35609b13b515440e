' Stand-in for the FarPoint Spread SheetView: one sheet of cells, kept by row and column.
' Written from its callers in src/; it holds only the members they use.
Namespace Global.FarPoint.Win.Spread

    Public Class SheetView
        Implements System.ComponentModel.ISupportInitialize

        ''' <summary>Raised when rows or columns change (True) or when one cell's value changes (False).</summary>
        Friend Event Changed(ByVal estructura As Boolean, ByVal fila As Integer, ByVal columna As Integer)

        Private valores As New Dictionary(Of Long, Object)
        Private filas As Integer
        Private ReadOnly listaColumnas As New List(Of Column)

        Public ReadOnly Property Columns As ColumnCollection
        Public ReadOnly Property Rows As RowCollection
        Public ReadOnly Property ColumnHeader As SheetHeader
        Public ReadOnly Property RowHeader As New SheetHeader(Nothing)
        Public Property DefaultStyle As New StyleInfo
        Public Property MaximumChange As Double
        Public Property SelectionPolicy As Model.SelectionPolicy
        Public Property SelectionStyle As SelectionStyles
        Public Property SheetName As String

        Public Sub New()
            Columns = New ColumnCollection(Me)
            Rows = New RowCollection(Me)
            ColumnHeader = New SheetHeader(Me)
        End Sub

        ''' <summary>
        ''' Only values, columns and the row count are cleared, and styles, headers and the other
        ''' properties stay, while FarPoint Spread's Reset puts the whole sheet back to its
        ''' defaults.
        ''' </summary>
        Public Sub Reset()
            valores.Clear()
            listaColumnas.Clear()
            filas = 0
            Avisar()
        End Sub

        Public Property RowCount As Integer
            Get
                Return filas
            End Get
            Set(ByVal value As Integer)
                ' Rows cut away lose their values.
                If value < filas Then
                    For Each llave In New List(Of Long)(valores.Keys)
                        If llave \ 100000 >= value Then valores.Remove(llave)
                    Next
                End If
                filas = value
                Avisar()
            End Set
        End Property

        Public Property ColumnCount As Integer
            Get
                Return listaColumnas.Count
            End Get
            Set(ByVal value As Integer)
                While listaColumnas.Count < value
                    listaColumnas.Add(New Column(Me))
                End While
                If listaColumnas.Count > value Then listaColumnas.RemoveRange(value, listaColumnas.Count - value)
                Avisar()
            End Set
        End Property

        Friend Function Columna(ByVal indice As Integer) As Column
            If indice >= listaColumnas.Count Then ColumnCount = indice + 1
            Return listaColumnas(indice)
        End Function

        Public Sub SetValue(ByVal row As Integer, ByVal column As Integer, ByVal value As Object)
            If row < 0 OrElse column < 0 OrElse row >= filas OrElse column >= ColumnCount Then Return
            valores(Clave(row, column)) = value
            RaiseEvent Changed(False, row, column)
        End Sub

        ''' <summary>
        ''' The text is stored unparsed as the cell's value, while FarPoint Spread parses it through
        ''' the cell's type.
        ''' </summary>
        Public Sub SetText(ByVal row As Integer, ByVal column As Integer, ByVal value As String)
            SetValue(row, column, value)
        End Sub

        ''' <summary>The stored value, or Nothing for an empty cell or one outside the sheet.</summary>
        Public Function GetValue(ByVal row As Integer, ByVal column As Integer) As Object
            Dim valor As Object = Nothing
            valores.TryGetValue(Clave(row, column), valor)
            Return valor
        End Function

        ''' <summary>The stored value as text, "" for an empty cell or one outside the sheet.</summary>
        Public Function GetText(ByVal row As Integer, ByVal column As Integer) As String
            ' This gives the value's plain string form, without the cell type formatting that
            ' FarPoint Spread's GetText applies.
            Return Convert.ToString(GetValue(row, column))
        End Function

        Private Shared Function Clave(ByVal row As Integer, ByVal column As Integer) As Long
            Return CLng(row) * 100000 + column
        End Function

        Friend Sub Avisar()
            RaiseEvent Changed(True, -1, -1)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class SheetViewCollection
        Private ReadOnly hojas As New List(Of SheetView)
        Private ReadOnly dueno As FpSpread

        Friend Sub New(ByVal dueno As FpSpread)
            Me.dueno = dueno
        End Sub

        Default Public ReadOnly Property Item(ByVal indice As Integer) As SheetView
            Get
                Return hojas(indice)
            End Get
        End Property

        Public Sub AddRange(ByVal sheets() As SheetView)
            hojas.AddRange(sheets)
            dueno.Mostrar(hojas(0))
        End Sub
    End Class

End Namespace
