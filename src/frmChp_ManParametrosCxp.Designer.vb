<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChp_ManParametrosCxp
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chkIva = New System.Windows.Forms.CheckBox
        Me.chkIvaDoc = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtCtaIva = New System.Windows.Forms.TextBox
        Me.txtNomIva = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtCtaIva2 = New System.Windows.Forms.TextBox
        Me.txtNomIva2 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtCta3 = New System.Windows.Forms.TextBox
        Me.txtNom3 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtCta4 = New System.Windows.Forms.TextBox
        Me.txtNom4 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtCta5 = New System.Windows.Forms.TextBox
        Me.txtNom5 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtPiva = New ControlTextBoxDecimal.clase_TextBoxDecimal
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtAlm = New System.Windows.Forms.TextBox
        Me.btnGrabar = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'chkIva
        '
        Me.chkIva.Location = New System.Drawing.Point(8, 8)
        Me.chkIva.Name = "chkIva"
        Me.chkIva.Size = New System.Drawing.Size(400, 20)
        Me.chkIva.TabIndex = 0
        Me.chkIva.Text = "Registrar el IVA de los documentos pagados en la póliza cheque"
        '
        'chkIvaDoc
        '
        Me.chkIvaDoc.Location = New System.Drawing.Point(8, 32)
        Me.chkIvaDoc.Name = "chkIvaDoc"
        Me.chkIvaDoc.Size = New System.Drawing.Size(400, 20)
        Me.chkIvaDoc.TabIndex = 1
        Me.chkIvaDoc.Text = "Calcular el IVA por documento"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(160, 60)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 16)
        Me.Label6.Text = "Cuenta"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(300, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 16)
        Me.Label7.Text = "Nombre"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 84)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 16)
        Me.Label1.Text = "IVA pendiente de acreditar"
        '
        'txtCtaIva
        '
        Me.txtCtaIva.Location = New System.Drawing.Point(160, 80)
        Me.txtCtaIva.MaxLength = 19
        Me.txtCtaIva.Name = "txtCtaIva"
        Me.txtCtaIva.Size = New System.Drawing.Size(135, 20)
        Me.txtCtaIva.TabIndex = 2
        '
        'txtNomIva
        '
        Me.txtNomIva.Location = New System.Drawing.Point(300, 80)
        Me.txtNomIva.MaxLength = 100
        Me.txtNomIva.Name = "txtNomIva"
        Me.txtNomIva.Size = New System.Drawing.Size(290, 20)
        Me.txtNomIva.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 110)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(150, 16)
        Me.Label2.Text = "IVA acreditable pagado"
        '
        'txtCtaIva2
        '
        Me.txtCtaIva2.Location = New System.Drawing.Point(160, 106)
        Me.txtCtaIva2.MaxLength = 19
        Me.txtCtaIva2.Name = "txtCtaIva2"
        Me.txtCtaIva2.Size = New System.Drawing.Size(135, 20)
        Me.txtCtaIva2.TabIndex = 4
        '
        'txtNomIva2
        '
        Me.txtNomIva2.Location = New System.Drawing.Point(300, 106)
        Me.txtNomIva2.MaxLength = 100
        Me.txtNomIva2.Name = "txtNomIva2"
        Me.txtNomIva2.Size = New System.Drawing.Size(290, 20)
        Me.txtNomIva2.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 136)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(150, 16)
        Me.Label3.Text = "Cuenta 3"
        '
        'txtCta3
        '
        Me.txtCta3.Location = New System.Drawing.Point(160, 132)
        Me.txtCta3.MaxLength = 19
        Me.txtCta3.Name = "txtCta3"
        Me.txtCta3.Size = New System.Drawing.Size(135, 20)
        Me.txtCta3.TabIndex = 6
        '
        'txtNom3
        '
        Me.txtNom3.Location = New System.Drawing.Point(300, 132)
        Me.txtNom3.MaxLength = 100
        Me.txtNom3.Name = "txtNom3"
        Me.txtNom3.Size = New System.Drawing.Size(290, 20)
        Me.txtNom3.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 162)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(150, 16)
        Me.Label4.Text = "Cuenta 4"
        '
        'txtCta4
        '
        Me.txtCta4.Location = New System.Drawing.Point(160, 158)
        Me.txtCta4.MaxLength = 19
        Me.txtCta4.Name = "txtCta4"
        Me.txtCta4.Size = New System.Drawing.Size(135, 20)
        Me.txtCta4.TabIndex = 8
        '
        'txtNom4
        '
        Me.txtNom4.Location = New System.Drawing.Point(300, 158)
        Me.txtNom4.MaxLength = 100
        Me.txtNom4.Name = "txtNom4"
        Me.txtNom4.Size = New System.Drawing.Size(290, 20)
        Me.txtNom4.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 188)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(150, 16)
        Me.Label5.Text = "Cuenta 5"
        '
        'txtCta5
        '
        Me.txtCta5.Location = New System.Drawing.Point(160, 184)
        Me.txtCta5.MaxLength = 19
        Me.txtCta5.Name = "txtCta5"
        Me.txtCta5.Size = New System.Drawing.Size(135, 20)
        Me.txtCta5.TabIndex = 10
        '
        'txtNom5
        '
        Me.txtNom5.Location = New System.Drawing.Point(300, 184)
        Me.txtNom5.MaxLength = 100
        Me.txtNom5.Name = "txtNom5"
        Me.txtNom5.Size = New System.Drawing.Size(290, 20)
        Me.txtNom5.TabIndex = 11
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 214)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(150, 16)
        Me.Label8.Text = "Tasa de IVA"
        '
        'txtPiva
        '
        Me.txtPiva.Location = New System.Drawing.Point(160, 210)
        Me.txtPiva.MaxLength = 6
        Me.txtPiva.Name = "txtPiva"
        Me.txtPiva.Size = New System.Drawing.Size(60, 20)
        Me.txtPiva.TabIndex = 12
        Me.txtPiva.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 240)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(150, 16)
        Me.Label9.Text = "Almacén"
        '
        'txtAlm
        '
        Me.txtAlm.Location = New System.Drawing.Point(160, 236)
        Me.txtAlm.MaxLength = 3
        Me.txtAlm.Name = "txtAlm"
        Me.txtAlm.Size = New System.Drawing.Size(40, 20)
        Me.txtAlm.TabIndex = 13
        '
        'btnGrabar
        '
        Me.btnGrabar.Location = New System.Drawing.Point(510, 266)
        Me.btnGrabar.Name = "btnGrabar"
        Me.btnGrabar.Size = New System.Drawing.Size(80, 28)
        Me.btnGrabar.TabIndex = 14
        Me.btnGrabar.Text = "&Grabar"
        '
        'frmChp_ManParametrosCxp
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(600, 302)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkIva, Me.chkIvaDoc, Me.Label6, Me.Label7, Me.Label1, Me.txtCtaIva, Me.txtNomIva, Me.Label2, Me.txtCtaIva2, Me.txtNomIva2, Me.Label3, Me.txtCta3, Me.txtNom3, Me.Label4, Me.txtCta4, Me.txtNom4, Me.Label5, Me.txtCta5, Me.txtNom5, Me.Label8, Me.txtPiva, Me.Label9, Me.txtAlm, Me.btnGrabar})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChp_ManParametrosCxp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Cheques Póliza - Parámetros de Cuentas por Pagar"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkIva As System.Windows.Forms.CheckBox
    Friend WithEvents chkIvaDoc As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCtaIva As System.Windows.Forms.TextBox
    Friend WithEvents txtNomIva As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCtaIva2 As System.Windows.Forms.TextBox
    Friend WithEvents txtNomIva2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCta3 As System.Windows.Forms.TextBox
    Friend WithEvents txtNom3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCta4 As System.Windows.Forms.TextBox
    Friend WithEvents txtNom4 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtCta5 As System.Windows.Forms.TextBox
    Friend WithEvents txtNom5 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtPiva As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtAlm As System.Windows.Forms.TextBox
    Friend WithEvents btnGrabar As System.Windows.Forms.Button
End Class
