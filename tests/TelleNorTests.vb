''' <summary>
''' These tests drive the real main window through Ventana and check each job end to end: opening,
''' signing in from creden.ps or the Login dialog, importing an order file, showing and
''' recalculating its grids, sending the CSV files and producing the PDF report. Each test opens its
''' Ventana in Using, so creden.ps, the day's .err file and the output folder are reset before the
''' window opens and removed after it. The tests share those files and the stub data folder, which
''' is why test parallelization is disabled. Order data comes from Pedidos.Escribir. The steps
''' follow the program's own order: import and pick an order, press calcular, then enviar, then the
''' PDF button.
''' </summary>
Public Class TelleNorTests
    ''' <summary>
    ''' Pipe-separated credential line in the layout the program reads from creden.ps and writes
    ''' back after a sign-in, as the Login tests show.
    ''' </summary>
    Const Cliente As String = "1234|secreto|False|||||"

    <Fact>
    Public Sub Job01_AbreLaVentanaPrincipal()
        ' A stale file is placed in the program's temp folder before opening, so the test can show
        ' that start-up empties that folder.
        Directory.CreateDirectory(Path.Combine(Ventana.Inicio, "temp"))
        File.WriteAllText(Path.Combine(Ventana.Inicio, "temp", "viejo.txt"), "x")
        Using v As New Ventana(Cliente)
            Assert.Equal("Asn Lanrotra versión 1.61", v.Forma.Text)
            Assert.NotNull(v.Forma.Icon)
            Assert.Equal(New Size(240, 48), v.Parte(Of PictureBox)("PictureBox1").Image.Size)
            Dim archivo As MenuItem = v.Forma.Menu.MenuItems(0)
            ' Other tests reach these items by field name: MenuItem2 imports, MenuItem4 changes
            ' user and MenuItem3 exits.
            Assert.Equal({"&Archivo", "&Importar", "&Usuario", "&Salir"}, {archivo.Text}.Concat(archivo.MenuItems.Cast(Of MenuItem).Select(Function(m) m.Text)))
            Assert.Equal(3, v.Forma.Controls.OfType(Of FarPoint.Win.Spread.FpSpread).Count)
            Assert.Empty(Directory.GetFiles(Path.Combine(Ventana.Inicio, "temp")))
            ' Ventana's constructor deleted the output folder, so its presence shows the window
            ' recreates it on start.
            Assert.True(Directory.Exists(Ventana.Salida))
        End Using
    End Sub

    <Fact>
    Public Sub Job02_EntraConCredencialesGuardadas()
        Using v As New Ventana(Cliente)
            Assert.Equal("Calzado del Norte", v.Texto("lblcliente"))
            Assert.Empty(v.Mensajes)
        End Using
    End Sub

    <Fact>
    Public Sub Job02_ServicioCaidoCierraYPasswordIncorrectoNoEntra()
        ' Both resources share one Using and are disposed in reverse order, so the window goes
        ' first and the config file is restored after it.
        Using caido = Ventana.ServicioCaido(), v As New Ventana(Cliente)
            ' With nothing answering, the connection error is shown three times and also written
            ' to the day's .err file before the form disposes itself.
            Assert.Equal(3, v.Mensajes.Where(Function(m) m.StartsWith("Error de conexion con garverix")).Count)
            Assert.Contains("Error de conexion con garverix", File.ReadAllText(Ventana.Errores))
            Assert.True(v.Forma.IsDisposed)
        End Using
        ' After a wrong password, the window stays open with no customer name. Import and calcular
        ' still run, but enviar stops at a message box and writes no A file for order 2002.
        Using v As New Ventana("1234|malo|False|||||")
            Assert.Equal("", v.Texto("lblcliente"))
            v.Importar(Pedidos.Escribir("pedidos.csv"), "2002")
            v.Pulsar("cmdcalcular")
            v.Pulsar("cmdenviar")
            Assert.Contains("Verifique usuario y/o Password", v.Mensajes)
            Assert.False(File.Exists(Path.Combine(Ventana.Salida, "A002002A.CSV")))
        End Using
        ' An empty creden.ps is reported and left closed, so an order file can still be imported.
        Using v As New Ventana("")
            v.Importar(Pedidos.Escribir("pedidos.csv"))
            Assert.Equal({"1001", "2002"}, v.Parte(Of ComboBox)("cbOC").Items.Cast(Of String))
        End Using
    End Sub

    <Fact>
    Public Sub Job03_PrimeraEntradaPideElUsuario()
        ' Because no creden.ps exists, the Login dialog appears and Entrar fills and accepts it.
        ' The program then saves the credentials in the same line format the tests write, ending
        ' with a newline that is trimmed here.
        Using v As New Ventana(Nothing, Ventana.Entrar("1234", "secreto"))
            Assert.Equal("1234|secreto|False|||||", File.ReadAllText(Ventana.Credenciales).TrimEnd())
            Assert.Equal("Calzado del Norte", v.Texto("lblcliente"))
        End Using
        Dim aviso As String = Nothing
        ' Accepting an empty dialog leaves it open with a warning, so the label is read before
        ' cancelling. Cancelling writes no creden.ps and shows no customer.
        Using v As New Ventana(Nothing, Sub(f)
                                            Ventana.Parte(Of Button)(f, "cmdaceptar").PerformClick()
                                            aviso = Ventana.Parte(Of Label)(f, "lblaviso").Text
                                            Ventana.Parte(Of Button)(f, "cmdcancelar").PerformClick()
                                        End Sub)
            Assert.Equal("Debe capturar el usuario y el password", aviso)
            Assert.False(File.Exists(Ventana.Credenciales))
            Assert.Equal("", v.Texto("lblcliente"))
        End Using
    End Sub

    <Fact>
    Public Sub Job04_CambiaDeUsuario()
        Using v As New Ventana(Cliente)
            ' AlLogin is replaced after opening, so the timer answers the Login dialog that the
            ' Usuario item opens with another customer, and creden.ps is overwritten.
            v.AlLogin = Ventana.Entrar("9999", "prueba")
            v.Pulsar("MenuItem4")
            Assert.Equal("9999|prueba|False|||||", File.ReadAllText(Ventana.Credenciales).TrimEnd())
            Assert.Equal("Tiendas de Prueba 9999", v.Texto("lblcliente"))
        End Using
    End Sub

    <Fact>
    Public Sub Job05_ImportaUnArchivoDePedidos()
        Dim archivo As String = Pedidos.Escribir("pedidos.csv")
        Using v As New Ventana(Cliente)
            v.Importar(archivo)
            ' Importing copies the chosen file line for line into temp\pedidos.txt under the
            ' startup folder. The combo lists each order number once, in file order.
            Assert.Equal(File.ReadAllLines(archivo), File.ReadAllLines(Path.Combine(Ventana.Inicio, "temp", "pedidos.txt")))
            Assert.Equal({"1001", "2002"}, v.Parte(Of ComboBox)("cbOC").Items.Cast(Of String))
            ' An empty file name acts as a cancelled dialog. The program answers with a message
            ' box, which the timer records.
            v.Importar("")
            Assert.Contains("Debe seleccionar un archivo", v.Mensajes)
        End Using
    End Sub

    <Fact>
    Public Sub Job06_MuestraUnaOrdenConYSinDistribucion()
        Using v As New Ventana(Cliente)
            v.Importar(Pedidos.Escribir("pedidos.csv"), "1001")
            ' Totals for order 1001: 10 + 5 = 15 pairs, and 10 × 12.5 + 5 × 20 = 125 + 100 = 225.
            ' The detail grid has one row per SKU, the distribution one row per SKU and store, and
            ' the store grid lists 5 and 7.
            Assert.Equal({"1001", "123456", "15/03/2027", "45", "FAC1001", "15", "225"}, {"txtcompra", "txtprove", "txtfecha", "txtlocalidad", "txtfactura", "txtcantidadT", "txtcostoT"}.Select(AddressOf v.Texto))
            Dim detalle = v.Hoja("spread_detalle")
            Assert.Equal({"111", "EST111", "10", "222", "EST222", "5"}, {detalle.GetText(0, 0), detalle.GetText(0, 1), detalle.GetText(0, 2), detalle.GetText(1, 0), detalle.GetText(1, 1), detalle.GetText(1, 2)})
            Assert.Equal(4, v.Hoja("spread_distribucion").RowCount)
            Assert.Equal({"5", "7"}, {v.Hoja("spread_distribucionc").GetText(0, 0), v.Hoja("spread_distribucionc").GetText(1, 0)})
            Assert.True(v.Parte(Of Control)("spread_distribucion").Visible)
            ' Both maxima match the total plus 5% rounded up: 15 × 1.05 = 15.75 gives 16, and for
            ' order 2002, 12 × 1.05 = 12.6 gives 13.
            Assert.Equal("La cantidad máxima para esta orden de compra es: 16", v.Texto("aviso"))

            v.Importar(Pedidos.Escribir("pedidos.csv"), "2002")
            ' Order 2002 has no distribution: 8 + 4 = 12 pairs, 8 × 10 + 4 × 5 = 100, one box, and
            ' the distribution grid hidden.
            Assert.Equal({"FAC2002", "12", "100", "1"}, {"txtfactura", "txtcantidadT", "txtcostoT", "txtcajast"}.Select(AddressOf v.Texto))
            Assert.Equal(2, v.Hoja("spread_detalle").RowCount)
            Assert.False(v.Parte(Of Control)("spread_distribucion").Visible)
            Assert.Equal("La cantidad máxima para esta orden de compra es: 13", v.Texto("aviso"))

            ' An empty store field means no distribution, as 0 does.
            v.Importar(Pedidos.Escribir("sintienda.csv", Linea("4004", "555", "E555", "6", "10", "", "")), "4004")
            ' Six pairs at 10 give 60.
            Assert.Equal({"6", "60"}, {"txtcantidadT", "txtcostoT"}.Select(AddressOf v.Texto))
        End Using
    End Sub

    <Fact>
    Public Sub Job07_CalculaYHabilitaEnviar()
        Using v As New Ventana(Cliente)
            v.Importar(Pedidos.Escribir("pedidos.csv"), "1001")
            ' This raises store 5's quantity of SKU 111 from 6 to 7. Calculating sums the
            ' distribution back into the detail, so SKU 111 becomes 7 + 4 = 11 and the total 16,
            ' which is exactly the maximum, so sending is allowed.
            v.Escribir("spread_distribucion", 0, 2, "7")
            v.Pulsar("cmdcalcular")
            Assert.Equal("16", v.Texto("txtcantidadT"))
            Assert.Equal("11", v.Hoja("spread_detalle").GetText(0, 2))
            Assert.True(v.Parte(Of Button)("cmdenviar").Enabled)
            Assert.Empty(v.Mensajes)
        End Using
    End Sub

    <Fact>
    Public Sub Job07_UnClicEnLasCantidadesPideCalcularOtraVez()
        Using v As New Ventana(Cliente)
            ' After a full send, a mouse press on a quantity cell of either grid disables sending
            ' and the PDF until calcular runs again.
            v.Enviar("1001")
            For Each rejilla As String In {"spread_distribucion", "spread_detalle"}
                ' Clic presses inside the cell's display rectangle, so the cell must be on screen
                ' for the press to land on it.
                v.Clic(rejilla, 0, 2)
                Assert.False(v.Parte(Of Button)("cmdenviar").Enabled)
                Assert.False(v.Parte(Of Button)("cmdpdf").Enabled)
                v.Pulsar("cmdcalcular")
                Assert.True(v.Parte(Of Button)("cmdenviar").Enabled)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Job07_RechazaCantidadesQueNoCuadran()
        Using v As New Ventana(Cliente)
            v.Importar(Pedidos.Escribir("pedidos.csv"), "1001")
            ' SKU 111 becomes 8 + 4 = 12, above 10 × 1.05 = 10.5, so exactly one message appears
            ' and sending stays off.
            v.Escribir("spread_distribucion", 0, 2, "8")
            v.Pulsar("cmdcalcular")
            Assert.Equal({"La sumatoria de cantidades por SKU excede el 5% permitido"}, v.Mensajes)
            Assert.False(v.Parte(Of Button)("cmdenviar").Enabled)

            v.Mensajes.Clear()
            v.Importar(Pedidos.Escribir("pedidos.csv"), "2002")
            ' For order 2002 the detail grid is edited instead, with SKU 333 going from 8 to 10,
            ' above 8 × 1.05 = 8.4.
            v.Escribir("spread_detalle", 0, 2, "10")
            v.Pulsar("cmdcalcular")
            Assert.Equal({"La sumatoria de cantidades por SKU excede el 5% permitido"}, v.Mensajes)
            Assert.False(v.Parte(Of Button)("cmdenviar").Enabled)

            ' The lines of SKU 111 are split by SKU 222, so its detail rows and distribution sums differ.
            v.Mensajes.Clear()
            ' Each line's quantity equals its store share (6, 3 and 4), so only the split can
            ' raise the message.
            v.Importar(Pedidos.Escribir("partido.csv", Linea("3003", "111", "A", "6", "1", "5", "6"), Linea("3003", "222", "B", "3", "1", "5", "3"), Linea("3003", "111", "A", "4", "1", "7", "4")), "3003")
            v.Pulsar("cmdcalcular")
            Assert.Equal({"La sumatoria en el detalle del SKU: 111 es diferente a la sumatoria en la distribución"}, v.Mensajes)
            Assert.False(v.Parte(Of Button)("cmdenviar").Enabled)
        End Using
    End Sub
