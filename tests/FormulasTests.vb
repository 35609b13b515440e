''' <summary>The rules of Formulas.vb that files A to D rest on.</summary>
Public Class FormulasTests

    ''' <summary>
    ''' Each case reaches the program's Formato rule through Ventana.Regla by reflection. Empty text
    ''' still yields zeros at the given width and decimals. Text longer than the width keeps its
    ''' rightmost digits, so 1234567 at width 5 gives 34567.
    ''' </summary>
    <Theory>
    <InlineData("", 5, 0, "00000")>
    <InlineData("", 6, 2, "000.00")>
    <InlineData("12.5", 8, 2, "00012.50")>
    <InlineData("1234567", 5, 0, "34567")>
    Public Sub Formato_RellenaConCerosYCortaAlAncho(ByVal texto As String, ByVal ancho As Integer, ByVal decimales As Integer, ByVal esperado As String)
        Assert.Equal(esperado, CStr(Ventana.Regla("Formato", texto, ancho, decimales)))
    End Sub

    <Theory>
    <InlineData("FAC1001", True)>
    <InlineData("", False)>
    <InlineData("FAC-1", False)>
    Public Sub Alfanumerico_SoloAceptaLetrasYNumeros(ByVal factura As String, ByVal esperado As Boolean)
        ' A hyphen, as in FAC-1, makes the check fail, and so does an empty invoice.
        Assert.Equal(esperado, CBool(Ventana.Regla("Alfanumerico", factura)))
    End Sub

    <Fact>
    Public Sub GruposCompletosNGsobran_AgrupanLasTiendasDeCuatroEnCuatro()
        Assert.True(CBool(Ventana.Regla("GruposCompletos", 8)))
        Assert.False(CBool(Ventana.Regla("GruposCompletos", 10)))
        ' Ten stores are 2 × 4 + 2, so they are not whole groups of four and 2 are left over. NG
        ' returns 2 or 3 depending on its flag.
        Assert.Equal(2, CInt(Ventana.Regla("NG", 10, True)))
        Assert.Equal(3, CInt(Ventana.Regla("NG", 10, False)))
        Assert.Equal(2, CInt(Ventana.Regla("sobran", 10)))
    End Sub

    <Fact>
    Public Sub Leer_long_OC_TomaElAnchoDeFormato_OC()
        ' formato_OC.txt sits in the startup folder. When it is missing or not numeric, the width
        ' falls back to 10. Finally deletes it so other tests see the default.
        Dim archivo As String = Path.Combine(Ventana.Inicio, "formato_OC.txt")
        Try
            File.Delete(archivo)
            Assert.Equal(10, CInt(Ventana.Regla("Leer_long_OC")))
            File.WriteAllText(archivo, "8" & vbLf)
            Assert.Equal(8, CInt(Ventana.Regla("Leer_long_OC")))
            File.WriteAllText(archivo, "ocho" & vbLf)
            Assert.Equal(10, CInt(Ventana.Regla("Leer_long_OC")))
        Finally
            File.Delete(archivo)
        End Try
    End Sub
End Class
