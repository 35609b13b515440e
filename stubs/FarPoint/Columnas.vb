' Stand-in for the FarPoint Spread columns, rows, headers, styles and cell types that src/ sets.
' Written from its callers; properties that only the designer sets are kept and not drawn.
Namespace Global.FarPoint.Win.Spread

    Public Enum ScrollBarPolicy
        AsNeeded
    End Enum

    Public Enum CellHorizontalAlignment
        Center
    End Enum

    Public Enum CellVerticalAlignment
        Center
    End Enum

    Public Enum SelectionStyles
        SelectionColors
    End Enum

    Public Class StyleInfo
        Public Property Font As Font
        Public Property Parent As String
        Public Property HorizontalAlignment As CellHorizontalAlignment
        Public Property VerticalAlignment As CellVerticalAlignment
    End Class

    Public Class Column
        Private ReadOnly hoja As SheetView
        Private mLabel As String
        Private mVisible As Boolean = True
        Private mLocked As Boolean
        Private mWidth As Single

        Friend Sub New(ByVal hoja As SheetView)
            Me.hoja = hoja
        End Sub

        Public Property Font As Font
        ''' <summary>
        ''' The alignments are only stored here and no grid column reads them, so cells keep the
        ''' grid's own alignment, while FarPoint Spread aligns the column's cells by them.
        ''' </summary>
        Public Property HorizontalAlignment As CellHorizontalAlignment
        Public Property VerticalAlignment As CellVerticalAlignment
        Public Property CellType As Object
        Public Property Resizable As Boolean = True

        Public Property Label As String
            Get
                Return mLabel
            End Get
            Set(ByVal value As String)
                mLabel = value
                Avisar()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(ByVal value As Boolean)
                mVisible = value
                Avisar()
            End Set
        End Property

        Public Property Locked As Boolean
            Get
                Return mLocked
            End Get
            Set(ByVal value As Boolean)
                mLocked = value
                Avisar()
            End Set
        End Property

        Public Property Width As Single
            Get
                Return mWidth
            End Get
            Set(ByVal value As Single)
                mWidth = value
                Avisar()
            End Set
        End Property

        Private Sub Avisar()
            If hoja IsNot Nothing Then hoja.Avisar()
        End Sub
    End Class

    Public Class ColumnCollection
        Private ReadOnly hoja As SheetView
        Private ReadOnly propias As New List(Of Column)

        Friend Sub New(ByVal hoja As SheetView)
            Me.hoja = hoja
        End Sub

        ''' <summary>
        ''' Default is a detached column whose settings reach no other column or the grid, while in
        ''' FarPoint Spread the other columns take their unset properties from it.
        ''' </summary>
        Public ReadOnly Property [Default] As New Column(Nothing)

        Default Public ReadOnly Property Item(ByVal indice As Integer) As Column
            Get
                Return [Get](indice)
            End Get
        End Property

        ''' <summary>A sheet's own column; a header keeps columns of its own.</summary>
        Public Function [Get](ByVal indice As Integer) As Column
            If hoja IsNot Nothing Then Return hoja.Columna(indice)
            While propias.Count <= indice
                propias.Add(New Column(Nothing))
            End While
            Return propias(indice)
        End Function
    End Class

    Public Class Row
        Public Property Height As Single
        Public Property Resizable As Boolean = True
    End Class

    Public Class RowCollection
        Private ReadOnly hoja As SheetView
        Private ReadOnly propias As New List(Of Row)

        Friend Sub New(ByVal hoja As SheetView)
            Me.hoja = hoja
        End Sub

        Public ReadOnly Property [Default] As New Row

        Public Property Count As Integer
            Get
                Return hoja.RowCount
            End Get
            Set(ByVal value As Integer)
                hoja.RowCount = value
            End Set
        End Property

        Public Function [Get](ByVal indice As Integer) As Row
            While propias.Count <= indice
                propias.Add(New Row)
            End While
            Return propias(indice)
        End Function
    End Class

    ''' <summary>The column header or row header of a sheet.</summary>
    Public Class SheetHeader
        Public ReadOnly Property Cells As HeaderCells
        Public ReadOnly Property Columns As New ColumnCollection(Nothing)
        Public ReadOnly Property Rows As New RowCollection(Nothing)
        Public Property DefaultStyle As New StyleInfo

        Friend Sub New(ByVal hoja As SheetView)
            Cells = New HeaderCells(hoja)
        End Sub
    End Class

    Public Class HeaderCells
        Private ReadOnly hoja As SheetView

        Friend Sub New(ByVal hoja As SheetView)
            Me.hoja = hoja
        End Sub

        ''' <summary>
        ''' The row argument is ignored: every header row gives the column's Label, while FarPoint
        ''' Spread keeps a separate cell for each column header row.
        ''' </summary>
        Public Function [Get](ByVal row As Integer, ByVal column As Integer) As HeaderCell
            Return New HeaderCell(hoja.Columna(column))
        End Function
    End Class

    ''' <summary>A column header cell: its text is the column's label.</summary>
    Public Class HeaderCell
        Private ReadOnly columna As Column

        Friend Sub New(ByVal columna As Column)
            Me.columna = columna
        End Sub

        Public Property Text As String
            Get
                Return columna.Label
            End Get
            Set(ByVal value As String)
                columna.Label = value
            End Set
        End Property
    End Class

    Public Class CellClickEventArgs
        Inherits EventArgs

        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer

        Public Sub New(ByVal row As Integer, ByVal column As Integer)
            Me.Row = row
            Me.Column = column
        End Sub
    End Class

End Namespace

Namespace Global.FarPoint.Win.Spread.Model
    Public Enum SelectionPolicy
        MultiRange
    End Enum
End Namespace

Namespace Global.FarPoint.Win.Spread.CellType
    Public Class TextCellType
        ''' <summary>
        ''' MaxLength is only stored and no grid column reads it, so typed text is not cut short,
        ''' while FarPoint Spread limits a text cell's input to this length.
        ''' </summary>
        Public Property MaxLength As Integer
    End Class
End Namespace
