Public Class Login
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Writes the one line of creden.ps that Form1_Load and MenuItem4 read: user, password, proxy
    ''' flag, proxy server, port, proxy user, proxy password and domain, separated by "|".
    ''' </summary>
    Private Sub cmdaceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdaceptar.Click
        If Trim(txtusuario.Text) = "" Or txtpassword.Text = "" Then
            lblaviso.Text = "Debe capturar el usuario y el password"
            Exit Sub
        End If
        FileOpen(1, Application.StartupPath & "\creden.ps", OpenMode.Output)
        PrintLine(1, Trim(txtusuario.Text) & "|" & txtpassword.Text & "|" & chkproxy.Checked & "|" & txtservidor.Text & "|" & _
            txtpuerto.Text & "|" & txtusuarioproxy.Text & "|" & txtpasswordproxy.Text & "|" & txtdominio.Text)
        FileClose(1)
        Me.Close()
    End Sub

    Private Sub cmdcancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdcancelar.Click
        Me.Close()
    End Sub
End Class
