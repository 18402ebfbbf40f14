Partial Class frmChp_AltDep
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChp_AltDep))
        Me.txtTip = New System.Windows.Forms.TextBox()
        Me.cmnuTip = New System.Windows.Forms.ContextMenu()
        Me.cmnuConTipPol = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.mncModPol = New System.Windows.Forms.MenuItem()
        Me.mncBorPol = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.mncModMes = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.mncPolPro = New System.Windows.Forms.MenuItem()
        Me.mncDupPol = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.mnuGenPolVtaDia = New System.Windows.Forms.MenuItem()
        Me.dtpFecha = New System.Windows.Forms.DateTimePicker()
        Me.chkPoliza = New System.Windows.Forms.CheckBox()
        Me.lblMes = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblMaxMov = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtFac = New System.Windows.Forms.TextBox()
        Me.lblsub2x = New System.Windows.Forms.Label()
        Me.lblSub1x = New System.Windows.Forms.Label()
        Me.lblMayorx = New System.Windows.Forms.Label()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtRef = New System.Windows.Forms.TextBox()
        Me.lblMayor = New System.Windows.Forms.Label()
        Me.fraCta = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCc1 = New System.Windows.Forms.TextBox()
        Me.cmnuCatCta = New System.Windows.Forms.ContextMenu()
        Me.mnuConCatCta = New System.Windows.Forms.MenuItem()
        Me.txtCc4 = New System.Windows.Forms.TextBox()
        Me.txtCc3 = New System.Windows.Forms.TextBox()
        Me.txtCc2 = New System.Windows.Forms.TextBox()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.txtDebe = New System.Windows.Forms.TextBox()
        Me.txtHaber = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnBorrar = New System.Windows.Forms.Button()
        Me.txtConc = New System.Windows.Forms.TextBox()
        Me.cmnuConc = New System.Windows.Forms.ContextMenu()
        Me.cmnuConConc = New System.Windows.Forms.MenuItem()
        Me.btnModificar = New System.Windows.Forms.Button()
        Me.lblSub2 = New System.Windows.Forms.Label()
        Me.lblSub1 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblDescPol = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.grdCdx = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.CuentaX = New MiviRel.DataGridTextBoxColumnNoActiveCell()
        Me.DescripcionX = New MiviRel.DataGridTextBoxColumnNoActiveCell()
        Me.ConceptoX = New MiviRel.DataGridTextBoxColumnNoActiveCell()
        Me.DebeX = New MiviRel.DataGridTextBoxColumnNoActiveCell()
        Me.HaberX = New MiviRel.DataGridTextBoxColumnNoActiveCell()
        Me.ReferenciaX = New MiviRel.DataGridTextBoxColumnNoActiveCell()
        Me.lblHaber = New System.Windows.Forms.Label()
        Me.lblDebe = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblFolio = New System.Windows.Forms.Label()
        Me.lblReg = New System.Windows.Forms.Label()
        Me.lblNomMes = New System.Windows.Forms.Label()
        Me.txtBan = New System.Windows.Forms.TextBox()
        Me.cmnConBan = New System.Windows.Forms.ContextMenu()
        Me.mniConBan = New System.Windows.Forms.MenuItem()
        Me.mniDatGrl = New System.Windows.Forms.MenuItem()
        Me.mniModPol = New System.Windows.Forms.MenuItem()
        Me.lblSucursalBanco = New System.Windows.Forms.Label()
        Me.lblCuentaBanco = New System.Windows.Forms.Label()
        Me.lblNombreBanco = New System.Windows.Forms.Label()
        Me.txtProveedor = New System.Windows.Forms.TextBox()
        Me.cmnuPrv = New System.Windows.Forms.ContextMenu()
        Me.mncPrv = New System.Windows.Forms.MenuItem()
        Me.mnuAltPrv = New System.Windows.Forms.MenuItem()
        Me.lblImporteLetra = New System.Windows.Forms.Label()
        Me.PicLogoBanco = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblFolioCheque = New System.Windows.Forms.Label()
        Me.txtDescPoliza = New System.Windows.Forms.TextBox()
        Me.txtTipCam = New ControlTextBoxDecimal.clase_TextBoxDecimal()
        Me.lblTipCam = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblleyenda = New System.Windows.Forms.Label()
        Me.chkLeyenda = New System.Windows.Forms.CheckBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblSaldo = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.tbaPrincipal = New System.Windows.Forms.ToolBar()
        Me.btbaSep1 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton12 = New System.Windows.Forms.ToolBarButton()
        Me.ConTipPol = New System.Windows.Forms.ToolBarButton()
        Me.btbaSep2 = New System.Windows.Forms.ToolBarButton()
        Me.AltaTipPol = New System.Windows.Forms.ToolBarButton()
        Me.btbaSep3 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton14 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton15 = New System.Windows.Forms.ToolBarButton()
        Me.ConCtas = New System.Windows.Forms.ToolBarButton()
        Me.btbaSep4 = New System.Windows.Forms.ToolBarButton()
        Me.AltaCtas = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton16 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton17 = New System.Windows.Forms.ToolBarButton()
        Me.ConConc = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton20 = New System.Windows.Forms.ToolBarButton()
        Me.AltaConc = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton11 = New System.Windows.Forms.ToolBarButton()
        Me.BorrarConc = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton7 = New System.Windows.Forms.ToolBarButton()
        Me.CancMov = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton10 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton13 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton6 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton18 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton19 = New System.Windows.Forms.ToolBarButton()
        Me.Imprimir = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton8 = New System.Windows.Forms.ToolBarButton()
        Me.Registrar = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton9 = New System.Windows.Forms.ToolBarButton()
        Me.Cancelar = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton21 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton22 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton23 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton24 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton25 = New System.Windows.Forms.ToolBarButton()
        Me.CtaAjuste = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton26 = New System.Windows.Forms.ToolBarButton()
        Me.Cheque = New System.Windows.Forms.ToolBarButton()
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.PicLogoF = New System.Windows.Forms.PictureBox()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.fraCheque = New System.Windows.Forms.GroupBox()
        Me.txtImporte = New System.Windows.Forms.TextBox()
        Me.txtDescripcionCheque = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblMoneda = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.txtRfcBenef = New System.Windows.Forms.TextBox()
        Me.lblBcoSat = New System.Windows.Forms.Label()
        Me.GroupBox3.SuspendLayout()
        Me.fraCta.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLogoBanco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.PicLogoF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.fraCheque.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtTip
        '
        Me.txtTip.ContextMenu = Me.cmnuTip
        Me.txtTip.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTip.Location = New System.Drawing.Point(8, 24)
        Me.txtTip.MaxLength = 2
        Me.txtTip.Name = "txtTip"
        Me.txtTip.Size = New System.Drawing.Size(24, 20)
        Me.txtTip.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtTip, "Tipo de póliza. ")
        '
        'cmnuTip
        '
        Me.cmnuTip.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuConTipPol, Me.MenuItem1, Me.mncModPol, Me.mncBorPol, Me.MenuItem2, Me.mncModMes, Me.MenuItem3, Me.mncPolPro, Me.mncDupPol, Me.MenuItem5, Me.mnuGenPolVtaDia})
        '
        'cmnuConTipPol
        '
        Me.cmnuConTipPol.Index = 0
        Me.cmnuConTipPol.Text = "&Consultar tipos de póliza"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.Text = "-"
        '
        'mncModPol
        '
        Me.mncModPol.Index = 2
        Me.mncModPol.Text = "&Modificar pólizas"
        '
        'mncBorPol
        '
        Me.mncBorPol.Index = 3
        Me.mncBorPol.Text = "&Borrar pólizas"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 4
        Me.MenuItem2.Text = "-"
        '
        'mncModMes
        '
        Me.mncModMes.Index = 5
        Me.mncModMes.Text = "Modificar &mes"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 6
        Me.MenuItem3.Text = "-"
        '
        'mncPolPro
        '
        Me.mncPolPro.Index = 7
        Me.mncPolPro.Text = "Consultar pólizas &prototipo"
        '
        'mncDupPol
        '
        Me.mncDupPol.Index = 8
        Me.mncDupPol.Text = "&Duplicar póliza"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 9
        Me.MenuItem5.Text = "-"
        '
        'mnuGenPolVtaDia
        '
        Me.mnuGenPolVtaDia.Index = 10
        Me.mnuGenPolVtaDia.Text = "Generar póliza de &venta diaria"
        '
        'dtpFecha
        '
        Me.dtpFecha.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFecha.Location = New System.Drawing.Point(656, 32)
        Me.dtpFecha.Name = "dtpFecha"
        Me.dtpFecha.Size = New System.Drawing.Size(88, 20)
        Me.dtpFecha.TabIndex = 5
        Me.dtpFecha.TabStop = False
        Me.ToolTip1.SetToolTip(Me.dtpFecha, "Fecha del cheque")
        '
        'chkPoliza
        '
        Me.chkPoliza.Location = New System.Drawing.Point(32, 152)
        Me.chkPoliza.Name = "chkPoliza"
        Me.chkPoliza.Size = New System.Drawing.Size(96, 16)
        Me.chkPoliza.TabIndex = 22
        Me.chkPoliza.Text = "Exhibe póliza"
        Me.ToolTip1.SetToolTip(Me.chkPoliza, "Exhibe la póliza en pantalla, antes de imprimir")
        '
        'lblMes
        '
        Me.lblMes.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMes.ForeColor = System.Drawing.Color.Red
        Me.lblMes.Location = New System.Drawing.Point(80, 24)
        Me.lblMes.Name = "lblMes"
        Me.lblMes.Size = New System.Drawing.Size(32, 20)
        Me.lblMes.TabIndex = 43
        Me.lblMes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblMes, "Mes autorizado")
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblMaxMov)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.txtFac)
        Me.GroupBox3.Controls.Add(Me.lblsub2x)
        Me.GroupBox3.Controls.Add(Me.lblSub1x)
        Me.GroupBox3.Controls.Add(Me.lblMayorx)
        Me.GroupBox3.Controls.Add(Me.lblMsg)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.txtRef)
        Me.GroupBox3.Controls.Add(Me.lblMayor)
        Me.GroupBox3.Controls.Add(Me.fraCta)
        Me.GroupBox3.Controls.Add(Me.btnBorrar)
        Me.GroupBox3.Controls.Add(Me.txtConc)
        Me.GroupBox3.Controls.Add(Me.btnModificar)
        Me.GroupBox3.Location = New System.Drawing.Point(144, 232)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(768, 112)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        '
        'lblMaxMov
        '
        Me.lblMaxMov.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMaxMov.Location = New System.Drawing.Point(8, 84)
        Me.lblMaxMov.Name = "lblMaxMov"
        Me.lblMaxMov.Size = New System.Drawing.Size(24, 20)
        Me.lblMaxMov.TabIndex = 77
        Me.lblMaxMov.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblMaxMov, "Máximo de movimientos ")
        '
        'Label15
        '
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.Location = New System.Drawing.Point(40, 68)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(64, 16)
        Me.Label15.TabIndex = 75
        Me.Label15.Text = "Factura"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label15, "Número de factura a pagar. Cuentas por pagar.")
        '
        'txtFac
        '
        Me.txtFac.Location = New System.Drawing.Point(40, 84)
        Me.txtFac.MaxLength = 8
        Me.txtFac.Name = "txtFac"
        Me.txtFac.Size = New System.Drawing.Size(64, 20)
        Me.txtFac.TabIndex = 76
        Me.txtFac.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblsub2x
        '
        Me.lblsub2x.AutoSize = True
        Me.lblsub2x.ForeColor = System.Drawing.Color.Green
        Me.lblsub2x.Location = New System.Drawing.Point(536, 86)
        Me.lblsub2x.Name = "lblsub2x"
        Me.lblsub2x.Size = New System.Drawing.Size(111, 13)
        Me.lblsub2x.TabIndex = 74
        Me.lblsub2x.Text = "MONEDA NACIONAL"
        Me.lblsub2x.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblsub2x, "Sub Cuenta 2")
        '
        'lblSub1x
        '
        Me.lblSub1x.AutoSize = True
        Me.lblSub1x.ForeColor = System.Drawing.Color.Blue
        Me.lblSub1x.Location = New System.Drawing.Point(536, 72)
        Me.lblSub1x.Name = "lblSub1x"
        Me.lblSub1x.Size = New System.Drawing.Size(48, 13)
        Me.lblSub1x.TabIndex = 73
        Me.lblSub1x.Text = "MATRIZ"
        Me.lblSub1x.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblSub1x, "Sub Cuenta 1")
        '
        'lblMayorx
        '
        Me.lblMayorx.AutoSize = True
        Me.lblMayorx.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMayorx.ForeColor = System.Drawing.Color.DarkOrange
        Me.lblMayorx.Location = New System.Drawing.Point(536, 58)
        Me.lblMayorx.Name = "lblMayorx"
        Me.lblMayorx.Size = New System.Drawing.Size(57, 13)
        Me.lblMayorx.TabIndex = 72
        Me.lblMayorx.Text = "BANCOS"
        Me.lblMayorx.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblMayorx, "Cuenta de Mayor")
        '
        'lblMsg
        '
        Me.lblMsg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMsg.Location = New System.Drawing.Point(528, 56)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(232, 48)
        Me.lblMsg.TabIndex = 71
        '
        'Label8
        '
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Location = New System.Drawing.Point(112, 68)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 16)
        Me.Label8.TabIndex = 53
        Me.Label8.Text = "Referencia"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label8, "Número de cheque o documento.  Se utiliza para conciliar bancos.")
        '
        'txtRef
        '
        Me.txtRef.Location = New System.Drawing.Point(112, 84)
        Me.txtRef.MaxLength = 8
        Me.txtRef.Name = "txtRef"
        Me.txtRef.Size = New System.Drawing.Size(64, 20)
        Me.txtRef.TabIndex = 70
        Me.txtRef.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtRef, "Número de cheque o documento.  Se utiliza para conciliar bancos.")
        '
        'lblMayor
        '
        Me.lblMayor.AutoSize = True
        Me.lblMayor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMayor.ForeColor = System.Drawing.Color.DarkOrange
        Me.lblMayor.Location = New System.Drawing.Point(530, 57)
        Me.lblMayor.Name = "lblMayor"
        Me.lblMayor.Size = New System.Drawing.Size(0, 13)
        Me.lblMayor.TabIndex = 50
        Me.lblMayor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblMayor, "Cuenta de Mayor")
        '
        'fraCta
        '
        Me.fraCta.Controls.Add(Me.Label7)
        Me.fraCta.Controls.Add(Me.Label6)
        Me.fraCta.Controls.Add(Me.Label5)
        Me.fraCta.Controls.Add(Me.txtCc1)
        Me.fraCta.Controls.Add(Me.txtCc4)
        Me.fraCta.Controls.Add(Me.txtCc3)
        Me.fraCta.Controls.Add(Me.txtCc2)
        Me.fraCta.Controls.Add(Me.lblDesc)
        Me.fraCta.Controls.Add(Me.txtDebe)
        Me.fraCta.Controls.Add(Me.txtHaber)
        Me.fraCta.Controls.Add(Me.Label4)
        Me.fraCta.Location = New System.Drawing.Point(40, 8)
        Me.fraCta.Name = "fraCta"
        Me.fraCta.Size = New System.Drawing.Size(688, 48)
        Me.fraCta.TabIndex = 5
        Me.fraCta.TabStop = False
        '
        'Label7
        '
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Location = New System.Drawing.Point(584, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 16)
        Me.Label7.TabIndex = 53
        Me.Label7.Text = "Haber"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label6
        '
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Location = New System.Drawing.Point(488, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 16)
        Me.Label6.TabIndex = 52
        Me.Label6.Text = "Debe"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label5
        '
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Location = New System.Drawing.Point(144, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(336, 16)
        Me.Label5.TabIndex = 51
        Me.Label5.Text = "Descripción del movimiento contable"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtCc1
        '
        Me.txtCc1.ContextMenu = Me.cmnuCatCta
        Me.txtCc1.Location = New System.Drawing.Point(8, 24)
        Me.txtCc1.MaxLength = 4
        Me.txtCc1.Name = "txtCc1"
        Me.txtCc1.Size = New System.Drawing.Size(32, 20)
        Me.txtCc1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtCc1, "Clic derecho para consultar cuentas")
        '
        'cmnuCatCta
        '
        Me.cmnuCatCta.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConCatCta})
        '
        'mnuConCatCta
        '
        Me.mnuConCatCta.Index = 0
        Me.mnuConCatCta.Text = "&Consultar catálogo de cuentas"
        '
        'txtCc4
        '
        Me.txtCc4.Location = New System.Drawing.Point(104, 24)
        Me.txtCc4.MaxLength = 4
        Me.txtCc4.Name = "txtCc4"
        Me.txtCc4.Size = New System.Drawing.Size(32, 20)
        Me.txtCc4.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtCc4, "SubCuenta3")
        '
        'txtCc3
        '
        Me.txtCc3.Location = New System.Drawing.Point(72, 24)
        Me.txtCc3.MaxLength = 4
        Me.txtCc3.Name = "txtCc3"
        Me.txtCc3.Size = New System.Drawing.Size(32, 20)
        Me.txtCc3.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtCc3, "SubCuenta2")
        '
        'txtCc2
        '
        Me.txtCc2.Location = New System.Drawing.Point(40, 24)
        Me.txtCc2.MaxLength = 4
        Me.txtCc2.Name = "txtCc2"
        Me.txtCc2.Size = New System.Drawing.Size(32, 20)
        Me.txtCc2.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtCc2, "SubCuenta1")
        '
        'lblDesc
        '
        Me.lblDesc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDesc.Location = New System.Drawing.Point(144, 24)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(336, 20)
        Me.lblDesc.TabIndex = 35
        Me.lblDesc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblDesc, "Descripción de la cuenta contable")
        '
        'txtDebe
        '
        Me.txtDebe.Location = New System.Drawing.Point(488, 24)
        Me.txtDebe.MaxLength = 14
        Me.txtDebe.Name = "txtDebe"
        Me.txtDebe.Size = New System.Drawing.Size(96, 20)
        Me.txtDebe.TabIndex = 5
        Me.txtDebe.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtDebe, "Debe")
        '
        'txtHaber
        '
        Me.txtHaber.Location = New System.Drawing.Point(584, 24)
        Me.txtHaber.MaxLength = 14
        Me.txtHaber.Name = "txtHaber"
        Me.txtHaber.Size = New System.Drawing.Size(96, 20)
        Me.txtHaber.TabIndex = 6
        Me.txtHaber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtHaber, "Abono")
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Location = New System.Drawing.Point(8, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(128, 16)
        Me.Label4.TabIndex = 50
        Me.Label4.Text = "Cuenta contable"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnBorrar
        '
        Me.btnBorrar.Image = CType(resources.GetObject("btnBorrar.Image"), System.Drawing.Image)
        Me.btnBorrar.Location = New System.Drawing.Point(8, 32)
        Me.btnBorrar.Name = "btnBorrar"
        Me.btnBorrar.Size = New System.Drawing.Size(24, 24)
        Me.btnBorrar.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me.btnBorrar, "Borrar el movimiento contable")
        '
        'txtConc
        '
        Me.txtConc.ContextMenu = Me.cmnuConc
        Me.txtConc.Location = New System.Drawing.Point(184, 56)
        Me.txtConc.MaxLength = 150
        Me.txtConc.Multiline = True
        Me.txtConc.Name = "txtConc"
        Me.txtConc.Size = New System.Drawing.Size(336, 48)
        Me.txtConc.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtConc, "Descripción del movimiento. Clic derecho para consultar conceptos.")
        '
        'cmnuConc
        '
        Me.cmnuConc.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuConConc})
        '
        'cmnuConConc
        '
        Me.cmnuConConc.Index = 0
        Me.cmnuConConc.Text = "&Consultar conceptos de póliza"
        '
        'btnModificar
        '
        Me.btnModificar.Image = CType(resources.GetObject("btnModificar.Image"), System.Drawing.Image)
        Me.btnModificar.Location = New System.Drawing.Point(736, 32)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(24, 24)
        Me.btnModificar.TabIndex = 39
        Me.ToolTip1.SetToolTip(Me.btnModificar, "Actualizar el movimiento contable")
        '
        'lblSub2
        '
        Me.lblSub2.AutoSize = True
        Me.lblSub2.ForeColor = System.Drawing.Color.Green
        Me.lblSub2.Location = New System.Drawing.Point(674, 119)
        Me.lblSub2.Name = "lblSub2"
        Me.lblSub2.Size = New System.Drawing.Size(0, 13)
        Me.lblSub2.TabIndex = 52
        Me.lblSub2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblSub2, "Sub Cuenta 2")
        '
        'lblSub1
        '
        Me.lblSub1.AutoSize = True
        Me.lblSub1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblSub1.Location = New System.Drawing.Point(674, 104)
        Me.lblSub1.Name = "lblSub1"
        Me.lblSub1.Size = New System.Drawing.Size(0, 13)
        Me.lblSub1.TabIndex = 51
        Me.lblSub1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblSub1, "Sub Cuenta 1")
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(656, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 47
        Me.Label1.Text = "Fecha"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label1, "Fecha de la Póliza")
        '
        'lblDescPol
        '
        Me.lblDescPol.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDescPol.ForeColor = System.Drawing.Color.Blue
        Me.lblDescPol.Location = New System.Drawing.Point(16, 88)
        Me.lblDescPol.Name = "lblDescPol"
        Me.lblDescPol.Size = New System.Drawing.Size(104, 16)
        Me.lblDescPol.TabIndex = 49
        Me.lblDescPol.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblDescPol, "Descripción del tipo de póliza")
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Location = New System.Drawing.Point(80, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 16)
        Me.Label3.TabIndex = 48
        Me.Label3.Text = "Mes"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label3, "Mes de captura")
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.grdCdx)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 344)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(904, 248)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        '
        'grdCdx
        '
        Me.grdCdx.CaptionBackColor = System.Drawing.Color.Orange
        Me.grdCdx.CaptionForeColor = System.Drawing.Color.White
        Me.grdCdx.CaptionText = "Aplicación  Contable"
        Me.grdCdx.DataMember = ""
        Me.grdCdx.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCdx.Location = New System.Drawing.Point(8, 16)
        Me.grdCdx.Name = "grdCdx"
        Me.grdCdx.ReadOnly = True
        Me.grdCdx.Size = New System.Drawing.Size(888, 224)
        Me.grdCdx.TabIndex = 0
        Me.grdCdx.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        Me.grdCdx.TabStop = False
        Me.ToolTip1.SetToolTip(Me.grdCdx, "Click o doble click en registro para modificar")
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.grdCdx
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.CuentaX, Me.DescripcionX, Me.ConceptoX, Me.DebeX, Me.HaberX, Me.ReferenciaX})
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.MappingName = "tblGrid"
        Me.DataGridTableStyle1.ReadOnly = True
        '
        'CuentaX
        '
        Me.CuentaX.Format = ""
        Me.CuentaX.FormatInfo = Nothing
        Me.CuentaX.HeaderText = "           Cuenta"
        Me.CuentaX.MappingName = "aCta"
        Me.CuentaX.NullText = ""
        Me.CuentaX.ReadOnly = True
        Me.CuentaX.Width = 115
        '
        'DescripcionX
        '
        Me.DescripcionX.Format = ""
        Me.DescripcionX.FormatInfo = Nothing
        Me.DescripcionX.HeaderText = "            Descripción"
        Me.DescripcionX.MappingName = "aNom"
        Me.DescripcionX.NullText = ""
        Me.DescripcionX.ReadOnly = True
        Me.DescripcionX.Width = 185
        '
        'ConceptoX
        '
        Me.ConceptoX.Format = ""
        Me.ConceptoX.FormatInfo = Nothing
        Me.ConceptoX.HeaderText = "                                          Concepto"
        Me.ConceptoX.MappingName = "aDes"
        Me.ConceptoX.NullText = ""
        Me.ConceptoX.ReadOnly = True
        Me.ConceptoX.Width = 312
        '
        'DebeX
        '
        Me.DebeX.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.DebeX.Format = "#,##0.00"
        Me.DebeX.FormatInfo = Nothing
        Me.DebeX.HeaderText = "Debe ."
        Me.DebeX.MappingName = "adeb"
        Me.DebeX.NullText = ""
        Me.DebeX.ReadOnly = True
        Me.DebeX.Width = 110
        '
        'HaberX
        '
        Me.HaberX.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.HaberX.Format = "#,##0.00"
        Me.HaberX.FormatInfo = Nothing
        Me.HaberX.HeaderText = "Haber ."
        Me.HaberX.MappingName = "aHab"
        Me.HaberX.NullText = ""
        Me.HaberX.ReadOnly = True
        Me.HaberX.Width = 110
        '
        'ReferenciaX
        '
        Me.ReferenciaX.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.ReferenciaX.Format = ""
        Me.ReferenciaX.FormatInfo = Nothing
        Me.ReferenciaX.HeaderText = "Referencia ."
        Me.ReferenciaX.MappingName = "aRef"
        Me.ReferenciaX.NullText = ""
        Me.ReferenciaX.ReadOnly = True
        Me.ReferenciaX.Width = 65
        '
        'lblHaber
        '
        Me.lblHaber.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHaber.ForeColor = System.Drawing.Color.Blue
        Me.lblHaber.Location = New System.Drawing.Point(152, 8)
        Me.lblHaber.Name = "lblHaber"
        Me.lblHaber.Size = New System.Drawing.Size(104, 16)
        Me.lblHaber.TabIndex = 1
        Me.lblHaber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblHaber, "Total haber")
        '
        'lblDebe
        '
        Me.lblDebe.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDebe.ForeColor = System.Drawing.Color.Blue
        Me.lblDebe.Location = New System.Drawing.Point(48, 8)
        Me.lblDebe.Name = "lblDebe"
        Me.lblDebe.Size = New System.Drawing.Size(104, 16)
        Me.lblDebe.TabIndex = 0
        Me.lblDebe.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblDebe, "Total debe")
        '
        'lblFolio
        '
        Me.lblFolio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFolio.ForeColor = System.Drawing.Color.Red
        Me.lblFolio.Location = New System.Drawing.Point(32, 24)
        Me.lblFolio.Name = "lblFolio"
        Me.lblFolio.Size = New System.Drawing.Size(48, 20)
        Me.lblFolio.TabIndex = 43
        Me.lblFolio.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblFolio, "Folio de la póliza cheque")
        '
        'lblReg
        '
        Me.lblReg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblReg.ForeColor = System.Drawing.Color.Blue
        Me.lblReg.Location = New System.Drawing.Point(8, 8)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.Size = New System.Drawing.Size(32, 16)
        Me.lblReg.TabIndex = 38
        Me.lblReg.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblReg, "Número de movimientos")
        '
        'lblNomMes
        '
        Me.lblNomMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomMes.ForeColor = System.Drawing.Color.Red
        Me.lblNomMes.Location = New System.Drawing.Point(392, 600)
        Me.lblNomMes.Name = "lblNomMes"
        Me.lblNomMes.Size = New System.Drawing.Size(128, 24)
        Me.lblNomMes.TabIndex = 53
        Me.lblNomMes.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblNomMes, "Mes de operación")
        '
        'txtBan
        '
        Me.txtBan.ContextMenu = Me.cmnConBan
        Me.txtBan.Location = New System.Drawing.Point(48, 8)
        Me.txtBan.MaxLength = 2
        Me.txtBan.Name = "txtBan"
        Me.txtBan.Size = New System.Drawing.Size(24, 20)
        Me.txtBan.TabIndex = 30
        Me.ToolTip1.SetToolTip(Me.txtBan, "Clic derecho para consultar bancos. Número del banco")
        '
        'cmnConBan
        '
        Me.cmnConBan.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniConBan, Me.mniDatGrl, Me.mniModPol})
        '
        'mniConBan
        '
        Me.mniConBan.Index = 0
        Me.mniConBan.Text = "&Consultar Bancos"
        '
        'mniDatGrl
        '
        Me.mniDatGrl.Index = 1
        Me.mniDatGrl.Text = "Modificar &Datos Generales"
        '
        'mniModPol
        '
        Me.mniModPol.Index = 2
        Me.mniModPol.Text = "&Modificar Póliza"
        '
        'lblSucursalBanco
        '
        Me.lblSucursalBanco.BackColor = System.Drawing.Color.LightBlue
        Me.lblSucursalBanco.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSucursalBanco.Location = New System.Drawing.Point(16, 144)
        Me.lblSucursalBanco.Name = "lblSucursalBanco"
        Me.lblSucursalBanco.Size = New System.Drawing.Size(288, 16)
        Me.lblSucursalBanco.TabIndex = 14
        Me.lblSucursalBanco.Text = "SUCURSAL 078 SANCHEZ TABOADA, MEXICALI BC"
        Me.ToolTip1.SetToolTip(Me.lblSucursalBanco, "Sucursal bancaria")
        '
        'lblCuentaBanco
        '
        Me.lblCuentaBanco.BackColor = System.Drawing.Color.LightBlue
        Me.lblCuentaBanco.Location = New System.Drawing.Point(64, 128)
        Me.lblCuentaBanco.Name = "lblCuentaBanco"
        Me.lblCuentaBanco.Size = New System.Drawing.Size(152, 16)
        Me.lblCuentaBanco.TabIndex = 12
        Me.lblCuentaBanco.Text = "01234567890"
        Me.ToolTip1.SetToolTip(Me.lblCuentaBanco, "Número de cuenta bancaria")
        '
        'lblNombreBanco
        '
        Me.lblNombreBanco.BackColor = System.Drawing.Color.LightBlue
        Me.lblNombreBanco.Location = New System.Drawing.Point(176, 32)
        Me.lblNombreBanco.Name = "lblNombreBanco"
        Me.lblNombreBanco.Size = New System.Drawing.Size(288, 16)
        Me.lblNombreBanco.TabIndex = 11
        Me.lblNombreBanco.Text = "BANAMEX, SA DE CV"
        Me.ToolTip1.SetToolTip(Me.lblNombreBanco, "Nombre del banco")
        '
        'txtProveedor
        '
        Me.txtProveedor.ContextMenu = Me.cmnuPrv
        Me.txtProveedor.Location = New System.Drawing.Point(16, 72)
        Me.txtProveedor.MaxLength = 5
        Me.txtProveedor.Name = "txtProveedor"
        Me.txtProveedor.Size = New System.Drawing.Size(40, 20)
        Me.txtProveedor.TabIndex = 0
        Me.txtProveedor.Text = "12345"
        Me.txtProveedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtProveedor, "Número de proveedor")
        '
        'cmnuPrv
        '
        Me.cmnuPrv.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mncPrv, Me.mnuAltPrv})
        '
        'mncPrv
        '
        Me.mncPrv.Index = 0
        Me.mncPrv.Text = "Consultar proveedores"
        '
        'mnuAltPrv
        '
        Me.mnuAltPrv.Index = 1
        Me.mnuAltPrv.Text = "&Alta de proveedores"
        '
        'lblImporteLetra
        '
        Me.lblImporteLetra.BackColor = System.Drawing.SystemColors.Control
        Me.lblImporteLetra.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblImporteLetra.Location = New System.Drawing.Point(16, 96)
        Me.lblImporteLetra.Name = "lblImporteLetra"
        Me.lblImporteLetra.Size = New System.Drawing.Size(608, 16)
        Me.lblImporteLetra.TabIndex = 6
        Me.lblImporteLetra.Text = "(CUATRO MIL QUINIENTOS VEINTICINCO PESOS 00/100)"
        Me.ToolTip1.SetToolTip(Me.lblImporteLetra, "Importe con letra")
        '
        'PicLogoBanco
        '
        Me.PicLogoBanco.BackColor = System.Drawing.Color.LightBlue
        Me.PicLogoBanco.Image = CType(resources.GetObject("PicLogoBanco.Image"), System.Drawing.Image)
        Me.PicLogoBanco.Location = New System.Drawing.Point(16, 16)
        Me.PicLogoBanco.Name = "PicLogoBanco"
        Me.PicLogoBanco.Size = New System.Drawing.Size(152, 32)
        Me.PicLogoBanco.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogoBanco.TabIndex = 1
        Me.PicLogoBanco.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicLogoBanco, "Logo del banco")
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(24, 240)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(104, 40)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 71
        Me.PictureBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1, "Cheque")
        '
        'lblFolioCheque
        '
        Me.lblFolioCheque.BackColor = System.Drawing.Color.LightBlue
        Me.lblFolioCheque.Location = New System.Drawing.Point(64, 160)
        Me.lblFolioCheque.Name = "lblFolioCheque"
        Me.lblFolioCheque.Size = New System.Drawing.Size(64, 16)
        Me.lblFolioCheque.TabIndex = 48
        Me.lblFolioCheque.Text = "99999999"
        Me.lblFolioCheque.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblFolioCheque, "Número de cheque")
        Me.lblFolioCheque.Visible = False
        '
        'txtDescPoliza
        '
        Me.txtDescPoliza.ContextMenu = Me.cmnuConc
        Me.txtDescPoliza.Location = New System.Drawing.Point(312, 136)
        Me.txtDescPoliza.MaxLength = 150
        Me.txtDescPoliza.Multiline = True
        Me.txtDescPoliza.Name = "txtDescPoliza"
        Me.txtDescPoliza.Size = New System.Drawing.Size(312, 40)
        Me.txtDescPoliza.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtDescPoliza, "Descripción general de la póliza cheque")
        '
        'txtTipCam
        '
        Me.txtTipCam.Location = New System.Drawing.Point(656, 152)
        Me.txtTipCam.Name = "txtTipCam"
        Me.txtTipCam.Size = New System.Drawing.Size(88, 20)
        Me.txtTipCam.TabIndex = 3
        Me.txtTipCam.Text = "10.0000"
        Me.txtTipCam.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtTipCam, "Tipo de cambio")
        Me.txtTipCam.Visible = False
        '
        'lblTipCam
        '
        Me.lblTipCam.BackColor = System.Drawing.SystemColors.Control
        Me.lblTipCam.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTipCam.Location = New System.Drawing.Point(656, 136)
        Me.lblTipCam.Name = "lblTipCam"
        Me.lblTipCam.Size = New System.Drawing.Size(88, 16)
        Me.lblTipCam.TabIndex = 51
        Me.lblTipCam.Text = "Tipo de cambio"
        Me.lblTipCam.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblTipCam, "Fecha de la Póliza")
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.Location = New System.Drawing.Point(312, 120)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(312, 16)
        Me.Label12.TabIndex = 52
        Me.Label12.Text = "Concepto general de la póliza cheque"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label12, "Concepto general de la póliza cheque")
        '
        'lblleyenda
        '
        Me.lblleyenda.BackColor = System.Drawing.Color.LightBlue
        Me.lblleyenda.Location = New System.Drawing.Point(336, 16)
        Me.lblleyenda.Name = "lblleyenda"
        Me.lblleyenda.Size = New System.Drawing.Size(304, 16)
        Me.lblleyenda.TabIndex = 53
        Me.lblleyenda.Text = "PARA ABONO EN CUENTA DEL BENEFICIARIO"
        Me.ToolTip1.SetToolTip(Me.lblleyenda, "Leyenda en el cheque")
        '
        'chkLeyenda
        '
        Me.chkLeyenda.Checked = True
        Me.chkLeyenda.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLeyenda.Location = New System.Drawing.Point(312, 16)
        Me.chkLeyenda.Name = "chkLeyenda"
        Me.chkLeyenda.Size = New System.Drawing.Size(16, 16)
        Me.chkLeyenda.TabIndex = 54
        Me.chkLeyenda.Text = "CheckBox1"
        Me.ToolTip1.SetToolTip(Me.chkLeyenda, "Exhibir leyenda en el cheque")
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.Font = New System.Drawing.Font("Arial Black", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(32, 176)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(88, 16)
        Me.Label16.TabIndex = 74
        Me.Label16.Text = "SALDO"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label16, "Saldo en la cuenta")
        '
        'lblSaldo
        '
        Me.lblSaldo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaldo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSaldo.Location = New System.Drawing.Point(32, 192)
        Me.lblSaldo.Name = "lblSaldo"
        Me.lblSaldo.Size = New System.Drawing.Size(88, 20)
        Me.lblSaldo.TabIndex = 75
        Me.lblSaldo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblSaldo, "Saldo en cuenta bancaria")
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(24, 288)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(104, 48)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 72
        Me.PictureBox2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox2, "Póliza")
        '
        'tbaPrincipal
        '
        Me.tbaPrincipal.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.btbaSep1, Me.ToolBarButton12, Me.ConTipPol, Me.btbaSep2, Me.AltaTipPol, Me.btbaSep3, Me.ToolBarButton1, Me.ToolBarButton2, Me.ToolBarButton14, Me.ToolBarButton15, Me.ConCtas, Me.btbaSep4, Me.AltaCtas, Me.ToolBarButton3, Me.ToolBarButton4, Me.ToolBarButton5, Me.ToolBarButton16, Me.ToolBarButton17, Me.ConConc, Me.ToolBarButton20, Me.AltaConc, Me.ToolBarButton11, Me.BorrarConc, Me.ToolBarButton7, Me.CancMov, Me.ToolBarButton10, Me.ToolBarButton13, Me.ToolBarButton6, Me.ToolBarButton18, Me.ToolBarButton19, Me.Imprimir, Me.ToolBarButton8, Me.Registrar, Me.ToolBarButton9, Me.Cancelar, Me.ToolBarButton21, Me.ToolBarButton22, Me.ToolBarButton23, Me.ToolBarButton24, Me.ToolBarButton25, Me.CtaAjuste, Me.ToolBarButton26, Me.Cheque})
        Me.tbaPrincipal.DropDownArrows = True
        Me.tbaPrincipal.ImageList = Me.imlToolBar
        Me.tbaPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tbaPrincipal.Name = "tbaPrincipal"
        Me.tbaPrincipal.ShowToolTips = True
        Me.tbaPrincipal.Size = New System.Drawing.Size(918, 28)
        Me.tbaPrincipal.TabIndex = 37
        '
        'btbaSep1
        '
        Me.btbaSep1.Name = "btbaSep1"
        Me.btbaSep1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton12
        '
        Me.ToolBarButton12.Name = "ToolBarButton12"
        Me.ToolBarButton12.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ConTipPol
        '
        Me.ConTipPol.ImageIndex = 16
        Me.ConTipPol.Name = "ConTipPol"
        Me.ConTipPol.ToolTipText = "Consultar tipos de póliza"
        '
        'btbaSep2
        '
        Me.btbaSep2.Name = "btbaSep2"
        Me.btbaSep2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'AltaTipPol
        '
        Me.AltaTipPol.ImageIndex = 13
        Me.AltaTipPol.Name = "AltaTipPol"
        Me.AltaTipPol.ToolTipText = "Alta de tipos de póliza"
        '
        'btbaSep3
        '
        Me.btbaSep3.Name = "btbaSep3"
        Me.btbaSep3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton14
        '
        Me.ToolBarButton14.Name = "ToolBarButton14"
        Me.ToolBarButton14.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton15
        '
        Me.ToolBarButton15.Name = "ToolBarButton15"
        Me.ToolBarButton15.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ConCtas
        '
        Me.ConCtas.ImageIndex = 9
        Me.ConCtas.Name = "ConCtas"
        Me.ConCtas.ToolTipText = "Consultar catálogo de cuentas"
        '
        'btbaSep4
        '
        Me.btbaSep4.Name = "btbaSep4"
        Me.btbaSep4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'AltaCtas
        '
        Me.AltaCtas.ImageIndex = 14
        Me.AltaCtas.Name = "AltaCtas"
        Me.AltaCtas.ToolTipText = "Alta de cuentas contables"
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.Name = "ToolBarButton3"
        Me.ToolBarButton3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.Name = "ToolBarButton4"
        Me.ToolBarButton4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.Name = "ToolBarButton5"
        Me.ToolBarButton5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton16
        '
        Me.ToolBarButton16.Name = "ToolBarButton16"
        Me.ToolBarButton16.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton17
        '
        Me.ToolBarButton17.Name = "ToolBarButton17"
        Me.ToolBarButton17.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ConConc
        '
        Me.ConConc.ImageIndex = 10
        Me.ConConc.Name = "ConConc"
        Me.ConConc.ToolTipText = "Consultar conceptos"
        '
        'ToolBarButton20
        '
        Me.ToolBarButton20.Name = "ToolBarButton20"
        Me.ToolBarButton20.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'AltaConc
        '
        Me.AltaConc.ImageIndex = 11
        Me.AltaConc.Name = "AltaConc"
        Me.AltaConc.ToolTipText = "Alta de conceptos"
        '
        'ToolBarButton11
        '
        Me.ToolBarButton11.Name = "ToolBarButton11"
        Me.ToolBarButton11.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'BorrarConc
        '
        Me.BorrarConc.ImageIndex = 6
        Me.BorrarConc.Name = "BorrarConc"
        Me.BorrarConc.ToolTipText = "Borrar concepto"
        '
        'ToolBarButton7
        '
        Me.ToolBarButton7.Name = "ToolBarButton7"
        Me.ToolBarButton7.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'CancMov
        '
        Me.CancMov.ImageIndex = 5
        Me.CancMov.Name = "CancMov"
        Me.CancMov.ToolTipText = "Cancelar movimiento contable"
        '
        'ToolBarButton10
        '
        Me.ToolBarButton10.Name = "ToolBarButton10"
        Me.ToolBarButton10.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton13
        '
        Me.ToolBarButton13.Name = "ToolBarButton13"
        Me.ToolBarButton13.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton6
        '
        Me.ToolBarButton6.Name = "ToolBarButton6"
        Me.ToolBarButton6.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton18
        '
        Me.ToolBarButton18.Name = "ToolBarButton18"
        Me.ToolBarButton18.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton19
        '
        Me.ToolBarButton19.Name = "ToolBarButton19"
        Me.ToolBarButton19.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Imprimir
        '
        Me.Imprimir.ImageIndex = 0
        Me.Imprimir.Name = "Imprimir"
        Me.Imprimir.ToolTipText = "Imprimir y registrar póliza cheque"
        '
        'ToolBarButton8
        '
        Me.ToolBarButton8.Name = "ToolBarButton8"
        Me.ToolBarButton8.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Registrar
        '
        Me.Registrar.ImageIndex = 19
        Me.Registrar.Name = "Registrar"
        Me.Registrar.ToolTipText = "Sólo grabar póliza cheque"
        '
        'ToolBarButton9
        '
        Me.ToolBarButton9.Name = "ToolBarButton9"
        Me.ToolBarButton9.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Cancelar
        '
        Me.Cancelar.ImageIndex = 18
        Me.Cancelar.Name = "Cancelar"
        Me.Cancelar.ToolTipText = "Nueva póliza cheque"
        '
        'ToolBarButton21
        '
        Me.ToolBarButton21.Name = "ToolBarButton21"
        Me.ToolBarButton21.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton22
        '
        Me.ToolBarButton22.Name = "ToolBarButton22"
        Me.ToolBarButton22.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton23
        '
        Me.ToolBarButton23.Name = "ToolBarButton23"
        Me.ToolBarButton23.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton24
        '
        Me.ToolBarButton24.Name = "ToolBarButton24"
        Me.ToolBarButton24.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton25
        '
        Me.ToolBarButton25.Name = "ToolBarButton25"
        Me.ToolBarButton25.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'CtaAjuste
        '
        Me.CtaAjuste.ImageIndex = 17
        Me.CtaAjuste.Name = "CtaAjuste"
        Me.CtaAjuste.ToolTipText = "Cuadrar la póliza cheque con cuenta de ajuste"
        '
        'ToolBarButton26
        '
        Me.ToolBarButton26.Name = "ToolBarButton26"
        Me.ToolBarButton26.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Cheque
        '
        Me.Cheque.ImageIndex = 20
        Me.Cheque.Name = "Cheque"
        Me.Cheque.ToolTipText = "Registrar movimiento del cheque"
        '
        'imlToolBar
        '
        Me.imlToolBar.ImageStream = CType(resources.GetObject("imlToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolBar.TransparentColor = System.Drawing.Color.Transparent
        Me.imlToolBar.Images.SetKeyName(0, "")
        Me.imlToolBar.Images.SetKeyName(1, "")
        Me.imlToolBar.Images.SetKeyName(2, "")
        Me.imlToolBar.Images.SetKeyName(3, "")
        Me.imlToolBar.Images.SetKeyName(4, "")
        Me.imlToolBar.Images.SetKeyName(5, "")
        Me.imlToolBar.Images.SetKeyName(6, "")
        Me.imlToolBar.Images.SetKeyName(7, "")
        Me.imlToolBar.Images.SetKeyName(8, "")
        Me.imlToolBar.Images.SetKeyName(9, "")
        Me.imlToolBar.Images.SetKeyName(10, "")
        Me.imlToolBar.Images.SetKeyName(11, "")
        Me.imlToolBar.Images.SetKeyName(12, "")
        Me.imlToolBar.Images.SetKeyName(13, "")
        Me.imlToolBar.Images.SetKeyName(14, "")
        Me.imlToolBar.Images.SetKeyName(15, "")
        Me.imlToolBar.Images.SetKeyName(16, "")
        Me.imlToolBar.Images.SetKeyName(17, "")
        Me.imlToolBar.Images.SetKeyName(18, "")
        Me.imlToolBar.Images.SetKeyName(19, "")
        Me.imlToolBar.Images.SetKeyName(20, "")
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblFolio)
        Me.GroupBox2.Controls.Add(Me.txtTip)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.lblMes)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 40)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(120, 48)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 46
        Me.Label2.Text = "Póliza"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.GroupBox6)
        Me.GroupBox7.Controls.Add(Me.GroupBox2)
        Me.GroupBox7.Controls.Add(Me.lblDescPol)
        Me.GroupBox7.Location = New System.Drawing.Point(8, 32)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(136, 112)
        Me.GroupBox7.TabIndex = 0
        Me.GroupBox7.TabStop = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtBan)
        Me.GroupBox6.Controls.Add(Me.Label13)
        Me.GroupBox6.Controls.Add(Me.lblBcoSat)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(120, 32)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.TabStop = False
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 12)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(40, 16)
        Me.Label13.TabIndex = 16
        Me.Label13.Text = "Banco"
        '
        'PicLogoF
        '
        Me.PicLogoF.Location = New System.Drawing.Point(120, 600)
        Me.PicLogoF.Name = "PicLogoF"
        Me.PicLogoF.Size = New System.Drawing.Size(80, 24)
        Me.PicLogoF.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogoF.TabIndex = 40
        Me.PicLogoF.TabStop = False
        Me.PicLogoF.Visible = False
        '
        'PicLogo
        '
        Me.PicLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PicLogo.Location = New System.Drawing.Point(16, 568)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(96, 88)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PicLogo.TabIndex = 39
        Me.PicLogo.TabStop = False
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'Timer1
        '
        Me.Timer1.Interval = 10
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblReg)
        Me.GroupBox1.Controls.Add(Me.lblHaber)
        Me.GroupBox1.Controls.Add(Me.lblDebe)
        Me.GroupBox1.Location = New System.Drawing.Point(632, 592)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(280, 32)
        Me.GroupBox1.TabIndex = 41
        Me.GroupBox1.TabStop = False
        '
        'fraCheque
        '
        Me.fraCheque.Controls.Add(Me.chkLeyenda)
        Me.fraCheque.Controls.Add(Me.lblleyenda)
        Me.fraCheque.Controls.Add(Me.txtImporte)
        Me.fraCheque.Controls.Add(Me.txtDescripcionCheque)
        Me.fraCheque.Controls.Add(Me.txtRfcBenef)
        Me.fraCheque.Controls.Add(Me.Label12)
        Me.fraCheque.Controls.Add(Me.lblTipCam)
        Me.fraCheque.Controls.Add(Me.txtTipCam)
        Me.fraCheque.Controls.Add(Me.txtDescPoliza)
        Me.fraCheque.Controls.Add(Me.Label11)
        Me.fraCheque.Controls.Add(Me.lblFolioCheque)
        Me.fraCheque.Controls.Add(Me.lblSucursalBanco)
        Me.fraCheque.Controls.Add(Me.Label14)
        Me.fraCheque.Controls.Add(Me.lblCuentaBanco)
        Me.fraCheque.Controls.Add(Me.lblNombreBanco)
        Me.fraCheque.Controls.Add(Me.txtProveedor)
        Me.fraCheque.Controls.Add(Me.lblMoneda)
        Me.fraCheque.Controls.Add(Me.lblImporteLetra)
        Me.fraCheque.Controls.Add(Me.Label10)
        Me.fraCheque.Controls.Add(Me.PicLogoBanco)
        Me.fraCheque.Controls.Add(Me.dtpFecha)
        Me.fraCheque.Controls.Add(Me.Label1)
        Me.fraCheque.Controls.Add(Me.Label9)
        Me.fraCheque.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraCheque.Location = New System.Drawing.Point(144, 32)
        Me.fraCheque.Name = "fraCheque"
        Me.fraCheque.Size = New System.Drawing.Size(768, 192)
        Me.fraCheque.TabIndex = 3
        Me.fraCheque.TabStop = False
        '
        'txtImporte
        '
        Me.txtImporte.Location = New System.Drawing.Point(640, 72)
        Me.txtImporte.Name = "txtImporte"
        Me.txtImporte.Size = New System.Drawing.Size(104, 20)
        Me.txtImporte.TabIndex = 4
        Me.txtImporte.Text = "4,525.00"
        Me.txtImporte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDescripcionCheque
        '
        Me.txtDescripcionCheque.Location = New System.Drawing.Point(152, 72)
        Me.txtDescripcionCheque.Name = "txtDescripcionCheque"
        Me.txtDescripcionCheque.Size = New System.Drawing.Size(472, 20)
        Me.txtDescripcionCheque.TabIndex = 1
        Me.txtDescripcionCheque.Text = "EMPRESA EJEMPLO, SA DE CV"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.LightBlue
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(16, 160)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 16)
        Me.Label11.TabIndex = 49
        Me.Label11.Text = "CHEQUE"
        Me.Label11.Visible = False
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.LightBlue
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(16, 128)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(48, 16)
        Me.Label14.TabIndex = 13
        Me.Label14.Text = "CUENTA"
        '
        'lblMoneda
        '
        Me.lblMoneda.BackColor = System.Drawing.Color.LightBlue
        Me.lblMoneda.Font = New System.Drawing.Font("Arial Black", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMoneda.Location = New System.Drawing.Point(640, 96)
        Me.lblMoneda.Name = "lblMoneda"
        Me.lblMoneda.Size = New System.Drawing.Size(104, 24)
        Me.lblMoneda.TabIndex = 7
        Me.lblMoneda.Text = "PESOS"
        Me.lblMoneda.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.LightBlue
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(16, 56)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(224, 16)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "CONCEPTO DEL DEPOSITO:"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.LightBlue
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label9.Location = New System.Drawing.Point(8, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(752, 176)
        Me.Label9.TabIndex = 0
        '
        'txtRfcBenef
        '
        Me.txtRfcBenef.Location = New System.Drawing.Point(56, 72)
        Me.txtRfcBenef.Name = "txtRfcBenef"
        Me.txtRfcBenef.Size = New System.Drawing.Size(96, 20)
        Me.txtRfcBenef.TabIndex = 55
        Me.ToolTip1.SetToolTip(Me.txtRfcBenef, "Rfc del beneficiario")
        '
        'lblBcoSat
        '
        Me.lblBcoSat.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBcoSat.Location = New System.Drawing.Point(80, 8)
        Me.lblBcoSat.Name = "lblBcoSat"
        Me.lblBcoSat.Size = New System.Drawing.Size(32, 20)
        Me.lblBcoSat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblBcoSat, "Banco SAT")
        '
        'GroupBox8
        '
        Me.GroupBox8.Location = New System.Drawing.Point(8, 224)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(904, 8)
        Me.GroupBox8.TabIndex = 55
        Me.GroupBox8.TabStop = False
        '
        'frmChp_AltDep
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(918, 628)
        Me.Controls.Add(Me.lblSaldo)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.fraCheque)
        Me.Controls.Add(Me.lblNomMes)
        Me.Controls.Add(Me.lblSub2)
        Me.Controls.Add(Me.lblSub1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.tbaPrincipal)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.PicLogoF)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.chkPoliza)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChp_AltDep"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Cheques Póliza - Depósitos"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.fraCta.ResumeLayout(False)
        Me.fraCta.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLogoBanco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.PicLogoF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.fraCheque.ResumeLayout(False)
        Me.fraCheque.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
