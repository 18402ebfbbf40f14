<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChp_DatGrl
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChp_DatGrl))
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.txtIva3 = New ControlTextBoxDecimal.clase_TextBoxDecimal
        Me.txtIva2 = New ControlTextBoxDecimal.clase_TextBoxDecimal
        Me.txtIva1 = New ControlTextBoxDecimal.clase_TextBoxDecimal
        Me.txtIva0 = New ControlTextBoxDecimal.clase_TextBoxDecimal
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtLeyenda = New ControlTextBoxString.clase_TextBoxString
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtTipCam = New ControlTextBoxDecimal.clase_TextBoxDecimal
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblEmp = New System.Windows.Forms.Label
        Me.chkPoliza = New System.Windows.Forms.CheckBox
        Me.Grabar = New System.Windows.Forms.ToolBarButton
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkPolZro = New System.Windows.Forms.CheckBox
        Me.chkBorPol = New System.Windows.Forms.CheckBox
        Me.chkCancPol = New System.Windows.Forms.CheckBox
        Me.chkIntCxp = New System.Windows.Forms.CheckBox
        Me.chkPagMay = New System.Windows.Forms.CheckBox
        Me.chkDiot = New System.Windows.Forms.CheckBox
        Me.chkHabChePost = New System.Windows.Forms.CheckBox
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.tbaPrincipal = New System.Windows.Forms.ToolBar
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
        Me.ParametrosCxp = New System.Windows.Forms.ToolBarButton
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PicLogo
        '
        Me.PicLogo.Location = New System.Drawing.Point(8, 364)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(96, 32)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PicLogo.TabIndex = 45
        Me.PicLogo.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox7)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtLeyenda)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtTipCam)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lblEmp)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 32)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(440, 156)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label26)
        Me.GroupBox7.Controls.Add(Me.label25)
        Me.GroupBox7.Controls.Add(Me.Label24)
        Me.GroupBox7.Controls.Add(Me.Label23)
        Me.GroupBox7.Controls.Add(Me.txtIva3)
        Me.GroupBox7.Controls.Add(Me.txtIva2)
        Me.GroupBox7.Controls.Add(Me.txtIva1)
        Me.GroupBox7.Controls.Add(Me.txtIva0)
        Me.GroupBox7.Location = New System.Drawing.Point(200, 80)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(224, 66)
        Me.GroupBox7.TabIndex = 133
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Diot %"
        Me.ToolTip1.SetToolTip(Me.GroupBox7, "Porcentajes de Iva para Diot")
        '
        'Label26
        '
        Me.Label26.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label26.Location = New System.Drawing.Point(128, 43)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(48, 20)
        Me.Label26.TabIndex = 9
        Me.Label26.Text = "Exento"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label26, "Iva Exento")
        '
        'label25
        '
        Me.label25.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.label25.Location = New System.Drawing.Point(128, 18)
        Me.label25.Name = "label25"
        Me.label25.Size = New System.Drawing.Size(48, 20)
        Me.label25.TabIndex = 8
        Me.label25.Text = "Tasa 0"
        Me.label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.label25, "Iva Tasa 0")
        '
        'Label24
        '
        Me.Label24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label24.Location = New System.Drawing.Point(11, 43)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(56, 20)
        Me.Label24.TabIndex = 7
        Me.Label24.Text = "Frontera"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label24, "Iva en Frontera")
        '
        'Label23
        '
        Me.Label23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label23.Location = New System.Drawing.Point(11, 18)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(56, 20)
        Me.Label23.TabIndex = 6
        Me.Label23.Text = "Interior"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label23, "Iva en el interior")
        '
        'txtIva3
        '
        Me.txtIva3.Enabled = False
        Me.txtIva3.Location = New System.Drawing.Point(177, 43)
        Me.txtIva3.MaxLength = 10
        Me.txtIva3.Name = "txtIva3"
        Me.txtIva3.Size = New System.Drawing.Size(37, 20)
        Me.txtIva3.TabIndex = 5
        Me.txtIva3.Text = "0"
        Me.txtIva3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtIva3, "Iva Exento")
        '
        'txtIva2
        '
        Me.txtIva2.Enabled = False
        Me.txtIva2.Location = New System.Drawing.Point(177, 18)
        Me.txtIva2.MaxLength = 10
        Me.txtIva2.Name = "txtIva2"
        Me.txtIva2.Size = New System.Drawing.Size(37, 20)
        Me.txtIva2.TabIndex = 4
        Me.txtIva2.Text = "0"
        Me.txtIva2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtIva2, "Iva Tasa 0")
        '
        'txtIva1
        '
        Me.txtIva1.Location = New System.Drawing.Point(68, 43)
        Me.txtIva1.MaxLength = 10
        Me.txtIva1.Name = "txtIva1"
        Me.txtIva1.Size = New System.Drawing.Size(37, 20)
        Me.txtIva1.TabIndex = 3
        Me.txtIva1.Text = "99.99"
        Me.txtIva1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtIva1, "Iva en Frontera")
        '
        'txtIva0
        '
        Me.txtIva0.Location = New System.Drawing.Point(68, 18)
        Me.txtIva0.MaxLength = 10
        Me.txtIva0.Name = "txtIva0"
        Me.txtIva0.Size = New System.Drawing.Size(37, 20)
        Me.txtIva0.TabIndex = 2
        Me.txtIva0.Text = "99.99"
        Me.txtIva0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtIva0, "Iva en el interior")
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Location = New System.Drawing.Point(8, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 20)
        Me.Label3.TabIndex = 52
        Me.Label3.Text = "Leyenda"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLeyenda
        '
        Me.txtLeyenda.Location = New System.Drawing.Point(64, 48)
        Me.txtLeyenda.Name = "txtLeyenda"
        Me.txtLeyenda.Size = New System.Drawing.Size(360, 20)
        Me.txtLeyenda.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtLeyenda, "Leyenda del cheque")
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(64, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 50
        Me.Label2.Text = "Tipo cambio"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtTipCam
        '
        Me.txtTipCam.Location = New System.Drawing.Point(64, 96)
        Me.txtTipCam.Name = "txtTipCam"
        Me.txtTipCam.Size = New System.Drawing.Size(72, 20)
        Me.txtTipCam.TabIndex = 1
        Me.txtTipCam.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtTipCam, "Tipo de cambio.  Para complementaria dólares.")
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 20)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Nombre "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEmp
        '
        Me.lblEmp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblEmp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblEmp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmp.ForeColor = System.Drawing.Color.Blue
        Me.lblEmp.Location = New System.Drawing.Point(64, 16)
        Me.lblEmp.Name = "lblEmp"
        Me.lblEmp.Size = New System.Drawing.Size(360, 20)
        Me.lblEmp.TabIndex = 47
        Me.lblEmp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblEmp, "Nombre fiscal de la empresa.  Empresa autorizada.")
        '
        'chkPoliza
        '
        Me.chkPoliza.Location = New System.Drawing.Point(11, 16)
        Me.chkPoliza.Name = "chkPoliza"
        Me.chkPoliza.Size = New System.Drawing.Size(96, 16)
        Me.chkPoliza.TabIndex = 2
        Me.chkPoliza.Text = "Exhibe póliza"
        Me.ToolTip1.SetToolTip(Me.chkPoliza, "Exhibe la póliza en pantalla, antes de imprimir")
        '
        'Grabar
        '
        Me.Grabar.ImageIndex = 2
        Me.Grabar.Name = "Grabar"
        Me.Grabar.ToolTipText = "Grabar"
        '
        'chkPolZro
        '
        Me.chkPolZro.Location = New System.Drawing.Point(11, 32)
        Me.chkPolZro.Name = "chkPolZro"
        Me.chkPolZro.Size = New System.Drawing.Size(264, 16)
        Me.chkPolZro.TabIndex = 50
        Me.chkPolZro.Text = "Permitir el registro de pólizas en cero."
        Me.ToolTip1.SetToolTip(Me.chkPolZro, "Permitir el registro de pólizas en cero.")
        '
        'chkBorPol
        '
        Me.chkBorPol.Location = New System.Drawing.Point(11, 48)
        Me.chkBorPol.Name = "chkBorPol"
        Me.chkBorPol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBorPol.Size = New System.Drawing.Size(312, 16)
        Me.chkBorPol.TabIndex = 51
        Me.chkBorPol.Text = "Borrar pólizas cheque"
        Me.ToolTip1.SetToolTip(Me.chkBorPol, "Borra pólizas cheque")
        '
        'chkCancPol
        '
        Me.chkCancPol.Location = New System.Drawing.Point(11, 64)
        Me.chkCancPol.Name = "chkCancPol"
        Me.chkCancPol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCancPol.Size = New System.Drawing.Size(312, 16)
        Me.chkCancPol.TabIndex = 52
        Me.chkCancPol.Text = "Cancelar pólizas cheque"
        Me.ToolTip1.SetToolTip(Me.chkCancPol, "Cancelar pólizas cheque")
        '
        'chkIntCxp
        '
        Me.chkIntCxp.ForeColor = System.Drawing.Color.Red
        Me.chkIntCxp.Location = New System.Drawing.Point(11, 128)
        Me.chkIntCxp.Name = "chkIntCxp"
        Me.chkIntCxp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIntCxp.Size = New System.Drawing.Size(312, 16)
        Me.chkIntCxp.TabIndex = 53
        Me.chkIntCxp.Text = "Activar interfase a Cuentas por Pagar"
        Me.ToolTip1.SetToolTip(Me.chkIntCxp, "Activar interfase a Cuentas por Pagar")
        '
        'chkPagMay
        '
        Me.chkPagMay.Location = New System.Drawing.Point(11, 80)
        Me.chkPagMay.Name = "chkPagMay"
        Me.chkPagMay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPagMay.Size = New System.Drawing.Size(320, 16)
        Me.chkPagMay.TabIndex = 54
        Me.chkPagMay.Text = "No permitir pagos mayores al documento"
        Me.ToolTip1.SetToolTip(Me.chkPagMay, "No permitir pagos mayores al documento")
        '
        'chkDiot
        '
        Me.chkDiot.ForeColor = System.Drawing.Color.Red
        Me.chkDiot.Location = New System.Drawing.Point(11, 112)
        Me.chkDiot.Name = "chkDiot"
        Me.chkDiot.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDiot.Size = New System.Drawing.Size(312, 16)
        Me.chkDiot.TabIndex = 55
        Me.chkDiot.Text = "Registrar en Diot"
        Me.ToolTip1.SetToolTip(Me.chkDiot, "Registrar en Diot")
        '
        'chkHabChePost
        '
        Me.chkHabChePost.Location = New System.Drawing.Point(11, 95)
        Me.chkHabChePost.Name = "chkHabChePost"
        Me.chkHabChePost.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHabChePost.Size = New System.Drawing.Size(320, 16)
        Me.chkHabChePost.TabIndex = 56
        Me.chkHabChePost.Text = "Habilitar imprimir cheques posfechados"
        Me.ToolTip1.SetToolTip(Me.chkHabChePost, "Habilitar imprimir cheques posfechados")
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
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbaPrincipal
        '
        Me.tbaPrincipal.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1, Me.ToolBarButton2, Me.Grabar, Me.ToolBarButton3, Me.ParametrosCxp})
        Me.tbaPrincipal.DropDownArrows = True
        Me.tbaPrincipal.ImageList = Me.imlToolBar
        Me.tbaPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tbaPrincipal.Name = "tbaPrincipal"
        Me.tbaPrincipal.ShowToolTips = True
        Me.tbaPrincipal.Size = New System.Drawing.Size(454, 28)
        Me.tbaPrincipal.TabIndex = 46
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.Name = "ToolBarButton3"
        Me.ToolBarButton3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ParametrosCxp
        '
        Me.ParametrosCxp.ImageIndex = 7
        Me.ParametrosCxp.Name = "ParametrosCxp"
        Me.ParametrosCxp.ToolTipText = "Parámetros de Cuentas por Pagar"
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkHabChePost)
        Me.GroupBox2.Controls.Add(Me.chkDiot)
        Me.GroupBox2.Controls.Add(Me.chkPagMay)
        Me.GroupBox2.Controls.Add(Me.chkIntCxp)
        Me.GroupBox2.Controls.Add(Me.chkCancPol)
        Me.GroupBox2.Controls.Add(Me.chkBorPol)
        Me.GroupBox2.Controls.Add(Me.chkPolZro)
        Me.GroupBox2.Controls.Add(Me.chkPoliza)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 194)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(440, 152)
        Me.GroupBox2.TabIndex = 47
        Me.GroupBox2.TabStop = False
        '
        'frmChp_DatGrl
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(454, 399)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.tbaPrincipal)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChp_DatGrl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Cheques Póliza - Datos Generales"
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Grabar As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbaPrincipal As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblEmp As System.Windows.Forms.Label
    Friend WithEvents chkPoliza As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTipCam As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtLeyenda As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkPolZro As System.Windows.Forms.CheckBox
    Friend WithEvents chkBorPol As System.Windows.Forms.CheckBox
    Friend WithEvents chkCancPol As System.Windows.Forms.CheckBox
    Friend WithEvents chkIntCxp As System.Windows.Forms.CheckBox
    Friend WithEvents chkPagMay As System.Windows.Forms.CheckBox
    Friend WithEvents chkDiot As System.Windows.Forms.CheckBox
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtIva3 As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents txtIva2 As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents txtIva1 As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents txtIva0 As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents chkHabChePost As System.Windows.Forms.CheckBox
    Friend WithEvents ParametrosCxp As System.Windows.Forms.ToolBarButton
End Class
