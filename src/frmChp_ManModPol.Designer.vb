Partial Class frmChp_ManModPol
    Inherits System.Windows.Forms.Form

    'Form invalida a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents grdPol As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents PolizaX As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents FechaX As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DebeX As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents HaberX As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents grdCdx As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents CuentaX As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NombreX As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DescripcionX As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Referencia As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DebeY As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents HaberY As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents btnGrabar As System.Windows.Forms.Button
    Friend WithEvents lblNomMes As System.Windows.Forms.Label
    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms. 
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.grdPol = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle()
        Me.PolizaX = New MiviRel.DataGridTextBoxColumnNoActiveCell()
        Me.FechaX = New MiviRel.DataGridTextBoxColumnNoActiveCell()
        Me.DebeX = New MiviRel.DataGridTextBoxColumnNoActiveCell()
        Me.HaberX = New MiviRel.DataGridTextBoxColumnNoActiveCell()
        Me.grdCdx = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.CuentaX = New MiviRel.DataGridTextBoxColumnNoActiveCell()
        Me.NombreX = New MiviRel.DataGridTextBoxColumnNoActiveCell()
        Me.DescripcionX = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.Referencia = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.DebeY = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.HaberY = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.btnGrabar = New System.Windows.Forms.Button()
        Me.lblNomMes = New System.Windows.Forms.Label()
        CType(Me.grdPol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdPol
        '
        Me.grdPol.CaptionText = "POLIZAS"
        Me.grdPol.DataMember = ""
        Me.grdPol.Location = New System.Drawing.Point(8, 8)
        Me.grdPol.Name = "grdPol"
        Me.grdPol.ReadOnly = True
        Me.grdPol.Size = New System.Drawing.Size(400, 217)
        Me.grdPol.TabIndex = 0
        Me.grdPol.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle2})
        '
        'DataGridTableStyle2
        '
        Me.DataGridTableStyle2.DataGrid = Me.grdPol
        Me.DataGridTableStyle2.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.PolizaX, Me.FechaX, Me.DebeX, Me.HaberX})
        Me.DataGridTableStyle2.MappingName = "grdPol"
        Me.DataGridTableStyle2.ReadOnly = True
        '
        'PolizaX
        '
        Me.PolizaX.HeaderText = "   Póliza"
        Me.PolizaX.MappingName = "aPol"
        Me.PolizaX.NullText = ""
        Me.PolizaX.Width = 75
        '
        'FechaX
        '
        Me.FechaX.Format = "d"
        Me.FechaX.HeaderText = "    Fecha"
        Me.FechaX.MappingName = "aFec"
        Me.FechaX.NullText = ""
        Me.FechaX.Width = 70
        '
        'DebeX
        '
        Me.DebeX.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.DebeX.Format = "#,##0.00"
        Me.DebeX.HeaderText = "Debe  ."
        Me.DebeX.MappingName = "aDeb"
        Me.DebeX.NullText = ""
        Me.DebeX.Width = 99
        '
        'HaberX
        '
        Me.HaberX.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.HaberX.Format = "#,##0.00"
        Me.HaberX.HeaderText = "Haber  ."
        Me.HaberX.MappingName = "aHab"
        Me.HaberX.NullText = ""
        Me.HaberX.Width = 99
        '
        'grdCdx
        '
        Me.grdCdx.CaptionText = "Movimientos de la póliza"
        Me.grdCdx.DataMember = ""
        Me.grdCdx.Location = New System.Drawing.Point(8, 232)
        Me.grdCdx.Name = "grdCdx"
        Me.grdCdx.Size = New System.Drawing.Size(776, 312)
        Me.grdCdx.TabIndex = 1
        Me.grdCdx.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.grdCdx
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.CuentaX, Me.NombreX, Me.DescripcionX, Me.Referencia, Me.DebeY, Me.HaberY})
        Me.DataGridTableStyle1.MappingName = "grdCdx"
        '
        'CuentaX
        '
        Me.CuentaX.HeaderText = "       Cuenta"
        Me.CuentaX.MappingName = "aCta"
        Me.CuentaX.NullText = ""
        Me.CuentaX.ReadOnly = True
        Me.CuentaX.Width = 115
        '
        'NombreX
        '
        Me.NombreX.HeaderText = "                     Nombre"
        Me.NombreX.MappingName = "aNom"
        Me.NombreX.NullText = ""
        Me.NombreX.ReadOnly = True
        Me.NombreX.Width = 190
        '
        'DescripcionX
        '
        Me.DescripcionX.HeaderText = "                        Descripción"
        Me.DescripcionX.MappingName = "aDes"
        Me.DescripcionX.NullText = ""
        Me.DescripcionX.Width = 220
        '
        'Referencia
        '
        Me.Referencia.HeaderText = "Referencia ."
        Me.Referencia.MappingName = "aRef"
        Me.Referencia.NullText = ""
        Me.Referencia.Width = 65
        '
        'DebeY
        '
        Me.DebeY.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.DebeY.Format = "#,##0.00"
        Me.DebeY.HeaderText = "Debe  ."
        Me.DebeY.MappingName = "aDeb"
        Me.DebeY.NullText = ""
        Me.DebeY.Width = 105
        '
        'HaberY
        '
        Me.HaberY.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.HaberY.Format = "#,##0.00"
        Me.HaberY.HeaderText = "Haber  ."
        Me.HaberY.MappingName = "aHab"
        Me.HaberY.NullText = ""
        Me.HaberY.Width = 105
        '
        'btnGrabar
        '
        Me.btnGrabar.Location = New System.Drawing.Point(696, 552)
        Me.btnGrabar.Name = "btnGrabar"
        Me.btnGrabar.Size = New System.Drawing.Size(88, 24)
        Me.btnGrabar.TabIndex = 2
        Me.btnGrabar.Text = "&Grabar"
        '
        'lblNomMes
        '
        Me.lblNomMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomMes.ForeColor = System.Drawing.Color.Red
        Me.lblNomMes.Location = New System.Drawing.Point(344, 552)
        Me.lblNomMes.Name = "lblNomMes"
        Me.lblNomMes.Size = New System.Drawing.Size(128, 24)
        Me.lblNomMes.TabIndex = 3
        Me.lblNomMes.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmChp_ManModPol
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(792, 584)
        Me.Controls.Add(Me.grdPol)
        Me.Controls.Add(Me.grdCdx)
        Me.Controls.Add(Me.btnGrabar)
        Me.Controls.Add(Me.lblNomMes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChp_ManModPol"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Cheques Póliza - Modificar Póliza"
        CType(Me.grdPol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
