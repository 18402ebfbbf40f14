<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChp_ConsultaConc
    Inherits System.Windows.Forms.Form

    Friend WithEvents grdCon As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents CveCon As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DesCon As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents btnInsertar As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grdCon = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.CveCon = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.DesCon = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.btnInsertar = New System.Windows.Forms.Button
        CType(Me.grdCon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdCon
        '
        Me.grdCon.DataMember = ""
        Me.grdCon.Location = New System.Drawing.Point(8, 8)
        Me.grdCon.Name = "grdCon"
        Me.grdCon.ReadOnly = True
        Me.grdCon.Size = New System.Drawing.Size(528, 320)
        Me.grdCon.TabIndex = 0
        Me.grdCon.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.grdCon
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.CveCon, Me.DesCon})
        Me.DataGridTableStyle1.MappingName = "grdCon"
        Me.DataGridTableStyle1.ReadOnly = True
        '
        'CveCon
        '
        Me.CveCon.HeaderText = "Clave"
        Me.CveCon.MappingName = "aCve"
        Me.CveCon.Width = 70
        '
        'DesCon
        '
        Me.DesCon.HeaderText = "     Concepto"
        Me.DesCon.MappingName = "aDes"
        Me.DesCon.Width = 420
        '
        'btnInsertar
        '
        Me.btnInsertar.Location = New System.Drawing.Point(456, 336)
        Me.btnInsertar.Name = "btnInsertar"
        Me.btnInsertar.Size = New System.Drawing.Size(80, 24)
        Me.btnInsertar.TabIndex = 1
        Me.btnInsertar.Text = "&Insertar"
        '
        'frmChp_ConsultaConc
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(544, 368)
        Me.Controls.Add(Me.btnInsertar)
        Me.Controls.Add(Me.grdCon)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChp_ConsultaConc"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Cheques Póliza - Consultar Conceptos"
        CType(Me.grdCon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
