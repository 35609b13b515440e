' Loads purchase-order data from comma-separated text files into the form's grids and checks the
' user's saved credentials against a web service when the form loads. Form1_Load clears the temp
' folder, makes sure the output folder exists, reads the credentials file or shows Login, and then
' calls Valida up to three times. buscarOC fills cbOC with the order numbers found in a file.
' llenar then reads the same kind of file for the selected order and fills the detail,
' distribution and per-store summary grids before calling calculo. The methods share form fields
' such as Csku, vt, costo_total, contador and bandera_distribucion, and they use VB file numbers 1
' and 5, which must stay matched with their FileClose calls.
Imports System.IO


Partial Public Class TelleNor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads importar1 line by line and loads only lines whose field 0 equals the selected order
    ''' and that have at least 22 fields. A two-field line for the same order supplies the invoice
    ''' number instead. Any exception closes file 5, shows the message and disables the send, PDF
    ''' and calculate buttons.
    ''' </summary>
    Private Sub llenar(ByVal importar1 As String)

        Dim res As Array
        Dim lineas As Integer
        Dim bandera As Boolean

        Dim filas_detalle As Integer
        Dim sku_anterior As Integer
        Dim valor_comparar As String


        Dim importr As String
        Dim cant_pedida As Double
        Dim sku As Integer
        Dim ultimo As Integer
        Dim conta_caja As Integer
        Dim tienda_nueva As Boolean
        Try

            filas_detalle = 0
            lineas = 0

            OCS = Me.cbOC.SelectedItem
            bandera = True
            conta_caja = 0
            Me.txtbacko.Text = "00"
            Me.txtcompra.Text = OCS

            Me.txtfactura.Text = ""
            Me.txthtrans.Text = ""

            sku_anterior = 0


            ' lineas is still 0 here, so these assignments empty all three grids before loading.
            Me.spread_detalle.Sheets(0).RowCount = lineas
            Me.spread_distribucionc.Sheets(0).Rows.Count = lineas

            spread_distribucion.Sheets(0).Rows.Count = lineas
            ' Hidden columns 5 to 7 keep the raw fields 13 and 15 and the Csku slot, and
            ' distribution column 3 keeps a copy of field 21.
            spread_detalle.Sheets(0).Columns(5).Visible = False
            spread_detalle.Sheets(0).Columns(6).Visible = False
            spread_detalle.Sheets(0).Columns(7).Visible = False
            spread_distribucion.Sheets(0).Columns(3).Visible = False

            FileOpen(5, importar1, OpenMode.Input)
            Do Until EOF(5)
                ' DoEvents lets the form repaint, so the aviso message appears while a long file
                ' loads.
                Application.DoEvents()
                importr = LineInput(5)
                res = Split(importr, ",")

                ' ultimo is the index of the last field, so 21 means 22 fields, enough for the
                ' highest index used (21).
                ultimo = UBound(res)

                Me.aviso.Text = "Cargando... Espere un momento por favor"
                If res(0) = OCS And ultimo >= 21 Then

                    ' bandera is True only until the first matching line, so provider, date and
                    ' locality come from that line alone.
                    If bandera = True Then
                        Me.txtprove.Text = (res(6))
                        Me.txtfecha.Text = res(3)
                        Me.txtlocalidad.Text = res(7)
                        bandera = False
                    End If
                    ' The assignment converts field 9 to Integer, so non-numeric text raises an
                    ' exception and ends the load in the Catch.
                    sku = res(9)

                    lineas = lineas + 1

                    ' A new detail row starts whenever field 9 differs from the previous line's,
                    ' so only consecutive lines group together. Because sku_anterior starts at 0, a
                    ' first line whose field 9 is 0 opens no row.
                    If sku_anterior <> sku Then

                        ReDim Preserve Me.Csku(filas_detalle)
                        If lineas > 1 Then
                            Me.Csku(filas_detalle) = lineas
                        End If
                        sku_anterior = sku

                        filas_detalle = filas_detalle + 1

                        Me.spread_detalle.Sheets(0).RowCount = filas_detalle
                        spread_detalle.Sheets(0).RowCount = filas_detalle
                        spread_detalle.Sheets(0).SetText(filas_detalle - 1, 0, res(9))
                        spread_detalle.Sheets(0).SetText(filas_detalle - 1, 1, res(11))
                        spread_detalle.Sheets(0).SetText(filas_detalle - 1, 2, Val(res(13)))
                        spread_detalle.Sheets(0).SetText(filas_detalle - 1, 3, Val(res(16)))


                        ' For "PZA" lines, column 4 is (field 16 − field 15) × field 13. With 10,
                        ' 4 and 6 that is 36. Other units copy field 17 and add it to costo_total.
                        ' Only the first line of each group is counted.
                        If Trim(res(19)) = "PZA" Then
                            Dim resta As Double = Val(res(16)) - Val(res(15))
                            cant_pedida = resta * Val(res(13))
                            spread_detalle.Sheets(0).SetText(filas_detalle - 1, 4, cant_pedida)
                        Else
                            Me.costo_total = Me.costo_total + (res(17))
                            spread_detalle.Sheets(0).SetText(filas_detalle - 1, 4, res(17))
                        End If

                        'res(17) importe
                        spread_detalle.Sheets(0).SetText(filas_detalle - 1, 5, Val(res(13)))
                        spread_detalle.Sheets(0).SetText(filas_detalle - 1, 6, Val(res(15)))
                        ' Column 7 stores the group's starting line number from Csku.
                        spread_detalle.Sheets(0).SetText(filas_detalle - 1, 7, Me.Csku(filas_detalle - 1))
                    End If


                    ' Field 20 is also compared with 0 as a number, so it must be empty or numeric
                    ' text. The last matching line decides bandera_distribucion, because a later
                    ' line without a distribution sets it back to False.
                    If res(20) <> "" AndAlso res(20) <> 0 Then

                        bandera_distribucion = True
                        txtcajast.Enabled = False
                        ' Distribution rows are indexed by line count lineas, not by detail row, so
                        ' lines without a distribution leave blank rows between them.
                        spread_distribucion.Sheets(0).Rows.Count = lineas
                        spread_distribucion.Sheets(0).SetText(lineas - 1, 0, (res(9)))
                        spread_distribucion.Sheets(0).SetText(lineas - 1, 1, (res(20)))

                        ' Columns 2 and 3 both receive field 21, or "0" when it is empty.
                        If res(21) <> "" Then
                            spread_distribucion.Sheets(0).SetText(lineas - 1, 2, Val(res(21)))
                            spread_distribucion.Sheets(0).SetText(lineas - 1, 3, Val(res(21)))
                        Else
                            spread_distribucion.Sheets(0).SetText(lineas - 1, 2, "0")
                            spread_distribucion.Sheets(0).SetText(lineas - 1, 3, "0")
                        End If


                        valor_comparar = Trim(res(20))

                        ' conta_caja is 0 only on the first distribution line. That line shows the
                        ' distribution controls, unlocks detail column 2 and seeds vt and the
                        ' summary grid with its store value. The scan below then finds that value,
                        ' so it is not added twice.
                        If conta_caja = 0 Then
                            spread_detalle.Sheets(0).Columns(2).Locked = False

                            Label14.Visible = True
                            Label15.Visible = True
                            spread_distribucion.Visible = True
                            spread_distribucionc.Visible = True
                            spread_distribucionc.Sheets(0).Columns(0).Locked = True

                            ReDim Preserve vt(conta_caja)
                            vt(conta_caja) = valor_comparar
                            conta_caja = conta_caja + 1
                            spread_distribucionc.Sheets(0).Rows.Count = conta_caja

                            spread_distribucionc.Sheets(0).SetText(conta_caja - 1, 0, res(20))

                            spread_distribucionc.Sheets(0).SetText(conta_caja - 1, 1, "1")

                        End If

                        Dim k As Integer
                        For k = 0 To UBound(vt)
                            Dim temporal As String
                            temporal = vt(k)


                            ' tienda_nueva ends True only when no entry of vt equals the value, so
                            ' each distinct store value gets exactly one summary row, starting at
                            ' "1".
                            If temporal <> valor_comparar Then
                                tienda_nueva = True
                            Else
                                tienda_nueva = False
                                Exit For
                            End If

                        Next


                        ' A value not yet in vt is appended and gets its own summary row with "1".
                        ' For the values A, B, A this gives two rows, A and B. vt keeps the
                        ' trimmed value, but the grid shows field 20 as read.
                        If tienda_nueva = True Then
                            ReDim Preserve vt(conta_caja)
                            vt(conta_caja) = Trim(valor_comparar)


                            conta_caja = conta_caja + 1

                            spread_distribucionc.Sheets(0).Rows.Count = conta_caja

                            spread_distribucionc.Sheets(0).SetText(conta_caja - 1, 0, res(20))

                            spread_distribucionc.Sheets(0).SetText(conta_caja - 1, 1, "1")


                        End If

                    Else

                        ' When the first matching line has no distribution, the distribution
                        ' controls are hidden.
                        If lineas = 1 Then
                            Label14.Visible = False
                            Label15.Visible = False
                            spread_distribucion.Visible = False
                            spread_detalle.Sheets(0).Columns(2).Locked = False
                            spread_distribucionc.Visible = False
                        End If


                        Me.txtcajast.Enabled = True

                        Me.txtcajast.Text = "1"
                        bandera_distribucion = False

                    End If

                Else
                    ' A line for this order with exactly two fields carries the invoice number in
                    ' field 1.
                    If ultimo = 1 And res(0) = OCS Then
                        txtfactura.Text = res(1)
                    End If

                End If

            Loop
            FileClose(5)

            Me.aviso.Text = ""
            ' contador counts the matching lines read, not the detail rows, which are fewer when
            ' consecutive lines share field 9.
            Me.contador = lineas

            ' The transfer date is today, formatted as day, month and two-digit year, for example
            ' 050324.
            txtFtrans.Text = Format(Now, "ddMMyy")

            calculo()
            aviso.Text = ""
            ' The message reads CSku_det.Limite_Mayor after calculo has run.
            aviso.Text = "La cantidad máxima para esta orden de compra es: " & CSku_det.Limite_Mayor

            ' After a load, calculate is the next action offered, and send stays disabled.
            cmdenviar.Enabled = False

            cmdcalcular.Enabled = True

        Catch ex As Exception
            Me.aviso.Text = "Error en el módulo: llenar  " & ex.Message
            EscribirErr(ex.Message)
            FileClose(5)
            cmdenviar.Enabled = False
            cmdpdf.Enabled = False
            cmdcalcular.Enabled = False

        End Try
    End Sub
    ''' <summary>
    ''' File.Exists returns False for a directory, so MkDir is tried on every call. Any failure,
    ''' including an existing folder, is ignored by the empty Catch.
    ''' </summary>
    Public Sub CreaEstaCarpeta(ByVal Ruta As String)

        Try
            If File.Exists(Ruta) = False Then MkDir(Ruta)

        Catch EX As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Buttons stay disabled until an order is loaded. The credentials file holds eight
    ''' "|"-separated fields: user, password, proxy flag, proxy server, port, proxy user, proxy
    ''' password and domain. A file with fewer fields makes the indexing throw, and the outer Catch
    ''' reports it.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        flag_calculo = False
        Try

            Dim credenciales As String
            Dim sArray() As Object
            Dim conta As Integer
            Dim mensajeError As String


            BorrarCarpeta(Application.StartupPath & "\temp")
            Dim objCliente As New jalmetro.Servicevelnetro
            Dim objresul As New jalmetro.validando_type


            cmdenviar.Enabled = False
            cmdpdf.Enabled = False
            cmdcalcular.Enabled = False
            linkReportaso.Visible = False
            CreaEstaCarpeta(salvar)

            credenciales = buscandoUP(Application.StartupPath & "\creden.ps")
            conta = 0
            If credenciales <> "" Then

                sArray = Split(credenciales, "|")

                usuario = sArray(0)
                cliente = usuario

                password = sArray(1)


                cProxy.usar = sArray(2)
                cProxy.servidor = sArray(3)
                cProxy.puerto = sArray(4)
                cProxy.usuario = sArray(5)
                cProxy.passs = sArray(6)
                cProxy.dominio = sArray(7)


                ' Up to three attempts are made. Success sets conta to 3 to leave the loop, while
                ' each failure keeps its message in mensajeError, so the form closes if all three
                ' fail.
                Do Until conta = 3
                    Try
                        conta = conta + 1

                        ' cProxy.usar was assigned from text, so this comparison converts that
                        ' text to Boolean. Only then is a WebProxy built from the stored server
                        ' and port.
                        If cProxy.usar = True Then
                            CredencialesProxy()
                            Dim myProxyObj As New System.Net.WebProxy(cProxy.servidor, CInt(cProxy.puerto))
                            myProxyObj.Credentials = cr
                            objCliente.Proxy = myProxyObj
                        End If

                        objresul = objCliente.Valida(usuario, password, "")
                        ' Setting conta to 3 leaves the loop after the first successful call, and
                        ' clearing mensajeError keeps the form open.
                        conta = 3
                        mensajeError = ""
                    Catch ex As Exception
                        MsgBox("Error de conexion con garverix ....")
                        mensajeError = ex.Message
                    End Try

                Loop

                If mensajeError <> "" Then
                    EscribirErr("Error de conexion con garverix ...." & mensajeError)
                    ' Close is called from within Load, so the form shuts down before it is shown.
                    Me.Close()
                End If


            Else
                ' Login is shown modally. If it leaves no credentials file, the attempts below use
                ' whatever usuario and password already hold.
                Dim fom As New Login
                fom.ShowDialog()

                If File.Exists(Application.StartupPath & "\creden.ps") Then


                    credenciales = buscandoUP(Application.StartupPath & "\creden.ps")


                    sArray = Split(credenciales, "|")

                    usuario = sArray(0)
                    cliente = usuario
                    password = sArray(1)

                    cProxy.usar = sArray(2)
                    cProxy.servidor = sArray(3)
                    cProxy.puerto = sArray(4)
                    cProxy.usuario = sArray(5)
                    cProxy.passs = sArray(6)
                    cProxy.dominio = sArray(7)

                End If
                ' As above, up to three attempts, each failure keeping its message.
                Do Until conta = 3
                    Try
                        conta = conta + 1
                        If cProxy.usar = True Then
                            CredencialesProxy()
                            Dim myProxyObj As New System.Net.WebProxy(cProxy.servidor, CInt(cProxy.puerto))
                            myProxyObj.Credentials = cr
                            objCliente.Proxy = myProxyObj
                        End If
                        objresul = objCliente.Valida(usuario, password, "")
                        conta = 3
                        mensajeError = ""
                    Catch ex As Exception
                        MsgBox("Error de conexion con garverix ....")
                        mensajeError = ex.Message
                    End Try
                Loop
                If mensajeError <> "" Then
                    EscribirErr("Error de conexion con garverix ...." & mensajeError)
                    Me.Close()

                End If

            End If
            ' The client name is shown only when the service reports a true status.
            If objresul.status = True Then
                lblcliente.Text = objresul.nombre

            End If

        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "Error ")
            EscribirErr(ex.Message)
        End Try
    End Sub

    Private Sub cbedi_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbedi.SelectedIndexChanged

    End Sub


    ''' <summary>
    ''' Fills cbOC with order numbers from file W. It returns no value and reports errors through
    ''' aviso.
    ''' </summary>
    Private Function buscarOC(ByVal W As String)
        Dim lstr As String
        Dim bandera As Boolean
        Dim res As Array

        Dim oc As String, temporal As String
        Dim num As Integer
        Try

            cmdenviar.Enabled = False
            cmdpdf.Enabled = False
            cmdcalcular.Enabled = False

            If File.Exists(W) Then

                cbOC.Items.Clear()
                FileOpen(1, W, OpenMode.Input)


                num = 0
                bandera = True
                Do Until EOF(1)

                    lstr = LineInput(1)
                    ' bandera is True only while the first line is read, so the header line is
                    ' skipped.
                    If bandera = False Then

                        res = Split(lstr, ",")
                        ' The first data line's order is added even when its field 0 is empty.
                        If num = 0 Then
                            oc = res(0)

                            cbOC.Items.Add(oc)
                        Else
                            ' A value is added only when it differs from the previous one, so
                            ' orders are grouped only when consecutive. For example, A, A, B, A
                            ' gives A, B, A.
                            If oc <> res(0) And res(0) <> "" Then
                                oc = res(0)

                                temporal = res(3)
                                cbOC.Items.Add(oc)

                            End If
                        End If
                        num = 1
                    End If
                    bandera = False

                Loop

                FileClose(1)
                If cbOC.Items.Count > 0 Then cbOC.SelectedIndex = 0
            Else
                aviso.Text = "No existen ordenes de compra"
                cmdenviar.Enabled = False
                cmddetalle.Enabled = False
            End If


            ' This check also covers a file that exists but holds only the header.
            If cbOC.Items.Count = 0 Then
                aviso.Text = "No existen ordenes de compra"
                cmdenviar.Enabled = False
                cmddetalle.Enabled = False
            End If


        Catch ex As Exception
            ' Closing file 1 here releases it when an error interrupts reading.
            FileClose(1)
            aviso.Text = "ERROR !!! " & ex.Message

        End Try

    End Function

End Class
