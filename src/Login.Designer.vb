Partial Class Login
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtusuario As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtpassword As System.Windows.Forms.TextBox
    Friend WithEvents chkproxy As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtservidor As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtpuerto As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtusuarioproxy As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtpasswordproxy As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtdominio As System.Windows.Forms.TextBox
    Friend WithEvents cmdaceptar As System.Windows.Forms.Button
    Friend WithEvents cmdcancelar As System.Windows.Forms.Button
    Friend WithEvents lblaviso As System.Windows.Forms.Label

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtusuario = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtpassword = New System.Windows.Forms.TextBox
        Me.chkproxy = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtservidor = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtpuerto = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtusuarioproxy = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtpasswordproxy = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtdominio = New System.Windows.Forms.TextBox
        Me.cmdaceptar = New System.Windows.Forms.Button
        Me.cmdcancelar = New System.Windows.Forms.Button
        Me.lblaviso = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 16)
        Me.Label1.Text = "Usuario :"
        '
        'txtusuario
        '
        Me.txtusuario.Location = New System.Drawing.Point(120, 8)
        Me.txtusuario.Name = "txtusuario"
        Me.txtusuario.Size = New System.Drawing.Size(200, 20)
        Me.txtusuario.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 16)
        Me.Label2.Text = "Password :"
        '
        'txtpassword
        '
        Me.txtpassword.Location = New System.Drawing.Point(120, 34)
        Me.txtpassword.Name = "txtpassword"
        Me.txtpassword.Size = New System.Drawing.Size(200, 20)
        Me.txtpassword.TabIndex = 1
        Me.txtpassword.PasswordChar = ChrW(42)
        '
        'chkproxy
        '
        Me.chkproxy.Location = New System.Drawing.Point(120, 60)
        Me.chkproxy.Name = "chkproxy"
        Me.chkproxy.Size = New System.Drawing.Size(160, 20)
        Me.chkproxy.TabIndex = 2
        Me.chkproxy.Text = "Usar proxy"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 89)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 16)
        Me.Label3.Text = "Servidor proxy :"
        '
        'txtservidor
        '
        Me.txtservidor.Location = New System.Drawing.Point(120, 86)
        Me.txtservidor.Name = "txtservidor"
        Me.txtservidor.Size = New System.Drawing.Size(200, 20)
        Me.txtservidor.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 115)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 16)
        Me.Label4.Text = "Puerto :"
        '
        'txtpuerto
        '
        Me.txtpuerto.Location = New System.Drawing.Point(120, 112)
        Me.txtpuerto.Name = "txtpuerto"
        Me.txtpuerto.Size = New System.Drawing.Size(200, 20)
        Me.txtpuerto.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 141)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 16)
        Me.Label5.Text = "Usuario proxy :"
        '
        'txtusuarioproxy
        '
        Me.txtusuarioproxy.Location = New System.Drawing.Point(120, 138)
        Me.txtusuarioproxy.Name = "txtusuarioproxy"
        Me.txtusuarioproxy.Size = New System.Drawing.Size(200, 20)
        Me.txtusuarioproxy.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 167)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 16)
        Me.Label6.Text = "Password proxy :"
        '
        'txtpasswordproxy
        '
        Me.txtpasswordproxy.Location = New System.Drawing.Point(120, 164)
        Me.txtpasswordproxy.Name = "txtpasswordproxy"
        Me.txtpasswordproxy.Size = New System.Drawing.Size(200, 20)
        Me.txtpasswordproxy.TabIndex = 6
        Me.txtpasswordproxy.PasswordChar = ChrW(42)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 193)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(104, 16)
        Me.Label7.Text = "Dominio :"
        '
        'txtdominio
        '
        Me.txtdominio.Location = New System.Drawing.Point(120, 190)
        Me.txtdominio.Name = "txtdominio"
        Me.txtdominio.Size = New System.Drawing.Size(200, 20)
        Me.txtdominio.TabIndex = 7
        '
        'cmdaceptar
        '
        Me.cmdaceptar.Location = New System.Drawing.Point(152, 240)
        Me.cmdaceptar.Name = "cmdaceptar"
        Me.cmdaceptar.Size = New System.Drawing.Size(80, 24)
        Me.cmdaceptar.TabIndex = 8
        Me.cmdaceptar.Text = "&Aceptar"
        '
        'cmdcancelar
        '
        Me.cmdcancelar.Location = New System.Drawing.Point(240, 240)
        Me.cmdcancelar.Name = "cmdcancelar"
        Me.cmdcancelar.Size = New System.Drawing.Size(80, 24)
        Me.cmdcancelar.TabIndex = 9
        Me.cmdcancelar.Text = "&Cancelar"
        '
        'lblaviso
        '
        Me.lblaviso.ForeColor = System.Drawing.Color.Red
        Me.lblaviso.Location = New System.Drawing.Point(8, 216)
        Me.lblaviso.Name = "lblaviso"
        Me.lblaviso.Size = New System.Drawing.Size(312, 20)
        '
        'Login
        '
        Me.AcceptButton = Me.cmdaceptar
        Me.CancelButton = Me.cmdcancelar
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(328, 272)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtusuario)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtpassword)
        Me.Controls.Add(Me.chkproxy)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtservidor)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtpuerto)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtusuarioproxy)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtpasswordproxy)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtdominio)
        Me.Controls.Add(Me.cmdaceptar)
        Me.Controls.Add(Me.cmdcancelar)
        Me.Controls.Add(Me.lblaviso)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Login"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Usuario de Garverix"
        Me.ResumeLayout(False)

    End Sub

End Class
