Imports System.io
Imports System.data
Imports System.IO.file
Imports System.Windows.Forms
Imports System.Math
Imports System.xml
Imports FENDEVO.jalmetro


Partial Public Class TelleNor
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Unlike mandandoagarverix, this always uploads to subirservidor with no per-client subfolder.
    ''' mandandotodos uses it only for step 6, the billing file. If the file cannot be read, nothing
    ''' is uploaded and the function returns the Status of the untouched dato2.
    ''' </summary>
    Private Function mandandoagarverixC(ByVal usuario As String, ByVal password As String, ByVal nombrearchivo As String) As Boolean
        Dim objProxy As New jalmetro.Servicevelnetro
        Dim oFile As New oFile_Type
        Dim dato2 As New jalmetro.UploadFile_Type

        Try

            ' salvar is joined to the name with no separator, so salvar must end in one.
            oFile = Leercontenidodearchivo(salvar & nombrearchivo)
            If oFile.Status Then
                Dim contenido As String
                contenido = oFile.Contenido
                'MANDANDO EL ARCHIVO A GARVERIX
                Try
                    Dim intentos As Integer = 0
                    ' Allows three upload attempts. If all three report failure, the next pass
                    ' finds intentos at 3 and throws with the last DescErr, which the inner Catch
                    ' handles like any other upload exception.
                    Do While dato2.Status = False
                        If intentos = 3 Then Throw New Exception(dato2.DescErr)
                        intentos = intentos + 1
                        aviso.Text = "Mandando el archivo a Garverix: " & nombrearchivo
                        ' The proxy and its credentials are rebuilt on every attempt. CInt throws
                        ' on a non-numeric port, and that also ends in the inner Catch.
                        If cProxy.usar Then
                            CredencialesProxy()
                            Dim oProxy As System.Net.WebProxy
                            oProxy = New System.Net.WebProxy(cProxy.servidor, CInt(cProxy.puerto))
                            oProxy.Credentials = cr
                            objProxy.Proxy = oProxy
                        End If
                        dato2 = objProxy.UploadFile(usuario, password, ASN, nombrearchivo, contenido, subirservidor)
                        If Not dato2.Status Then
                            aviso.Text = "Al subir el Backup " & dato2.DescErr
                            EscribirErr("Al subir el Backup " & dato2.DescErr)
                        End If
                    Loop
                Catch ex As Exception
                    ' The unsent file goes to Respal\ErroralSubir under its stripped name, and
                    ' False makes mandandotodos run borrarcuandoE for step 6.
                    aviso.Text = "Error al subir el Backup... del Asn "
                    EscribirErr("Al subir el Backup " & nombrearchivo & " " & ex.Message)
                    If System.IO.File.Exists(salvar & nombrearchivo) = True Then
                       mover(salvar, nombrearchivo, "Respal\ErroralSubir")
                    End If
                    Return False
                End Try
                ' After a successful upload the file leaves salvar for Respal, where borrarcuandoE
                ' looks for it under its stripped name.
                If System.IO.File.Exists(salvar & nombrearchivo) = True Then
                   mover(salvar, nombrearchivo, "Respal")
                End If

            End If
            Return dato2.Status

        Catch ex As Exception
            ' Any other exception is swallowed and reported only as False.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The name is twelve time-and-date digits, then the client id and order number; for example
    ''' IdCliente "9999" and OC "55" give "&lt;12 digits&gt;_9999_55.txt". The file holds one
    ''' comma-separated line. It uses file number 1, the same number archivosdetallePDF uses, so the
    ''' two must not overlap. On an exception the function ends without a Return and yields Nothing,
    ''' which genera_b stores as cobroasn.
    ''' </summary>
    Function EscribeArchivoCobro(ByVal Ruta As String, ByVal Cadena As String, ByVal Concepto As String, _
    ByVal IdCliente As String, ByVal Cantidad As String, ByVal OC As String) As String
        Dim MiNomArch As String = Format(Now, "HHmmssddMMyy") & "_" & IdCliente & "_" & OC & ".txt"
        Try
            FileSystem.FileOpen(1, Ruta & "\" & MiNomArch, OpenMode.Output)
            PrintLine(1, Cadena & "," & Concepto & "," & IdCliente & "," & Cantidad & "," & OC)
            FileSystem.FileClose(1)
            Return MiNomArch
        Catch ex As Exception
            FileSystem.FileClose(1)
        End Try

    End Function

    ''' <summary>
    ''' Stores the box total that genera_b writes in single-location mode. Val keeps only leading
    ''' digits, so "12abc" counts as 12 and "abc" as 0. An empty sheet leaves txtcajast at "0" and
    ''' returns True.
    ''' </summary>
    Private Function suma_de_cajas() As Boolean
        cajasnull = False
        Dim aja As Integer
        Dim suma As String
        Dim x As Integer
        suma = 0
        x = 0
        Do While x <= spread_distribucionc.Sheets(0).RowCount - 1

            ' The first empty cell stops the sum with False, and txtcajast keeps its previous
            ' value.
            If spread_distribucionc.Sheets(0).GetText(x, 1) = "" Then
                aviso.Text = "La cantidad de cajas no puede ser nulo "
                Return False
            End If
            aja = Val(spread_distribucionc.Sheets(0).GetText(x, 1))
            suma = suma + aja
            x = x + 1
        Loop
        txtcajast.Text = suma
        Return True
    End Function


    ''' <summary>
    ''' Closes file numbers 2 to 6 and deletes the file behind each. Each handle is closed before
    ''' its file is deleted. Rnombres.cobroasn is not cleared here, unlike the other five names.
    ''' </summary>
    Private Sub CERRAR_TODO()
        FileSystem.FileClose(2)
        FileSystem.Kill(salvar & NomArcha)
        If System.IO.File.Exists(salvar & "backup\" & NomArcha) Then
            FileSystem.Kill(salvar & "backup\" & NomArcha)
        End If
        FileSystem.FileClose(3)
        FileSystem.Kill(salvar & nomarch)

        FileSystem.FileClose(4)
        FileSystem.Kill(salvar & nomarch_c)

        FileSystem.FileClose(5)
        FileSystem.Kill(salvar & nomarch_d)

        FileSystem.FileClose(6)
        FileSystem.Kill(salvar & nomarch_z)

        Rnombres.ArchivoA = ""
        Rnombres.ArchivoB = ""
        Rnombres.ArchivoC = ""
        Rnombres.ArchivoD = ""
        Rnombres.ArchivoZ = ""
    End Sub

    ''' <summary>
    ''' Shows the login dialog modally, so the credentials file is read only after the dialog
    ''' closes.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim dominio As String
        Dim frm As New Login
        Dim objProxy As New jalmetro.Servicevelnetro
        Dim passProxy, puerto As String
        Dim da As New jalmetro.validando_type
        Try

            If frm.Modal Then
                'ya esta cargado
            End If

            frm.ShowDialog()

            'AQUI SE CARGA EL USUARIO
            Dim host As String
            Dim cadena As String
            ' The returned text is split on "|" into eight fields: user, password, proxy flag,
            ' proxy host, port, proxy user, proxy password and domain. With fewer fields, indexing
            ' throws and the outer Catch reports it.
            cadena = buscandoUP(System.Windows.Forms.Application.StartupPath & "\creden.ps")
            If cadena <> "" Then
                Dim usarProxy As Boolean
                Dim usuarioProxy As String
                Dim datos() As Object = Split(cadena, "|")
                usuario = datos(0)
                cliente = usuario
                password = datos(1)
                ' Assigning the field to a Boolean converts it, and this value alone decides the
                ' proxy use at the later check.
                usarProxy = datos(2)
                If usarProxy = 1 Then
                    usarProxy = True
                    If usarProxy = 0 Then
                        usarProxy = False
                    End If
                End If
                host = datos(3)
                puerto = datos(4)
                usuarioProxy = datos(5)
                passProxy = datos(6)
                dominio = datos(7)
                Try

                    If usarProxy = True Then
                        Dim cr As New System.Net.NetworkCredential
                        Dim pro As New System.Net.WebProxy(host, CInt(puerto))
                        cr.Domain = dominio
                        cr.UserName = usuarioProxy
                        cr.Password = passProxy
                        pro.Credentials = cr
                        objProxy.Proxy = pro
                    End If
                    ' The validation result supplies the name shown in lblcliente.
                    da = objProxy.Valida(usuario, password, "")
                Catch ex As Exception
                    MsgBox("Error de comunicacion con el servidor ")
                    EscribirErr(ex.Message)
                    Me.Close()
                End Try
                lblcliente.Text = da.nombre
            End If

        Catch ex As Exception
            MsgBox("Error Inesperado...")
            EscribirErr(ex.Message)
        End Try

    End Sub

    Private Sub cmdmostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' Column 7 of spread_detalle holds each SKU's 1-based first row in spread_distribucion. For
    ''' example, starts 1, 6 and 9 with 12 distribution rows give 5, 3 and 4 stores. Each SKU is
    ''' written as lines of four stores, plus a final line that holds either four stores or the
    ''' leftover ones.
    ''' </summary>
    Private Function archivosdetallePDF(ByVal ordenc As String, ByVal vcliente As String) As Boolean
        Dim sobrantes As Integer
        Try
            Dim lod As Integer
            FileSystem.FileOpen(1, salvar & "\detalle_" & txtcompra.Text & "_" & vcliente & ".db", OpenMode.Output)
            lod = spread_detalle.Sheets(0).RowCount - 1
            Dim i As Integer
            Dim tippos As Boolean
            Dim cajas As Integer
            Dim latotal As Integer
            Dim NL As Integer
            Dim ultimocontador, totaldist As Integer
            Dim contador As Integer
            Dim linea As String


            Dim canttienda As Integer

            For i = 0 To lod
                Application.DoEvents()
                ' The first row is assumed to start at distribution row 0, so its count is simply
                ' the next row's start minus one.
                If i = 0 Then
                    If lod > 0 Then
                        totaldist = spread_detalle.Sheets(0).GetValue(i + 1, 7) - 1
                    End If
                    ultimocontador = 0
                End If

                If i > 0 And i < lod Then

                    latotal = spread_detalle.Sheets(0).GetValue(i + 1, 7) - 1
                    cajas = spread_detalle.Sheets(0).GetValue(i, 7) - 1
                    totaldist = latotal - cajas

                End If

                ' The last row has no next start, so the distribution row count closes its range.
                If i = lod Then

                    latotal = spread_distribucion.Sheets(0).RowCount
                    If lod > 0 Then
                        cajas = spread_detalle.Sheets(0).GetValue(i, 7) - 1

                    Else
                        cajas = 0
                    End If

                    totaldist = latotal - cajas
                End If


                ' tippos decides whether the SKU's last line is a four-store line or an insert
                ' with only sobrantes stores. contador is the global line number after this SKU.
                tippos = GruposCompletos(totaldist)
                contador = NG(totaldist, tippos) + ultimocontador
                sobrantes = sobran(totaldist)
                ' NL numbers lines across all SKUs and is passed to generando_detalle, so
                ' ultimocontador must carry over between rows.
                For NL = ultimocontador To contador - 1
                    Application.DoEvents()

                    If NL < contador - 1 Then
                        ' canttienda is reset only on the very first line. For later SKUs it is
                        ' the next SKU's start, set after that SKU's last line.
                        If NL = 0 Then
                            canttienda = 0
                        End If
                        ' The first line of a SKU uses canttienda as it stands, and each following
                        ' line advances four stores.
                        If NL > ultimocontador Then
                            canttienda = canttienda + 4
                        End If
                        linea = generando_detalle(ordenc, spread_detalle.Sheets(0).GetValue(i, 0), spread_detalle.Sheets(0).GetValue(i, 1), _
                                                  spread_detalle.Sheets(0).GetValue(i, 2), spread_detalle.Sheets(0).GetValue(i, 3), _
                                                  spread_detalle.Sheets(0).GetValue(i, 4), _
                                                  spread_distribucion.Sheets(0).GetValue(canttienda, 1), _
                                                  spread_distribucion.Sheets(0).GetValue(canttienda, 2), _
                                                  spread_distribucion.Sheets(0).GetValue(canttienda + 1, 1), _
                                                  spread_distribucion.Sheets(0).GetValue(canttienda + 1, 2), _
                                                  spread_distribucion.Sheets(0).GetValue(canttienda + 2, 1), _
                                                  spread_distribucion.Sheets(0).GetValue(canttienda + 2, 2), _
                                                  spread_distribucion.Sheets(0).GetValue(canttienda + 3, 1), _
                                                  spread_distribucion.Sheets(0).GetValue(canttienda + 3, 2), NL, vcliente)
                        PrintLine(1, linea)
                    Else
                        If tippos = False Then


                            If i = lod Then
                                ' Points at the leftover stores at the end of this SKU's range.
                                ' For example, a next start of 6 and sobrantes 1 give 6 - 1 - 1 =
                                ' 4, so stores 0 to 3 went on the first line and store 4 goes
                                ' here.
                                canttienda = spread_distribucion.Sheets(0).RowCount - sobrantes
                            Else
                                canttienda = spread_detalle.Sheets(0).GetValue(i + 1, 7) - sobrantes - 1

                            End If

                            Dim ultimos As String
                            Dim lp As String
                            ' The insert lists only as many store columns as there are leftover
                            ' stores. ultimo supplies the column names here and the quoted values
                            ' below.
                            ultimos = ultimo(sobrantes, 1, 0)
                            lp = "insert into detalle (id,SKU,estilo,Cant_SKU,Costo_Unitario,Costo_Extendido," & ultimos & ") VALUES ('" & EscaparSql(ordenc) & _
                            "','" & EscaparSql(spread_detalle.Sheets(0).GetValue(i, 0)) & "','" & _
                            EscaparSql(spread_detalle.Sheets(0).GetValue(i, 1)) & "','" & _
                            EscaparSql(spread_detalle.Sheets(0).GetValue(i, 2)) & "','" & _
                            EscaparSql(spread_detalle.Sheets(0).GetValue(i, 3)) & "','" & _
                            EscaparSql(spread_detalle.Sheets(0).GetValue(i, 4)) & "','"

                            ultimos = ultimo(sobrantes, 2, canttienda)
                            ' ultimo's value list has no cliente value, so vcliente is appended
                            ' here to match the cliente column that ultimo's list ends with.
                            lp = lp & ultimos & "','" & EscaparSql(vcliente) & "')"
                            PrintLine(1, lp)

                            If i < lod Then
                                ' Sets canttienda to the next SKU's 0-based first distribution
                                ' row.
                                canttienda = spread_detalle.Sheets(0).GetValue(i + 1, 7) - 1

                            End If

                        Else

                            If i = lod Then
                                ' A full final group takes the last four stores of the range; for
                                ' example, 12 distribution rows give rows 8 to 11.
                                canttienda = spread_distribucion.Sheets(0).RowCount - 4
                            Else
                                canttienda = spread_detalle.Sheets(0).GetValue(i + 1, 7) - 4 - 1

                            End If

                            linea = generando_detalle(ordenc, spread_detalle.Sheets(0).GetValue(i, 0), spread_detalle.Sheets(0).GetValue(i, 1), _
                                                  spread_detalle.Sheets(0).GetValue(i, 2), spread_detalle.Sheets(0).GetValue(i, 3), _
                                                  spread_detalle.Sheets(0).GetValue(i, 4), spread_distribucion.Sheets(0).GetValue(canttienda, 1), _
                                      spread_distribucion.Sheets(0).GetValue(canttienda, 2), spread_distribucion.Sheets(0).GetValue(canttienda + 1, 1), _
                                      spread_distribucion.Sheets(0).GetValue(canttienda + 1, 2), spread_distribucion.Sheets(0).GetValue(canttienda + 2, 1), _
                                      spread_distribucion.Sheets(0).GetValue(canttienda + 2, 2), spread_distribucion.Sheets(0).GetValue(canttienda + 3, 1), _
                                      spread_distribucion.Sheets(0).GetValue(canttienda + 3, 2), NL, vcliente)

                            PrintLine(1, linea)

                            If i < lod Then
                                canttienda = spread_detalle.Sheets(0).GetValue(i + 1, 7) - 1

                            End If

                        End If

                    End If
                Next
                ultimocontador = contador
            Next
            FileSystem.FileClose(1)
            Return True
        Catch ex As Exception
            ' Closes number 1 so that a failed run does not block the next FileOpen on that
            ' number.
            FileSystem.FileClose(1)
            aviso.Text = "Error en el módulo Archivo Detalle PDF " & ex.Message
            Return False
        End Try
        

    End Function

    ''' <summary>
    ''' With OPERA 1 returns the column names for valor stores (1 to 3), and otherwise their values
    ''' from INDICE on, joined by "','" so the caller supplies the outer quotes. For example, valor
    ''' 2 adds four store columns, so with the six fixed columns and cliente the insert has 11
    ''' columns and 11 values. Any other valor falls through and returns Nothing.
    ''' </summary>
    Private Function ultimo(ByVal valor As Integer, ByVal OPERA As Integer, ByVal INDICE As Integer) As String
        Select Case valor

            Case 1
                If OPERA = 1 Then
                    Return "Tienda,Cant_Tienda,cliente"
                Else
                    Return EscaparSql(spread_distribucion.Sheets(0).GetValue(INDICE, 1)) & "','" & EscaparSql(spread_distribucion.Sheets(0).GetValue(INDICE, 2))
                End If

            Case 2
                If OPERA = 1 Then
                    Return "Tienda,Cant_Tienda,Tienda1,Cant_Tienda1,cliente"
                Else
                    Return EscaparSql(spread_distribucion.Sheets(0).GetValue(INDICE, 1)) & "','" & EscaparSql(spread_distribucion.Sheets(0).GetValue(INDICE, 2)) & _
                  "','" & EscaparSql(spread_distribucion.Sheets(0).GetValue(INDICE + 1, 1)) & "','" & EscaparSql(spread_distribucion.Sheets(0).GetValue(INDICE + 1, 2))
                End If

            Case 3
                If OPERA = 1 Then
                    Return "Tienda,Cant_Tienda,Tienda1,Cant_Tienda1,Tienda2,Cant_Tienda2,cliente"
                Else
                    Return EscaparSql(spread_distribucion.Sheets(0).GetValue(INDICE, 1)) & "','" & EscaparSql(spread_distribucion.Sheets(0).GetValue(INDICE, 2)) & _
                  "','" & EscaparSql(spread_distribucion.Sheets(0).GetValue(INDICE + 1, 1)) & "','" & EscaparSql(spread_distribucion.Sheets(0).GetValue(INDICE + 1, 2)) & _
                  "','" & EscaparSql(spread_distribucion.Sheets(0).GetValue(INDICE + 2, 1)) & "','" & EscaparSql(spread_distribucion.Sheets(0).GetValue(INDICE + 2, 2))
                End If

            Case Else
                'NO EXISTE ESE TIPO

        End Select
    End Function

End Class
