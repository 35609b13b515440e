' Stand-in for the Garverix SOAP web service (Servicevelnetro). It answers what
' src/jalmetro/Reference.vb sends (SOAP 1.1, document/literal wrapped), keeps the mailboxes'
' files under a data folder, loads the report data into SQLite, and in place of the report
' renderer writes a plain one-page PDF that lists the order's rows.
' Start: dotnet run --project stubs/garverix [port] [data folder]
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml.Linq
Imports Microsoft.Data.Sqlite

''' <summary>
''' Serves one request at a time from the loop in Main: Atender dispatches on the local name of the
''' first element in the SOAP body, and any exception becomes a 500 response that carries a
''' soap:Server fault. Each operation's values go inside an element named after the operation plus
''' Result, which sits inside one named after it plus Response. borrar, generando_header and
''' reportaso return that Response element empty. Buzon builds mailbox paths under the data folder
''' set in Main. cargar runs a file uploaded there as SQL against SQLite, and a later GET under
''' /Reportes/ returns the PDF that reportaso writes.
''' </summary>
Module Programa
    Const Ns As String = "http://tempuri.org/WebServiceJalmetro/Servicevelnetro"
    Const SoapNs As String = "http://schemas.xmlsoap.org/soap/envelope/"
    Private datos As String

    Sub Main(args As String())
        Dim puerto As String = If(args.Length > 0, args(0), "8080")
        ' By default the data folder is stubs/garverix/data, three levels above bin/Debug/net10.0.
        datos = Path.GetFullPath(If(args.Length > 1, args(1), Path.Combine(AppContext.BaseDirectory, "..", "..", "..", "data")))
        Directory.CreateDirectory(datos)
        Dim oyente As New HttpListener
        oyente.Prefixes.Add("http://127.0.0.1:" & puerto & "/")
        oyente.Start()
        Console.WriteLine("Garverix stand-in listening on http://127.0.0.1:" & puerto & "/, data in " & datos)
        Do
            Dim ctx As HttpListenerContext = oyente.GetContext()
            Try
                Atender(ctx)
            Catch ex As Exception
                Console.Error.WriteLine(ex.Message)
                Responder(ctx, 500, New XElement(XName.Get("Fault", SoapNs),
                    New XElement("faultcode", "soap:Server"), New XElement("faultstring", ex.Message)))
            End Try
        Loop
    End Sub

    Private Sub Atender(ctx As HttpListenerContext)
        Dim ruta As String = ctx.Request.Url.AbsolutePath
        If ctx.Request.HttpMethod = "GET" AndAlso ruta.StartsWith("/Reportes/") Then
            Dim archivo As String = Path.Combine(datos, "Reportes", Path.GetFileName(Uri.UnescapeDataString(ruta)))
            ctx.Response.StatusCode = If(File.Exists(archivo), 200, 404)
            If File.Exists(archivo) Then
                ctx.Response.ContentType = "application/pdf"
                Dim bytes As Byte() = File.ReadAllBytes(archivo)
                ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
            End If
            ctx.Response.Close()
            Return
        End If
        If ctx.Request.HttpMethod <> "POST" OrElse Not ruta.EndsWith("/WebServiceJalmetro/Servicevelnetro.asmx") Then
            ctx.Response.StatusCode = 404
            ctx.Response.Close()
            Return
        End If
        Dim sobre As XDocument = XDocument.Load(ctx.Request.InputStream, LoadOptions.PreserveWhitespace)
        Dim op As XElement = sobre.Root.Element(XName.Get("Body", SoapNs)).Elements().First()
        Dim p = Function(nombre As String) CStr(op.Element(XName.Get(nombre, Ns)))
        Dim resultado As Object() = Nothing
        Select Case op.Name.LocalName
            Case "Valida"
                Dim nombre As String = Usuario(p("User"), p("Password"))
                resultado = {Campo("status", nombre IsNot Nothing), Campo("nombre", nombre)}
            Case "UploadFile"
                If Usuario(p("User"), p("Password")) Is Nothing Then
                    resultado = {Campo("Status", False), Campo("DescErr", "Usuario o password incorrecto")}
                Else
                    Dim destino As String = Buzon(p("buzon"), p("carpeta"), p("NombreArchivo"))
                    Directory.CreateDirectory(Path.GetDirectoryName(destino))
                    File.WriteAllText(destino, p("Contenido"))
                    resultado = {Campo("Status", True), Campo("DescErr", ""), Campo("nombre", p("NombreArchivo"))}
                End If
            Case "moverA"
                resultado = Mover(p("nombredelosarchivos"), p("buzon"), p("Corigen"), p("Ddestino"), CInt(p("tipoC")))
            Case "borrar"
                Dim archivo As String = Buzon(p("buzon"), p("carpeta"), p("archivo"))
                If File.Exists(archivo) Then File.Delete(archivo)
            Case "generando_header"
                Dim nombres As String() = {"oc", "border", "localidad", "nproveedor", "fechacancel", "fechat", "horat", "factura", "cantidadt", "costototal", "totaldecajas", "ncliente", "indice"}
                Using cn As SqliteConnection = Base()
                    Dim cmd As SqliteCommand = cn.CreateCommand()
                    cmd.CommandText = "INSERT INTO encabezado (" & String.Join(",", nombres) & ") VALUES (@" & String.Join(",@", nombres) & ")"
                    For Each nombre As String In nombres
                        cmd.Parameters.AddWithValue("@" & nombre, If(p(nombre), ""))
                    Next
                    cmd.ExecuteNonQuery()
                End Using
            Case "cargar"
                resultado = {Cargar(Buzon(p("buzon"), p("carpeta"), p("nombrearchivo")), p("Oc"), p("cliente"))}
            Case "reportaso"
                Reporte(p("oc"), p("ncliente"))
            Case Else
                Throw New InvalidOperationException("Operacion desconocida: " & op.Name.LocalName)
        End Select
        If resultado IsNot Nothing Then
            resultado = {New XElement(XName.Get(op.Name.LocalName & "Result", Ns), resultado)}
        End If
        Responder(ctx, 200, New XElement(XName.Get(op.Name.LocalName & "Response", Ns), resultado))
    End Sub

    Private Function Campo(nombre As String, valor As Object) As XElement
        Return New XElement(XName.Get(nombre, Ns), valor)
    End Function

    Private Sub Responder(ctx As HttpListenerContext, estado As Integer, contenido As XElement)
        Dim sobre As New XDocument(New XElement(XName.Get("Envelope", SoapNs),
            New XAttribute(XNamespace.Xmlns + "soap", SoapNs), New XElement(XName.Get("Body", SoapNs), contenido)))
        Dim bytes As Byte() = New UTF8Encoding(False).GetBytes(sobre.ToString(SaveOptions.DisableFormatting))
        ctx.Response.StatusCode = estado
        ctx.Response.ContentType = "text/xml; charset=utf-8"
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.Close()
    End Sub

    ''' <summary>The client's name for a line user|password|name of usuarios.txt, or Nothing.</summary>
    Private Function Usuario(nombre As String, clave As String) As String
        For Each linea As String In File.ReadAllLines(Path.Combine(AppContext.BaseDirectory, "usuarios.txt"))
            Dim partes As String() = linea.Split("|"c)
            If partes.Length >= 3 AndAlso partes(0) = nombre AndAlso partes(1) = clave Then Return partes(2)
        Next
        Return Nothing
    End Function

    ''' <summary>data/buzon/carpeta/archivo; a backslash in a folder name separates folders.</summary>
    Private Function Buzon(nombre As String, carpeta As String, archivo As String) As String
        Dim partes As New List(Of String) From {datos, nombre}
        partes.AddRange(If(carpeta, "").Split({"\"c, "/"c}, StringSplitOptions.RemoveEmptyEntries))
        partes.Add(Path.GetFileName(archivo))
        Return Path.Combine(partes.ToArray())
    End Function

    ''' <summary>tipoC 2 moves the file from one folder of the mailbox to another; 1 copies it.</summary>
    Private Function Mover(archivo As String, nombre As String, origen As String, destino As String, tipo As Integer) As Object()
        Dim desde As String = Buzon(nombre, origen, archivo)
        Dim hasta As String = Buzon(nombre, destino, archivo)
        If Not File.Exists(desde) Then
            Return {Campo("status", False), Campo("descerr", "No existe el archivo " & archivo & " en " & origen)}
        End If
        Directory.CreateDirectory(Path.GetDirectoryName(hasta))
        If tipo = 2 Then
            File.Move(desde, hasta, True)
        Else
            File.Copy(desde, hasta, True)
        End If
        Return {Campo("status", True), Campo("descerr", "")}
    End Function

    Private Function Base() As SqliteConnection
        Dim cn As New SqliteConnection("Data Source=" & Path.Combine(datos, "garverix.db"))
        cn.Open()
        Dim cmd As SqliteCommand = cn.CreateCommand()
        cmd.CommandText = "CREATE TABLE IF NOT EXISTS encabezado (oc, border, localidad, nproveedor, fechacancel, fechat, horat, factura, cantidadt, costototal, totaldecajas, ncliente, indice);" &
            "CREATE TABLE IF NOT EXISTS detalle (id, SKU, estilo, Cant_SKU, Costo_Unitario, Costo_Extendido, Tienda, Cant_Tienda, Tienda1, Cant_Tienda1, Tienda2, Cant_Tienda2, Tienda3, Cant_Tienda3, cliente);" &
            "CREATE TABLE IF NOT EXISTS tiendas (id, Tienda, Cant_Tienda, Tienda1, Cant_Tienda1, Tienda2, Cant_Tienda2, Tienda3, Cant_Tienda3, clientes);"
        cmd.ExecuteNonQuery()
        Return cn
    End Function

    ''' <summary>
    ''' Runs each line of the uploaded file, the client's own INSERT statements, in one transaction,
    ''' after removing the rows that an earlier load of the same order left in that table.
    ''' </summary>
    Private Function Cargar(archivo As String, oc As String, cliente As String) As String
        Try
            Using cn As SqliteConnection = Base(), tx As SqliteTransaction = cn.BeginTransaction()
                Dim filas As Integer = 0
                Dim lineas As String() = File.ReadAllLines(archivo)
                Dim tabla As String = If(lineas.Length > 0 AndAlso lineas(0).ToLower().Contains("into tiendas"), "tiendas", "detalle")
                Dim borrar As SqliteCommand = cn.CreateCommand()
                borrar.Transaction = tx
                borrar.CommandText = "DELETE FROM " & tabla & " WHERE id = @oc AND " & If(tabla = "tiendas", "clientes", "cliente") & " = @cliente"
                borrar.Parameters.AddWithValue("@oc", If(oc, ""))
                borrar.Parameters.AddWithValue("@cliente", If(cliente, ""))
                borrar.ExecuteNonQuery()
                For Each linea As String In lineas
                    If linea.Trim() = "" Then Continue For
                    Dim cmd As SqliteCommand = cn.CreateCommand()
                    cmd.Transaction = tx
                    cmd.CommandText = linea
                    filas += cmd.ExecuteNonQuery()
                Next
                tx.Commit()
                Return "Se cargaron " & filas & " registros de " & Path.GetFileName(archivo)
            End Using
        Catch ex As Exception
            Return "Error al cargar " & Path.GetFileName(archivo) & ": " & ex.Message
        End Try
    End Function

    Private Function Filas(cn As SqliteConnection, sql As String, oc As String, cliente As String) As List(Of String)
        Dim lista As New List(Of String)
        Dim cmd As SqliteCommand = cn.CreateCommand()
        cmd.CommandText = sql
        cmd.Parameters.AddWithValue("@oc", oc)
        cmd.Parameters.AddWithValue("@cliente", cliente)
        Using lector As SqliteDataReader = cmd.ExecuteReader()
            While lector.Read()
                Dim valores As New List(Of String)
                For i As Integer = 0 To lector.FieldCount - 1
                    Dim valor As String = Convert.ToString(lector.GetValue(i)).Trim()
                    If valor <> "" Then valores.Add(valor)
                Next
                lista.Add(String.Join("  ", valores))
            End While
        End Using
        Return lista
    End Function

    ''' <summary>Writes data/Reportes/oc.pdf with the order's header, detail rows and store rows.</summary>
    Private Sub Reporte(oc As String, cliente As String)
        Dim lineas As New List(Of String) From {"Reporte de la orden de compra " & oc & " - cliente " & cliente, ""}
        Using cn As SqliteConnection = Base()
            lineas.AddRange(Filas(cn, "SELECT * FROM encabezado WHERE oc = @oc AND ncliente = @cliente ORDER BY rowid DESC LIMIT 1", oc, cliente))
            lineas.Add("")
            lineas.Add("Detalle")
            lineas.AddRange(Filas(cn, "SELECT SKU, estilo, Cant_SKU, Costo_Unitario, Costo_Extendido, Tienda, Cant_Tienda, Tienda1, Cant_Tienda1, Tienda2, Cant_Tienda2, Tienda3, Cant_Tienda3 FROM detalle WHERE id = @oc AND cliente = @cliente", oc, cliente))
            lineas.Add("")
            lineas.Add("Tiendas")
            lineas.AddRange(Filas(cn, "SELECT Tienda, Cant_Tienda, Tienda1, Cant_Tienda1, Tienda2, Cant_Tienda2, Tienda3, Cant_Tienda3 FROM tiendas WHERE id = @oc AND clientes = @cliente", oc, cliente))
        End Using
        Dim texto As New StringBuilder("BT /F1 9 Tf 40 810 Td 11 TL")
        For Each linea As String In lineas
            texto.Append(" (" & linea.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)") & ") '")
        Next
        texto.Append(" ET")
        Dim objetos As String() = {
            "<< /Type /Catalog /Pages 2 0 R >>",
            "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
            "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 4 0 R >> >> /Contents 5 0 R >>",
            "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>",
            "<< /Length " & Encoding.Latin1.GetByteCount(texto.ToString()) & " >>" & vbLf & "stream" & vbLf & texto.ToString() & vbLf & "endstream"}
        Dim pdf As New StringBuilder("%PDF-1.4" & vbLf)
        Dim posiciones As New List(Of Integer)
        For i As Integer = 0 To objetos.Length - 1
            posiciones.Add(Encoding.Latin1.GetByteCount(pdf.ToString()))
            pdf.Append((i + 1) & " 0 obj" & vbLf & objetos(i) & vbLf & "endobj" & vbLf)
        Next
        Dim xref As Integer = Encoding.Latin1.GetByteCount(pdf.ToString())
        pdf.Append("xref" & vbLf & "0 " & (objetos.Length + 1) & vbLf & "0000000000 65535 f " & vbLf)
        For Each posicion As Integer In posiciones
            pdf.Append(posicion.ToString("0000000000") & " 00000 n " & vbLf)
        Next
        pdf.Append("trailer" & vbLf & "<< /Size " & (objetos.Length + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
        Directory.CreateDirectory(Path.Combine(datos, "Reportes"))
        File.WriteAllBytes(Path.Combine(datos, "Reportes", Path.GetFileName(oc & ".pdf")), Encoding.Latin1.GetBytes(pdf.ToString()))
    End Sub
End Module
