<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChp_ConsultarCheques
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbaPrincipal As System.Windows.Forms.ToolBar
    Friend WithEvents ExhibeTodo As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Insertar As System.Windows.Forms.ToolBarButton
    Friend WithEvents Imprimir As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Clave As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nombre As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents grdBan As System.Windows.Forms.DataGrid
    Friend WithEvents Moneda As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents FolioX As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents PolizaX As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents FechaX As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents ImporteX As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NombreX As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NumBan As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NomBan As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbChe As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbMon As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ConceptoX As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dtpFecha1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFecha2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtBan As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmnuConBan As System.Windows.Forms.ContextMenu
    Friend WithEvents mniConBan As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkCon As System.Windows.Forms.CheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChp_ConsultarCheques))
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.tbaPrincipal = New System.Windows.Forms.ToolBar
        Me.ExhibeTodo = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton
        Me.Insertar = New System.Windows.Forms.ToolBarButton
        Me.Imprimir = New System.Windows.Forms.ToolBarButton
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtNombre = New System.Windows.Forms.TextBox
        Me.cmbChe = New System.Windows.Forms.ComboBox
        Me.cmbMon = New System.Windows.Forms.ComboBox
        Me.dtpFecha1 = New System.Windows.Forms.DateTimePicker
        Me.dtpFecha2 = New System.Windows.Forms.DateTimePicker
        Me.txtBan = New System.Windows.Forms.TextBox
        Me.cmnuConBan = New System.Windows.Forms.ContextMenu
        Me.mniConBan = New System.Windows.Forms.MenuItem
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.chkCon = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.grdBan = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.FolioX = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.PolizaX = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.FechaX = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.ImporteX = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.Moneda = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.NombreX = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.ConceptoX = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.NumBan = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.NomBan = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.GroupBox2.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdBan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.Name = "ToolBarButton3"
        Me.ToolBarButton3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbaPrincipal
        '
        Me.tbaPrincipal.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1, Me.ToolBarButton3, Me.ExhibeTodo, Me.ToolBarButton4, Me.Insertar, Me.ToolBarButton2, Me.Imprimir})
        Me.tbaPrincipal.DropDownArrows = True
        Me.tbaPrincipal.ImageList = Me.imlToolBar
        Me.tbaPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tbaPrincipal.Name = "tbaPrincipal"
        Me.tbaPrincipal.ShowToolTips = True
        Me.tbaPrincipal.Size = New System.Drawing.Size(798, 28)
        Me.tbaPrincipal.TabIndex = 64
        '
        'ExhibeTodo
        '
        Me.ExhibeTodo.ImageIndex = 3
        Me.ExhibeTodo.Name = "ExhibeTodo"
        Me.ExhibeTodo.ToolTipText = "Exhibe Todo"
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.Name = "ToolBarButton4"
        Me.ToolBarButton4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Insertar
        '
        Me.Insertar.ImageIndex = 2
        Me.Insertar.Name = "Insertar"
        Me.Insertar.ToolTipText = "Insertar"
        '
        'Imprimir
        '
        Me.Imprimir.ImageIndex = 1
        Me.Imprimir.Name = "Imprimir"
        Me.Imprimir.ToolTipText = "Imprimir"
        '
        'imlToolBar
        '
        Me.imlToolBar.ImageStream = CType(resources.GetObject("imlToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolBar.TransparentColor = System.Drawing.Color.Transparent
        Me.imlToolBar.Images.SetKeyName(0, "")
        Me.imlToolBar.Images.SetKeyName(1, "")
        Me.imlToolBar.Images.SetKeyName(2, "")
        Me.imlToolBar.Images.SetKeyName(3, "")
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(8, 24)
        Me.txtNombre.MaxLength = 60
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(128, 20)
        Me.txtNombre.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtNombre, "Nombre del cheque")
        '
        'cmbChe
        '
        Me.cmbChe.Items.AddRange(New Object() {"", "Emitidos", "Cancelados"})
        Me.cmbChe.Location = New System.Drawing.Point(8, 24)
        Me.cmbChe.Name = "cmbChe"
        Me.cmbChe.Size = New System.Drawing.Size(88, 21)
        Me.cmbChe.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cmbChe, "Cheques")
        '
        'cmbMon
        '
        Me.cmbMon.Items.AddRange(New Object() {"", "Pesos", "Dólares"})
        Me.cmbMon.Location = New System.Drawing.Point(104, 24)
        Me.cmbMon.Name = "cmbMon"
        Me.cmbMon.Size = New System.Drawing.Size(88, 21)
        Me.cmbMon.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cmbMon, "Moneda")
        '
        'dtpFecha1
        '
        Me.dtpFecha1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFecha1.Location = New System.Drawing.Point(8, 24)
        Me.dtpFecha1.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpFecha1.Name = "dtpFecha1"
        Me.dtpFecha1.Size = New System.Drawing.Size(88, 20)
        Me.dtpFecha1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.dtpFecha1, "Fecha inicial")
        Me.dtpFecha1.Value = New Date(2006, 7, 7, 0, 0, 0, 0)
        '
        'dtpFecha2
        '
        Me.dtpFecha2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFecha2.Location = New System.Drawing.Point(96, 24)
        Me.dtpFecha2.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpFecha2.Name = "dtpFecha2"
        Me.dtpFecha2.Size = New System.Drawing.Size(88, 20)
        Me.dtpFecha2.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.dtpFecha2, "Fecha Final")
        Me.dtpFecha2.Value = New Date(2006, 7, 7, 0, 0, 0, 0)
        '
        'txtBan
        '
        Me.txtBan.ContextMenu = Me.cmnuConBan
        Me.txtBan.Location = New System.Drawing.Point(200, 24)
        Me.txtBan.MaxLength = 60
        Me.txtBan.Name = "txtBan"
        Me.txtBan.Size = New System.Drawing.Size(24, 20)
        Me.txtBan.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtBan, "Clic derecho para consultar bancos.")
        '
        'cmnuConBan
        '
        Me.cmnuConBan.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mniConBan})
        '
        'mniConBan
        '
        Me.mniConBan.Index = 0
        Me.mniConBan.Text = "&Consultar Bancos"
        '
        'Label6
        '
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Location = New System.Drawing.Point(200, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(24, 16)
        Me.Label6.TabIndex = 68
        Me.Label6.Text = "B"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label6, "Banco")
        '
        'Label7
        '
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Location = New System.Drawing.Point(8, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(16, 16)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "C"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label7, "No imprimir concepto")
        '
        'chkCon
        '
        Me.chkCon.Location = New System.Drawing.Point(9, 23)
        Me.chkCon.Name = "chkCon"
        Me.chkCon.Size = New System.Drawing.Size(16, 18)
        Me.chkCon.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.chkCon, "No imprimir concepto")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtNombre)
        Me.GroupBox2.Location = New System.Drawing.Point(224, 605)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(144, 48)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Búsqueda por nombre"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PicLogo
        '
        Me.PicLogo.Location = New System.Drawing.Point(16, 621)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(92, 32)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PicLogo.TabIndex = 65
        Me.PicLogo.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grdBan)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 32)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(784, 567)
        Me.GroupBox1.TabIndex = 66
        Me.GroupBox1.TabStop = False
        '
        'grdBan
        '
        Me.grdBan.CaptionForeColor = System.Drawing.Color.White
        Me.grdBan.DataMember = ""
        Me.grdBan.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdBan.Location = New System.Drawing.Point(8, 8)
        Me.grdBan.Name = "grdBan"
        Me.grdBan.ReadOnly = True
        Me.grdBan.Size = New System.Drawing.Size(768, 553)
        Me.grdBan.TabIndex = 57
        Me.grdBan.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.grdBan
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.FolioX, Me.PolizaX, Me.FechaX, Me.ImporteX, Me.Moneda, Me.NombreX, Me.ConceptoX, Me.NumBan, Me.NomBan})
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.MappingName = "grdBan"
        Me.DataGridTableStyle1.ReadOnly = True
        '
        'FolioX
        '
        Me.FolioX.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.FolioX.Format = ""
        Me.FolioX.FormatInfo = Nothing
        Me.FolioX.HeaderText = "Folio"
        Me.FolioX.MappingName = "aFol"
        Me.FolioX.NullText = ""
        Me.FolioX.ReadOnly = True
        Me.FolioX.Width = 60
        '
        'PolizaX
        '
        Me.PolizaX.Format = ""
        Me.PolizaX.FormatInfo = Nothing
        Me.PolizaX.HeaderText = "  Póliza"
        Me.PolizaX.MappingName = "aCve"
        Me.PolizaX.NullText = ""
        Me.PolizaX.ReadOnly = True
        Me.PolizaX.Width = 75
        '
        'FechaX
        '
        Me.FechaX.Format = ""
        Me.FechaX.FormatInfo = Nothing
        Me.FechaX.HeaderText = "  Fecha"
        Me.FechaX.MappingName = "aFec"
        Me.FechaX.NullText = ""
        Me.FechaX.ReadOnly = True
        Me.FechaX.Width = 65
        '
        'ImporteX
        '
        Me.ImporteX.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.ImporteX.Format = "#,##0.00"
        Me.ImporteX.FormatInfo = Nothing
        Me.ImporteX.HeaderText = "Importe  ."
        Me.ImporteX.MappingName = "aImp"
        Me.ImporteX.NullText = ""
        Me.ImporteX.ReadOnly = True
        Me.ImporteX.Width = 105
        '
        'Moneda
        '
        Me.Moneda.Format = ""
        Me.Moneda.FormatInfo = Nothing
        Me.Moneda.HeaderText = "  Moneda"
        Me.Moneda.MappingName = "aMon"
        Me.Moneda.NullText = ""
        Me.Moneda.ReadOnly = True
        Me.Moneda.Width = 60
        '
        'NombreX
        '
        Me.NombreX.Format = ""
        Me.NombreX.FormatInfo = Nothing
        Me.NombreX.HeaderText = "     Cheque a Nombre de"
        Me.NombreX.MappingName = "aNom"
        Me.NombreX.NullText = ""
        Me.NombreX.ReadOnly = True
        Me.NombreX.Width = 220
        '
        'ConceptoX
        '
        Me.ConceptoX.Format = ""
        Me.ConceptoX.FormatInfo = Nothing
        Me.ConceptoX.HeaderText = "           Concepto"
        Me.ConceptoX.MappingName = "aCon"
        Me.ConceptoX.NullText = ""
        Me.ConceptoX.ReadOnly = True
        Me.ConceptoX.Width = 205
        '
        'NumBan
        '
        Me.NumBan.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumBan.Format = ""
        Me.NumBan.FormatInfo = Nothing
        Me.NumBan.HeaderText = "N"
        Me.NumBan.MappingName = "aBan"
        Me.NumBan.NullText = ""
        Me.NumBan.ReadOnly = True
        Me.NumBan.Width = 25
        '
        'NomBan
        '
        Me.NomBan.Format = ""
        Me.NomBan.FormatInfo = Nothing
        Me.NomBan.HeaderText = "     Banco"
        Me.NomBan.MappingName = "aNba"
        Me.NomBan.NullText = ""
        Me.NomBan.ReadOnly = True
        Me.NomBan.Width = 117
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 68
        Me.Label1.Text = "Cheques"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmbMon)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.cmbChe)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.txtBan)
        Me.GroupBox3.Location = New System.Drawing.Point(368, 605)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(232, 48)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Location = New System.Drawing.Point(104, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 16)
        Me.Label3.TabIndex = 70
        Me.Label3.Text = "Moneda"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.dtpFecha1)
        Me.GroupBox4.Controls.Add(Me.dtpFecha2)
        Me.GroupBox4.Location = New System.Drawing.Point(600, 605)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(192, 48)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Location = New System.Drawing.Point(96, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 16)
        Me.Label4.TabIndex = 125
        Me.Label4.Text = "A fecha"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label5
        '
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Location = New System.Drawing.Point(8, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 16)
        Me.Label5.TabIndex = 124
        Me.Label5.Text = "De fecha"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label7)
        Me.GroupBox5.Controls.Add(Me.chkCon)
        Me.GroupBox5.Location = New System.Drawing.Point(192, 605)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(32, 48)
        Me.GroupBox5.TabIndex = 67
        Me.GroupBox5.TabStop = False
        '
        'frmChp_ConsultarCheques
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(798, 668)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.tbaPrincipal)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChp_ConsultarCheques"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Cheques Póliza - Consultar Cheques Emitidos"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.grdBan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