End Class

Public Class EnvioTests
    Const Cliente As String = "1234|secreto|False|||||"

    ''' <summary>
    ''' For each of the letters A, B, C, D and Z, the copy kept in Salida\Respal (named without
    ''' .CSV) and the copy in the given folder must both match the expected lines. contenidos must
    ''' therefore hold five arrays in that order.
    ''' </summary>
    Private Shared Sub Llegaron(ByVal carpeta As String, ByVal orden As String, ByVal ParamArray contenidos()() As String)
        For i As Integer = 0 To 4
            Dim nombre As String = "A" & orden & "ABCDZ"(i) & ".CSV"
            Assert.Equal(contenidos(i), File.ReadAllLines(Path.Combine(Ventana.Salida, "Respal", nombre.Replace(".CSV", ""))))
            Assert.Equal(contenidos(i), File.ReadAllLines(Path.Combine(carpeta, nombre)))
        Next
    End Sub

    <Fact>
    Public Sub Job08_EnviaLosArchivosConYSinDistribucion()
        Using v As New Ventana(Cliente)
            v.Enviar("1001")
            ' The transmission date and time are read from the window because they change on each
            ' run. The other fields are zero-padded to fixed widths: the order to 10, total pairs
            ' 15 to 7, cost 225 with two decimals, and the box count 2, one per store.
            Dim cabecera As String = "0000001001,00,00045,123456,150327," & v.Texto("txtFtrans") & "," & v.Texto("txthtrans") & ",FAC1001     ,0000015,00000000000225.00,0000002"
            Llegaron(Path.Combine(Ventana.Buzon, "backup"), "001001", {cabecera},
                     {"0000001001,00,00045,EST111         ,000000111,0000010,0000000000012.50,00000000000125.00",
                      "0000001001,00,00045,EST222         ,000000222,0000005,0000000000020.00,00000000000100.00"},
                     {"0000001001,00,00005,000000111,0000006", "0000001001,00,00007,000000111,0000004",
                      "0000001001,00,00005,000000222,0000003", "0000001001,00,00007,000000222,0000002"},
                     {"0000001001,00,5,0000001", "0000001001,00,7,0000001"},
                     {"", "", "", ""})
            Assert.True(File.Exists(Path.Combine(Ventana.Buzon, "A001001A.CSV")))
            ' The cobro folder is not cleaned between runs, so the newest file by write time for
            ' this customer and order is the one checked.
            Dim cobro As String = Directory.GetFiles(Path.Combine(Ventana.Buzon, "cobro"), "*_1234_1001.txt").OrderBy(AddressOf File.GetLastWriteTime).Last()
            Assert.Equal({"043,ASN,1234,1,1001"}, File.ReadAllLines(cobro))
            Assert.True(v.Parte(Of Button)("cmdpdf").Enabled)

            v.Enviar("2002")
            ' Without a distribution, C holds one empty line, and D holds one box line carrying
            ' location 45 where a store would go.
            cabecera = "0000002002,00,00045,123456,150327," & v.Texto("txtFtrans") & "," & v.Texto("txthtrans") & ",FAC2002     ,0000012,00000000000100.00,0000001"
            Llegaron(Path.Combine(Ventana.Buzon, "backup"), "002002", {cabecera},
                     {"0000002002,00,00045,EST333         ,000000333,0000008,0000000000010.00,00000000000080.00",
                      "0000002002,00,00045,SKU            ,000000444,0000004,0000000000005.00,00000000000020.00"},
                     {""}, {"0000002002,00,00045,0000001"}, {"", ""})
            Assert.Equal("Archivos enviados a GARVERIX", v.Texto("aviso"))
        End Using
    End Sub

    <Fact>
    Public Sub Job08_Cliente9999EnviaASuSubcarpeta()
        ' Customer 9999's backup goes to a subfolder named after it.
        Using v As New Ventana("9999|prueba|False|||||")
            v.Enviar("2002")
            Assert.True(File.Exists(Path.Combine(Ventana.Buzon, "backup", "9999", "A002002A.CSV")))
            Assert.NotEmpty(Directory.GetFiles(Path.Combine(Ventana.Buzon, "cobro"), "*_9999_2002.txt"))
            Assert.True(v.Parte(Of Button)("cmdpdf").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Job08_RevisaLaFactura()
        Using v As New Ventana(Cliente)
            v.Importar(Pedidos.Escribir("pedidos.csv"), "2002")
            v.Pulsar("cmdcalcular")
            ' Each invalid invoice stops sending before any backup, so Respal never appears in the
            ' output folder that Ventana's constructor cleared.
            For Each caso In {({"", "La Factura no puede ser nulo"}), ({"FAC-1", "La Factura solo puede contener números y letras"})}
                v.Parte(Of TextBox)("txtfactura").Text = caso(0)
                v.Pulsar("cmdenviar")
                Assert.Equal(caso(1), v.Texto("aviso"))
                Assert.False(Directory.Exists(Path.Combine(Ventana.Salida, "Respal")))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Job08_UnaSubidaFallidaDeshaceElEnvio()
        Using v As New Ventana(Cliente)
            v.Enviar("2002")
            ' A folder named like file C makes writing it fail during the upload. Finally removes
            ' the folder so later runs are not blocked.
            Dim bloqueo As String = Path.Combine(Ventana.Buzon, "antesbackup", "A002002C.CSV")
            Directory.CreateDirectory(bloqueo)
            Try
                v.Pulsar("cmdenviar")
            Finally
                Directory.Delete(bloqueo)
            End Try
            ' The failed upload removes files A to C from both the mailbox and backup, and moves
            ' the local copies into ErroralSubir folders. The PDF button stays off.
            Assert.StartsWith("Ocurrio un error al momento de enviar los archivos", v.Mensajes.Last())
            Assert.False(v.Parte(Of Button)("cmdpdf").Enabled)
            For Each letra As Char In "ABC"
                Assert.False(File.Exists(Path.Combine(Ventana.Buzon, "backup", "A002002" & letra & ".CSV")))
                Assert.False(File.Exists(Path.Combine(Ventana.Buzon, "A002002" & letra & ".CSV")))
                Assert.True(File.Exists(Path.Combine(Ventana.Salida, "Respal", "ErroralSubir", "A002002" & letra)))
            Next
            Assert.True(File.Exists(Path.Combine(Ventana.Salida, "ErroralSubir", "A002002D")))
        End Using
    End Sub

    <Fact>
    Public Sub Job09_GeneraElReportePdf()
        ' Navegador must run before the window opens, so BROWSER is already set and the record
        ' file is empty when the program opens a link.
        Dim abiertos As String = Ventana.Navegador()
        Using v As New Ventana(Cliente)
            ' Each case gives an order and two runs of text expected inside the PDF. For order
            ' 1001 the first run holds SKU, style, quantity, cost and amount followed by store and
            ' quantity pairs, and the second run holds stores with their box counts.
            For Each caso In {({"1001", "(111  EST111  10  12.5  125  5  6  7  4)", "(5  1  7  1)"}), ({"2002", "(333  EST333  8  10  80)", "(444  SKU  4  5  20)"})}
                v.Enviar(caso(0))
                v.Pulsar("cmdpdf")
                Dim pdf As String = File.ReadAllText(Path.Combine(Ventana.Datos, "Reportes", caso(0) & ".pdf"))
                Assert.Contains(caso(1), pdf)
                Assert.Contains(caso(2), pdf)
                ' The program opens this link in the browser, so after both orders the record
                ' holds both addresses in order.
                Assert.Equal("http://127.0.0.1:8080/Reportes/" & caso(0) & ".pdf", v.Texto("linkReportaso"))
                Assert.True(v.Parte(Of Control)("linkReportaso").Visible)
                Assert.Equal("PDF generado con éxito", v.Mensajes.Last())
            Next
            Assert.Equal({"http://127.0.0.1:8080/Reportes/1001.pdf", "http://127.0.0.1:8080/Reportes/2002.pdf"}, Ventana.Abiertos(abiertos, 2))

            ' A quote in a style stays inside its value in the report's data.
            v.Enviar("5005", Pedidos.Escribir("comilla.csv", Linea("5005", "111", "KID'S", "10", "12.5", "5", "6"), Linea("5005", "111", "KID'S", "10", "12.5", "7", "4"), "5005,FAC5005"))
            v.Pulsar("cmdpdf")
            Assert.Contains("(111  KID'S  10  12.5  125  5  6  7  4)", File.ReadAllText(Path.Combine(Ventana.Datos, "Reportes", "5005.pdf")))
        End Using
    End Sub

    <Fact>
    Public Sub Job09_UnPdfFallidoLoDiceYDejaLaVentanaLista()
        Using v As New Ventana(Cliente)
            v.Enviar("1001")
            ' A folder sits where the detail database file would be created, making that step
            ' fail. It is removed right after the click so the next Enviar works.
            Dim bloqueo As String = Path.Combine(Ventana.Salida, "detalle_1001_1234.db")
            Directory.CreateDirectory(bloqueo)
            v.Pulsar("cmdpdf")
            Directory.Delete(bloqueo)
            Assert.StartsWith("Error en el módulo Archivo Detalle PDF", v.Texto("aviso"))
            Assert.DoesNotContain("PDF generado con éxito", v.Mensajes)

            v.Enviar("2002")
            ' The service goes down only for the PDF click, after Enviar for order 2002 has
            ' already succeeded. The header step fails and the order combo is enabled again.
            Using caido = Ventana.ServicioCaido()
                v.Pulsar("cmdpdf")
            End Using
            Assert.Equal("Ocurrió un error al generar el Header ", v.Texto("aviso"))
            Assert.True(v.Parte(Of ComboBox)("cbOC").Enabled)

            ' The service keeps refusing the upload after a wrong password: three tries, then an error.
            v.AlLogin = Ventana.Entrar("1234", "malo")
            v.Pulsar("MenuItem4")
            v.Pulsar("cmdpdf")
            ' Only the last message is checked, the one shown after the retries run out.
            Assert.Equal("Error al subir el Detalle del PDF", v.Mensajes.Last())
            Assert.True(v.Parte(Of ComboBox)("cbOC").Enabled)
            Assert.DoesNotContain("PDF generado con éxito", v.Mensajes)
        End Using
    End Sub

    <Fact>
    Public Sub Job10_AbreElReporteOtraVez()
        Dim abiertos As String = Ventana.Navegador()
        Using v As New Ventana(Cliente)
            ' No report exists in this test, so the link text is set directly and the private
            ' handler is invoked by reflection. The handler opens that text in the browser.
            v.Parte(Of Control)("linkReportaso").Text = "http://127.0.0.1:8080/Reportes/1001.pdf"
            v.Forma.GetType().GetMethod("linkReportaso_LinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(v.Forma, {Nothing, New LinkLabelLinkClickedEventArgs(Nothing)})
            Assert.Equal({"http://127.0.0.1:8080/Reportes/1001.pdf"}, Ventana.Abiertos(abiertos, 1))
        End Using
    End Sub

    <Fact>
    Public Sub Job11_SalirCierraLaVentana()
        Using v As New Ventana(Cliente)
            ' After Salir the form is already disposed, so Ventana.Dispose skips disposing it
            ' again.
            v.Pulsar("MenuItem3")
            Assert.True(v.Forma.IsDisposed)
        End Using
    End Sub
End Class
