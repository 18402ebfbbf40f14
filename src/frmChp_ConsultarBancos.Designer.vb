<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChp_ConsultarBancos
    Inherits System.Windows.Forms.Form

    Friend WithEvents grdBan As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents NumBan As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NomBan As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents SucBan As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents CtaBan As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents btnInsertar As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grdBan = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.NumBan = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.NomBan = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.SucBan = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.CtaBan = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.btnInsertar = New System.Windows.Forms.Button
        CType(Me.grdBan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdBan
        '
        Me.grdBan.DataMember = ""
        Me.grdBan.Location = New System.Drawing.Point(8, 8)
        Me.grdBan.Name = "grdBan"
        Me.grdBan.ReadOnly = True
        Me.grdBan.Size = New System.Drawing.Size(528, 320)
        Me.grdBan.TabIndex = 0
        Me.grdBan.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.grdBan
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.NumBan, Me.NomBan, Me.SucBan, Me.CtaBan})
        Me.DataGridTableStyle1.MappingName = "grdBan"
        Me.DataGridTableStyle1.ReadOnly = True
        '
        'NumBan
        '
        Me.NumBan.HeaderText = "N"
        Me.NumBan.MappingName = "aCve"
        Me.NumBan.Width = 25
        '
        'NomBan
        '
        Me.NomBan.HeaderText = "     Banco"
        Me.NomBan.MappingName = "aNom"
        Me.NomBan.Width = 180
        '
        'SucBan
        '
        Me.SucBan.HeaderText = "     Sucursal"
        Me.SucBan.MappingName = "aSuc"
        Me.SucBan.Width = 160
        '
        'CtaBan
        '
        Me.CtaBan.HeaderText = "     Cuenta"
        Me.CtaBan.MappingName = "aCta"
        Me.CtaBan.Width = 110
        '
        'btnInsertar
        '
        Me.btnInsertar.Location = New System.Drawing.Point(456, 336)
        Me.btnInsertar.Name = "btnInsertar"
        Me.btnInsertar.Size = New System.Drawing.Size(80, 24)
        Me.btnInsertar.TabIndex = 1
        Me.btnInsertar.Text = "&Insertar"
        '
        'frmChp_ConsultarBancos
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(544, 368)
        Me.Controls.Add(Me.btnInsertar)
        Me.Controls.Add(Me.grdBan)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChp_ConsultarBancos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Cheques Póliza - Consultar Bancos"
        CType(Me.grdBan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
