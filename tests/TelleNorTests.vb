Public Class TelleNorTests
    Const Cliente As String = "1234|secreto|False|||||"

    <Fact>
    Public Sub Job01_AbreLaVentanaPrincipal()
        Directory.CreateDirectory(Path.Combine(Ventana.Inicio, "temp"))
        File.WriteAllText(Path.Combine(Ventana.Inicio, "temp", "viejo.txt"), "x")
        Using v As New Ventana(Cliente)
            Assert.Equal("Asn Lanrotra versión 1.61", v.Forma.Text)
            Assert.NotNull(v.Forma.Icon)
            Assert.Equal(New Size(240, 48), v.Parte(Of PictureBox)("PictureBox1").Image.Size)
            Dim archivo As MenuItem = v.Forma.Menu.MenuItems(0)
            Assert.Equal({"&Archivo", "&Importar", "&Usuario", "&Salir"}, {archivo.Text}.Concat(archivo.MenuItems.Cast(Of MenuItem).Select(Function(m) m.Text)))
            Assert.Equal(3, v.Forma.Controls.OfType(Of FarPoint.Win.Spread.FpSpread).Count)
            Assert.Empty(Directory.GetFiles(Path.Combine(Ventana.Inicio, "temp")))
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
End Class
