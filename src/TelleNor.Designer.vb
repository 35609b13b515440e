#Region "Directivas"
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model


#End Region

Partial Class TelleNor
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms. 
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TelleNor))
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Me.cbedi = New System.Windows.Forms.ComboBox
        Me.aviso = New System.Windows.Forms.Label
        Me.cbOC = New System.Windows.Forms.ComboBox
        Me.txtcompra = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtprove = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtfecha = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtbacko = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtcantidadT = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtfactura = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtcajast = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtcostoT = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txthtrans = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtFtrans = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtlocalidad = New System.Windows.Forms.TextBox
        Me.cmddetalle = New System.Windows.Forms.Button
        Me.cmdcalcular = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.OpenFileASN = New System.Windows.Forms.OpenFileDialog
        Me.cmdenviar = New System.Windows.Forms.Button
        Me.spread_distribucionc = New FarPoint.Win.Spread.FpSpread
        Me.spread_distribucionc_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.spread_detalle = New FarPoint.Win.Spread.FpSpread
        Me.spread_detalle_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.spread_distribucion = New FarPoint.Win.Spread.FpSpread
        Me.spread_distribucion_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.cmdpdf = New System.Windows.Forms.Button
        Me.lblcliente = New System.Windows.Forms.Label
        Me.linkReportaso = New System.Windows.Forms.LinkLabel
        CType(Me.spread_distribucionc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spread_distribucionc_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spread_detalle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spread_detalle_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spread_distribucion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spread_distribucion_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbedi
        '
        Me.cbedi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbedi.Location = New System.Drawing.Point(488, 32)
        Me.cbedi.Name = "cbedi"
        Me.cbedi.Size = New System.Drawing.Size(128, 19)
        Me.cbedi.Sorted = True
        Me.cbedi.TabIndex = 0
        Me.cbedi.Visible = False
        '
        'aviso
        '
        Me.aviso.BackColor = System.Drawing.SystemColors.Control
        Me.aviso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.aviso.ForeColor = System.Drawing.Color.Red
        Me.aviso.Location = New System.Drawing.Point(8, 192)
        Me.aviso.Name = "aviso"
        Me.aviso.Size = New System.Drawing.Size(632, 24)
        Me.aviso.TabIndex = 1
        '
        'cbOC
        '
        Me.cbOC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbOC.Location = New System.Drawing.Point(248, 24)
        Me.cbOC.Name = "cbOC"
        Me.cbOC.Size = New System.Drawing.Size(128, 19)
        Me.cbOC.Sorted = True
        Me.cbOC.TabIndex = 2
        '
        'txtcompra
        '
        Me.txtcompra.Enabled = False
        Me.txtcompra.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcompra.Location = New System.Drawing.Point(8, 72)
        Me.txtcompra.Name = "txtcompra"
        Me.txtcompra.Size = New System.Drawing.Size(152, 22)
        Me.txtcompra.TabIndex = 3
        Me.txtcompra.Text = ""
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(488, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 24)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "EDI Confirmacion :"
        Me.Label1.Visible = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(248, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 16)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Orden de Compra :"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Orden de Compra :"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(168, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(128, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Numero de Proveedor :"
        '
        'txtprove
        '
        Me.txtprove.Enabled = False
        Me.txtprove.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtprove.Location = New System.Drawing.Point(168, 72)
        Me.txtprove.Name = "txtprove"
        Me.txtprove.Size = New System.Drawing.Size(152, 22)
        Me.txtprove.TabIndex = 7
        Me.txtprove.Text = ""
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(168, 104)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(136, 16)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Fecha de Cancelacion :"
        '
        'txtfecha
        '
        Me.txtfecha.Enabled = False
        Me.txtfecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtfecha.Location = New System.Drawing.Point(168, 120)
        Me.txtfecha.Name = "txtfecha"
        Me.txtfecha.Size = New System.Drawing.Size(152, 22)
        Me.txtfecha.TabIndex = 11
        Me.txtfecha.Text = ""
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(8, 104)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(112, 16)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Back Order :"
        '
        'txtbacko
        '
        Me.txtbacko.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtbacko.Location = New System.Drawing.Point(8, 120)
        Me.txtbacko.Name = "txtbacko"
        Me.txtbacko.Size = New System.Drawing.Size(152, 22)
        Me.txtbacko.TabIndex = 9
        Me.txtbacko.Text = ""
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(328, 104)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(112, 16)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Cantidad Total :"
        '
        'txtcantidadT
        '
        Me.txtcantidadT.Enabled = False
        Me.txtcantidadT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcantidadT.Location = New System.Drawing.Point(328, 120)
        Me.txtcantidadT.Name = "txtcantidadT"
        Me.txtcantidadT.Size = New System.Drawing.Size(152, 22)
        Me.txtcantidadT.TabIndex = 15
        Me.txtcantidadT.Text = ""
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(328, 56)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(112, 16)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Factura :"
        '
        'txtfactura
        '
        Me.txtfactura.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtfactura.Location = New System.Drawing.Point(328, 72)
        Me.txtfactura.Name = "txtfactura"
        Me.txtfactura.Size = New System.Drawing.Size(152, 22)
        Me.txtfactura.TabIndex = 13
        Me.txtfactura.Text = ""
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(488, 104)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(112, 16)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Total de Cajas :"
        '
        'txtcajast
        '
        Me.txtcajast.Enabled = False
        Me.txtcajast.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcajast.Location = New System.Drawing.Point(488, 120)
        Me.txtcajast.Name = "txtcajast"
        Me.txtcajast.Size = New System.Drawing.Size(152, 22)
        Me.txtcajast.TabIndex = 23
        Me.txtcajast.Text = ""
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(488, 56)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(144, 16)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "Costo Total Extendido :"
        '
        'txtcostoT
        '
        Me.txtcostoT.Enabled = False
        Me.txtcostoT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcostoT.Location = New System.Drawing.Point(488, 72)
        Me.txtcostoT.Name = "txtcostoT"
        Me.txtcostoT.Size = New System.Drawing.Size(152, 22)
        Me.txtcostoT.TabIndex = 21
        Me.txtcostoT.Text = ""
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(328, 152)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(128, 16)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Hora de Transmisión :"
        '
        'txthtrans
        '
        Me.txthtrans.Enabled = False
        Me.txthtrans.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txthtrans.Location = New System.Drawing.Point(328, 168)
        Me.txthtrans.Name = "txthtrans"
        Me.txthtrans.Size = New System.Drawing.Size(152, 22)
        Me.txthtrans.TabIndex = 19
        Me.txthtrans.Text = ""
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(168, 152)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(128, 16)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "Fecha de Transmisión :"
        '
        'txtFtrans
        '
        Me.txtFtrans.Enabled = False
        Me.txtFtrans.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFtrans.Location = New System.Drawing.Point(168, 168)
        Me.txtFtrans.Name = "txtFtrans"
        Me.txtFtrans.Size = New System.Drawing.Size(152, 22)
        Me.txtFtrans.TabIndex = 17
        Me.txtFtrans.Text = ""
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(8, 152)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(112, 16)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = "Localidad :"
        '
        'txtlocalidad
        '
        Me.txtlocalidad.Enabled = False
        Me.txtlocalidad.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtlocalidad.Location = New System.Drawing.Point(8, 168)
        Me.txtlocalidad.Name = "txtlocalidad"
        Me.txtlocalidad.Size = New System.Drawing.Size(152, 22)
        Me.txtlocalidad.TabIndex = 25
        Me.txtlocalidad.Text = ""
        '
        'cmddetalle
        '
        Me.cmddetalle.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmddetalle.Location = New System.Drawing.Point(384, 24)
        Me.cmddetalle.Name = "cmddetalle"
        Me.cmddetalle.Size = New System.Drawing.Size(48, 24)
        Me.cmddetalle.TabIndex = 27
        Me.cmddetalle.Text = "Detalle"
        '
        'cmdcalcular
        '
        Me.cmdcalcular.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdcalcular.Location = New System.Drawing.Point(568, 248)
        Me.cmdcalcular.Name = "cmdcalcular"
        Me.cmdcalcular.Size = New System.Drawing.Size(48, 24)
        Me.cmdcalcular.TabIndex = 28
        Me.cmdcalcular.Text = "&Calcular"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(240, 48)
        Me.PictureBox1.TabIndex = 29
        Me.PictureBox1.TabStop = False
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.MenuItem4, Me.MenuItem3})
        Me.MenuItem1.Text = "&Archivo"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 0
        Me.MenuItem2.Text = "&Importar"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 1
        Me.MenuItem4.Text = "&Usuario"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "&Salir"
        '
        'cmdenviar
        '
        Me.cmdenviar.Enabled = False
        Me.cmdenviar.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdenviar.Location = New System.Drawing.Point(568, 280)
        Me.cmdenviar.Name = "cmdenviar"
        Me.cmdenviar.Size = New System.Drawing.Size(48, 24)
        Me.cmdenviar.TabIndex = 30
        Me.cmdenviar.Text = "&Enviar"
        '
        'spread_distribucionc
        '
        Me.spread_distribucionc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spread_distribucionc.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spread_distribucionc.Location = New System.Drawing.Point(392, 360)
        Me.spread_distribucionc.Name = "spread_distribucionc"
        Me.spread_distribucionc.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spread_distribucionc_Sheet1})
        Me.spread_distribucionc.Size = New System.Drawing.Size(232, 176)
        Me.spread_distribucionc.TabIndex = 31
        Me.spread_distribucionc.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spread_distribucionc.Visible = False
        '
        'spread_distribucionc_Sheet1
        '
        Me.spread_distribucionc_Sheet1.Reset()
        Me.spread_distribucionc_Sheet1.ColumnCount = 2
        Me.spread_distribucionc_Sheet1.RowCount = 0
        Me.spread_distribucionc_Sheet1.ColumnHeader.Cells.Get(0, 0).Text = "# Tienda"
        Me.spread_distribucionc_Sheet1.ColumnHeader.Cells.Get(0, 1).Text = "Cantidad en Cajas"
        Me.spread_distribucionc_Sheet1.ColumnHeader.Columns.Default.Resizable = False
        Me.spread_distribucionc_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.spread_distribucionc_Sheet1.ColumnHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spread_distribucionc_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spread_distribucionc_Sheet1.ColumnHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spread_distribucionc_Sheet1.ColumnHeader.Rows.Get(0).Height = 19.0!
        Me.spread_distribucionc_Sheet1.Columns.Default.Resizable = False
        Me.spread_distribucionc_Sheet1.Columns.Default.Width = 80.0!
        Me.spread_distribucionc_Sheet1.Columns.Get(0).Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.spread_distribucionc_Sheet1.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spread_distribucionc_Sheet1.Columns.Get(0).Label = "# Tienda"
        Me.spread_distribucionc_Sheet1.Columns.Get(0).Locked = True
        Me.spread_distribucionc_Sheet1.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spread_distribucionc_Sheet1.Columns.Get(0).Width = 90.0!
        Me.spread_distribucionc_Sheet1.Columns.Get(1).Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.spread_distribucionc_Sheet1.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spread_distribucionc_Sheet1.Columns.Get(1).Label = "Cantidad en Cajas"
        Me.spread_distribucionc_Sheet1.Columns.Get(1).Locked = False
        Me.spread_distribucionc_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spread_distribucionc_Sheet1.Columns.Get(1).Width = 90.0!
        Me.spread_distribucionc_Sheet1.DefaultStyle.Font = New System.Drawing.Font("Tahoma", 6.75!)
        Me.spread_distribucionc_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spread_distribucionc_Sheet1.MaximumChange = 0
        Me.spread_distribucionc_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spread_distribucionc_Sheet1.RowHeader.Columns.Get(0).Width = 32.0!
        Me.spread_distribucionc_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.spread_distribucionc_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spread_distribucionc_Sheet1.RowHeader.Rows.Default.Resizable = False
        Me.spread_distribucionc_Sheet1.Rows.Default.Height = 18.0!
        Me.spread_distribucionc_Sheet1.Rows.Default.Resizable = False
        Me.spread_distribucionc_Sheet1.SheetName = "Sheet1"
        '
        'spread_detalle
        '
        Me.spread_detalle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spread_detalle.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spread_detalle.Location = New System.Drawing.Point(48, 240)
        Me.spread_detalle.Name = "spread_detalle"
        Me.spread_detalle.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spread_detalle_Sheet1})
        Me.spread_detalle.Size = New System.Drawing.Size(504, 96)
        Me.spread_detalle.TabIndex = 32
        Me.spread_detalle.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        '
        'spread_detalle_Sheet1
        '
        Me.spread_detalle_Sheet1.Reset()
        Me.spread_detalle_Sheet1.ColumnCount = 8
        Me.spread_detalle_Sheet1.RowCount = 0
        Me.spread_detalle_Sheet1.ColumnHeader.Cells.Get(0, 0).Text = "SKU"
        Me.spread_detalle_Sheet1.ColumnHeader.Cells.Get(0, 1).Text = "Estilo"
        Me.spread_detalle_Sheet1.ColumnHeader.Cells.Get(0, 2).Text = "Cantidad X SKU"
        Me.spread_detalle_Sheet1.ColumnHeader.Cells.Get(0, 3).Text = "Costo Unitario"
        Me.spread_detalle_Sheet1.ColumnHeader.Cells.Get(0, 4).Text = "Costo Total Ext"
        Me.spread_detalle_Sheet1.ColumnHeader.Columns.Default.Resizable = False
        Me.spread_detalle_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold)
        Me.spread_detalle_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spread_detalle_Sheet1.ColumnHeader.Rows.Get(0).Height = 19.0!
        Me.spread_detalle_Sheet1.Columns.Default.Resizable = False
        Me.spread_detalle_Sheet1.Columns.Get(0).Font = New System.Drawing.Font("Tahoma", 6.75!)
        Me.spread_detalle_Sheet1.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spread_detalle_Sheet1.Columns.Get(0).Label = "SKU"
        Me.spread_detalle_Sheet1.Columns.Get(0).Locked = True
        Me.spread_detalle_Sheet1.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spread_detalle_Sheet1.Columns.Get(0).Width = 90.0!
        TextCellType1.MaxLength = 15
        Me.spread_detalle_Sheet1.Columns.Get(1).CellType = TextCellType1
        Me.spread_detalle_Sheet1.Columns.Get(1).Font = New System.Drawing.Font("Tahoma", 6.75!)
        Me.spread_detalle_Sheet1.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spread_detalle_Sheet1.Columns.Get(1).Label = "Estilo"
        Me.spread_detalle_Sheet1.Columns.Get(1).Locked = True
        Me.spread_detalle_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spread_detalle_Sheet1.Columns.Get(1).Width = 90.0!
        Me.spread_detalle_Sheet1.Columns.Get(2).Font = New System.Drawing.Font("Tahoma", 6.75!)
        Me.spread_detalle_Sheet1.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spread_detalle_Sheet1.Columns.Get(2).Label = "Cantidad X SKU"
        Me.spread_detalle_Sheet1.Columns.Get(2).Locked = False
        Me.spread_detalle_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spread_detalle_Sheet1.Columns.Get(2).Width = 90.0!
        Me.spread_detalle_Sheet1.Columns.Get(3).Font = New System.Drawing.Font("Tahoma", 6.75!)
        Me.spread_detalle_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spread_detalle_Sheet1.Columns.Get(3).Label = "Costo Unitario"
        Me.spread_detalle_Sheet1.Columns.Get(3).Locked = True
        Me.spread_detalle_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spread_detalle_Sheet1.Columns.Get(3).Width = 90.0!
        Me.spread_detalle_Sheet1.Columns.Get(4).Font = New System.Drawing.Font("Tahoma", 6.75!)
        Me.spread_detalle_Sheet1.Columns.Get(4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spread_detalle_Sheet1.Columns.Get(4).Label = "Costo Total Ext"
        Me.spread_detalle_Sheet1.Columns.Get(4).Locked = True
        Me.spread_detalle_Sheet1.Columns.Get(4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spread_detalle_Sheet1.Columns.Get(4).Width = 90.0!
        Me.spread_detalle_Sheet1.Columns.Get(5).Visible = False
        Me.spread_detalle_Sheet1.Columns.Get(5).Width = 0.0!
        Me.spread_detalle_Sheet1.Columns.Get(6).Visible = False
        Me.spread_detalle_Sheet1.Columns.Get(6).Width = 0.0!
        Me.spread_detalle_Sheet1.Columns.Get(7).Visible = False
        Me.spread_detalle_Sheet1.Columns.Get(7).Width = 0.0!
        Me.spread_detalle_Sheet1.DefaultStyle.Font = New System.Drawing.Font("Tahoma", 6.75!)
        Me.spread_detalle_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spread_detalle_Sheet1.MaximumChange = 0
        Me.spread_detalle_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spread_detalle_Sheet1.RowHeader.Columns.Get(0).Width = 28.0!
        Me.spread_detalle_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.spread_detalle_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spread_detalle_Sheet1.RowHeader.Rows.Default.Resizable = False
        Me.spread_detalle_Sheet1.Rows.Default.Height = 19.0!
        Me.spread_detalle_Sheet1.Rows.Default.Resizable = False
        Me.spread_detalle_Sheet1.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.MultiRange
        Me.spread_detalle_Sheet1.SelectionStyle = FarPoint.Win.Spread.SelectionStyles.SelectionColors
        Me.spread_detalle_Sheet1.SheetName = "Sheet1"
        '
        'spread_distribucion
        '
        Me.spread_distribucion.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spread_distribucion.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spread_distribucion.Location = New System.Drawing.Point(24, 360)
        Me.spread_distribucion.Name = "spread_distribucion"
        Me.spread_distribucion.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spread_distribucion_Sheet1})
        Me.spread_distribucion.Size = New System.Drawing.Size(320, 176)
        Me.spread_distribucion.TabIndex = 33
        Me.spread_distribucion.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spread_distribucion.Visible = False
        '
        'spread_distribucion_Sheet1
        '
        Me.spread_distribucion_Sheet1.Reset()
        Me.spread_distribucion_Sheet1.ColumnCount = 4
        Me.spread_distribucion_Sheet1.RowCount = 1
        Me.spread_distribucion_Sheet1.ColumnHeader.Cells.Get(0, 0).Text = "SKU"
        Me.spread_distribucion_Sheet1.ColumnHeader.Cells.Get(0, 1).Text = "# Tienda"
        Me.spread_distribucion_Sheet1.ColumnHeader.Cells.Get(0, 2).Text = "Cantidad X Tienda"
        Me.spread_distribucion_Sheet1.ColumnHeader.Columns.Default.Resizable = True
        Me.spread_distribucion_Sheet1.ColumnHeader.DefaultStyle.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.spread_distribucion_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spread_distribucion_Sheet1.ColumnHeader.Rows.Get(0).Height = 19.0!
        Me.spread_distribucion_Sheet1.Columns.Default.Resizable = True
        Me.spread_distribucion_Sheet1.Columns.Get(0).Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.spread_distribucion_Sheet1.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spread_distribucion_Sheet1.Columns.Get(0).Label = "SKU"
        Me.spread_distribucion_Sheet1.Columns.Get(0).Locked = True
        Me.spread_distribucion_Sheet1.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spread_distribucion_Sheet1.Columns.Get(0).Width = 90.0!
        Me.spread_distribucion_Sheet1.Columns.Get(1).Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.spread_distribucion_Sheet1.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spread_distribucion_Sheet1.Columns.Get(1).Label = "# Tienda"
        Me.spread_distribucion_Sheet1.Columns.Get(1).Locked = True
        Me.spread_distribucion_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spread_distribucion_Sheet1.Columns.Get(1).Width = 90.0!
        Me.spread_distribucion_Sheet1.Columns.Get(2).Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.spread_distribucion_Sheet1.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spread_distribucion_Sheet1.Columns.Get(2).Label = "Cantidad X Tienda"
        Me.spread_distribucion_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spread_distribucion_Sheet1.Columns.Get(2).Width = 90.0!
        Me.spread_distribucion_Sheet1.Columns.Get(3).Visible = False
        Me.spread_distribucion_Sheet1.Columns.Get(3).Width = 0.0!
        Me.spread_distribucion_Sheet1.DefaultStyle.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.spread_distribucion_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spread_distribucion_Sheet1.MaximumChange = 0
        Me.spread_distribucion_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spread_distribucion_Sheet1.RowHeader.Columns.Get(0).Width = 27.0!
        Me.spread_distribucion_Sheet1.RowHeader.DefaultStyle.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.spread_distribucion_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spread_distribucion_Sheet1.RowHeader.Rows.Default.Resizable = False
        Me.spread_distribucion_Sheet1.Rows.Default.Height = 18.0!
        Me.spread_distribucion_Sheet1.Rows.Default.Resizable = False
        Me.spread_distribucion_Sheet1.SheetName = "Sheet1"
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(16, 224)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(104, 16)
        Me.Label20.TabIndex = 34
        Me.Label20.Text = "DETALLE"
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(16, 344)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(200, 16)
        Me.Label14.TabIndex = 35
        Me.Label14.Text = "DISTRIBUCION X TIENDA-SKU"
        Me.Label14.Visible = False
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(384, 344)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(208, 16)
        Me.Label15.TabIndex = 36
        Me.Label15.Text = "DISTRIBUCION X TIENDA CAJA"
        Me.Label15.Visible = False
        '
        'cmdpdf
        '
        Me.cmdpdf.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdpdf.Location = New System.Drawing.Point(568, 312)
        Me.cmdpdf.Name = "cmdpdf"
        Me.cmdpdf.Size = New System.Drawing.Size(48, 24)
        Me.cmdpdf.TabIndex = 38
        Me.cmdpdf.Text = "&PDF"
        '
        'lblcliente
        '
        Me.lblcliente.Location = New System.Drawing.Point(440, 8)
        Me.lblcliente.Name = "lblcliente"
        Me.lblcliente.Size = New System.Drawing.Size(200, 48)
        Me.lblcliente.TabIndex = 39
        '
        'linkReportaso
        '
        Me.linkReportaso.Location = New System.Drawing.Point(88, 216)
        Me.linkReportaso.Name = "linkReportaso"
        Me.linkReportaso.Size = New System.Drawing.Size(528, 24)
        Me.linkReportaso.TabIndex = 41
        Me.linkReportaso.Visible = False
        '
        'TelleNor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 11)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(640, 598)
        Me.Controls.Add(Me.linkReportaso)
        Me.Controls.Add(Me.lblcliente)
        Me.Controls.Add(Me.cmdpdf)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.spread_distribucion)
        Me.Controls.Add(Me.spread_detalle)
        Me.Controls.Add(Me.spread_distribucionc)
        Me.Controls.Add(Me.cmdenviar)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.cmdcalcular)
        Me.Controls.Add(Me.cmddetalle)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtlocalidad)
        Me.Controls.Add(Me.txtcajast)
        Me.Controls.Add(Me.txtcostoT)
        Me.Controls.Add(Me.txthtrans)
        Me.Controls.Add(Me.txtFtrans)
        Me.Controls.Add(Me.txtcantidadT)
        Me.Controls.Add(Me.txtfactura)
        Me.Controls.Add(Me.txtfecha)
        Me.Controls.Add(Me.txtbacko)
        Me.Controls.Add(Me.txtprove)
        Me.Controls.Add(Me.txtcompra)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbOC)
        Me.Controls.Add(Me.aviso)
        Me.Controls.Add(Me.cbedi)
        Me.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimumSize = New System.Drawing.Size(648, 632)
        Me.Name = "TelleNor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Asn Lanrotra versión 1.61"
        CType(Me.spread_distribucionc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spread_distribucionc_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spread_detalle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spread_detalle_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spread_distribucion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spread_distribucion_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
