' Stand-in for the FarPoint Spread control (FpSpread): it shows its first sheet in a
' DataGridView that the user can edit. Written from its callers in src/.
Namespace Global.FarPoint.Win.Spread

    Public Class FpSpread
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Public Event CellClick(ByVal sender As Object, ByVal e As CellClickEventArgs)

        Private WithEvents rejilla As New DataGridView
        Private WithEvents hoja As SheetView
        Private iniciando As Boolean
        Private copiando As Boolean

        Public ReadOnly Property Sheets As SheetViewCollection
        ''' <summary>
        ''' Both scroll bar policies are only stored and the grid keeps its own scroll bars, while
        ''' FarPoint Spread shows or hides its bars by them.
        ''' </summary>
        Public Property HorizontalScrollBarPolicy As ScrollBarPolicy
        Public Property VerticalScrollBarPolicy As ScrollBarPolicy

        Public Sub New()
            Sheets = New SheetViewCollection(Me)
            rejilla.Dock = DockStyle.Fill
            rejilla.AllowUserToAddRows = False
            rejilla.AllowUserToDeleteRows = False
            Controls.Add(rejilla)
        End Sub

        Public Property BorderStyle As BorderStyle
            Get
                Return rejilla.BorderStyle
            End Get
            Set(ByVal value As BorderStyle)
                rejilla.BorderStyle = value
            End Set
        End Property

        ''' <summary>
        ''' Only the sheet passed here is shown and there are no sheet tabs, while FarPoint Spread
        ''' lets the user switch among all of its sheets.
        ''' </summary>
        Friend Sub Mostrar(ByVal primera As SheetView)
            hoja = primera
            Copiar()
        End Sub

        ''' <summary>Lays the sheet's columns and cells into the grid.</summary>
        Private Sub Copiar()
            If iniciando OrElse hoja Is Nothing Then Return
            copiando = True
            If hoja.DefaultStyle.Font IsNot Nothing Then rejilla.Font = hoja.DefaultStyle.Font
            If hoja.ColumnHeader.DefaultStyle.Font IsNot Nothing Then rejilla.ColumnHeadersDefaultCellStyle.Font = hoja.ColumnHeader.DefaultStyle.Font
            rejilla.ColumnCount = hoja.ColumnCount
            For c As Integer = 0 To hoja.ColumnCount - 1
                Dim origen As Column = hoja.Columns(c)
                Dim destino As DataGridViewColumn = rejilla.Columns(c)
                destino.HeaderText = origen.Label
                destino.Visible = origen.Visible
                destino.ReadOnly = origen.Locked
                destino.SortMode = DataGridViewColumnSortMode.NotSortable
                If origen.Width > 0 Then destino.Width = CInt(origen.Width)
                If origen.Font IsNot Nothing Then destino.DefaultCellStyle.Font = origen.Font
            Next
            If hoja.ColumnCount > 0 Then
                rejilla.RowCount = hoja.RowCount
                For f As Integer = 0 To hoja.RowCount - 1
                    For c As Integer = 0 To hoja.ColumnCount - 1
                        rejilla.Rows(f).Cells(c).Value = hoja.GetValue(f, c)
                    Next
                Next
            End If
            copiando = False
        End Sub

        Private Sub hoja_Changed(ByVal estructura As Boolean, ByVal fila As Integer, ByVal columna As Integer) Handles hoja.Changed
            If copiando OrElse iniciando Then Return
            If estructura Then
                Copiar()
            ElseIf fila < rejilla.RowCount AndAlso columna < rejilla.ColumnCount Then
                copiando = True
                rejilla.Rows(fila).Cells(columna).Value = hoja.GetValue(fila, columna)
                copiando = False
            End If
        End Sub

        ' What the user types goes back into the sheet.
        Private Sub rejilla_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles rejilla.CellValueChanged
            If copiando OrElse e.RowIndex < 0 Then Return
            copiando = True
            hoja.SetValue(e.RowIndex, e.ColumnIndex, rejilla.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
            copiando = False
        End Sub

        Private Sub rejilla_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles rejilla.CellClick
            RaiseEvent CellClick(Me, New CellClickEventArgs(e.RowIndex, e.ColumnIndex))
        End Sub

        ' Under Mono a click alone does not give the grid the focus.
        Private Sub rejilla_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles rejilla.MouseDown
            rejilla.Focus()
        End Sub

        Private Sub rejilla_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles rejilla.GotFocus
            OnGotFocus(e)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            iniciando = True
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            iniciando = False
            Copiar()
        End Sub
    End Class

End Namespace
