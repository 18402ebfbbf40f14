<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChp_CatCtaDesMay
    Inherits System.Windows.Forms.Form

    Friend WithEvents grdCat As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents CtaCat As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NomCat As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents MayCat As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents btnInsertar As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grdCat = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.CtaCat = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.NomCat = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.MayCat = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.btnInsertar = New System.Windows.Forms.Button
        CType(Me.grdCat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdCat
        '
        Me.grdCat.DataMember = ""
        Me.grdCat.Location = New System.Drawing.Point(8, 8)
        Me.grdCat.Name = "grdCat"
        Me.grdCat.ReadOnly = True
        Me.grdCat.Size = New System.Drawing.Size(528, 320)
        Me.grdCat.TabIndex = 0
        Me.grdCat.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.grdCat
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.CtaCat, Me.NomCat, Me.MayCat})
        Me.DataGridTableStyle1.MappingName = "grdCat"
        Me.DataGridTableStyle1.ReadOnly = True
        '
        'CtaCat
        '
        Me.CtaCat.HeaderText = "     Cuenta"
        Me.CtaCat.MappingName = "aCta"
        Me.CtaCat.Width = 115
        '
        'NomCat
        '
        Me.NomCat.HeaderText = "     Descripción"
        Me.NomCat.MappingName = "aNom"
        Me.NomCat.Width = 215
        '
        'MayCat
        '
        Me.MayCat.HeaderText = "     Cuenta de mayor"
        Me.MayCat.MappingName = "aMay"
        Me.MayCat.Width = 160
        '
        'btnInsertar
        '
        Me.btnInsertar.Location = New System.Drawing.Point(456, 336)
        Me.btnInsertar.Name = "btnInsertar"
        Me.btnInsertar.Size = New System.Drawing.Size(80, 24)
        Me.btnInsertar.TabIndex = 1
        Me.btnInsertar.Text = "&Insertar"
        '
        'frmChp_CatCtaDesMay
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(544, 368)
        Me.Controls.Add(Me.btnInsertar)
        Me.Controls.Add(Me.grdCat)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChp_CatCtaDesMay"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Cheques Póliza - Catálogo de Cuentas"
        CType(Me.grdCat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
