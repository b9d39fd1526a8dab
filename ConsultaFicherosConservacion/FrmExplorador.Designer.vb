Partial Class FrmExplorador
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.tabOpciones = New System.Windows.Forms.Panel()
        Me.LgES = New System.Windows.Forms.Button()
        Me.LgEN = New System.Windows.Forms.Button()
        Me.BtnNuevo = New System.Windows.Forms.Button()
        Me.btnAbrirFicheros = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.tabResultados = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.gbBasesImp = New System.Windows.Forms.GroupBox()
        Me.lblIvas2 = New System.Windows.Forms.Label()
        Me.lblRecargo = New System.Windows.Forms.Label()
        Me.lblIvas1 = New System.Windows.Forms.Label()
        Me.lblImpuesto = New System.Windows.Forms.Label()
        Me.lblIvas0 = New System.Windows.Forms.Label()
        Me.txtIva2 = New System.Windows.Forms.TextBox()
        Me.txtCuotaImp = New System.Windows.Forms.TextBox()
        Me.txtBaseImp = New System.Windows.Forms.TextBox()
        Me.cboIvas2 = New System.Windows.Forms.ComboBox()
        Me.cboRecargo = New System.Windows.Forms.ComboBox()
        Me.cboIvas1 = New System.Windows.Forms.ComboBox()
        Me.cboImpuesto = New System.Windows.Forms.ComboBox()
        Me.cboIvas0 = New System.Windows.Forms.ComboBox()
        Me.lvwImpuestos = New System.Windows.Forms.ListView()
        Me.gbDatos = New System.Windows.Forms.GroupBox()
        Me.cboMoneda = New System.Windows.Forms.ComboBox()
        Me.lblMoneda = New System.Windows.Forms.Label()
        Me.txtNArchivo = New System.Windows.Forms.TextBox()
        Me.txtFactura1 = New System.Windows.Forms.TextBox()
        Me.cboNumArchivo = New System.Windows.Forms.ComboBox()
        Me.cboFactura1 = New System.Windows.Forms.ComboBox()
        Me.txtCif = New System.Windows.Forms.TextBox()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.lblCifNif = New System.Windows.Forms.Label()
        Me.lblNumArchivo = New System.Windows.Forms.Label()
        Me.lblNumero = New System.Windows.Forms.Label()
        Me.lblFactura1 = New System.Windows.Forms.Label()
        Me.gbEntidades = New System.Windows.Forms.GroupBox()
        Me.btnLimpiarCamposBusqueda = New System.Windows.Forms.Button()
        Me.btnBuscarFacturas = New System.Windows.Forms.Button()
        Me.lvwProveedores = New System.Windows.Forms.ListView()
        Me.gbFechas = New System.Windows.Forms.GroupBox()
        Me.TxtFactura0 = New System.Windows.Forms.TextBox()
        Me.TxtEmision2 = New System.Windows.Forms.DateTimePicker()
        Me.TxtRecepcion2 = New System.Windows.Forms.DateTimePicker()
        Me.TxtRecepcion1 = New System.Windows.Forms.DateTimePicker()
        Me.TxtEmision1 = New System.Windows.Forms.DateTimePicker()
        Me.cboClaseIRPF = New System.Windows.Forms.ComboBox()
        Me.lblTipoIRPF = New System.Windows.Forms.Label()
        Me.cmbFactura0 = New System.Windows.Forms.ComboBox()
        Me.lblRecepcion2 = New System.Windows.Forms.Label()
        Me.cboTipoIRPF = New System.Windows.Forms.ComboBox()
        Me.lblEmision2 = New System.Windows.Forms.Label()
        Me.lblFactura0 = New System.Windows.Forms.Label()
        Me.lblClaseIRPF = New System.Windows.Forms.Label()
        Me.lblRecepcion1 = New System.Windows.Forms.Label()
        Me.lblEmision1 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ContenedorFacturas = New System.Windows.Forms.Panel()
        Me.TabListados = New System.Windows.Forms.TabControl()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.LvFacturas = New System.Windows.Forms.ListView()
        Me.LvAdjuntos = New System.Windows.Forms.ListView()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnNotSelAdj = New System.Windows.Forms.Button()
        Me.BtnSelAdj = New System.Windows.Forms.Button()
        Me.ContListadoOpc = New System.Windows.Forms.Panel()
        Me.LblEmisor = New System.Windows.Forms.Label()
        Me.BtnExtender = New System.Windows.Forms.Button()
        Me.BtnFirma = New System.Windows.Forms.Button()
        Me.BtnNotSel = New System.Windows.Forms.Button()
        Me.BtnSel = New System.Windows.Forms.Button()
        Me.BtnExportar = New System.Windows.Forms.Button()
        Me.BtnImprimir = New System.Windows.Forms.Button()
        Me.BtnEnviar = New System.Windows.Forms.Button()
        Me.BtnGrabar = New System.Windows.Forms.Button()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.ContGdViewer = New System.Windows.Forms.Panel()
        Me.GdViewer = New GdPicture9.GdViewer()
        Me.ContGdViewerToolBarT = New System.Windows.Forms.Panel()
        Me.lblPaginas = New System.Windows.Forms.Label()
        Me.ContGdViewerToolBarR = New System.Windows.Forms.Panel()
        Me.BtnAncho = New System.Windows.Forms.Button()
        Me.BtnAlto = New System.Windows.Forms.Button()
        Me.BtnTotal = New System.Windows.Forms.Button()
        Me.BtnGirar = New System.Windows.Forms.Button()
        Me.BtnRotarDer = New System.Windows.Forms.Button()
        Me.BtnRotarIzq = New System.Windows.Forms.Button()
        Me.BtnMano = New System.Windows.Forms.Button()
        Me.BtnArea = New System.Windows.Forms.Button()
        Me.BtnMenos = New System.Windows.Forms.Button()
        Me.BtnMax = New System.Windows.Forms.Button()
        Me.BtnPuntero = New System.Windows.Forms.Button()
        Me.ContWbViewer = New System.Windows.Forms.Panel()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.ContBtnDir = New System.Windows.Forms.Panel()
        Me.BtnSiguiente = New System.Windows.Forms.Button()
        Me.BtnUlt = New System.Windows.Forms.Button()
        Me.BtnPrimera = New System.Windows.Forms.Button()
        Me.BtnAnterior = New System.Windows.Forms.Button()
        Me.BtnAbrirXml = New System.Windows.Forms.Button()
        Me.BtnAbrirPdf = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.LvFicherosAbiertos = New System.Windows.Forms.ListView()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.BtnQuitarSeleccion = New System.Windows.Forms.Button()
        Me.BtnDesSelTodosQuitar = New System.Windows.Forms.Button()
        Me.BtnSelTodosQuitar = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabEstado = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.tabOpciones.SuspendLayout()
        Me.tabResultados.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.gbBasesImp.SuspendLayout()
        Me.gbDatos.SuspendLayout()
        Me.gbEntidades.SuspendLayout()
        Me.gbFechas.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ContenedorFacturas.SuspendLayout()
        Me.TabListados.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.ContListadoOpc.SuspendLayout()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.ContGdViewer.SuspendLayout()
        Me.ContGdViewerToolBarT.SuspendLayout()
        Me.ContGdViewerToolBarR.SuspendLayout()
        Me.ContWbViewer.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.ContBtnDir.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.TabEstado.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabOpciones
        '
        Me.tabOpciones.Controls.Add(Me.LgES)
        Me.tabOpciones.Controls.Add(Me.LgEN)
        Me.tabOpciones.Controls.Add(Me.BtnNuevo)
        Me.tabOpciones.Controls.Add(Me.btnAbrirFicheros)
        Me.tabOpciones.Controls.Add(Me.TextBox1)
        Me.tabOpciones.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabOpciones.Location = New System.Drawing.Point(0, 0)
        Me.tabOpciones.Name = "tabOpciones"
        Me.tabOpciones.Size = New System.Drawing.Size(1008, 54)
        Me.tabOpciones.TabIndex = 2
        '
        'LgES
        '
        Me.LgES.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LgES.Location = New System.Drawing.Point(866, 14)
        Me.LgES.Name = "LgES"
        Me.LgES.Size = New System.Drawing.Size(39, 26)
        Me.LgES.TabIndex = 6
        Me.LgES.Text = "ES"
        Me.LgES.UseVisualStyleBackColor = True
        Me.LgES.Visible = False
        '
        'LgEN
        '
        Me.LgEN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LgEN.Location = New System.Drawing.Point(827, 14)
        Me.LgEN.Name = "LgEN"
        Me.LgEN.Size = New System.Drawing.Size(37, 26)
        Me.LgEN.TabIndex = 5
        Me.LgEN.Text = "EN"
        Me.LgEN.UseVisualStyleBackColor = True
        Me.LgEN.Visible = False
        '
        'BtnNuevo
        '
        Me.BtnNuevo.Image = My.Resources.Resources.nuevo
        Me.BtnNuevo.Location = New System.Drawing.Point(22, 9)
        Me.BtnNuevo.Name = "BtnNuevo"
        Me.BtnNuevo.Size = New System.Drawing.Size(72, 36)
        Me.BtnNuevo.TabIndex = 2
        Me.BtnNuevo.UseVisualStyleBackColor = True
        '
        'btnAbrirFicheros
        '
        Me.btnAbrirFicheros.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnAbrirFicheros.Image = My.Resources.Resources.PuntosOn
        Me.btnAbrirFicheros.Location = New System.Drawing.Point(912, 9)
        Me.btnAbrirFicheros.Name = "btnAbrirFicheros"
        Me.btnAbrirFicheros.Size = New System.Drawing.Size(72, 36)
        Me.btnAbrirFicheros.TabIndex = 1
        Me.btnAbrirFicheros.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Enabled = False
        Me.TextBox1.Location = New System.Drawing.Point(160, 18)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(661, 20)
        Me.TextBox1.TabIndex = 0
        '
        'tabResultados
        '
        Me.tabResultados.Controls.Add(Me.TabPage1)
        Me.tabResultados.Controls.Add(Me.TabPage2)
        Me.tabResultados.Controls.Add(Me.TabPage3)
        Me.tabResultados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabResultados.Location = New System.Drawing.Point(0, 54)
        Me.tabResultados.Name = "tabResultados"
        Me.tabResultados.SelectedIndex = 0
        Me.tabResultados.Size = New System.Drawing.Size(1008, 653)
        Me.tabResultados.TabIndex = 7
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.SplitContainer2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1000, 627)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Condiciones"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.gbBasesImp)
        Me.SplitContainer2.Panel1.Controls.Add(Me.gbDatos)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.gbEntidades)
        Me.SplitContainer2.Panel2.Controls.Add(Me.gbFechas)
        Me.SplitContainer2.Size = New System.Drawing.Size(994, 621)
        Me.SplitContainer2.SplitterDistance = 474
        Me.SplitContainer2.TabIndex = 0
        '
        'gbBasesImp
        '
        Me.gbBasesImp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbBasesImp.Controls.Add(Me.lblIvas2)
        Me.gbBasesImp.Controls.Add(Me.lblRecargo)
        Me.gbBasesImp.Controls.Add(Me.lblIvas1)
        Me.gbBasesImp.Controls.Add(Me.lblImpuesto)
        Me.gbBasesImp.Controls.Add(Me.lblIvas0)
        Me.gbBasesImp.Controls.Add(Me.txtIva2)
        Me.gbBasesImp.Controls.Add(Me.txtCuotaImp)
        Me.gbBasesImp.Controls.Add(Me.txtBaseImp)
        Me.gbBasesImp.Controls.Add(Me.cboIvas2)
        Me.gbBasesImp.Controls.Add(Me.cboRecargo)
        Me.gbBasesImp.Controls.Add(Me.cboIvas1)
        Me.gbBasesImp.Controls.Add(Me.cboImpuesto)
        Me.gbBasesImp.Controls.Add(Me.cboIvas0)
        Me.gbBasesImp.Controls.Add(Me.lvwImpuestos)
        Me.gbBasesImp.Location = New System.Drawing.Point(11, 179)
        Me.gbBasesImp.Name = "gbBasesImp"
        Me.gbBasesImp.Size = New System.Drawing.Size(450, 422)
        Me.gbBasesImp.TabIndex = 1
        Me.gbBasesImp.TabStop = False
        '
        'lblIvas2
        '
        Me.lblIvas2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblIvas2.AutoSize = True
        Me.lblIvas2.Location = New System.Drawing.Point(4, 390)
        Me.lblIvas2.Name = "lblIvas2"
        Me.lblIvas2.Size = New System.Drawing.Size(37, 13)
        Me.lblIvas2.TabIndex = 37
        Me.lblIvas2.Text = "lblIvas"
        '
        'lblRecargo
        '
        Me.lblRecargo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblRecargo.AutoSize = True
        Me.lblRecargo.Location = New System.Drawing.Point(3, 361)
        Me.lblRecargo.Name = "lblRecargo"
        Me.lblRecargo.Size = New System.Drawing.Size(58, 13)
        Me.lblRecargo.TabIndex = 36
        Me.lblRecargo.Text = "lblRecargo"
        '
        'lblIvas1
        '
        Me.lblIvas1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblIvas1.AutoSize = True
        Me.lblIvas1.Location = New System.Drawing.Point(4, 330)
        Me.lblIvas1.Name = "lblIvas1"
        Me.lblIvas1.Size = New System.Drawing.Size(37, 13)
        Me.lblIvas1.TabIndex = 35
        Me.lblIvas1.Text = "lblIvas"
        '
        'lblImpuesto
        '
        Me.lblImpuesto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblImpuesto.AutoSize = True
        Me.lblImpuesto.Location = New System.Drawing.Point(6, 298)
        Me.lblImpuesto.Name = "lblImpuesto"
        Me.lblImpuesto.Size = New System.Drawing.Size(60, 13)
        Me.lblImpuesto.TabIndex = 34
        Me.lblImpuesto.Text = "lblImpuesto"
        '
        'lblIvas0
        '
        Me.lblIvas0.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblIvas0.AutoSize = True
        Me.lblIvas0.Location = New System.Drawing.Point(6, 265)
        Me.lblIvas0.Name = "lblIvas0"
        Me.lblIvas0.Size = New System.Drawing.Size(58, 13)
        Me.lblIvas0.TabIndex = 33
        Me.lblIvas0.Text = "lblBaseImp"
        '
        'txtIva2
        '
        Me.txtIva2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtIva2.Location = New System.Drawing.Point(239, 386)
        Me.txtIva2.Name = "txtIva2"
        Me.txtIva2.Size = New System.Drawing.Size(198, 20)
        Me.txtIva2.TabIndex = 32
        Me.txtIva2.Tag = _Config_CuotaImp
        '
        'txtCuotaImp
        '
        Me.txtCuotaImp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCuotaImp.Location = New System.Drawing.Point(240, 326)
        Me.txtCuotaImp.Name = "txtCuotaImp"
        Me.txtCuotaImp.Size = New System.Drawing.Size(198, 20)
        Me.txtCuotaImp.TabIndex = 31
        Me.txtCuotaImp.Tag = _Config_TxtIva2
        '
        'txtBaseImp
        '
        Me.txtBaseImp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBaseImp.Location = New System.Drawing.Point(240, 259)
        Me.txtBaseImp.Name = "txtBaseImp"
        Me.txtBaseImp.Size = New System.Drawing.Size(198, 20)
        Me.txtBaseImp.TabIndex = 30
        Me.txtBaseImp.Tag = _Config_BaseImp
        '
        'cboIvas2
        '
        Me.cboIvas2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboIvas2.FormattingEnabled = True
        Me.cboIvas2.Location = New System.Drawing.Point(119, 386)
        Me.cboIvas2.Name = "cboIvas2"
        Me.cboIvas2.Size = New System.Drawing.Size(100, 21)
        Me.cboIvas2.TabIndex = 29
        '
        'cboRecargo
        '
        Me.cboRecargo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboRecargo.FormattingEnabled = True
        Me.cboRecargo.Location = New System.Drawing.Point(118, 355)
        Me.cboRecargo.Name = "cboRecargo"
        Me.cboRecargo.Size = New System.Drawing.Size(100, 21)
        Me.cboRecargo.TabIndex = 28
        '
        'cboIvas1
        '
        Me.cboIvas1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboIvas1.FormattingEnabled = True
        Me.cboIvas1.Location = New System.Drawing.Point(118, 326)
        Me.cboIvas1.Name = "cboIvas1"
        Me.cboIvas1.Size = New System.Drawing.Size(100, 21)
        Me.cboIvas1.TabIndex = 27
        '
        'cboImpuesto
        '
        Me.cboImpuesto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboImpuesto.FormattingEnabled = True
        Me.cboImpuesto.Location = New System.Drawing.Point(118, 292)
        Me.cboImpuesto.Name = "cboImpuesto"
        Me.cboImpuesto.Size = New System.Drawing.Size(100, 21)
        Me.cboImpuesto.TabIndex = 26
        '
        'cboIvas0
        '
        Me.cboIvas0.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboIvas0.FormattingEnabled = True
        Me.cboIvas0.Location = New System.Drawing.Point(118, 259)
        Me.cboIvas0.Name = "cboIvas0"
        Me.cboIvas0.Size = New System.Drawing.Size(100, 21)
        Me.cboIvas0.TabIndex = 25
        '
        'lvwImpuestos
        '
        Me.lvwImpuestos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwImpuestos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvwImpuestos.CheckBoxes = True
        Me.lvwImpuestos.Location = New System.Drawing.Point(6, 19)
        Me.lvwImpuestos.Name = "lvwImpuestos"
        Me.lvwImpuestos.Size = New System.Drawing.Size(432, 223)
        Me.lvwImpuestos.TabIndex = 2
        Me.lvwImpuestos.UseCompatibleStateImageBehavior = False
        '
        'gbDatos
        '
        Me.gbDatos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbDatos.Controls.Add(Me.cboMoneda)
        Me.gbDatos.Controls.Add(Me.lblMoneda)
        Me.gbDatos.Controls.Add(Me.txtNArchivo)
        Me.gbDatos.Controls.Add(Me.txtFactura1)
        Me.gbDatos.Controls.Add(Me.cboNumArchivo)
        Me.gbDatos.Controls.Add(Me.cboFactura1)
        Me.gbDatos.Controls.Add(Me.txtCif)
        Me.gbDatos.Controls.Add(Me.txtNumero)
        Me.gbDatos.Controls.Add(Me.lblCifNif)
        Me.gbDatos.Controls.Add(Me.lblNumArchivo)
        Me.gbDatos.Controls.Add(Me.lblNumero)
        Me.gbDatos.Controls.Add(Me.lblFactura1)
        Me.gbDatos.Location = New System.Drawing.Point(11, 7)
        Me.gbDatos.Name = "gbDatos"
        Me.gbDatos.Size = New System.Drawing.Size(450, 166)
        Me.gbDatos.TabIndex = 0
        Me.gbDatos.TabStop = False
        '
        'cboMoneda
        '
        Me.cboMoneda.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboMoneda.FormattingEnabled = True
        Me.cboMoneda.Location = New System.Drawing.Point(128, 131)
        Me.cboMoneda.Name = "cboMoneda"
        Me.cboMoneda.Size = New System.Drawing.Size(69, 21)
        Me.cboMoneda.TabIndex = 66
        '
        'lblMoneda
        '
        Me.lblMoneda.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMoneda.AutoSize = True
        Me.lblMoneda.Location = New System.Drawing.Point(6, 134)
        Me.lblMoneda.Name = "lblMoneda"
        Me.lblMoneda.Size = New System.Drawing.Size(56, 13)
        Me.lblMoneda.TabIndex = 65
        Me.lblMoneda.Text = "lblMoneda"
        '
        'txtNArchivo
        '
        Me.txtNArchivo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNArchivo.Location = New System.Drawing.Point(203, 102)
        Me.txtNArchivo.Name = "txtNArchivo"
        Me.txtNArchivo.Size = New System.Drawing.Size(235, 20)
        Me.txtNArchivo.TabIndex = 64
        '
        'txtFactura1
        '
        Me.txtFactura1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFactura1.Location = New System.Drawing.Point(204, 75)
        Me.txtFactura1.Name = "txtFactura1"
        Me.txtFactura1.Size = New System.Drawing.Size(234, 20)
        Me.txtFactura1.TabIndex = 63
        '
        'cboNumArchivo
        '
        Me.cboNumArchivo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboNumArchivo.FormattingEnabled = True
        Me.cboNumArchivo.Location = New System.Drawing.Point(128, 101)
        Me.cboNumArchivo.Name = "cboNumArchivo"
        Me.cboNumArchivo.Size = New System.Drawing.Size(69, 21)
        Me.cboNumArchivo.TabIndex = 62
        '
        'cboFactura1
        '
        Me.cboFactura1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboFactura1.FormattingEnabled = True
        Me.cboFactura1.Location = New System.Drawing.Point(128, 74)
        Me.cboFactura1.Name = "cboFactura1"
        Me.cboFactura1.Size = New System.Drawing.Size(69, 21)
        Me.cboFactura1.TabIndex = 61
        '
        'txtCif
        '
        Me.txtCif.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCif.Location = New System.Drawing.Point(128, 48)
        Me.txtCif.Name = "txtCif"
        Me.txtCif.Size = New System.Drawing.Size(310, 20)
        Me.txtCif.TabIndex = 60
        '
        'txtNumero
        '
        Me.txtNumero.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNumero.Location = New System.Drawing.Point(128, 22)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(310, 20)
        Me.txtNumero.TabIndex = 59
        '
        'lblCifNif
        '
        Me.lblCifNif.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCifNif.AutoSize = True
        Me.lblCifNif.Location = New System.Drawing.Point(6, 55)
        Me.lblCifNif.Name = "lblCifNif"
        Me.lblCifNif.Size = New System.Drawing.Size(42, 13)
        Me.lblCifNif.TabIndex = 56
        Me.lblCifNif.Text = "lblCifNif"
        '
        'lblNumArchivo
        '
        Me.lblNumArchivo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNumArchivo.AutoSize = True
        Me.lblNumArchivo.Location = New System.Drawing.Point(6, 108)
        Me.lblNumArchivo.Name = "lblNumArchivo"
        Me.lblNumArchivo.Size = New System.Drawing.Size(75, 13)
        Me.lblNumArchivo.TabIndex = 58
        Me.lblNumArchivo.Text = "lblNumArchivo"
        '
        'lblNumero
        '
        Me.lblNumero.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNumero.AutoSize = True
        Me.lblNumero.Location = New System.Drawing.Point(6, 29)
        Me.lblNumero.Name = "lblNumero"
        Me.lblNumero.Size = New System.Drawing.Size(54, 13)
        Me.lblNumero.TabIndex = 55
        Me.lblNumero.Text = "lblNumero"
        '
        'lblFactura1
        '
        Me.lblFactura1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFactura1.AutoSize = True
        Me.lblFactura1.Location = New System.Drawing.Point(6, 82)
        Me.lblFactura1.Name = "lblFactura1"
        Me.lblFactura1.Size = New System.Drawing.Size(53, 13)
        Me.lblFactura1.TabIndex = 57
        Me.lblFactura1.Text = "lblFactura"
        '
        'gbEntidades
        '
        Me.gbEntidades.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbEntidades.Controls.Add(Me.btnLimpiarCamposBusqueda)
        Me.gbEntidades.Controls.Add(Me.btnBuscarFacturas)
        Me.gbEntidades.Controls.Add(Me.lvwProveedores)
        Me.gbEntidades.Location = New System.Drawing.Point(11, 179)
        Me.gbEntidades.Name = "gbEntidades"
        Me.gbEntidades.Size = New System.Drawing.Size(488, 422)
        Me.gbEntidades.TabIndex = 2
        Me.gbEntidades.TabStop = False
        '
        'btnLimpiarCamposBusqueda
        '
        Me.btnLimpiarCamposBusqueda.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLimpiarCamposBusqueda.Image = My.Resources.Resources.limpiar
        Me.btnLimpiarCamposBusqueda.Location = New System.Drawing.Point(366, 381)
        Me.btnLimpiarCamposBusqueda.Name = "btnLimpiarCamposBusqueda"
        Me.btnLimpiarCamposBusqueda.Size = New System.Drawing.Size(58, 35)
        Me.btnLimpiarCamposBusqueda.TabIndex = 73
        Me.btnLimpiarCamposBusqueda.TabStop = False
        '
        'btnBuscarFacturas
        '
        Me.btnBuscarFacturas.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBuscarFacturas.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnBuscarFacturas.Image = My.Resources.Resources.buscar
        Me.btnBuscarFacturas.Location = New System.Drawing.Point(426, 381)
        Me.btnBuscarFacturas.Name = "btnBuscarFacturas"
        Me.btnBuscarFacturas.Size = New System.Drawing.Size(58, 35)
        Me.btnBuscarFacturas.TabIndex = 74
        Me.btnBuscarFacturas.TabStop = False
        '
        'lvwProveedores
        '
        Me.lvwProveedores.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwProveedores.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvwProveedores.CheckBoxes = True
        Me.lvwProveedores.Location = New System.Drawing.Point(3, 19)
        Me.lvwProveedores.Name = "lvwProveedores"
        Me.lvwProveedores.Size = New System.Drawing.Size(479, 354)
        Me.lvwProveedores.TabIndex = 1
        Me.lvwProveedores.UseCompatibleStateImageBehavior = False
        '
        'gbFechas
        '
        Me.gbFechas.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbFechas.Controls.Add(Me.TxtFactura0)
        Me.gbFechas.Controls.Add(Me.TxtEmision2)
        Me.gbFechas.Controls.Add(Me.TxtRecepcion2)
        Me.gbFechas.Controls.Add(Me.TxtRecepcion1)
        Me.gbFechas.Controls.Add(Me.TxtEmision1)
        Me.gbFechas.Controls.Add(Me.cboClaseIRPF)
        Me.gbFechas.Controls.Add(Me.lblTipoIRPF)
        Me.gbFechas.Controls.Add(Me.cmbFactura0)
        Me.gbFechas.Controls.Add(Me.lblRecepcion2)
        Me.gbFechas.Controls.Add(Me.cboTipoIRPF)
        Me.gbFechas.Controls.Add(Me.lblEmision2)
        Me.gbFechas.Controls.Add(Me.lblFactura0)
        Me.gbFechas.Controls.Add(Me.lblClaseIRPF)
        Me.gbFechas.Controls.Add(Me.lblRecepcion1)
        Me.gbFechas.Controls.Add(Me.lblEmision1)
        Me.gbFechas.Location = New System.Drawing.Point(11, 7)
        Me.gbFechas.Name = "gbFechas"
        Me.gbFechas.Size = New System.Drawing.Size(488, 166)
        Me.gbFechas.TabIndex = 1
        Me.gbFechas.TabStop = False
        '
        'TxtFactura0
        '
        Me.TxtFactura0.Location = New System.Drawing.Point(240, 105)
        Me.TxtFactura0.Name = "TxtFactura0"
        Me.TxtFactura0.Size = New System.Drawing.Size(248, 20)
        Me.TxtFactura0.TabIndex = 89
        '
        'TxtEmision2
        '
        Me.TxtEmision2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtEmision2.Location = New System.Drawing.Point(270, 23)
        Me.TxtEmision2.Name = "TxtEmision2"
        Me.TxtEmision2.Size = New System.Drawing.Size(100, 20)
        Me.TxtEmision2.TabIndex = 88
        Me.TxtEmision2.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'TxtRecepcion2
        '
        Me.TxtRecepcion2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtRecepcion2.Location = New System.Drawing.Point(270, 52)
        Me.TxtRecepcion2.Name = "TxtRecepcion2"
        Me.TxtRecepcion2.Size = New System.Drawing.Size(100, 20)
        Me.TxtRecepcion2.TabIndex = 87
        Me.TxtRecepcion2.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'TxtRecepcion1
        '
        Me.TxtRecepcion1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtRecepcion1.Location = New System.Drawing.Point(106, 52)
        Me.TxtRecepcion1.Name = "TxtRecepcion1"
        Me.TxtRecepcion1.Size = New System.Drawing.Size(100, 20)
        Me.TxtRecepcion1.TabIndex = 86
        Me.TxtRecepcion1.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'TxtEmision1
        '
        Me.TxtEmision1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtEmision1.Location = New System.Drawing.Point(106, 23)
        Me.TxtEmision1.Name = "TxtEmision1"
        Me.TxtEmision1.Size = New System.Drawing.Size(100, 20)
        Me.TxtEmision1.TabIndex = 85
        Me.TxtEmision1.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'cboClaseIRPF
        '
        Me.cboClaseIRPF.FormattingEnabled = True
        Me.cboClaseIRPF.Location = New System.Drawing.Point(106, 79)
        Me.cboClaseIRPF.Name = "cboClaseIRPF"
        Me.cboClaseIRPF.Size = New System.Drawing.Size(382, 21)
        Me.cboClaseIRPF.TabIndex = 84
        '
        'lblTipoIRPF
        '
        Me.lblTipoIRPF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTipoIRPF.AutoSize = True
        Me.lblTipoIRPF.Location = New System.Drawing.Point(374, 25)
        Me.lblTipoIRPF.Name = "lblTipoIRPF"
        Me.lblTipoIRPF.Size = New System.Drawing.Size(60, 13)
        Me.lblTipoIRPF.TabIndex = 83
        Me.lblTipoIRPF.Text = "lblTipoPorc"
        '
        'cmbFactura0
        '
        Me.cmbFactura0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbFactura0.FormattingEnabled = True
        Me.cmbFactura0.Location = New System.Drawing.Point(106, 105)
        Me.cmbFactura0.Name = "cmbFactura0"
        Me.cmbFactura0.Size = New System.Drawing.Size(128, 21)
        Me.cmbFactura0.TabIndex = 81
        '
        'lblRecepcion2
        '
        Me.lblRecepcion2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblRecepcion2.AutoSize = True
        Me.lblRecepcion2.Location = New System.Drawing.Point(217, 55)
        Me.lblRecepcion2.Name = "lblRecepcion2"
        Me.lblRecepcion2.Size = New System.Drawing.Size(54, 13)
        Me.lblRecepcion2.TabIndex = 78
        Me.lblRecepcion2.Text = "lblFrHasta"
        '
        'cboTipoIRPF
        '
        Me.cboTipoIRPF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTipoIRPF.FormattingEnabled = True
        Me.cboTipoIRPF.Location = New System.Drawing.Point(435, 22)
        Me.cboTipoIRPF.Name = "cboTipoIRPF"
        Me.cboTipoIRPF.Size = New System.Drawing.Size(47, 21)
        Me.cboTipoIRPF.TabIndex = 76
        '
        'lblEmision2
        '
        Me.lblEmision2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblEmision2.AutoSize = True
        Me.lblEmision2.Location = New System.Drawing.Point(215, 28)
        Me.lblEmision2.Name = "lblEmision2"
        Me.lblEmision2.Size = New System.Drawing.Size(57, 13)
        Me.lblEmision2.TabIndex = 74
        Me.lblEmision2.Text = "lblFeHasta"
        '
        'lblFactura0
        '
        Me.lblFactura0.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFactura0.AutoSize = True
        Me.lblFactura0.Location = New System.Drawing.Point(8, 108)
        Me.lblFactura0.Name = "lblFactura0"
        Me.lblFactura0.Size = New System.Drawing.Size(59, 13)
        Me.lblFactura0.TabIndex = 72
        Me.lblFactura0.Text = "lblFactura0"
        '
        'lblClaseIRPF
        '
        Me.lblClaseIRPF.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblClaseIRPF.AutoSize = True
        Me.lblClaseIRPF.Location = New System.Drawing.Point(8, 82)
        Me.lblClaseIRPF.Name = "lblClaseIRPF"
        Me.lblClaseIRPF.Size = New System.Drawing.Size(58, 13)
        Me.lblClaseIRPF.TabIndex = 71
        Me.lblClaseIRPF.Text = "lblClaseIrpf"
        '
        'lblRecepcion1
        '
        Me.lblRecepcion1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRecepcion1.AutoSize = True
        Me.lblRecepcion1.Location = New System.Drawing.Point(8, 55)
        Me.lblRecepcion1.Name = "lblRecepcion1"
        Me.lblRecepcion1.Size = New System.Drawing.Size(69, 13)
        Me.lblRecepcion1.TabIndex = 70
        Me.lblRecepcion1.Text = "lblRecepcion"
        '
        'lblEmision1
        '
        Me.lblEmision1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEmision1.AutoSize = True
        Me.lblEmision1.Location = New System.Drawing.Point(8, 28)
        Me.lblEmision1.Name = "lblEmision1"
        Me.lblEmision1.Size = New System.Drawing.Size(58, 13)
        Me.lblEmision1.TabIndex = 69
        Me.lblEmision1.Text = "lblFemision"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.SplitContainer1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1000, 627)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Resultados"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.ContenedorFacturas)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer4)
        Me.SplitContainer1.Size = New System.Drawing.Size(994, 621)
        Me.SplitContainer1.SplitterDistance = 474
        Me.SplitContainer1.TabIndex = 0
        '
        'ContenedorFacturas
        '
        Me.ContenedorFacturas.Controls.Add(Me.TabListados)
        Me.ContenedorFacturas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContenedorFacturas.Location = New System.Drawing.Point(0, 0)
        Me.ContenedorFacturas.Name = "ContenedorFacturas"
        Me.ContenedorFacturas.Size = New System.Drawing.Size(474, 621)
        Me.ContenedorFacturas.TabIndex = 0
        '
        'TabListados
        '
        Me.TabListados.Controls.Add(Me.TabPage5)
        Me.TabListados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabListados.Location = New System.Drawing.Point(0, 0)
        Me.TabListados.Name = "TabListados"
        Me.TabListados.SelectedIndex = 0
        Me.TabListados.Size = New System.Drawing.Size(474, 621)
        Me.TabListados.TabIndex = 0
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.SplitContainer3)
        Me.TabPage5.Controls.Add(Me.ContListadoOpc)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(466, 595)
        Me.TabPage5.TabIndex = 0
        Me.TabPage5.Text = "Listado Facturas"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(3, 71)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.LvFacturas)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.LvAdjuntos)
        Me.SplitContainer3.Panel2.Controls.Add(Me.Panel5)
        Me.SplitContainer3.Size = New System.Drawing.Size(460, 521)
        Me.SplitContainer3.SplitterDistance = 331
        Me.SplitContainer3.TabIndex = 1
        '
        'LvFacturas
        '
        Me.LvFacturas.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LvFacturas.CheckBoxes = True
        Me.LvFacturas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvFacturas.FullRowSelect = True
        Me.LvFacturas.GridLines = True
        Me.LvFacturas.Location = New System.Drawing.Point(0, 0)
        Me.LvFacturas.Name = _objeto_LvFacturas
        Me.LvFacturas.Size = New System.Drawing.Size(460, 331)
        Me.LvFacturas.TabIndex = 4
        Me.LvFacturas.UseCompatibleStateImageBehavior = False
        '
        'LvAdjuntos
        '
        Me.LvAdjuntos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LvAdjuntos.CheckBoxes = True
        Me.LvAdjuntos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvAdjuntos.FullRowSelect = True
        Me.LvAdjuntos.GridLines = True
        Me.LvAdjuntos.Location = New System.Drawing.Point(0, 44)
        Me.LvAdjuntos.Name = _objeto_LvAdjuntos
        Me.LvAdjuntos.Size = New System.Drawing.Size(460, 142)
        Me.LvAdjuntos.TabIndex = 9
        Me.LvAdjuntos.UseCompatibleStateImageBehavior = False
        '
        'Panel5
        '
        Me.Panel5.AutoSize = True
        Me.Panel5.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel5.Controls.Add(Me.Label1)
        Me.Panel5.Controls.Add(Me.BtnNotSelAdj)
        Me.Panel5.Controls.Add(Me.BtnSelAdj)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(460, 44)
        Me.Panel5.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 16)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Adjuntos"
        '
        'BtnNotSelAdj
        '
        Me.BtnNotSelAdj.Image = My.Resources.Resources.tick1
        Me.BtnNotSelAdj.Location = New System.Drawing.Point(114, 6)
        Me.BtnNotSelAdj.Name = "BtnNotSelAdj"
        Me.BtnNotSelAdj.Size = New System.Drawing.Size(36, 35)
        Me.BtnNotSelAdj.TabIndex = 22
        Me.BtnNotSelAdj.UseVisualStyleBackColor = True
        '
        'BtnSelAdj
        '
        Me.BtnSelAdj.Image = My.Resources.Resources.tick2
        Me.BtnSelAdj.Location = New System.Drawing.Point(72, 6)
        Me.BtnSelAdj.Name = "BtnSelAdj"
        Me.BtnSelAdj.Size = New System.Drawing.Size(36, 35)
        Me.BtnSelAdj.TabIndex = 21
        Me.BtnSelAdj.UseVisualStyleBackColor = True
        '
        'ContListadoOpc
        '
        Me.ContListadoOpc.BackColor = System.Drawing.Color.Transparent
        Me.ContListadoOpc.Controls.Add(Me.LblEmisor)
        Me.ContListadoOpc.Controls.Add(Me.BtnExtender)
        Me.ContListadoOpc.Controls.Add(Me.BtnFirma)
        Me.ContListadoOpc.Controls.Add(Me.BtnNotSel)
        Me.ContListadoOpc.Controls.Add(Me.BtnSel)
        Me.ContListadoOpc.Controls.Add(Me.BtnExportar)
        Me.ContListadoOpc.Controls.Add(Me.BtnImprimir)
        Me.ContListadoOpc.Controls.Add(Me.BtnEnviar)
        Me.ContListadoOpc.Controls.Add(Me.BtnGrabar)
        Me.ContListadoOpc.Dock = System.Windows.Forms.DockStyle.Top
        Me.ContListadoOpc.Location = New System.Drawing.Point(3, 3)
        Me.ContListadoOpc.Name = "ContListadoOpc"
        Me.ContListadoOpc.Size = New System.Drawing.Size(460, 68)
        Me.ContListadoOpc.TabIndex = 0
        Me.ContListadoOpc.Visible = False
        '
        'LblEmisor
        '
        Me.LblEmisor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblEmisor.BackColor = System.Drawing.Color.Transparent
        Me.LblEmisor.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LblEmisor.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblEmisor.Location = New System.Drawing.Point(7, -1)
        Me.LblEmisor.Name = "LblEmisor"
        Me.LblEmisor.Size = New System.Drawing.Size(447, 20)
        Me.LblEmisor.TabIndex = 20
        Me.LblEmisor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtnExtender
        '
        Me.BtnExtender.Location = New System.Drawing.Point(311, 19)
        Me.BtnExtender.Name = "BtnExtender"
        Me.BtnExtender.Size = New System.Drawing.Size(83, 36)
        Me.BtnExtender.TabIndex = 19
        Me.BtnExtender.Text = "Previsualizar"
        Me.BtnExtender.UseVisualStyleBackColor = True
        '
        'BtnFirma
        '
        Me.BtnFirma.Image = My.Resources.Resources.firmita
        Me.BtnFirma.Location = New System.Drawing.Point(266, 19)
        Me.BtnFirma.Name = "BtnFirma"
        Me.BtnFirma.Size = New System.Drawing.Size(39, 36)
        Me.BtnFirma.TabIndex = 18
        Me.BtnFirma.UseVisualStyleBackColor = True
        '
        'BtnNotSel
        '
        Me.BtnNotSel.Image = My.Resources.Resources.tick1
        Me.BtnNotSel.Location = New System.Drawing.Point(49, 19)
        Me.BtnNotSel.Name = "BtnNotSel"
        Me.BtnNotSel.Size = New System.Drawing.Size(36, 36)
        Me.BtnNotSel.TabIndex = 17
        Me.BtnNotSel.UseVisualStyleBackColor = True
        '
        'BtnSel
        '
        Me.BtnSel.Image = My.Resources.Resources.tick2
        Me.BtnSel.Location = New System.Drawing.Point(7, 19)
        Me.BtnSel.Name = "BtnSel"
        Me.BtnSel.Size = New System.Drawing.Size(36, 36)
        Me.BtnSel.TabIndex = 16
        Me.BtnSel.UseVisualStyleBackColor = True
        '
        'BtnExportar
        '
        Me.BtnExportar.Image = My.Resources.Resources.excel
        Me.BtnExportar.Location = New System.Drawing.Point(220, 19)
        Me.BtnExportar.Name = "BtnExportar"
        Me.BtnExportar.Size = New System.Drawing.Size(39, 36)
        Me.BtnExportar.TabIndex = 6
        Me.BtnExportar.UseVisualStyleBackColor = True
        '
        'BtnImprimir
        '
        Me.BtnImprimir.Image = My.Resources.Resources.imprimir1
        Me.BtnImprimir.Location = New System.Drawing.Point(178, 19)
        Me.BtnImprimir.Name = "BtnImprimir"
        Me.BtnImprimir.Size = New System.Drawing.Size(36, 36)
        Me.BtnImprimir.TabIndex = 5
        Me.BtnImprimir.UseVisualStyleBackColor = True
        '
        'BtnEnviar
        '
        Me.BtnEnviar.Image = My.Resources.Resources.enviar
        Me.BtnEnviar.Location = New System.Drawing.Point(134, 19)
        Me.BtnEnviar.Name = "BtnEnviar"
        Me.BtnEnviar.Size = New System.Drawing.Size(36, 36)
        Me.BtnEnviar.TabIndex = 4
        Me.BtnEnviar.UseVisualStyleBackColor = True
        '
        'BtnGrabar
        '
        Me.BtnGrabar.Image = My.Resources.Resources.guardar1
        Me.BtnGrabar.Location = New System.Drawing.Point(91, 19)
        Me.BtnGrabar.Name = "BtnGrabar"
        Me.BtnGrabar.Size = New System.Drawing.Size(36, 36)
        Me.BtnGrabar.TabIndex = 3
        Me.BtnGrabar.UseVisualStyleBackColor = True
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.ContGdViewer)
        Me.SplitContainer4.Panel1.Controls.Add(Me.ContWbViewer)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.Panel6)
        Me.SplitContainer4.Size = New System.Drawing.Size(516, 621)
        Me.SplitContainer4.SplitterDistance = 568
        Me.SplitContainer4.TabIndex = 0
        '
        'ContGdViewer
        '
        Me.ContGdViewer.Controls.Add(Me.GdViewer)
        Me.ContGdViewer.Controls.Add(Me.ContGdViewerToolBarT)
        Me.ContGdViewer.Controls.Add(Me.ContGdViewerToolBarR)
        Me.ContGdViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContGdViewer.Location = New System.Drawing.Point(0, 0)
        Me.ContGdViewer.Name = "ContGdViewer"
        Me.ContGdViewer.Size = New System.Drawing.Size(516, 568)
        Me.ContGdViewer.TabIndex = 10
        '
        'GdViewer
        '
        Me.GdViewer.AllowDropFile = False
        Me.GdViewer.AnimateGIF = False
        Me.GdViewer.BackColor = System.Drawing.Color.Transparent
        Me.GdViewer.BackgroundImage = Nothing
        Me.GdViewer.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.GdViewer.ContinuousViewMode = True
        Me.GdViewer.Cursor = System.Windows.Forms.Cursors.Default
        Me.GdViewer.DisplayQuality = CType(4, GdPicture9.DisplayQuality)
        Me.GdViewer.DisplayQualityAuto = False
        Me.GdViewer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GdViewer.DocumentAlignment = CType(2, GdPicture9.ViewerDocumentAlignment)
        Me.GdViewer.DocumentPosition = CType(2, GdPicture9.ViewerDocumentPosition)
        Me.GdViewer.EnabledProgressBar = True
        Me.GdViewer.EnableMenu = True
        Me.GdViewer.EnableMouseWheel = True
        Me.GdViewer.ForceScrollBars = False
        Me.GdViewer.ForceTemporaryModeForImage = False
        Me.GdViewer.ForceTemporaryModeForPDF = False
        Me.GdViewer.ForeColor = System.Drawing.Color.Black
        Me.GdViewer.Gamma = 1.0!
        Me.GdViewer.HQAnnotationRendering = True
        Me.GdViewer.IgnoreDocumentResolution = False
        Me.GdViewer.KeepDocumentPosition = False
        Me.GdViewer.Location = New System.Drawing.Point(0, 48)
        Me.GdViewer.LockViewer = False
        Me.GdViewer.MagnifierHeight = 90
        Me.GdViewer.MagnifierWidth = 160
        Me.GdViewer.MagnifierZoomX = CType(2.0!, Single)
        Me.GdViewer.MagnifierZoomY = CType(2.0!, Single)
        Me.GdViewer.MouseButtonForMouseMode = CType(1, GdPicture9.MouseButton)
        Me.GdViewer.MouseMode = CType(2, GdPicture9.ViewerMouseMode)
        Me.GdViewer.MouseWheelMode = CType(1, GdPicture9.ViewerMouseWheelMode)
        Me.GdViewer.Name = "GdViewer"
        Me.GdViewer.OptimizeDrawingSpeed = True
        Me.GdViewer.PdfDisplayFormField = True
        Me.GdViewer.PdfEnableLinks = True
        Me.GdViewer.PDFShowDialogForPassword = True
        Me.GdViewer.RectBorderColor = System.Drawing.Color.Black
        Me.GdViewer.RectBorderSize = 1
        Me.GdViewer.RectIsEditable = True
        Me.GdViewer.RegionsAreEditable = True
        Me.GdViewer.ScrollBars = True
        Me.GdViewer.ScrollLargeChange = CType(12, Short)
        Me.GdViewer.ScrollSmallChange = CType(1, Short)
        Me.GdViewer.SilentMode = True
        Me.GdViewer.Size = New System.Drawing.Size(473, 520)
        Me.GdViewer.TabIndex = 0
        Me.GdViewer.Zoom = 1.0R
        Me.GdViewer.ZoomCenterAtMousePosition = False
        Me.GdViewer.ZoomMode = CType(1, GdPicture9.ViewerZoomMode)
        Me.GdViewer.ZoomStep = 15
        '
        'ContGdViewerToolBarT
        '
        Me.ContGdViewerToolBarT.BackColor = System.Drawing.Color.Transparent
        Me.ContGdViewerToolBarT.Controls.Add(Me.lblPaginas)
        Me.ContGdViewerToolBarT.Dock = System.Windows.Forms.DockStyle.Top
        Me.ContGdViewerToolBarT.Location = New System.Drawing.Point(0, 0)
        Me.ContGdViewerToolBarT.Name = "ContGdViewerToolBarT"
        Me.ContGdViewerToolBarT.Size = New System.Drawing.Size(473, 48)
        Me.ContGdViewerToolBarT.TabIndex = 2
        '
        'lblPaginas
        '
        Me.lblPaginas.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPaginas.AutoSize = True
        Me.lblPaginas.Location = New System.Drawing.Point(348, 18)
        Me.lblPaginas.Name = "lblPaginas"
        Me.lblPaginas.Size = New System.Drawing.Size(54, 13)
        Me.lblPaginas.TabIndex = 3
        Me.lblPaginas.Text = "lblpaginas"
        '
        'ContGdViewerToolBarR
        '
        Me.ContGdViewerToolBarR.Controls.Add(Me.BtnAncho)
        Me.ContGdViewerToolBarR.Controls.Add(Me.BtnAlto)
        Me.ContGdViewerToolBarR.Controls.Add(Me.BtnTotal)
        Me.ContGdViewerToolBarR.Controls.Add(Me.BtnGirar)
        Me.ContGdViewerToolBarR.Controls.Add(Me.BtnRotarDer)
        Me.ContGdViewerToolBarR.Controls.Add(Me.BtnRotarIzq)
        Me.ContGdViewerToolBarR.Controls.Add(Me.BtnMano)
        Me.ContGdViewerToolBarR.Controls.Add(Me.BtnArea)
        Me.ContGdViewerToolBarR.Controls.Add(Me.BtnMenos)
        Me.ContGdViewerToolBarR.Controls.Add(Me.BtnMax)
        Me.ContGdViewerToolBarR.Controls.Add(Me.BtnPuntero)
        Me.ContGdViewerToolBarR.Dock = System.Windows.Forms.DockStyle.Right
        Me.ContGdViewerToolBarR.Location = New System.Drawing.Point(473, 0)
        Me.ContGdViewerToolBarR.Name = "ContGdViewerToolBarR"
        Me.ContGdViewerToolBarR.Size = New System.Drawing.Size(43, 568)
        Me.ContGdViewerToolBarR.TabIndex = 0
        '
        'BtnAncho
        '
        Me.BtnAncho.Image = My.Resources.Resources.l11
        Me.BtnAncho.Location = New System.Drawing.Point(5, 426)
        Me.BtnAncho.Name = "BtnAncho"
        Me.BtnAncho.Size = New System.Drawing.Size(36, 36)
        Me.BtnAncho.TabIndex = 13
        Me.BtnAncho.UseVisualStyleBackColor = True
        '
        'BtnAlto
        '
        Me.BtnAlto.Image = My.Resources.Resources.l10
        Me.BtnAlto.Location = New System.Drawing.Point(5, 384)
        Me.BtnAlto.Name = "BtnAlto"
        Me.BtnAlto.Size = New System.Drawing.Size(36, 36)
        Me.BtnAlto.TabIndex = 12
        Me.BtnAlto.UseVisualStyleBackColor = True
        '
        'BtnTotal
        '
        Me.BtnTotal.Image = My.Resources.Resources.l9
        Me.BtnTotal.Location = New System.Drawing.Point(5, 342)
        Me.BtnTotal.Name = "BtnTotal"
        Me.BtnTotal.Size = New System.Drawing.Size(36, 36)
        Me.BtnTotal.TabIndex = 11
        Me.BtnTotal.UseVisualStyleBackColor = True
        '
        'BtnGirar
        '
        Me.BtnGirar.Image = My.Resources.Resources.l8
        Me.BtnGirar.Location = New System.Drawing.Point(5, 300)
        Me.BtnGirar.Name = "BtnGirar"
        Me.BtnGirar.Size = New System.Drawing.Size(36, 36)
        Me.BtnGirar.TabIndex = 10
        Me.BtnGirar.UseVisualStyleBackColor = True
        '
        'BtnRotarDer
        '
        Me.BtnRotarDer.Image = My.Resources.Resources.l7_2
        Me.BtnRotarDer.Location = New System.Drawing.Point(5, 258)
        Me.BtnRotarDer.Name = "BtnRotarDer"
        Me.BtnRotarDer.Size = New System.Drawing.Size(36, 36)
        Me.BtnRotarDer.TabIndex = 9
        Me.BtnRotarDer.UseVisualStyleBackColor = True
        '
        'BtnRotarIzq
        '
        Me.BtnRotarIzq.Image = My.Resources.Resources.l6_2
        Me.BtnRotarIzq.Location = New System.Drawing.Point(5, 216)
        Me.BtnRotarIzq.Name = "BtnRotarIzq"
        Me.BtnRotarIzq.Size = New System.Drawing.Size(36, 36)
        Me.BtnRotarIzq.TabIndex = 8
        Me.BtnRotarIzq.UseVisualStyleBackColor = True
        '
        'BtnMano
        '
        Me.BtnMano.Image = My.Resources.Resources.l5
        Me.BtnMano.Location = New System.Drawing.Point(5, 174)
        Me.BtnMano.Name = "BtnMano"
        Me.BtnMano.Size = New System.Drawing.Size(36, 36)
        Me.BtnMano.TabIndex = 7
        Me.BtnMano.UseVisualStyleBackColor = True
        '
        'BtnArea
        '
        Me.BtnArea.Image = My.Resources.Resources.l4
        Me.BtnArea.Location = New System.Drawing.Point(5, 132)
        Me.BtnArea.Name = "BtnArea"
        Me.BtnArea.Size = New System.Drawing.Size(36, 36)
        Me.BtnArea.TabIndex = 6
        Me.BtnArea.UseVisualStyleBackColor = True
        '
        'BtnMenos
        '
        Me.BtnMenos.Image = My.Resources.Resources.l3
        Me.BtnMenos.Location = New System.Drawing.Point(5, 90)
        Me.BtnMenos.Name = "BtnMenos"
        Me.BtnMenos.Size = New System.Drawing.Size(36, 36)
        Me.BtnMenos.TabIndex = 5
        Me.BtnMenos.UseVisualStyleBackColor = True
        '
        'BtnMax
        '
        Me.BtnMax.Image = My.Resources.Resources.l2
        Me.BtnMax.Location = New System.Drawing.Point(5, 48)
        Me.BtnMax.Name = "BtnMax"
        Me.BtnMax.Size = New System.Drawing.Size(36, 36)
        Me.BtnMax.TabIndex = 4
        Me.BtnMax.UseVisualStyleBackColor = True
        '
        'BtnPuntero
        '
        Me.BtnPuntero.Image = My.Resources.Resources.l1
        Me.BtnPuntero.Location = New System.Drawing.Point(5, 6)
        Me.BtnPuntero.Name = "BtnPuntero"
        Me.BtnPuntero.Size = New System.Drawing.Size(36, 36)
        Me.BtnPuntero.TabIndex = 3
        Me.BtnPuntero.UseVisualStyleBackColor = True
        '
        'ContWbViewer
        '
        Me.ContWbViewer.Controls.Add(Me.WebBrowser1)
        Me.ContWbViewer.Location = New System.Drawing.Point(20, 12)
        Me.ContWbViewer.Name = "ContWbViewer"
        Me.ContWbViewer.Size = New System.Drawing.Size(46, 44)
        Me.ContWbViewer.TabIndex = 9
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(46, 44)
        Me.WebBrowser1.TabIndex = 29
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Transparent
        Me.Panel6.Controls.Add(Me.ContBtnDir)
        Me.Panel6.Controls.Add(Me.BtnAbrirXml)
        Me.Panel6.Controls.Add(Me.BtnAbrirPdf)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel6.Location = New System.Drawing.Point(0, 2)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(516, 47)
        Me.Panel6.TabIndex = 0
        '
        'ContBtnDir
        '
        Me.ContBtnDir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ContBtnDir.AutoSize = True
        Me.ContBtnDir.Controls.Add(Me.BtnSiguiente)
        Me.ContBtnDir.Controls.Add(Me.BtnUlt)
        Me.ContBtnDir.Controls.Add(Me.BtnPrimera)
        Me.ContBtnDir.Controls.Add(Me.BtnAnterior)
        Me.ContBtnDir.Location = New System.Drawing.Point(3, 3)
        Me.ContBtnDir.Name = "ContBtnDir"
        Me.ContBtnDir.Size = New System.Drawing.Size(171, 44)
        Me.ContBtnDir.TabIndex = 60
        '
        'BtnSiguiente
        '
        Me.BtnSiguiente.Image = My.Resources.Resources.EsteSiguienteOn
        Me.BtnSiguiente.Location = New System.Drawing.Point(87, 4)
        Me.BtnSiguiente.Name = "BtnSiguiente"
        Me.BtnSiguiente.Size = New System.Drawing.Size(36, 36)
        Me.BtnSiguiente.TabIndex = 58
        Me.BtnSiguiente.UseVisualStyleBackColor = True
        '
        'BtnUlt
        '
        Me.BtnUlt.Image = My.Resources.Resources.boton_derecha
        Me.BtnUlt.Location = New System.Drawing.Point(129, 4)
        Me.BtnUlt.Name = "BtnUlt"
        Me.BtnUlt.Size = New System.Drawing.Size(36, 36)
        Me.BtnUlt.TabIndex = 59
        Me.BtnUlt.UseVisualStyleBackColor = True
        '
        'BtnPrimera
        '
        Me.BtnPrimera.Image = My.Resources.Resources.boton_izq
        Me.BtnPrimera.Location = New System.Drawing.Point(3, 4)
        Me.BtnPrimera.Name = "BtnPrimera"
        Me.BtnPrimera.Size = New System.Drawing.Size(36, 36)
        Me.BtnPrimera.TabIndex = 56
        Me.BtnPrimera.UseVisualStyleBackColor = True
        '
        'BtnAnterior
        '
        Me.BtnAnterior.Image = My.Resources.Resources.AnteriorOn
        Me.BtnAnterior.Location = New System.Drawing.Point(45, 4)
        Me.BtnAnterior.Name = "BtnAnterior"
        Me.BtnAnterior.Size = New System.Drawing.Size(36, 36)
        Me.BtnAnterior.TabIndex = 57
        Me.BtnAnterior.UseVisualStyleBackColor = True
        '
        'BtnAbrirXml
        '
        Me.BtnAbrirXml.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAbrirXml.Image = My.Resources.Resources.Visualizar_Factura1
        Me.BtnAbrirXml.Location = New System.Drawing.Point(478, 7)
        Me.BtnAbrirXml.Name = "BtnAbrirXml"
        Me.BtnAbrirXml.Size = New System.Drawing.Size(36, 36)
        Me.BtnAbrirXml.TabIndex = 47
        Me.BtnAbrirXml.UseVisualStyleBackColor = True
        Me.BtnAbrirXml.Visible = False
        '
        'BtnAbrirPdf
        '
        Me.BtnAbrirPdf.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAbrirPdf.Image = My.Resources.Resources.Visualizar_Factura1
        Me.BtnAbrirPdf.Location = New System.Drawing.Point(478, 7)
        Me.BtnAbrirPdf.Name = "BtnAbrirPdf"
        Me.BtnAbrirPdf.Size = New System.Drawing.Size(36, 36)
        Me.BtnAbrirPdf.TabIndex = 46
        Me.BtnAbrirPdf.Text = "    "
        Me.BtnAbrirPdf.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Panel2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(1000, 627)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Ficheros Abiertos"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.LvFicherosAbiertos)
        Me.Panel2.Controls.Add(Me.Panel7)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1000, 627)
        Me.Panel2.TabIndex = 0
        '
        'LvFicherosAbiertos
        '
        Me.LvFicherosAbiertos.CheckBoxes = True
        Me.LvFicherosAbiertos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LvFicherosAbiertos.Location = New System.Drawing.Point(0, 68)
        Me.LvFicherosAbiertos.Name = "LvFicherosAbiertos"
        Me.LvFicherosAbiertos.Size = New System.Drawing.Size(1000, 559)
        Me.LvFicherosAbiertos.TabIndex = 3
        Me.LvFicherosAbiertos.UseCompatibleStateImageBehavior = False
        Me.LvFicherosAbiertos.View = System.Windows.Forms.View.List
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.Transparent
        Me.Panel7.Controls.Add(Me.BtnQuitarSeleccion)
        Me.Panel7.Controls.Add(Me.BtnDesSelTodosQuitar)
        Me.Panel7.Controls.Add(Me.BtnSelTodosQuitar)
        Me.Panel7.Controls.Add(Me.Label2)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1000, 68)
        Me.Panel7.TabIndex = 2
        '
        'BtnQuitarSeleccion
        '
        Me.BtnQuitarSeleccion.Image = My.Resources.Resources.basurita
        Me.BtnQuitarSeleccion.Location = New System.Drawing.Point(94, 19)
        Me.BtnQuitarSeleccion.Name = "BtnQuitarSeleccion"
        Me.BtnQuitarSeleccion.Size = New System.Drawing.Size(36, 36)
        Me.BtnQuitarSeleccion.TabIndex = 23
        Me.BtnQuitarSeleccion.UseVisualStyleBackColor = True
        '
        'BtnDesSelTodosQuitar
        '
        Me.BtnDesSelTodosQuitar.Image = My.Resources.Resources.tick1
        Me.BtnDesSelTodosQuitar.Location = New System.Drawing.Point(53, 19)
        Me.BtnDesSelTodosQuitar.Name = "BtnDesSelTodosQuitar"
        Me.BtnDesSelTodosQuitar.Size = New System.Drawing.Size(36, 36)
        Me.BtnDesSelTodosQuitar.TabIndex = 22
        Me.BtnDesSelTodosQuitar.UseVisualStyleBackColor = True
        '
        'BtnSelTodosQuitar
        '
        Me.BtnSelTodosQuitar.Image = My.Resources.Resources.tick2
        Me.BtnSelTodosQuitar.Location = New System.Drawing.Point(12, 19)
        Me.BtnSelTodosQuitar.Name = "BtnSelTodosQuitar"
        Me.BtnSelTodosQuitar.Size = New System.Drawing.Size(36, 36)
        Me.BtnSelTodosQuitar.TabIndex = 21
        Me.BtnSelTodosQuitar.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(547, -1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(447, 20)
        Me.Label2.TabIndex = 20
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabEstado
        '
        Me.TabEstado.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.TabEstado.Location = New System.Drawing.Point(0, 707)
        Me.TabEstado.Name = "TabEstado"
        Me.TabEstado.Size = New System.Drawing.Size(1008, 22)
        Me.TabEstado.TabIndex = 4
        Me.TabEstado.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel1.Text = " "
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel2.Text = " "
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel3.Text = " "
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.ProgressBar1)
        Me.Panel1.Location = New System.Drawing.Point(810, 709)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(183, 22)
        Me.Panel1.TabIndex = 5
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(3, 2)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(177, 16)
        Me.ProgressBar1.TabIndex = 0
        '
        'FrmExplorador
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 729)
        Me.Controls.Add(Me.tabResultados)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabEstado)
        Me.Controls.Add(Me.tabOpciones)
        Me.MinimumSize = New System.Drawing.Size(_Config_SizeWidth, _Config_SizeHeight)
        Me.Name = "FrmExplorador"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmExplorador"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tabOpciones.ResumeLayout(False)
        Me.tabOpciones.PerformLayout()
        Me.tabResultados.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.gbBasesImp.ResumeLayout(False)
        Me.gbBasesImp.PerformLayout()
        Me.gbDatos.ResumeLayout(False)
        Me.gbDatos.PerformLayout()
        Me.gbEntidades.ResumeLayout(False)
        Me.gbFechas.ResumeLayout(False)
        Me.gbFechas.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ContenedorFacturas.ResumeLayout(False)
        Me.TabListados.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.Panel2.PerformLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.ContListadoOpc.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.ResumeLayout(False)
        Me.ContGdViewer.ResumeLayout(False)
        Me.ContGdViewerToolBarT.ResumeLayout(False)
        Me.ContGdViewerToolBarT.PerformLayout()
        Me.ContGdViewerToolBarR.ResumeLayout(False)
        Me.ContWbViewer.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.ContBtnDir.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.TabEstado.ResumeLayout(False)
        Me.TabEstado.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
