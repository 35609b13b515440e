Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens the real main window beside the files the program reads (creden.ps in its startup
''' folder), and answers the dialogs it shows: message boxes are read and closed, the Login
''' dialog is handed to the test.
''' </summary>
Public Class Ventana
    Implements IDisposable

    Public Shared ReadOnly Inicio As String = Application.StartupPath
    Public Shared ReadOnly Datos As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs", "garverix", "data"))
    Public Shared ReadOnly Buzon As String = Path.Combine(Datos, "Almacenes Lanrotra")
    Public Shared ReadOnly Salida As String = Path.Combine(Inicio, "TxtoutAG")
    Public Shared ReadOnly Credenciales As String = Path.Combine(Inicio, "creden.ps")
    Public Shared ReadOnly Errores As String = Path.Combine(Inicio, Format(Now, "ddMMyyyy") & ".err")

    Public ReadOnly Forma As FENDEVO.TelleNor
    Public ReadOnly Mensajes As New List(Of String)
    Public AlLogin As Action(Of Form)
    Private WithEvents reloj As New Timer With {.Interval = 50}

    Public Sub New(ByVal linea As String, Optional ByVal alLogin As Action(Of Form) = Nothing)
        If File.Exists(Credenciales) Then File.Delete(Credenciales)
        If linea IsNot Nothing Then File.WriteAllText(Credenciales, If(linea = "", "", linea & vbLf))
        If File.Exists(Errores) Then File.Delete(Errores)
        If Directory.Exists(Salida) Then Directory.Delete(Salida, True)
        Me.AlLogin = alLogin
        Forma = New FENDEVO.TelleNor
        reloj.Start()
        Try
            Forma.Show()
        Catch ex As NullReferenceException When Forma.IsDisposed
            ' Under Mono, a form that closes itself while loading ends Show this way.
        End Try
        Application.DoEvents()
    End Sub

    ''' <summary>Points the program's service setting at a port where nothing answers, until disposed.</summary>
    Public Shared Function ServicioCaido() As IDisposable
        Dim config As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
        Dim original As String = File.ReadAllText(config)
        File.WriteAllText(config, original.Replace("127.0.0.1:8080/WebService", "127.0.0.1:1/WebService"))
        Return New Restaurar(Sub() File.WriteAllText(config, original))
    End Function

    Private Class Restaurar
        Implements IDisposable
        Private ReadOnly accion As Action
        Public Sub New(ByVal accion As Action)
            Me.accion = accion
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            accion()
        End Sub
    End Class

    ''' <summary>
    ''' The file where the browser that xdg-open starts (set in BROWSER) writes each address it
    ''' is asked to open.
    ''' </summary>
    Public Shared Function Navegador() As String
        Dim abiertos As String = Path.Combine(Path.GetTempPath(), "abiertos.txt")
        Dim guion As String = Path.Combine(Path.GetTempPath(), "navegador.sh")
        File.WriteAllText(guion, "echo ""$1"" >> '" & abiertos & "'" & vbLf)
        File.Delete(abiertos)
        Environment.SetEnvironmentVariable("BROWSER", "sh " & guion)
        Return abiertos
    End Function

    ''' <summary>The addresses opened, waiting a little for the browser to open as many as expected.</summary>
    Public Shared Function Abiertos(ByVal archivo As String, ByVal cuantos As Integer) As String()
        For intento As Integer = 1 To 50
            If File.Exists(archivo) AndAlso File.ReadAllLines(archivo).Length >= cuantos Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return If(File.Exists(archivo), File.ReadAllLines(archivo), {})
    End Function

    ''' <summary>Imports the orders (by default those of Pedidos), then calculates and sends one of them.</summary>
    Public Sub Enviar(ByVal orden As String, Optional ByVal archivo As String = Nothing)
        Importar(If(archivo, Pedidos.Escribir("pedidos.csv")), orden)
        Pulsar("cmdcalcular")
        Pulsar("cmdenviar")
    End Sub

    ''' <summary>Fills and accepts the Login dialog.</summary>
    Public Shared Function Entrar(ByVal usuario As String, ByVal clave As String) As Action(Of Form)
        Return Sub(f)
                   Parte(Of TextBox)(f, "txtusuario").Text = usuario
                   Parte(Of TextBox)(f, "txtpassword").Text = clave
                   Parte(Of Button)(f, "cmdaceptar").PerformClick()
               End Sub
    End Function

    Private Sub reloj_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles reloj.Tick
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            If Not f.Visible OrElse TypeOf f Is FENDEVO.TelleNor Then Continue For
            If TypeOf f Is FENDEVO.Login Then
                AlLogin(f)
            Else
                ' Message boxes are read; other dialogs (the file dialog) are only closed.
                Dim texto As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                If texto IsNot Nothing Then Mensajes.Add(CStr(texto.GetValue(f)))
                f.Close()
            End If
        Next
    End Sub

    ''' <summary>A control or field of a form, found by its name.</summary>
    Public Shared Function Parte(Of T)(ByVal objeto As Object, ByVal nombre As String) As T
        Const Todo As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance
        Dim propiedad As PropertyInfo = objeto.GetType().GetProperty(nombre, Todo)
        If propiedad IsNot Nothing Then Return CType(propiedad.GetValue(objeto), T)
        Return CType(objeto.GetType().GetField(nombre, Todo).GetValue(objeto), T)
    End Function

    Public Function Parte(Of T)(ByVal nombre As String) As T
        Return Parte(Of T)(Forma, nombre)
    End Function

    Public Function Texto(ByVal nombre As String) As String
        Return Parte(Of Control)(nombre).Text
    End Function

    Public Sub Pulsar(ByVal nombre As String)
        Dim boton As Object = Parte(Of Object)(nombre)
        boton.PerformClick()
        Application.DoEvents()
    End Sub

    Public Function Hoja(ByVal nombre As String) As FarPoint.Win.Spread.SheetView
        Return Parte(Of FarPoint.Win.Spread.FpSpread)(nombre).Sheets(0)
    End Function

    ''' <summary>Types a value into a cell of a grid, as the user does.</summary>
    Public Sub Escribir(ByVal nombre As String, ByVal fila As Integer, ByVal columna As Integer, ByVal valor As String)
        Dim rejilla As DataGridView = CType(Parte(Of Control)(nombre).Controls(0), DataGridView)
        rejilla.Rows(fila).Cells(columna).Value = valor
    End Sub

    ''' <summary>Presses the mouse on a cell of a grid, as a click does.</summary>
    Public Sub Clic(ByVal nombre As String, ByVal fila As Integer, ByVal columna As Integer)
        Dim rejilla As DataGridView = CType(Parte(Of Control)(nombre).Controls(0), DataGridView)
        Dim celda As Rectangle = rejilla.GetCellDisplayRectangle(columna, fila, False)
        rejilla.GetType().GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(rejilla, {New MouseEventArgs(MouseButtons.Left, 1, celda.X + 2, celda.Y + 2, 0)})
        Application.DoEvents()
    End Sub

    ''' <summary>Imports an order file through Archivo > Importar and picks one order.</summary>
    Public Sub Importar(ByVal archivo As String, Optional ByVal orden As String = Nothing)
        Parte(Of OpenFileDialog)("OpenFileASN").FileName = archivo
        Pulsar("MenuItem2")
        If orden IsNot Nothing Then
            Dim combo As ComboBox = Parte(Of ComboBox)("cbOC")
            combo.SelectedIndex = -1
            combo.SelectedItem = orden
            Application.DoEvents()
        End If
    End Sub

    Public Shared Function Regla(ByVal nombre As String, ParamArray argumentos() As Object) As Object
        Return GetType(FENDEVO.TelleNor).Assembly.GetType("FENDEVO.formulas").GetMethod(nombre).Invoke(Nothing, argumentos)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        reloj.Stop()
        If Not Forma.IsDisposed Then Forma.Dispose()
        ' The program's startup folder here is the test host's: leave nothing behind in it.
        For Each archivo As String In {Credenciales, Errores}
            If File.Exists(archivo) Then File.Delete(archivo)
        Next
        For Each carpeta As String In {Salida, Path.Combine(Inicio, "temp")}
            If Directory.Exists(carpeta) Then Directory.Delete(carpeta, True)
        Next
    End Sub
End Class

''' <summary>An order file in the layout of ../shared/JOBS.md.</summary>
Public Module Pedidos
    Public Function Linea(ByVal oc As String, ByVal sku As String, ByVal estilo As String, ByVal cantidad As String, ByVal costo As String, ByVal tienda As String, ByVal porTienda As String) As String
        Return String.Join(",", {oc, "", "", "15/03/2027", "", "", "123456", "45", "", sku, "", estilo, "", cantidad, "", "0", costo, CStr(Val(costo) * Val(cantidad)), "", "PAR", tienda, porTienda})
    End Function

    ''' <summary>Order 1001 is distributed to stores 5 and 7; order 2002 has no distribution.</summary>
    Public Function Escribir(ByVal nombre As String, ParamArray lineas() As String) As String
        Dim archivo As String = Path.Combine(Path.GetTempPath(), nombre)
        If lineas.Length = 0 Then
            lineas = {Linea("1001", "111", "EST111", "10", "12.5", "5", "6"), Linea("1001", "111", "EST111", "10", "12.5", "7", "4"),
                      Linea("1001", "222", "EST222", "5", "20", "5", "3"), Linea("1001", "222", "EST222", "5", "20", "7", "2"),
                      "1001,FAC1001",
                      Linea("2002", "333", "EST333", "8", "10", "0", ""), Linea("2002", "444", "", "4", "5", "0", ""),
                      "2002,FAC2002"}
        End If
        File.WriteAllLines(archivo, New String() {"OC,cabecera"}.Concat(lineas))
        Return archivo
    End Function
End Module
