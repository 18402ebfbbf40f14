<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChp_ConsultarDocs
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblPrv = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblImporte = New System.Windows.Forms.Label
        Me.grdDoc = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.DocX = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.NumX = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.FechaX = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.VenceX = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.ImporteX = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.SaldoX = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.PagoX = New MiviRel.DataGridTextBoxColumnNoActiveCell
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtPago = New ControlTextBoxDecimal.clase_TextBoxDecimal
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblFalta = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtConcepto = New System.Windows.Forms.TextBox
        Me.btnAceptar = New System.Windows.Forms.Button
        CType(Me.grdDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 16)
        Me.Label1.Text = "Proveedor"
        '
        'lblPrv
        '
        Me.lblPrv.Location = New System.Drawing.Point(130, 12)
        Me.lblPrv.Name = "lblPrv"
        Me.lblPrv.Size = New System.Drawing.Size(498, 16)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 16)
        Me.Label2.Text = "Importe del cheque"
        '
        'lblImporte
        '
        Me.lblImporte.Location = New System.Drawing.Point(130, 36)
        Me.lblImporte.Name = "lblImporte"
        Me.lblImporte.Size = New System.Drawing.Size(110, 16)
        Me.lblImporte.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'grdDoc
        '
        Me.grdDoc.CaptionVisible = False
        Me.grdDoc.DataMember = ""
        Me.grdDoc.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdDoc.Location = New System.Drawing.Point(8, 60)
        Me.grdDoc.Name = "grdDoc"
        Me.grdDoc.ReadOnly = True
        Me.grdDoc.Size = New System.Drawing.Size(620, 220)
        Me.grdDoc.TabIndex = 0
        Me.grdDoc.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.grdDoc
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.DocX, Me.NumX, Me.FechaX, Me.VenceX, Me.ImporteX, Me.SaldoX, Me.PagoX})
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.MappingName = "tblDoc"
        Me.DataGridTableStyle1.ReadOnly = True
        '
        'DocX
        '
        Me.DocX.HeaderText = "Documento"
        Me.DocX.MappingName = "aDoc"
        Me.DocX.NullText = ""
        Me.DocX.Width = 90
        '
        'NumX
        '
        Me.NumX.HeaderText = "Núm"
        Me.NumX.MappingName = "aNum"
        Me.NumX.NullText = ""
        Me.NumX.Width = 40
        '
        'FechaX
        '
        Me.FechaX.Format = "dd/MM/yyyy"
        Me.FechaX.HeaderText = "Fecha"
        Me.FechaX.MappingName = "aFec"
        Me.FechaX.NullText = ""
        Me.FechaX.Width = 75
        '
        'VenceX
        '
        Me.VenceX.Format = "dd/MM/yyyy"
        Me.VenceX.HeaderText = "Vence"
        Me.VenceX.MappingName = "aVen"
        Me.VenceX.NullText = ""
        Me.VenceX.Width = 75
        '
        'ImporteX
        '
        Me.ImporteX.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.ImporteX.Format = "#,##0.00"
        Me.ImporteX.HeaderText = "Importe"
        Me.ImporteX.MappingName = "aImp"
        Me.ImporteX.NullText = ""
        Me.ImporteX.Width = 100
        '
        'SaldoX
        '
        Me.SaldoX.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.SaldoX.Format = "#,##0.00"
        Me.SaldoX.HeaderText = "Saldo"
        Me.SaldoX.MappingName = "aSal"
        Me.SaldoX.NullText = ""
        Me.SaldoX.Width = 100
        '
        'PagoX
        '
        Me.PagoX.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.PagoX.Format = "#,##0.00"
        Me.PagoX.HeaderText = "Pago"
        Me.PagoX.MappingName = "aPago"
        Me.PagoX.NullText = ""
        Me.PagoX.Width = 100
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 292)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 16)
        Me.Label3.Text = "Pago del documento"
        '
        'txtPago
        '
        Me.txtPago.Location = New System.Drawing.Point(130, 288)
        Me.txtPago.MaxLength = 14
        Me.txtPago.Name = "txtPago"
        Me.txtPago.Size = New System.Drawing.Size(110, 20)
        Me.txtPago.TabIndex = 1
        Me.txtPago.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(268, 292)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 16)
        Me.Label4.Text = "Falta por aplicar"
        '
        'lblFalta
        '
        Me.lblFalta.Location = New System.Drawing.Point(380, 292)
        Me.lblFalta.Name = "lblFalta"
        Me.lblFalta.Size = New System.Drawing.Size(110, 16)
        Me.lblFalta.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 320)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 16)
        Me.Label5.Text = "Concepto"
        '
        'txtConcepto
        '
        Me.txtConcepto.Location = New System.Drawing.Point(130, 316)
        Me.txtConcepto.MaxLength = 150
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.Size = New System.Drawing.Size(498, 20)
        Me.txtConcepto.TabIndex = 2
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(548, 348)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(80, 28)
        Me.btnAceptar.TabIndex = 3
        Me.btnAceptar.Text = "&Aceptar"
        '
        'frmChp_ConsultarDocs
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(636, 386)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.lblPrv, Me.Label2, Me.lblImporte, Me.grdDoc, Me.Label3, Me.txtPago, Me.Label4, Me.lblFalta, Me.Label5, Me.txtConcepto, Me.btnAceptar})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChp_ConsultarDocs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Cheques Póliza - Documentos por pagar"
        CType(Me.grdDoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPrv As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblImporte As System.Windows.Forms.Label
    Friend WithEvents grdDoc As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DocX As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NumX As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents FechaX As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents VenceX As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents ImporteX As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents SaldoX As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents PagoX As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPago As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblFalta As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtConcepto As System.Windows.Forms.TextBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
End Class
