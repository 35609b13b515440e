' Builds the B, C, D and Z comma-separated files of a purchase order from the detail and
' distribution spreadsheets. It then uploads them, with the A file and a billing file, to the
' remote service and rearranges them on the server. genera_b writes the files; mandandotodos
' uploads them one at a time through mandandoagarverix, stops at the first failure and reports its
' 1-based step in numero. On success genera_b moves each file between server folders; on failure
' borrarcuandoE moves the local copies into ErroralSubir folders and genera_b deletes the sent
' files on the server up to the failed one. Shared state lives in form fields such as Rnombres,
' salvar, aviso and the VB file numbers 3 to 6.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports System.IO

Partial Public Class TelleNor
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the B, C, D and Z outputs as file numbers 3, 4, 5 and 6 under salvar, named from
    ''' NoOCS; for example, NoOCS "123" gives A123B.CSV. Each validation failure sets aviso, calls
    ''' CERRAR_TODO and leaves before anything is uploaded.
    ''' </summary>
    Private Function genera_b(ByVal ncliente As String, ByVal password As String)
        Dim cadena As String
        Dim cadenac As String
        Dim cadenad As String
        ' cadenaVacia is written to Z once per loop pass in either branch, so Z ends up with
        ' contador empty lines.
        Dim cadenaVacia As String = ""

        nomarch = "A" & NoOCS & "B.CSV"
        nomarch_c = "A" & NoOCS & "C.CSV"
        nomarch_d = "A" & NoOCS & "D.CSV"

        nomarch_z = "A" & NoOCS & "Z.CSV"

        Dim precio, costo_extendido, cajastienda As String
        Dim cantpedida As String
        Dim cantcajas, cantenviada As Integer
        Dim spread1, spread2, spread3, sku As String
        Dim x As Integer
        Dim ex As Exception
        Try
            ' The files are opened before Backorder and localidad are checked, so CERRAR_TODO is
            ' called on each of those early exits.
            FileOpen(3, salvar & nomarch, OpenMode.Output)
            FileOpen(4, salvar & nomarch_c, OpenMode.Output)
            FileOpen(5, salvar & nomarch_d, OpenMode.Output)
            FileOpen(6, salvar & nomarch_z, OpenMode.Output)
            If Not (IsNumeric(Backorder)) Then
                aviso.Text = "Error....El Back Order debe ser un valor numérico " & Backorder
                CERRAR_TODO()
                Exit Function
            End If
            If localidad = "" Then
                aviso.Text = "La localidad en detalle no puede ser nulo"
                CERRAR_TODO()
                Exit Function
            End If


            ' contador can exceed the detail sheet's rows; passes beyond them write no B line and
            ' only produce distribution output.
            For x = 0 To contador - 1
                If x < spread_detalle.Sheets(0).Rows.Count Then
                    '-----------checar estilo
                    estilo = Trim(spread_detalle.Sheets(0).GetText(x, 1))
                    If (estilo = "") Then
                        estilo = "SKU"
                    End If
                    ' Appends BB and keeps the first 15 characters so estilo has a fixed width; an
                    ' empty style cell becomes "SKU" first.
                    estilo = Microsoft.VisualBasic.Left(estilo & BB, 15)

                    ' Detail columns read here: 0 SKU, 1 style, 2 ordered quantity, 3 price, 4
                    ' extended cost, and 5 shipped quantity, which is used only without
                    ' distribution.
                    sku = Trim(spread_detalle.Sheets(0).GetText(x, 0))
                    sku = Formato(sku, 9, 0)

                    cantpedida = Trim(spread_detalle.Sheets(0).GetText(x, 2))
                    ' Only values shorter than 7 characters go through Formato; longer ones are
                    ' written as typed.
                    If Len(cantpedida) < 7 Then
                        cantpedida = Formato(cantpedida, 7, 0)
                    End If
                    precio = Trim(spread_detalle.Sheets(0).GetText(x, 3))
                    precio = Formato(precio, 16, 2)

                    costo_extendido = Trim(spread_detalle.Sheets(0).GetText(x, 4))
                    costo_extendido = Formato(costo_extendido, 17, 2)
                    ' B line layout: NoOCc, Backorder, localidad, style, SKU, ordered quantity,
                    ' price, extended cost.
                    cadena = NoOCc & ","
                    cadena = cadena & Backorder & ","
                    cadena = cadena & localidad & ","
                    cadena = cadena & estilo & ","
                    cadena = cadena & sku & ","
                    cadena = cadena & cantpedida & ","
                    cadena = cadena & precio & ","
                    cadena = cadena & costo_extendido
                    PrintLine(3, cadena)
                End If
                ' With distribution, each pass writes one C line and, while x is within
                ' spread_distribucionc's rows, one D line; without it, C and D each get a single
                ' line on the last pass.
                If bandera_distribucion Then
                    spread1 = Trim(spread_distribucion.Sheets(0).GetText(x, 1))
                    If Len(spread1) < 5 Then
                        spread1 = Formato(spread1, 5, 0)
                    End If
                    spread2 = Trim(spread_distribucion.Sheets(0).GetText(x, 2))
                    '------------------valida error de cantidad pedido----------------------------------

                    If Not (IsNumeric(spread2)) Then
                        aviso.Text = "El valor de Cantidad X Tienda debe ser numérico"
                        CERRAR_TODO()
                        Exit Function
                    End If
                    If spread2 = "" Then
                        aviso.Text = "El valor de Cantidad X Tienda no puede ser nulo"
                        CERRAR_TODO()
                        Exit Function
                    End If
                    If Len(spread2) < 7 Then
                        spread2 = Formato(spread2, 7, 0)
                    End If
                    '------acumular la cantidad de cajas-----------
                    cantcajas = spread_distribucion.Sheets(0).GetText(x, 3)
                    sku = spread_distribucion.Sheets(0).GetText(x, 0)
                    sku = Formato(sku, 9, 0)
                    ' spread_distribucionc may have fewer rows than spread_distribucion; rows past
                    ' its end write no D line.
                    If (x <= spread_distribucionc.Sheets(0).RowCount - 1) Then
                        cajastienda = Trim(spread_distribucionc.Sheets(0).GetText(x, 1))
                        '---------------------------------valida error de cajast--------------------------
                        If Not (IsNumeric(cajastienda)) Then
                            aviso.Text = "El num. de cajas en Distribucion x Tienda debe ser numérico"
                            CERRAR_TODO()
                            Exit Function
                        End If

                        If cajastienda = "" Then
                            aviso.Text = "El num. de cajas en Distribucion x Tienda no puede ser nulo"
                            CERRAR_TODO()
                            Exit Function
                        End If
                        cajastienda = Formato(cajastienda, 7, 0)
                        spread3 = Trim(spread_distribucionc.Sheets(0).GetText(x, 0))
                        ' D line: NoOCc, Backorder, store code from column 0 of
                        ' spread_distribucionc, boxes from column 1 padded to 7.
                        cadenad = NoOCc & "," & Backorder & "," & spread3 & "," & cajastienda
                        PrintLine(5, cadenad)
                    End If
                    ' C line: NoOCc, Backorder, store from distribution column 1, SKU from column
                    ' 0, quantity per store from column 2.
                    cadenac = NoOCc & "," & Backorder & "," & spread1 & "," & sku & "," & spread2
                    PrintLine(4, cadenac)
                    PrintLine(6, cadenaVacia)
                Else
                    ' Assigning to an Integer throws on non-numeric text, and the comparison below
                    ' converts cantpedida to a number, so a requested 12 against 10 shipped stops
                    ' the run with row x + 1 in the message.
                    cantenviada = Trim(spread_detalle.Sheets(0).GetText(x, 5))
                    If (cantpedida > cantenviada) Then
                        aviso.Text = "El valor de Cantidad de SKU en el campo " & x + 1 & " debe de ser menor o igual " & Trim(spread_detalle.Sheets(0).GetText(x, 5))
                        CERRAR_TODO()
                        Exit Function
                    End If
                    ' Without distribution the single store is localidad, padded to 5 like the
                    ' distribution store codes.
                    spread1 = localidad
                    If Len(spread1) < 5 Then
                        spread1 = Formato(spread1, 5, 0)
                    End If
                    ' On the last pass only, C gets an empty line and D gets one line whose box
                    ' total comes from txtcajast.
                    If contador - 1 = x Then

                        cajastienda = Formato(txtcajast.Text, 7, 0)
                        cadenad = NoOCc & "," & Backorder & "," & spread1 & "," & cajastienda
                        cadenac = ""
                        PrintLine(4, cadenac)
                        PrintLine(5, cadenad)
                    End If
                    PrintLine(6, cadenaVacia)

                End If
            Next
        Catch ex
            ' Files are released here through CERRAR_TODO, because the FileClose calls below are
            ' passed over whenever Exit Function runs.
            CERRAR_TODO()
            aviso.Text = "ERROR !!! " & ex.Message
            EscribirErr(ex.Message)
            Exit Function
        End Try
        ' Reached only when the loop finishes; each close is followed by a status message, and the
        ' final success message replaces them all.
        FileClose(3)
        aviso.Text = "Generando archivo B de la orden de compra ... " & txtcompra.Text
        FileClose(4)
        aviso.Text = "Generando archivo C de la orden de compra ... " & txtcompra.Text
        FileClose(5)
        aviso.Text = "Generando archivo D de la orden de compra ... " & txtcompra.Text
        FileClose(6)
        aviso.Text = "Generando archivo Z de la orden de compra ... " & txtcompra.Text
        aviso.Text = "Cadena generada con éxito de la orden de compra " & txtcompra.Text
        Try
            ' The billing file is written into salvar through EscribeArchivoCobro with the fixed
            ' "043" and "ASN" codes, and its name becomes the sixth upload.
            Rnombres.cobroasn = EscribeArchivoCobro(salvar, "043", "ASN", ncliente, "1", txtcompra.Text)
            Rnombres.ArchivoB = nomarch
            Rnombres.ArchivoC = nomarch_c
            Rnombres.ArchivoD = nomarch_d
            Rnombres.ArchivoZ = nomarch_z
            aviso.Text = "Enviando a Garverix archivos, espere un momento por favor.... la orden de compra " & txtcompra.Text
            ' Indices 0 to 4 hold A, B, C, D and Z, and index 5 holds the billing file; a failed
            ' step numero in the upload response maps to index numero - 1.
            Dim archivos(5) As String
            archivos(0) = Rnombres.ArchivoA
            archivos(1) = Rnombres.ArchivoB
            archivos(2) = Rnombres.ArchivoC
            archivos(3) = Rnombres.ArchivoD
            archivos(4) = Rnombres.ArchivoZ
            archivos(5) = Rnombres.cobroasn
            Dim Respuesta As New mandando_type

            ' mandandotodos uploads in the same order as this array and stops at the first
            ' failure.
            Respuesta = mandandotodos(ncliente, password)
            If Respuesta.status = True Then 'si  mando correctamente los archivos a garverix
                Dim objCliente As New jalmetro.Servicevelnetro
                Dim resp1 As New jalmetro.movera_type
                Dim resp2 As New jalmetro.movera_type
                If cProxy.usar Then
                    CredencialesProxy()
                    Dim miProxy As New Net.WebProxy(cProxy.servidor, CInt(cProxy.puerto))
                    miProxy.Credentials = cr
                    objCliente.Proxy = miProxy
                End If
                Dim zz As Integer = 0
                ' Only the five order files at indices 0 to 4 go through this loop; the billing
                ' file is moved separately to "cobro" afterwards.
                While zz < 5
                    ' Clients 9989, 9999 and 0001 use client-named subfolders, matching the upload
                    ' folder chosen in mandandoagarverix. Other clients get two moves: first with
                    ' subirservidor and respaldo in mode 2, then with respaldo and an empty folder
                    ' in mode 1.
                    If ncliente <> "9989" And ncliente <> "9999" And ncliente <> "0001" Then
                        Try
                            resp1 = objCliente.moverA(archivos(zz), ASN, subirservidor, respaldo, 2)
                            resp2 = objCliente.moverA(archivos(zz), ASN, respaldo, "", 1)

                            ' A false status is only logged and the loop goes on; only an
                            ' exception stops the remaining moves and leaves cmdpdf as it was.
                            If resp1.status = False Then
                                aviso.Text = "Al subir el respaldo >>" & resp1.descerr
                                EscribirErr("Al subir el respaldo >>" & resp1.descerr)
                            End If
                            If resp2.status = False Then
                                aviso.Text = "Al subir el respaldo >>" & resp2.descerr
                                EscribirErr("Al subir el respaldo >>" & resp2.descerr)
                            End If
                        Catch ex
                            aviso.Text = "Error al mover los archivos en el servidor " & archivos(zz) & ". No se mandaron con éxito los archivos a Garverix"
                            EscribirErr("Error al mover los archivos en el Servidor " & archivos(zz) & " " & ex.Message)
                            Exit Function
                        End Try

                    Else
                        Try
                            resp1 = objCliente.moverA(archivos(zz), ASN, subirservidor & "\" & ncliente, respaldo & "\" & ncliente, 2)
                            If resp1.status = False Then
                                aviso.Text = "Al subir el respaldo >>" & resp1.descerr
                                EscribirErr("Al subir el respaldo >>" & resp1.descerr)
                            End If
                        Catch ex
                            aviso.Text = "Error al mover el archivo en el servidor " & archivos(zz) & ". No se mandaron los archivos con éxito a Garverix"
                            EscribirErr("Error al mover los archivos en el servidor " & archivos(zz) & " " & ex.Message)
                            Exit Function
                        End Try
                    End If
                    zz += 1
                End While
                Try
                    resp1 = objCliente.moverA(archivos(5), ASN, subirservidor, "cobro", 2)
                    If resp1.status = False Then
                        EscribirErr("Archivo C... " & resp1.descerr)
                    End If
                Catch ex
                    aviso.Text = "Error al mover el archivo en el servidor . No se mandaron con éxito los archivos a Garverix"
                    EscribirErr("Error al mover el archivo en el Servidor " & ex.Message)
                    Exit Function
                End Try
                cliente = ncliente
                aviso.Text = "Archivos enviados a GARVERIX"
                ' cmdpdf is enabled only here, after every move call has returned without an
                ' exception.
                Me.cmdpdf.Enabled = True
                Exit Function
            Else 'no los mando, los borro
                EscribirErr(Respuesta.errorm)
                Dim objCliente As New jalmetro.Servicevelnetro
                Dim zz As Integer
                ' numero is the 1-based failed step, so zz is the 0-based index of the failed
                ' file. For example, a failure on C (numero 3) gives zz 2, and A, B and C are
                ' deleted both from respaldo and from the empty folder.
                zz = Respuesta.numero - 1
                Dim zz2 As Integer

                Try
                    If cProxy.usar Then
                        CredencialesProxy()
                        Dim miProxy As New Net.WebProxy(cProxy.servidor, CInt(cProxy.puerto))
                        miProxy.Credentials = cr
                        objCliente.Proxy = miProxy
                    End If

                    ' Step 6 is the billing file: it is deleted from "cobro", and the range is
                    ' capped at 4 because archivos(5) has no copy in respaldo.
                    If zz = 5 Then
                        zz = 4
                        objCliente.borrar(ASN, "cobro", archivos(5))
                    End If
                    For zz2 = 0 To zz
                        objCliente.borrar(ASN, respaldo, archivos(zz2))
                        objCliente.borrar(ASN, "", archivos(zz2))
                    Next
                Catch ex
                    EscribirErr("Error al mover el archivo en el Servidor " & ex.Message)
                End Try
                ' The user is told, and cmdpdf is disabled after any upload failure, even when the
                ' server cleanup above threw.
                MsgBox("Ocurrio un error al momento de enviar los archivos inténtelo de nuevo por favor " & Respuesta.errorm, MsgBoxStyle.Critical)
                Me.cmdpdf.Enabled = False
            End If

        Catch ex
            ' Exceptions from the billing file, the uploads or the server moves that escape the
            ' inner handlers are only logged.
            EscribirErr(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Uploads A, B, C, D and Z with mandandoagarverix and then the billing file with
    ''' mandandoagarverixC, strictly in that order. numero is set before each step, so after a false
    ''' result or an exception it names the failed step (1 to 6), which is passed to borrarcuandoE.
    ''' errorm is set only from an exception.
    ''' </summary>
    Private Function mandandotodos(ByVal ncliente As String, ByVal password As String) As mandando_type
        Dim RespuestaSO As New mandando_type
        Try
            RespuestaSO.numero = 1
            If Not mandandoagarverix(ncliente, password, Rnombres.ArchivoA) Then
                borrarcuandoE(RespuestaSO.numero)
                RespuestaSO.status = False
                Return RespuestaSO
            End If
            RespuestaSO.numero = 2
            If Not mandandoagarverix(ncliente, password, Rnombres.ArchivoB) Then
                borrarcuandoE(RespuestaSO.numero)
                RespuestaSO.status = False
                Return RespuestaSO
            End If
            RespuestaSO.numero = 3
            If Not mandandoagarverix(ncliente, password, Rnombres.ArchivoC) Then
                borrarcuandoE(RespuestaSO.numero)
                RespuestaSO.status = False
                Return RespuestaSO
            End If
            RespuestaSO.numero = 4
            If Not mandandoagarverix(ncliente, password, Rnombres.ArchivoD) Then
                borrarcuandoE(RespuestaSO.numero)
                RespuestaSO.status = False
                Return RespuestaSO
            End If
            RespuestaSO.numero = 5
            If Not mandandoagarverix(ncliente, password, Rnombres.ArchivoZ) Then
                borrarcuandoE(RespuestaSO.numero)
                RespuestaSO.status = False
                Return RespuestaSO
            End If
            RespuestaSO.numero = 6
            If Not mandandoagarverixC(ncliente, password, Rnombres.cobroasn) Then
                borrarcuandoE(RespuestaSO.numero)
                RespuestaSO.status = False
                Return RespuestaSO
            End If
            RespuestaSO.status = True
            RespuestaSO.errorm = ""

            Return RespuestaSO
        Catch ex As Exception
            borrarcuandoE(RespuestaSO.numero)
            RespuestaSO.errorm = ex.Message
            RespuestaSO.status = False
            Return RespuestaSO
        End Try
    End Function
    ''' <summary>
    ''' For each of the six files, a position below numero means the file was uploaded and mover
    ''' already placed it in salvar's Respal folder, so moverE sends it on to Respal\ErroralSubir.
    ''' The failed file and later ones are still in salvar and go to salvar\ErroralSubir. For
    ''' example, numero 3 takes A and B out of Respal, and C, D, Z and the billing file out of
    ''' salvar.
    ''' </summary>
    Private Function borrarcuandoE(ByVal numero As Integer)
        Dim numero_c As String
        Dim largo As Integer
        Select Case numero
            Case Is > 1
                largo = Len(Rnombres.ArchivoA) - 4
                ' Mid with length Len - 4 drops the last four characters, so "A123B.CSV" becomes
                ' "A123B", which is the name mover gives the file in Respal.
                numero_c = Mid(Rnombres.ArchivoA, 1, largo)
                If File.Exists(salvar & "Respal\" & numero_c) Then
                    moverE(salvar & "Respal\", Rnombres.ArchivoA, "ErroralSubir")
                End If
            Case Else
                ' The File.Exists checks skip files that were already moved, such as one that
                ' mandandoagarverix put in Respal\ErroralSubir after its upload threw.
                If File.Exists(salvar & Rnombres.ArchivoA) Then
                    mover(salvar, Rnombres.ArchivoA, "ErroralSubir")
                End If
        End Select
        Select Case numero
            Case Is > 2
                largo = Len(Rnombres.ArchivoB) - 4
                numero_c = Mid(Rnombres.ArchivoB, 1, largo)
                If File.Exists(salvar & "Respal\" & numero_c) Then
                    moverE(salvar & "Respal\", Rnombres.ArchivoB, "ErroralSubir")
                End If
            Case Else
                If File.Exists(salvar & Rnombres.ArchivoB) Then
                    mover(salvar, Rnombres.ArchivoB, "ErroralSubir")
                End If
        End Select
        Select Case numero
            Case Is > 3
                largo = Len(Rnombres.ArchivoC) - 4
                numero_c = Mid(Rnombres.ArchivoC, 1, largo)
                If File.Exists(salvar & "Respal\" & numero_c) Then
                    moverE(salvar & "Respal\", Rnombres.ArchivoC, "ErroralSubir")
                End If
            Case Else
                If File.Exists(salvar & Rnombres.ArchivoC) Then
                    mover(salvar, Rnombres.ArchivoC, "ErroralSubir")
                End If
        End Select


        Select Case numero
            Case Is > 4
                largo = Len(Rnombres.ArchivoD) - 4
                numero_c = Mid(Rnombres.ArchivoD, 1, largo)
                If File.Exists(salvar & "Respal\" & numero_c) Then
                    moverE(salvar & "Respal\", Rnombres.ArchivoD, "ErroralSubir")
                End If
            Case Else
                If File.Exists(salvar & Rnombres.ArchivoD) Then
                    mover(salvar, Rnombres.ArchivoD, "ErroralSubir")
                End If
        End Select

        Select Case numero
            Case Is > 5
                largo = Len(Rnombres.ArchivoZ) - 4
                numero_c = Mid(Rnombres.ArchivoZ, 1, largo)
                If File.Exists(salvar & "Respal\" & numero_c) Then
                    moverE(salvar & "Respal\", Rnombres.ArchivoZ, "ErroralSubir")
                End If
            Case Else
                If File.Exists(salvar & Rnombres.ArchivoZ) Then
                    mover(salvar, Rnombres.ArchivoZ, "ErroralSubir")
                End If
        End Select

        Select Case numero

            ' The billing file uses >= 6, so when its own step fails it is looked for in Respal
            ' rather than in salvar.
            Case Is >= 6
                largo = Len(Rnombres.cobroasn) - 4
                numero_c = Mid(Rnombres.cobroasn, 1, largo)
                If File.Exists(salvar & "Respal\" & numero_c) Then
                    moverE(salvar & "Respal\", Rnombres.cobroasn, "ErroralSubir")
                End If
            Case Else
                If File.Exists(salvar & Rnombres.cobroasn) Then
                    mover(salvar, Rnombres.cobroasn, "ErroralSubir")
                End If

        End Select
    End Function
    Private Function creandobd() As Boolean
        Dim detalle, distribucion, distribucionc, resultado As Boolean
        Dim opcion As Integer
        If Not bandera_distribucion Then
            opcion = 0
        End If
        Select Case opcion
            Case 0
                If detalle Then
                    Return True
                Else
                    Return False
                End If
            Case 1
                If detalle And distribucion And distribucionc Then
                    Return True
                Else
                    Return False
                End If
            Case Else
                Return resultado
        End Select
    End Function
    ''' <summary>
    ''' Uploads one file from salvar into a per-user subfolder of subirservidor for users 9989, 9999
    ''' and 0001, and into subirservidor itself for others. On success the local file moves to
    ''' Respal without its last four characters and True is returned; an upload exception moves it
    ''' to Respal\ErroralSubir and returns False.
    ''' </summary>
    Private Function mandandoagarverix(ByVal usuario As String, ByVal password As String, ByVal nombrearchivo As String) As Boolean
        Dim objCliente As New jalmetro.Servicevelnetro
        Dim resp_b As New jalmetro.UploadFile_Type
        Dim carpetasubirservidor As String
        Dim leercontenidodelArchivos As New oFile_Type
        Try
            If usuario = "9989" Or usuario = "9999" Or usuario = "0001" Then
                carpetasubirservidor = subirservidor & "\" & usuario
            Else
                carpetasubirservidor = subirservidor
            End If
            ' The whole file is read into one string, and that content is what UploadFile sends.
            leercontenidodelArchivos = Leercontenidodearchivo(salvar & nombrearchivo)
            If leercontenidodelArchivos.Status Then
                Dim contenido As String
                contenido = leercontenidodelArchivos.Contenido
                Try
                    ' Repeats the upload until the service reports success, at most three times; a
                    ' third failed status ends it as an exception does. The proxy is rebuilt on
                    ' every attempt.
                    Dim intentos As Integer = 0
                    While Not resp_b.Status
                        If intentos = 3 Then Throw New Exception(resp_b.DescErr)
                        intentos = intentos + 1
                        aviso.Text = "Mandando el archivo a Garverix: " & nombrearchivo
                        If cProxy.usar Then
                            CredencialesProxy()
                            Dim miProxy As New Net.WebProxy(cProxy.servidor, CInt(cProxy.puerto))
                            miProxy.Credentials = cr
                            objCliente.Proxy = miProxy
                        End If
                        resp_b = objCliente.UploadFile(usuario, password, ASN, nombrearchivo, contenido, carpetasubirservidor)
                        If resp_b.Status = False Then
                            aviso.Text = "Al subir el Backup " & resp_b.DescErr
                            EscribirErr("Al subir el Backup " & resp_b.DescErr)
                        End If
                    End While
                Catch ex As Exception
                    aviso.Text = "Error al subir el Backup... del Asn "
                    EscribirErr("Al subir el Backup " & nombrearchivo & " " & ex.Message)
                    If File.Exists(salvar & nombrearchivo) Then
                        mover(salvar, nombrearchivo, "Respal\ErroralSubir")
                    End If
                    Return False
                End Try
            End If
            ' A file that could not be read was not uploaded, and stays in salvar for borrarcuandoE.
            If Not resp_b.Status Then Return False
            ' The file moves to Respal only after a confirmed upload, which is how borrarcuandoE
            ' knows where to find earlier files.
            If File.Exists(salvar & nombrearchivo) Then
                mover(salvar, nombrearchivo, "Respal")
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Moves ruta &amp; archivo into ruta\carpetaMover, renamed without its last four characters.
    ''' Any existing target is deleted, then the file is copied and the source killed. ruta is
    ''' joined to archivo with no separator, so it must end with one. Every exception is swallowed,
    ''' so a failed move leaves the file where it was and the caller is not told.
    ''' </summary>
    Private Function mover(ByVal ruta As String, ByVal archivo As String, ByVal carpetaMover As String)
        Try
            CreaEstaCarpeta(ruta & "\" & carpetaMover)
            Dim largo As Integer = Len(archivo) - 4
            Dim numero_c As String = Mid(archivo, 1, largo)
            If File.Exists(ruta & "\" & carpetaMover & "\" & numero_c) Then
                Kill(ruta & "\" & carpetaMover & "\" & numero_c)
            End If
            File.Copy(ruta & archivo, ruta & "\" & carpetaMover & "\" & numero_c)
            Kill(ruta & archivo)
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Works like mover, but for a file that was already renamed: the source is ruta plus archivo
    ''' minus its last four characters, the form mover leaves in Respal.
    ''' </summary>
    Private Function moverE(ByVal ruta As String, ByVal archivo As String, ByVal carpetaMover As String)
        Try
            CreaEstaCarpeta(ruta & "\" & carpetaMover)
            Dim largo As Integer = Len(archivo) - 4
            Dim numero_c As String = Mid(archivo, 1, largo)
            If File.Exists(ruta & "\" & carpetaMover & "\" & numero_c) Then
                Kill(ruta & "\" & carpetaMover & "\" & numero_c)
            End If
            File.Copy(ruta & numero_c, ruta & "\" & carpetaMover & "\" & numero_c)
            Kill(ruta & numero_c)
        Catch ex As Exception
        End Try
    End Function
End Class
