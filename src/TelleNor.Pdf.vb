Imports System.IO
Imports System.Net

Partial Public Class TelleNor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Produces the report for the order in txtcompra. It writes a local .db script of SQL inserts,
    ''' uploads it to the service vault "reportes", asks the service to load it and build the
    ''' report, deletes the local copies and opens the PDF address. With bandera_distribucion set it
    ''' handles two scripts, detail and distribucionc, and passes header flag 1; otherwise it builds
    ''' only the detail script here from the grid and passes flag 0. Failures show a message and
    ''' leave early, and Finally unlocks the controls in every case.
    ''' </summary>
    Private Sub cmdpdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdpdf.Click
        Dim seguir As Boolean = False
        Dim objCliente As New jalmetro.Servicevelnetro
        Dim detalleListo As Boolean
        Dim tiendasListas As Boolean
        Dim oFile As oFile_Type
        Dim resultadoDetalle As New jalmetro.UploadFile_Type
        Dim resultadoDistribucion As New jalmetro.UploadFile_Type
        detalleListo = False
        tiendasListas = False
        oFile = New oFile_Type
        Dim boveda As String = "reportes"
        Dim cadena As String
        ' When a proxy is configured, CredencialesProxy fills cr, which becomes the credentials of
        ' a WebProxy built from the stored host and port.
        If cProxy.usar Then
            CredencialesProxy()
            Dim myProxy As New WebProxy(cProxy.servidor, CInt(cProxy.puerto))
            myProxy.Credentials = cr
            objCliente.Proxy = myProxy
        End If
        aviso.Text = ""
        Try
            Bloqueo(False)
            ' DoEvents lets the disabled controls repaint before the modal message box blocks.
            Application.DoEvents()
            MsgBox("El Generar el PDF puede llevar unos minutos espere por favor Orden de Compra: " & txtcompra.Text, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Aviso")
            If bandera_distribucion Then
                aviso.Text = "Generando la base de datos a Garverix....."
                Try
                    ' A header failure leaves at once; no local script has been written yet, so
                    ' there is nothing to delete.
                    objCliente.generando_header(txtcompra.Text, txtbacko.Text, txtlocalidad.Text, txtprove.Text, _
                   txtfecha.Text, txtFtrans.Text, txthtrans.Text, txtfactura.Text, txtcantidadT.Text, _
                  txtcostoT.Text, txtcajast.Text, cliente, 1)
                Catch ex As Exception
                    aviso.Text = "Ocurrio un error al generar el Header "
                    Exit Sub
                End Try
                ' acomodar returns "True" or "False" as a string, which is converted to Boolean on
                ' assignment. If either builder fails, nothing more runs here, seguir stays False
                ' and the method returns at the check after both branches without a message of its
                ' own.
                detalleListo = archivosdetallePDF(txtcompra.Text, cliente)
                tiendasListas = acomodar(cliente, txtcompra.Text)
                If detalleListo And tiendasListas Then
                    oFile = Leercontenidodearchivo(salvar & "detalle_" & txtcompra.Text & "_" & cliente & ".db")
                    If oFile.Status = True Then
                        cadena = oFile.Contenido
                        Try
                            Dim intentos As Integer = 0
                            ' resultadoDetalle starts as a fresh result whose Status is False, so
                            ' the loop runs at least once. It allows three uploads: intentos goes
                            ' 1, 2, 3 with one call each, and the fourth check throws with the
                            ' last DescErr. An exception thrown by UploadFile itself ends the
                            ' retries at that attempt.
                            Do Until resultadoDetalle.Status
                                If intentos = 3 Then Throw New Exception(resultadoDetalle.DescErr)
                                intentos = intentos + 1
                                aviso.Text = "Subiendo la base de datos a Garverix..... Detalle"
                                resultadoDetalle = objCliente.UploadFile(cliente, password, ASN, "detalle_" & txtcompra.Text & "_" & cliente & ".db", cadena, boveda)
                            Loop
                        Catch ex As Exception
                            aviso.Text = "Fallo la operación al subir la base de datos a Garverix..... Detalle inténtelo nuevamente"
                            MsgBox("Error conexion al subir el Detalle del PDF")
                            ' Removes the local script on failure, so the next click writes a new
                            ' one.
                            If System.IO.File.Exists(salvar & "detalle_" & txtcompra.Text & "_" & cliente & ".db") = True Then
                                Kill(salvar & "detalle_" & txtcompra.Text & "_" & cliente & ".db")
                            End If
                            Exit Sub
                        End Try
                    End If
                    ' If the file cannot be read, the upload is skipped, Status stays False and
                    ' the load step below is not reached.
                    cadena = ""
                    oFile = Leercontenidodearchivo(salvar & "distribucionc_" & txtcompra.Text & "_" & cliente & ".db")
                    If oFile.Status = True Then
                        cadena = oFile.Contenido

                        Try

                            Dim intentos As Integer = 0
                            ' Uses the same three-attempt retry as the detail upload.
                            Do Until resultadoDistribucion.Status
                                If intentos = 3 Then Throw New Exception(resultadoDistribucion.DescErr)
                                intentos = intentos + 1
                                aviso.Text = "Subiendo la base de datos a Garverix..... Distribución"
                                resultadoDistribucion = objCliente.UploadFile(cliente, password, ASN, "distribucionc_" & txtcompra.Text & "_" & cliente & ".db", cadena, boveda)
                            Loop
                        Catch ex As Exception
                            aviso.Text = "Falló la operación de subir la base de datos a Garverix..... Distribución inténtelo nuevamente"
                            MsgBox("Error de conexion al subir la Distribucion del PDF")
                            If System.IO.File.Exists(salvar & "distribucionc_" & txtcompra.Text & "_" & cliente & ".db") = True Then
                                Kill(salvar & "distribucionc_" & txtcompra.Text & "_" & cliente & ".db")
                            End If
                            Exit Sub
                        End Try
                    End If
                    ' The load runs only when both uploads reported success. The detail load sits
                    ' outside the inner Try, so an exception there reaches the outer handler
                    ' instead.
                    If resultadoDetalle.Status And resultadoDistribucion.Status Then
                        aviso.Text = "Cargando la base de datos ...."
                        aviso.Text = objCliente.cargar(ASN, "detalle_" & txtcompra.Text & "_" & cliente & ".db", txtcompra.Text, cliente, bandera_distribucion, boveda)
                        Try
                            ' The distribution load's returned text replaces the detail load's
                            ' text in aviso.
                            aviso.Text = objCliente.cargar(ASN, "distribucionc_" & txtcompra.Text & "_" & cliente & ".db", txtcompra.Text, cliente, bandera_distribucion, boveda)
                        Catch ex As Exception
                            If System.IO.File.Exists(salvar & "detalle_" & txtcompra.Text & "_" & cliente & ".db") = True Then
                                Kill(salvar & "detalle_" & txtcompra.Text & "_" & cliente & ".db")
                            End If
                            If System.IO.File.Exists(salvar & "distribucionc_" & txtcompra.Text & "_" & cliente & ".db") = True Then
                                Kill(salvar & "distribucionc_" & txtcompra.Text & "_" & cliente & ".db")
                            End If
                            aviso.Text = "Falló la operacion al cargar la base de datos de Garverix"
                            MsgBox("Error de conexion al cargar la BD")
                            Exit Sub
                        End Try
                        ' Both scripts are deleted after a successful load, before the report
                        ' request.
                        If System.IO.File.Exists(salvar & "detalle_" & txtcompra.Text & "_" & cliente & ".db") = True Then
                            Kill(salvar & "detalle_" & txtcompra.Text & "_" & cliente & ".db")
                        End If
                        If System.IO.File.Exists(salvar & "distribucionc_" & txtcompra.Text & "_" & cliente & ".db") = True Then
                            Kill(salvar & "distribucionc_" & txtcompra.Text & "_" & cliente & ".db")
                        End If
                        aviso.Text = "Generando el reporte espere respuesta....."
                        Try
                            ' reportaso is called only for its effect; the PDF address is built
                            ' later from the order number.
                            objCliente.reportaso(txtcompra.Text, cliente, ASN, boveda)
                        Catch ex As Exception
                            If System.IO.File.Exists(salvar & "detalle_" & txtcompra.Text & "_" & cliente & ".db") = True Then
                                Kill(salvar & "detalle_" & txtcompra.Text & "_" & cliente & ".db")
                            End If
                            If System.IO.File.Exists(salvar & "distribucionc_" & txtcompra.Text & "_" & cliente & ".db") = True Then
                                Kill(salvar & "distribucionc_" & txtcompra.Text & "_" & cliente & ".db")
                            End If
                            aviso.Text = "Error al mostrar el PDF...."
                            MsgBox("Error mostrar el PDF")
                            Exit Sub
                        End Try
                        ' seguir records that the whole chain completed, and it is the only way
                        ' past the check after both branches.
                        seguir = True
                    End If
                End If
            Else
                Try
                    objCliente.generando_header(txtcompra.Text, txtbacko.Text, txtlocalidad.Text, txtprove.Text, _
                  txtfecha.Text, txtFtrans.Text, txthtrans.Text, txtfactura.Text, txtcantidadT.Text, _
                  txtcostoT.Text, txtcajast.Text, cliente, 0)
                Catch ex As Exception
                    aviso.Text = "Ocurrió un error al generar el Header "
                    Exit Sub
                End Try

                ' Without distribution, the detail script is written here with one insert per grid
                ' row, taken from columns 0 to 4 and passed the row index.
                Dim fin As Integer = spread_detalle.Sheets(0).RowCount - 1
                Dim i As Integer
                ' acomodar also uses file number 1, and the outer handler closes it if an
                ' exception leaves it open.
                FileOpen(1, salvar & "\" & "detalle_" & txtcompra.Text & "_" & cliente & ".db", OpenMode.Output)
                aviso.Text = "Generando la base de datos a Garverix....."
                For i = 0 To fin
                    ' DoEvents keeps the window responsive while long grids are written.
                    Application.DoEvents()
                    cadena = generando_detalle1(txtcompra.Text, spread_detalle.Sheets(0).GetValue(i, 0), spread_detalle.Sheets(0).GetValue(i, 1), _
                    spread_detalle.Sheets(0).GetValue(i, 2), spread_detalle.Sheets(0).GetValue(i, 3), spread_detalle.Sheets(0).GetValue(i, 4), i, cliente)
                    PrintLine(1, cadena)
                Next
                FileClose(1)
                oFile = Leercontenidodearchivo(salvar & "detalle_" & txtcompra.Text & "_" & cliente & ".db")
                If oFile.Status = True Then
                    cadena = oFile.Contenido
                    Try
                        Dim intentos As Integer = 0
                        Do Until resultadoDetalle.Status
                            If intentos = 3 Then Throw New Exception(resultadoDetalle.DescErr)
                            intentos = intentos + 1
                            aviso.Text = "Subiendo la base de datos a Garverix..... Detalle"
                            resultadoDetalle = objCliente.UploadFile(cliente, password, ASN, "detalle_" & txtcompra.Text & "_" & cliente & ".db", cadena, boveda)
                        Loop
                    Catch ex As Exception
                        MsgBox("Error al subir el Detalle del PDF")
                        aviso.Text = "Falló la operación de subir la base de datos a Garverix..... Detalle inténtelo nuevamente"
                        If System.IO.File.Exists(salvar & "detalle_" & txtcompra.Text & "_" & cliente & ".db") = True Then
                            Kill(salvar & "detalle_" & txtcompra.Text & "_" & cliente & ".db")
                        End If
                        Exit Sub
                    End Try
                End If
                If resultadoDetalle.Status Then
                    aviso.Text = "Cargando la base de datos ...."
                    Try
                        ' Only the detail script is loaded here, and bandera_distribucion is
                        ' passed through as False.
                        aviso.Text = objCliente.cargar(ASN, "detalle_" & txtcompra.Text & "_" & cliente & ".db", txtcompra.Text, cliente, bandera_distribucion, boveda)
                    Catch ex As Exception
                        aviso.Text = "Error al cargar la Base de Datos...."
                        If System.IO.File.Exists(salvar & "detalle_" & txtcompra.Text & "_" & cliente & ".db") = True Then
                            Kill(salvar & "detalle_" & txtcompra.Text & "_" & cliente & ".db")
                        End If
                        Exit Sub
                    End Try
                    If System.IO.File.Exists(salvar & "detalle_" & txtcompra.Text & "_" & cliente & ".db") = True Then
                        Kill(salvar & "detalle_" & txtcompra.Text & "_" & cliente & ".db")
                    End If

                    aviso.Text = "Generando el reporte....."
                    Try
                        objCliente.reportaso(txtcompra.Text, cliente, ASN, boveda)
                    Catch ex As Exception
                        MsgBox("Error al mostra el PDF")
                        ' Only this path records the report error through EscribirErr; the local
                        ' script was already deleted above.
                        EscribirErr(ex.Message)
                        Exit Sub
                    End Try
                    seguir = True
                End If
            End If
            ' Reached with seguir False when a builder returned False or a script could not be
            ' read; the Finally block still unlocks the controls.
            If Not seguir Then Exit Sub
            Bloqueo(True)
            Dim url As String
            ' The base address comes from the FENDEVO.Reportes setting, or from the literal given
            ' when the setting is absent. The order number and .pdf are added to it, so order 4501
            ' yields the base followed by 4501.pdf.
            url = formulas.Ajuste("FENDEVO.Reportes", "http://reportes.example/Reportes/") & txtcompra.Text & ".pdf"
            aviso.Text = "Reporte generado con éxito..."
            AbrirDireccion(url)
            linkReportaso.Text = url
            ' The link keeps the address so the report can be reopened later without being
            ' regenerated.
            linkReportaso.Visible = True
            MsgBox("PDF generado con éxito", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Aviso")
            cmdpdf.Enabled = False
        Catch ex As Exception
            ' Closes file 1 in case the exception came while the detail script was being written.
            FileClose(1)
            aviso.Text = "No se pudo realizar la operación, inténtelo nuevamente por favor"
            MsgBox("Error inesperado")
            EscribirErr(ex.Message)
        Finally
            Bloqueo(True)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the distribution script from spread_distribucionc, packing store rows four at a time
    ''' into tiendas inserts through generando_tienda. GruposCompletos decides whether the rows fill
    ''' whole groups; if not, the last iteration writes a shorter insert through ultimoT with w
    ''' leftover pairs. Returns "True" on success, or "False" after putting the error in aviso.
    ''' </summary>
    Private Function acomodar(ByVal ncliente As String, ByVal oc As String) As String
        Try
            Dim totaltiendas, tiendas, j, w, i As Integer
            Dim guardar As String
            Dim valor As Boolean
            Dim columnas, valores As String
            Dim cadena As String
            totaltiendas = spread_distribucionc.Sheets(0).RowCount
            j = 0
            valor = GruposCompletos(totaltiendas)
            ' tiendas is the last loop index; each full iteration consumes four rows, so iteration
            ' i starts at row 4 × i.
            tiendas = NG(totaltiendas, valor) - 1
            w = sobran(totaltiendas)
            FileOpen(1, salvar & "\" & "distribucionc_" & txtcompra.Text & "_" & ncliente & ".db", OpenMode.Output)
            If valor = True Then
                For i = 0 To tiendas
                    Application.DoEvents()
                    guardar = generando_tienda(oc, spread_distribucionc.Sheets(0).GetValue(j, 0), spread_distribucionc.Sheets(0).GetValue(j, 1), spread_distribucionc.Sheets(0).GetValue(j + 1, 0), spread_distribucionc.Sheets(0).GetValue(j + 1, 1), _
                    spread_distribucionc.Sheets(0).GetValue(j + 2, 0), spread_distribucionc.Sheets(0).GetValue(j + 2, 1), spread_distribucionc.Sheets(0).GetValue(j + 3, 0), spread_distribucionc.Sheets(0).GetValue(j + 3, 1), j, ncliente)
                    j = j + 4
                    PrintLine(1, guardar)
                Next
            Else
                For i = 0 To tiendas
                    Application.DoEvents()
                    If i <> tiendas Then
                        ' Every iteration but the last reads four full rows, as in the branch
                        ' above.
                        guardar = generando_tienda(oc, spread_distribucionc.Sheets(0).GetValue(j, 0), spread_distribucionc.Sheets(0).GetValue(j, 1), spread_distribucionc.Sheets(0).GetValue(j + 1, 0), spread_distribucionc.Sheets(0).GetValue(j + 1, 1), _
                        spread_distribucionc.Sheets(0).GetValue(j + 2, 0), spread_distribucionc.Sheets(0).GetValue(j + 2, 1), spread_distribucionc.Sheets(0).GetValue(j + 3, 0), spread_distribucionc.Sheets(0).GetValue(j + 3, 1), j, ncliente)
                        j = j + 4
                        PrintLine(1, guardar)
                    Else
                        ' For the last group, where for example i = 2 gives j = 8 and w = 3, the
                        ' columns run Tienda through Cant_Tienda2 plus clientes, and the values
                        ' come from rows 8, 9 and 10.
                        columnas = ultimoT(w, 1, 0)
                        cadena = "insert into tiendas (ID," & columnas & ") " _
                     & "values ('"
                        valores = ultimoT(w, 2, j)

                        ' ultimoT returns the values already escaped and joined with ',' but
                        ' without outer quotes. The quote after the id opens the first value here,
                        ' and the client is appended last to match the trailing clientes column.
                        cadena = cadena & EscaparSql(oc) & "','" & valores & "','" & EscaparSql(ncliente) & "')"
                        PrintLine(1, cadena)
                    End If
                Next
            End If
            FileClose(1)
            acomodar = True
        Catch ex As Exception
            ' Closes the output file so a failed run does not leave file number 1 open for the
            ' next call.
            FileClose(1)
            aviso.Text = "Acomodar " & ex.Message
            acomodar = False
        End Try
    End Function
    ''' <summary>
    ''' Returns part of the final insert for 1 to 3 leftover stores. With OPERA 1 it gives the
    ''' column list; otherwise it gives the escaped store and quantity values from row INDICE
    ''' onward, joined by ','. For valor 2 and INDICE 8 it yields the four values of rows 8 and 9.
    ''' Any other valor returns Nothing.
    ''' </summary>
    Private Function ultimoT(ByVal valor As Integer, ByVal OPERA As Integer, ByVal INDICE As Integer) As String
        Select Case valor
            Case 1
                If OPERA = 1 Then
                    Return "Tienda,Cant_Tienda,clientes"
                Else
                    Return EscaparSql(spread_distribucionc.Sheets(0).GetValue(INDICE, 0)) & "','" & EscaparSql(spread_distribucionc.Sheets(0).GetValue(INDICE, 1))
                End If
            Case 2
                If OPERA = 1 Then
                    Return "Tienda,Cant_Tienda,Tienda1,Cant_Tienda1,clientes"
                Else
                    Return EscaparSql(spread_distribucionc.Sheets(0).GetValue(INDICE, 0)) & "','" & _
                    EscaparSql(spread_distribucionc.Sheets(0).GetValue(INDICE, 1)) & "','" & EscaparSql(spread_distribucionc.Sheets(0).GetValue(INDICE + 1, 0)) & "','" & _
                    EscaparSql(spread_distribucionc.Sheets(0).GetValue(INDICE + 1, 1))

                End If
            Case 3
                If OPERA = 1 Then
                    Return "Tienda,Cant_Tienda,Tienda1,Cant_Tienda1,Tienda2,Cant_Tienda2,clientes"
                Else
                    Return EscaparSql(spread_distribucionc.Sheets(0).GetValue(INDICE, 0)) & "','" & _
                        EscaparSql(spread_distribucionc.Sheets(0).GetValue(INDICE, 1)) & "','" & EscaparSql(spread_distribucionc.Sheets(0).GetValue(INDICE + 1, 0)) & "','" & _
                        EscaparSql(spread_distribucionc.Sheets(0).GetValue(INDICE + 1, 1)) & "','" & EscaparSql(spread_distribucionc.Sheets(0).GetValue(INDICE + 2, 0)) & "','" & _
                        EscaparSql(spread_distribucionc.Sheets(0).GetValue(INDICE + 2, 1))
                End If
        End Select
    End Function

End Class
