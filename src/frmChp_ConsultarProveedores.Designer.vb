<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChp_ConsultarProveedores
    Inherits System.Windows.Forms.Form

    Friend WithEvents grdPrv As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents CvePrv As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents RfcPrv As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NomPrv As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents btnInsertar As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grdPrv = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.CvePrv = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.RfcPrv = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.NomPrv = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.btnInsertar = New System.Windows.Forms.Button
        CType(Me.grdPrv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdPrv
        '
        Me.grdPrv.DataMember = ""
        Me.grdPrv.Location = New System.Drawing.Point(8, 8)
        Me.grdPrv.Name = "grdPrv"
        Me.grdPrv.ReadOnly = True
        Me.grdPrv.Size = New System.Drawing.Size(528, 320)
        Me.grdPrv.TabIndex = 0
        Me.grdPrv.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.grdPrv
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.CvePrv, Me.RfcPrv, Me.NomPrv})
        Me.DataGridTableStyle1.MappingName = "grdPrv"
        Me.DataGridTableStyle1.ReadOnly = True
        '
        'CvePrv
        '
        Me.CvePrv.HeaderText = "Clave"
        Me.CvePrv.MappingName = "aCve"
        Me.CvePrv.Width = 45
        '
        'RfcPrv
        '
        Me.RfcPrv.HeaderText = "     RFC"
        Me.RfcPrv.MappingName = "aRfc"
        Me.RfcPrv.Width = 100
        '
        'NomPrv
        '
        Me.NomPrv.HeaderText = "     Nombre"
        Me.NomPrv.MappingName = "aNom"
        Me.NomPrv.Width = 340
        '
        'btnInsertar
        '
        Me.btnInsertar.Location = New System.Drawing.Point(456, 336)
        Me.btnInsertar.Name = "btnInsertar"
        Me.btnInsertar.Size = New System.Drawing.Size(80, 24)
        Me.btnInsertar.TabIndex = 1
        Me.btnInsertar.Text = "&Insertar"
        '
        'frmChp_ConsultarProveedores
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(544, 368)
        Me.Controls.Add(Me.btnInsertar)
        Me.Controls.Add(Me.grdPrv)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChp_ConsultarProveedores"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Cheques Póliza - Consultar Proveedores"
        CType(Me.grdPrv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
