' Handles three steps of a purchase order on this form: importing an order file, calculating
' quantities and costs across the detail and distribution grids, and sending the order by
' validating credentials and writing the "A" file. The import copies the chosen file into a temp
' folder and passes the copy to buscarOC. The calculation runs in one of two modes chosen by
' bandera_distribucion: per-SKU distribution rows, or quantities typed directly on the detail
' grid. The shared flag flag_calculo decides whether the CSku_det lists and totals filled during a
' calculation go to the "_f" set (Calculate button) or to the plain set (any other caller).
' cajasnull, set by header validation and by calculartodo, decides whether generando_a writes the
' A file before it hands off to genera_b.
Imports System.IO
Imports System.Net
Imports FENDEVO.jalmetro


Partial Public Class TelleNor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the open dialog, stores the chosen path in RUTA, and imports a temp copy of it. A
    ''' cancelled dialog leaves FileName empty, which leads to the warning branch.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Try
            With OpenFileASN
                .Filter = "Text files (*.txt)|*.txt|Excel (*.csv)| *.csv| Informacion (*.inf)| *.inf| All files|*.*"
            End With
            OpenFileASN.ShowDialog()

            RUTA = OpenFileASN.FileName
            If RUTA <> "" Then
                ' RUTA is replaced by the path of the copy, so buscarOC reads the temp file and
                ' not the original.
                RUTA = nuevoarchivo(RUTA)
                buscarOC(RUTA)
            Else
                MsgBox("Debe seleccionar un archivo", MsgBoxStyle.Exclamation, "Aviso")
            End If
        Catch myE As Exception
            aviso.Text = "Error al importar el archivo ...." + myE.Message + "  " + myE.Source
            MsgBox("Error al importar el archivo ...." + myE.Message + "  " + myE.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the file at rutao line by line into Application.StartupPath\temp\&lt;name before
    ''' first dot&gt;.txt and returns that new path. Because PrintLine writes each line back with a
    ''' standard line ending, the copy has uniform line breaks. If any step throws, the function
    ''' shows the message and returns an empty string.
    ''' </summary>
    Function nuevoarchivo(ByVal rutao As String) As String
        Dim princ() As Object
        Dim rut1 As String, rutf As String
        Dim base_arc() As Object
        Dim aa As String
        Dim n_archivo As Integer
        Try
            ' The last element after splitting on the directory separator is the bare file name,
            ' for example "C:\in\ABC.csv" gives "ABC.csv".
            princ = Split(rutao, System.IO.Path.DirectorySeparatorChar, -1)
            n_archivo = UBound(princ)
            rut1 = princ(n_archivo)

            ' The output name is the text before the first dot, or the whole name when it has none.
            ' For example "ABC.123.csv" becomes temp\ABC.txt, whatever the original extension.
            base_arc = {rut1}
            If InStr(rut1, ".") <> 0 Then
                base_arc = Split(rut1, ".", -1)
            End If

            ' The temp folder must exist before FileOpen can create the output file in it.
            CreaEstaCarpeta(Application.StartupPath & "\temp")
            'El nombre del archivo Final lo tomaremos del original despues de la "/"
            rutf = Application.StartupPath & "\temp\" & base_arc(0) & ".txt"

            ' File numbers 10 and 11 are held open only for the copy loop and closed right after
            ' it.
            FileOpen(10, rutao, OpenMode.Input)
            FileOpen(11, rutf, OpenMode.Output)
            Do Until EOF(10)
                aa = LineInput(10)
                PrintLine(11, aa)
            Loop
            FileClose(10)
            FileClose(11)
        Catch ex As Exception
            MsgBox(ex.Message & " v " & ex.Source)
            rutf = ""
        End Try
        Return rutf
    End Function


    ''' <summary>
    ''' Recalculates with flag_calculo set to True, so Xsku and costoext fill the "_f" lists and
    ''' SkuDet_Tot_f instead of the plain lists. The "_f" lists are cleared first so they hold only
    ''' this run's results.
    ''' </summary>
    Private Sub cmdcalcular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdcalcular.Click

        Me.Cursor = Cursors.WaitCursor

        flag_calculo = True

        ' Limpio el array de sku
        CSku_det.sku_dist_f.Clear()
        CSku_det.sku_det_f.Clear()

        calculo()

        ' The Send button is enabled only when comparar_SumatoriaCantidades accepts the freshly
        ' filled totals. The Boolean returned by calculo is not checked here.
        If comparar_SumatoriaCantidades() Then cmdenviar.Enabled = True
        flag_calculo = False
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Returns True when every quantity is numeric and the totals have been written to the text
    ''' boxes. In distribution mode the work is done by Xsku and calculartodo. Otherwise each detail
    ''' row's cost column (4) is set to quantity (column 2) times unit cost (column 3), for example
    ''' 3 × 2.5 = 7.5, and quantities and costs are summed.
    ''' </summary>
    Private Function calculo() As Boolean

        Dim linea As Integer
        Dim cantidadg As Integer
        Dim costog As Double

        Try

            aviso.Text = ""
            aviso.Text = "Calculando los valores de la orden de compra " & txtcompra.Text
            If bandera_distribucion Then
                ' VB's And does not short-circuit, so calculartodo runs even when Xsku returns
                ' False. The result is True only if both succeed.
                If Xsku() And calculartodo() Then
                    aviso.Text = "Calculados los valores de la OC " & txtcompra.Text
                    Return True
                Else
                    Return False
                End If
            Else

                'calculo de distribucion x sku
                CostoTextendido = 0
                cantidadg = 0
                cantidad_total = 0

                ' A blank quantity is written back as 0 so the numeric check passes and the row
                ' adds nothing.
                For linea = 0 To spread_detalle.Sheets(0).RowCount - 1
                    If spread_detalle.Sheets(0).GetText(linea, 2) = "" Then
                        spread_detalle.Sheets(0).SetText(linea, 2, 0)
                    End If

                    If IsNumeric(spread_detalle.Sheets(0).GetText(linea, 2)) Then

                        ' cantidadg is an Integer, so a fractional quantity such as "2.7" is
                        ' rounded (to 3) before it enters the totals.
                        cantidadg = Val(spread_detalle.Sheets(0).GetText(linea, 2))

                        cantidad_total = cantidad_total + cantidadg

                        ' Calculo del costo extendido
                        costog = cantidadg * spread_detalle.Sheets(0).GetValue(linea, 3)

                        spread_detalle.Sheets(0).SetValue(linea, 4, costog)

                        CostoTextendido = CostoTextendido + costog
                    Else
                        ' The position reported is the zero-based grid row index.
                        aviso.Text = "El campo " & linea & " en la columna Cantidad X SKU debe ser numérica"
                        Return False
                    End If
                Next
                ' costoext recomputes column 4 from the stored quantity and also fills the
                ' CSku_det list chosen by flag_calculo.
                costoext()

                txtcantidadT.Text = cantidad_total
                txtcostoT.Text = CostoTextendido

                aviso.Text = "Se calcularon los valores de la OC" & txtcompra.Text
                Return True

            End If
        Catch myE As Exception

            aviso.Text = "Error en módulo Calcular " & myE.Message
            EscribirErr("Error en módulo Calcular " & myE.Message)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Maps each detail row to a contiguous block of distribution rows, sums that block's
    ''' quantities into the detail row's column 2, and records one "sku,sum" entry per block. Column
    ''' 7 of detail row i+1 holds the 1-based first distribution row of the next block, so block i
    ''' ends one row before it. For example, with column 7 values 4 and 6 on detail rows 1 and 2 and
    ''' 8 distribution rows, the blocks are 1–3, 4–5 and 6–8.
    ''' </summary>
    Private Function Xsku() As Boolean

        Dim lineainic As Integer
        Dim cant As String
        Dim fila_f As Integer
        Dim cantidad_distribucion As Integer
        Dim sku As String
        Dim ejex As Integer
        Dim lineafin As Integer
        Dim lineacom As Integer
        Dim r As Integer

        Try


            lineainic = 0

            r = spread_detalle.Sheets(0).RowCount

            If r > 1 Then
                ' This is the end of the first block. When there is a single detail row, the end
                ' is taken from the distribution row count inside the loop instead.
                lineafin = (spread_detalle.Sheets(0).GetValue(lineainic + 1, 7)) - 1
            End If


            lineacom = 1

            fila_f = spread_detalle.Sheets(0).RowCount - 1

            For lineainic = 0 To r - 1


                If lineainic > 0 And lineainic < fila_f Then
                    lineafin = (spread_detalle.Sheets(0).GetValue(lineainic + 1, 7)) - 1
                End If

                ' The last detail row's block always runs to the last distribution row.
                If lineainic = fila_f Then
                    lineafin = spread_distribucion.Sheets(0).RowCount
                End If

                ' ejex is 1-based, hence the ejex - 1 row index. If a block's end is before its
                ' start, the loop does not run and that detail row keeps its old quantity.
                For ejex = lineacom To lineafin
                    cant = spread_distribucion.Sheets(0).GetValue(ejex - 1, 2)
                    If cant = "" Then
                        spread_distribucion.Sheets(0).SetValue(ejex - 1, 2, 0)
                        cant = "0"
                    End If
                    If IsNumeric(cant) Then
                        ' The running sum is written to the detail row on every pass, so after the
                        ' block ends it holds the block total.
                        cantidad_distribucion = cantidad_distribucion + Val(cant)

                        ' put the cantidad_distribucion in spread detalle

                        spread_detalle.Sheets(0).SetValue(lineainic, 2, cantidad_distribucion)


                        ' Recuperar arreglo de sku

                        If Not flag_calculo Then

                            ' The SKU stored is the one in column 0 of the block's last
                            ' distribution row, paired with the block's total.
                            If ejex = lineafin Then
                                sku = spread_distribucion.Sheets(0).GetValue(ejex - 1, 0)
                                CSku_det.sku_dist.Add(sku & "," & cantidad_distribucion)
                            End If

                        Else

                            If ejex = lineafin Then
                                sku = spread_distribucion.Sheets(0).GetValue(ejex - 1, 0)
                                CSku_det.sku_dist_f.Add(sku & "," & cantidad_distribucion)
                            End If

                        End If

                        ' Fin de recuperar arreglo

                    Else
                        aviso.Text = "El campo " & ejex & " en distribucion X SKU debe ser numérico"
                        Return False
                    End If
                Next

                ' The sum is reset so each block starts from zero, and the next block begins right
                ' after this one ends.
                cantidad_distribucion = 0

                lineacom = lineafin + 1

            Next

            costoext()

            Return True

        Catch myE As Exception

            EscribirErr("Error en el módulo Xsku " & myE.Message)
            aviso.Text = "Error en el módulo Xsku " & myE.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' For every detail row, sets cost column 4 to quantity × unit cost and appends "sku,quantity"
    ''' to sku_det or to sku_det_f, depending on flag_calculo. It also sums the quantities into the
    ''' matching total. Only the "_f" list is cleared elsewhere before a calculation.
    ''' </summary>
    Private Sub costoext()

        Dim linea As Integer
        Dim costoLinea As Double
        Dim acumulado As Double
        Dim acumulado1 As Double
        Dim total_lineas As Integer

        Try
            acumulado = 0
            acumulado1 = 0

            total_lineas = spread_detalle.Sheets(0).RowCount - 1

            For linea = 0 To total_lineas

                costoLinea = spread_detalle.Sheets(0).GetValue(linea, 2) * spread_detalle.Sheets(0).GetValue(linea, 3)
                spread_detalle.Sheets(0).SetValue(linea, 4, costoLinea)

                If Not flag_calculo Then
                    CSku_det.sku_det.Add(spread_detalle.Sheets(0).GetValue(linea, 0) & "," & spread_detalle.Sheets(0).GetValue(linea, 2))
                    acumulado = acumulado + spread_detalle.Sheets(0).GetValue(linea, 2)

                Else
                    CSku_det.sku_det_f.Add(spread_detalle.Sheets(0).GetValue(linea, 0) & "," & spread_detalle.Sheets(0).GetValue(linea, 2))
                    acumulado1 = acumulado1 + spread_detalle.Sheets(0).GetValue(linea, 2)
                End If

            Next

            If Not flag_calculo Then
                CSku_det.SkuDet_Tot = acumulado
                ' Limite_Mayor adds Porciento percent of the total, rounded. For example, a total
                ' of 200 with Porciento 5 gives 200 + 10 = 210.
                CSku_det.Limite_Mayor = acumulado + Math.Round(acumulado * (Porciento / 100))
            Else
                CSku_det.SkuDet_Tot_f = acumulado1
            End If

        Catch myE As Exception

            ' Errors are only shown, with the row index reached, and are not reported to the
            ' caller.
            aviso.Text = "Error en el módulo Costoext " & linea & " " & myE.Message

        End Try


    End Sub


    ''' <summary>
    ''' Sums all distribution quantities into cantidad_total, the box counts in column 1 of
    ''' spread_distribucionc into totalcajas, and quantity × cost over the detail rows into
    ''' CostoTextendido. It then writes these sums to the total text boxes. A single index walks all
    ''' three grids, bounded by the distribution row count, so the other two grids are read only
    ''' while the index is within their own row counts.
    ''' </summary>
    Private Function calculartodo() As Boolean
        Dim totalcajas As Integer
        Dim cantidadc As Integer
        Dim cantsku As Integer


        txtcantidadT.Text = ""
        cantidad_total = 0
        cajasnull = False
        CostoTextendido = 0

        For cantsku = 0 To spread_distribucion.Sheets(0).RowCount - 1
            cantidad_total = cantidad_total + spread_distribucion.Sheets(0).GetValue(cantsku, 2)

            ' A blank box count is stored as 0 before the numeric check, so empty cells count as
            ' zero boxes.
            If cantsku <= spread_distribucionc.Sheets(0).RowCount - 1 Then
                If spread_distribucionc.Sheets(0).GetText(cantsku, 1) = "" Then
                    spread_distribucionc.Sheets(0).SetValue(cantsku, 1, 0)
                End If
                If IsNumeric(spread_distribucionc.Sheets(0).GetText(cantsku, 1)) Then
                    cantidadc = Val(spread_distribucionc.Sheets(0).GetText(cantsku, 1))

                    totalcajas = totalcajas + cantidadc

                Else
                    aviso.Text = "El valor de las cajas debe de ser numérico en la posición " & cantsku
                    Return False
                End If
            End If

            If cantsku < spread_detalle.Sheets(0).RowCount Then
                If IsNumeric(spread_detalle.Sheets(0).GetValue(cantsku, 2)) And IsNumeric(spread_detalle.Sheets(0).GetValue(cantsku, 3)) Then
                    CostoTextendido = CostoTextendido + Val(spread_detalle.Sheets(0).GetValue(cantsku, 2) * spread_detalle.Sheets(0).GetValue(cantsku, 3))
                Else
                    aviso.Text = "En el detalle en la posición " & cantsku & " la cantidad o costo no es numérico"
                    ' Exit Function leaves the Boolean result at its default of False, and the
                    ' totals are not written.
                    Exit Function
                End If
            End If

        Next

        txtcostoT.Text = CostoTextendido
        txtcajast.Text = totalcajas
        txtcantidadT.Text = cantidad_total

        Return True

    End Function

    ''' <summary>
    ''' Sends the loaded order. It first validates the user and password against the web service,
    ''' optionally through the configured proxy. It then validates the header and generates file A,
    ''' which continues with genera_b. A connection failure during validation stops here. Wrong
    ''' credentials only show a message, and z.status then blocks generation.
    ''' </summary>
    Private Sub cmdenviar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdenviar.Click

        Dim objCliente As New Servicevelnetro
        Me.Cursor = Cursors.WaitCursor
        Try

            aviso.Text = ""
            aviso.Text = "Generando y enviando archivos de OC " & txtcompra.Text


            linkReportaso.Visible = False

            If txtcompra.Text = "" Then
                aviso.Text = "No a cargado ninguna orden"
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            Dim z As New validando_type

            Try
                ' The proxy is built only when cProxy.usar is set, with the credentials object cr
                ' prepared by CredencialesProxy.
                If CBool(cProxy.usar) Then
                    CredencialesProxy()
                    Dim wp As WebProxy = New WebProxy(cProxy.servidor, CInt(cProxy.puerto))
                    wp.Credentials = cr
                    objCliente.Proxy = wp
                End If

                z = objCliente.Valida(usuario, password, "")

                If Not z.status Then
                    MsgBox("Verifique usuario y/o Password", MsgBoxStyle.Critical, "Error !!!!")
                Else
                    lblcliente.Text = z.nombre
                End If
            Catch myE As Exception
                EscribirErr(myE.Message)
                MsgBox("Error de conexion al validar cliente", MsgBoxStyle.Critical, "Error")
                aviso.Text = "No se tiene una respuesta satisfactoria "
                Me.Cursor = Cursors.Default
                Exit Sub
            End Try


            aviso.Text = "Validando informacion del Header..."
            ' Because And evaluates both sides, validaheader (and the recalculation inside it)
            ' runs even when the credentials were rejected. Only file generation depends on both.
            If ((validaheader()) And (z.status)) Then
                aviso.Text = "Generando archivo A de la orden de compra ... " & txtcompra.Text
                generando_a(usuario, password)
            End If

        Catch mype As Exception
            MsgBox("Error inesperado")
            EscribirErr(mype.Message)
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Checks the header fields one by one and stops at the first failure, showing it in aviso and
    ''' setting cajasnull to True. It also reruns calculo, with flag_calculo False here, so the
    ''' plain CSku_det lists and totals are filled. It then validates the boxes: through
    ''' suma_de_cajas in distribution mode, or by requiring a numeric txtcajast otherwise.
    ''' </summary>
    Private Function validaheader() As Boolean

        ' The transmission time is stamped with the current clock as hhmmss each time the header
        ' is validated.
        txthtrans.Text = Format(Now, "HHmmss")


        If txtbacko.Text = "" Then
            aviso.Text = "El Back Order no puede ser nulo"
            cajasnull = True
            Return False
        End If

        If txtFtrans.Text = "" Then
            aviso.Text = "La Fecha de Transmisión no puede ser nulo"
            cajasnull = True
            Return False
        End If

        If txthtrans.Text = "" Then
            aviso.Text = "La Hora de Transmisión no puede ser nulo"
            cajasnull = True
            Return False
        End If

        txtfactura.Text = Trim(txtfactura.Text)

        If txtfactura.Text = "" Then
            aviso.Text = "La Factura no puede ser nulo"
            cajasnull = True
            Return False
        Else
            If Not Alfanumerico(txtfactura.Text) Then
                aviso.Text = "La Factura solo puede contener números y letras"
                cajasnull = True
                Return False
            End If
        End If

        ' Recalculating here ensures the totals checked below reflect the current grid contents.
        If Not calculo() Then
            Return False
        End If

        If bandera_distribucion Then
            If Not suma_de_cajas() Then
                Return False
            End If
        Else
            If txtcajast.Text = "" Then
                aviso.Text = "El total de cajas no puede ser nulo"
                cajasnull = True
                Return False
            Else
                If Not IsNumeric(Trim(txtcajast.Text)) Then
                    aviso.Text = "El total de cajas debe ser numérico"
                    cajasnull = True
                    Return False
                Else
                    cajasnull = False
                End If
            End If
        End If

        If txtcantidadT.Text = "" Then
            aviso.Text = "La Cantidad Total no puede ser nulo"
            cajasnull = True
            Return False
        End If

        If txtcostoT.Text = "" Then
            aviso.Text = "El Costo Total no puede ser nulo"
            cajasnull = True
            Return False
        End If

        Return True

    End Function


    ''' <summary>
    ''' Builds the single comma-separated line of file A from the header boxes, padding fixed-width
    ''' fields, and writes it to salvar + "A&lt;order&gt;A.CSV". The name is recorded in
    ''' Rnombres.ArchivoA. After the Try block, genera_b is called whenever no exception occurred,
    ''' including when cajasnull skipped the write.
    ''' </summary>
    Private Function generando_a(ByVal usuario As String, ByVal password As String)
        Dim a As String
        Dim LongitudOC As Integer
        Dim FechaOrdenCompra() As String
        Dim fechatrans As String
        Dim fechacancel As String
        Dim horat As String
        Dim numero_factura As String
        Dim canT As String
        Dim CajasT As String
        Dim proveedor As String
        Dim Partecosto() As String
        Dim poshay As Integer

        Try
            LongitudOC = Leer_long_OC()


            ' The file is written only when the last validation or calculation left cajasnull
            ' False.
            If Not cajasnull Then ' No se han cambiado las cajas

                NoOCS = txtcompra.Text
                ' The order number appears in two widths: 6 for the file name, and the length from
                ' Leer_long_OC for the file's first field.
                NoOCS = Formato(NoOCS, 6, 0)
                NoOCc = Formato(txtcompra.Text, LongitudOC, 0)

                NomArcha = "A" & NoOCS & "A.CSV"

                Backorder = txtbacko.Text
                localidad = txtlocalidad.Text
                proveedor = txtprove.Text
                fechacancel = txtfecha.Text
                FechaOrdenCompra = Split(fechacancel, "/", -1) ' mantengo FechaOrdenCompra por que me interesan los nombres y no el numero de elementos
                ' A cancel date of the form a/b/cccc becomes a, b and the last two characters of
                ' cccc joined with no separators. Fewer than three "/" parts raises an exception
                ' and aborts generation.
                fechacancel = FechaOrdenCompra(0) & FechaOrdenCompra(1) & Microsoft.VisualBasic.Right(FechaOrdenCompra(2), 2)
                fechatrans = txtFtrans.Text
                horat = txthtrans.Text
                numero_factura = txtfactura.Text
                canT = txtcantidadT.Text
                CostoTextendido = txtcostoT.Text
                CajasT = txtcajast.Text

                If Len(Backorder) < 2 Then Backorder = Formato(Backorder, 2, 0)
                If Len(localidad) < 5 Then localidad = Formato(localidad, 5, 0)
                If Len(proveedor) < 6 Then proveedor = Formato(proveedor, 6, 0)

                ' BB is appended and the result cut to 12 characters, so the invoice field never
                ' exceeds 12.
                numero_factura = Microsoft.VisualBasic.Left(numero_factura + BB, 12)

                If Len(canT) < 7 Then canT = Formato(canT, 7, 0)
                If Len(CajasT) < 7 Then CajasT = Formato(CajasT, 7, 0)

                ' InStr returns 0 when there is no decimal point, which selects the whole-number
                ' branch that appends ".00".
                poshay = InStr(CostoTextendido, ".", CompareMethod.Binary)

                If poshay = 0 Then 'No tiene decimales
                    CostoTextendido = Formato(CostoTextendido, 14, 0)
                    CostoTextendido = CostoTextendido & ".00"
                ElseIf poshay > 0 Then 'Si trae decimales
                    Partecosto = Split(CostoTextendido, ".", -1)
                    Partecosto(0) = Formato(CostoTextendido, 14, 0)
                    ' The decimal part is padded or cut to two digits, for example "7.5" gives
                    ' "50" and "7.125" gives "12".
                    Partecosto(1) = Microsoft.VisualBasic.Left(Partecosto(1) + "00", 2)

                    CostoTextendido = Trim(Partecosto(0) & "." & Partecosto(1))
                End If

                FileOpen(2, salvar + NomArcha, OpenMode.Output)

                a = NoOCc & "," & Backorder & "," & localidad & "," & proveedor & "," & fechacancel & "," & fechatrans & "," & horat & "," & numero_factura & "," & canT & "," & CostoTextendido & "," & CajasT

                PrintLine(2, a)

                FileClose(2)

                Rnombres.ArchivoA = NomArcha
            End If


        Catch myE As Exception

            aviso.Text = "Error al crear el archivo A " & myE.Message
            ' On failure the file is closed and any partial A file is deleted, and genera_b is
            ' skipped by leaving the function.
            FileClose(2)
            If (System.IO.File.Exists(salvar + NomArcha) = True) Then
                Kill(salvar + NomArcha)
            End If
            Exit Function
        End Try

        ' The order's next file is produced only after file A was written or intentionally
        ' skipped.
        genera_b(usuario, password)

    End Function


End Class
