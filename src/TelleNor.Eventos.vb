Imports FENDEVO.jalmetro.Servicevelnetro
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.IO
Imports System.xml
Imports System.xml.XPath
Imports System.Drawing.Printing


Partial Public Class TelleNor
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds one INSERT for the tiendas table holding four store/quantity pairs plus the order id
    ''' and client. Every value is wrapped in single quotes after each quote inside it is doubled,
    ''' so a store value O'Neil becomes 'O''Neil'. The result is a string returned as Object, and
    ''' acomodar writes it as one line of the distribution script.
    ''' </summary>
    Private Function generando_tienda(ByVal oc As String, ByVal tienda As String, ByVal caja As String, ByVal tienda1 As String, ByVal caja1 As String, ByVal tienda2 As String, ByVal caja2 As String, ByVal tienda3 As String, ByVal caja3 As String, ByVal x1 As Integer, ByVal cliente As String) As Object
        Return "insert into tiendas (id,Tienda,Cant_Tienda,Tienda1,Cant_Tienda1,Tienda2,Cant_Tienda2,Tienda3,Cant_Tienda3,clientes) values ('" & Replace(oc, "'", "''") & "','" & Replace(tienda, "'", "''") & "','" & Replace(caja, "'", "''") & "','" & Replace(tienda1, "'", "''") & "','" & Replace(caja1, "'", "''") & "','" & Replace(tienda2, "'", "''") & "','" & Replace(caja2, "'", "''") & "','" & Replace(tienda3, "'", "''") & "','" & Replace(caja3, "'", "''") & "','" & Replace(cliente, "'", "''") & "')"
    End Function

    Private Function pdffisicoweb(ByVal ordenc As String, ByVal cliente As String) As Object

    End Function


    Private Sub spread_detalle_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spread_detalle.CellClick

    End Sub


    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Me.Close()
    End Sub


    Private Sub TelleNor_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub



    ''' <summary>
    ''' Reloads the selected order's grids from RUTA through llenar with the input controls locked,
    ''' then shows the upper quantity limit that comparar_SumatoriaCantidades later checks totals
    ''' against. Nothing happens when RUTA is empty.
    ''' </summary>
    Private Sub cmddetalle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmddetalle.Click
        Try
            If RUTA <> "" Then
                linkReportaso.Text = ""
                Call Bloqueo(False)
                Call llenar(RUTA)
                aviso.Text = "La cantidad máxima para esta orden de compra es: " & formulas.CSku_det.Limite_Mayor
                Call Bloqueo(True)
            End If
        Catch x As Exception
            aviso.Text = "Error al seleccionar orden de compra ..." & x.Message
        End Try

    End Sub

    ''' <summary>
    ''' Does the same reload as the detail button, but also turns off the PDF button, so it has to
    ''' be enabled again before a report is produced for the newly loaded order.
    ''' </summary>
    Private Sub cbOC_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbOC.SelectedIndexChanged
        Try
            If RUTA <> "" Then
                cmdpdf.Enabled = False
                Call Bloqueo(False)
                Call llenar(RUTA)
                aviso.Text = "La cantidad máxima para esta orden de compra es: " & formulas.CSku_det.Limite_Mayor
                Call Bloqueo(True)
            End If
        Catch x As Exception
            aviso.Text = "Error al seleccionar orden de compra ..." & x.Message
        End Try

    End Sub

    ''' <summary>
    ''' Switches the three grids, the order selector, the calculate and detail buttons and two menu
    ''' items on or off together. Callers pass False before long work and True after it, so the user
    ''' cannot edit data while it runs.
    ''' </summary>
    Private Function Bloqueo(ByVal valor As Boolean)
        spread_detalle.Enabled = valor
        spread_distribucionc.Enabled = valor
        spread_distribucion.Enabled = valor
        cbOC.Enabled = valor
        cmdcalcular.Enabled = valor
        cmddetalle.Enabled = valor
        MenuItem2.Enabled = valor
        MenuItem4.Enabled = valor
    End Function

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click


    End Sub

    ''' <summary>
    ''' Opens the last generated report's address from the link text and leaves the PDF button off,
    ''' so another PDF needs that button enabled again.
    ''' </summary>
    Private Sub linkReportaso_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkReportaso.LinkClicked
        AbrirDireccion(linkReportaso.Text)
        cmdpdf.Enabled = False


    End Sub

    ''' <summary>
    ''' Deletes the files in Path one at a time. Dir with the pattern returns the first remaining
    ''' match, Kill removes it, and the next Dir call starts the search again, so the loop ends when
    ''' Dir returns an empty string. Subfolders are not removed.
    ''' </summary>
    Private Sub BorrarCarpeta(ByVal Path As String)
        Dim tmp As String
        '  Eliminar archivos
        tmp = Dir(Path & "\*.*")
        Do While Not tmp = ""
            Kill(Path & "\" & tmp)
            tmp = Dir(Path & "\*.*")
        Loop
    End Sub

    Private Sub spread_distribucion_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spread_distribucion.CellClick


    End Sub


    ''' <summary>
    ''' After a message, returns False when the detail total exceeds Limite_Mayor. With distribution
    ''' enabled, each detail SKU's total must also equal the total of the first distribution entry
    ''' with the same SKU. Entries are "sku,total" strings, and a detail SKU absent from the
    ''' distribution passes. Any exception, such as a non-numeric total, returns False with no
    ''' message.
    ''' </summary>
    Public Function comparar_SumatoriaCantidades() As Boolean

        Dim valor() As String
        Dim valor1() As String
        Dim dato As Double
        Dim dato1 As Double

        Try
            If formulas.bandera_distribucion = False Then
                ' The limit check is made in both modes, and a failure also disables the send
                ' button.
                If (formulas.CSku_det.SkuDet_Tot_f > formulas.CSku_det.Limite_Mayor) Then
                    MsgBox("La sumatoria de cantidades por SKU excede el 5% permitido", MsgBoxStyle.Critical, "Aviso Importante")
                    cmdenviar.Enabled = False
                    Return False
                End If
            End If

            If formulas.bandera_distribucion = True Then

                If formulas.CSku_det.SkuDet_Tot_f > formulas.CSku_det.Limite_Mayor Then
                    MsgBox("La sumatoria de cantidades por SKU excede el 5% permitido", MsgBoxStyle.Critical, "Aviso Importante")
                    cmdenviar.Enabled = False
                    Return False
                End If

                For yy As Integer = 0 To formulas.CSku_det.sku_det_f.Count - 1

                    valor = Split(formulas.CSku_det.sku_det_f(yy), ",")
                    Dim Sku_f As String = valor(0)
                    dato = valor(1)

                    For kk As Integer = 0 To formulas.CSku_det.sku_dist_f.Count - 1

                        valor1 = Split(formulas.CSku_det.sku_dist_f(kk), ",")
                        Dim Sku_f2 As String = valor1(0)
                        dato1 = valor1(1)

                        ' With detail "A1,120", a distribution entry "A1,120" moves on to the next
                        ' detail SKU, while "A1,118" reports A1 and returns False.
                        If Sku_f2 = Sku_f Then

                            If dato = dato1 Then
                                Exit For

                            Else
                                MsgBox("La sumatoria en el detalle del SKU: " & Sku_f & " es diferente a la sumatoria en la distribución", MsgBoxStyle.Critical, "Error")
                                cmdenviar.Enabled = False
                                Return False

                            End If

                        End If

                    Next
                Next
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Focusing either grid means its data may change, so send and PDF are turned off and cannot be
    ''' used on the old results until they are enabled again.
    ''' </summary>
    Private Sub spread_detalle_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles spread_detalle.GotFocus
        cmdenviar.Enabled = False
        cmdpdf.Enabled = False
    End Sub

    Private Sub spread_distribucion_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles spread_distribucion.GotFocus
        cmdenviar.Enabled = False
        cmdpdf.Enabled = False
    End Sub

    ''' <summary>
    ''' Plain holder of file-name strings with no behavior of its own.
    ''' </summary>
    Public Class nombres_Archivos
        Public ArchivoA As String
        Public ArchivoB As String
        Public ArchivoC As String
        Public ArchivoD As String
        Public ArchivoZ As String
        Public cobroasn As String
    End Class

    ''' <summary>
    ''' Plain result holder with a success flag, a number and an error message.
    ''' </summary>
    Public Class mandando_type
        Public status As Boolean
        Public numero As Integer
        Public errorm As String
    End Class


End Class
