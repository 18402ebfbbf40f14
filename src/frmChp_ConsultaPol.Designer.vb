Partial Class frmChp_ConsultaPol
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

    Friend WithEvents Imprimir As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Insertar As System.Windows.Forms.ToolBarButton
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tbaPrincipal As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ExhibeTodo As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents grdPol As System.Windows.Forms.DataGrid
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents grdCdx As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Cuenta As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nombre As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Descripcion As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Debe As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Haber As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Poliza As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Fecha As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents tDebe As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents tHaber As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Referencia As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents lblNomMes As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpFecImp As System.Windows.Forms.DateTimePicker
    Friend WithEvents PolizaX As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents FechaX As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DebeX As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn4 As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents CuentaX As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NombreX As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DescripcionX As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DebeY As MiviRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents HaberY As MiviRel.DataGridTextBoxColumnNoActiveCell
    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms. 
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChp_ConsultaPol))
        Me.Imprimir = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton()
        Me.Insertar = New System.Windows.Forms.ToolBarButton()
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grdCdx = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.CuentaX = New MiviRel.DataGridTextBoxColumnNoActiveCell()
        Me.NombreX = New MiviRel.DataGridTextBoxColumnNoActiveCell()
        Me.DescripcionX = New MiviRel.DataGridTextBoxColumnNoActiveCell()
        Me.DebeY = New MiviRel.DataGridTextBoxColumnNoActiveCell()
        Me.HaberY = New MiviRel.DataGridTextBoxColumnNoActiveCell()
        Me.Referencia = New MiviRel.DataGridTextBoxColumnNoActiveCell()
        Me.lblNomMes = New System.Windows.Forms.Label()
        Me.dtpFecImp = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.grdPol = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle()
        Me.PolizaX = New MiviRel.DataGridTextBoxColumnNoActiveCell()
        Me.FechaX = New MiviRel.DataGridTextBoxColumnNoActiveCell()
        Me.DebeX = New MiviRel.DataGridTextBoxColumnNoActiveCell()
        Me.DataGridTextBoxColumn4 = New MiviRel.DataGridTextBoxColumnNoActiveCell()
        Me.tbaPrincipal = New System.Windows.Forms.ToolBar()
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton()
        Me.ExhibeTodo = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdPol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Imprimir
        '
        Me.Imprimir.ImageIndex = 1
        Me.Imprimir.Name = "Imprimir"
        Me.Imprimir.ToolTipText = "Imprimir"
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
        'imlToolBar
        '
        Me.imlToolBar.ImageStream = CType(resources.GetObject("imlToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolBar.TransparentColor = System.Drawing.Color.Transparent
        Me.imlToolBar.Images.SetKeyName(0, "")
        Me.imlToolBar.Images.SetKeyName(1, "")
        Me.imlToolBar.Images.SetKeyName(2, "")
        Me.imlToolBar.Images.SetKeyName(3, "")
        Me.imlToolBar.Images.SetKeyName(4, "")
        '
        'PicLogo
        '
        Me.PicLogo.Location = New System.Drawing.Point(16, 628)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(92, 32)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PicLogo.TabIndex = 69
        Me.PicLogo.TabStop = False
        '
        'grdCdx
        '
        Me.grdCdx.CaptionForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.grdCdx.CaptionText = "Movimientos de la póliza"
        Me.grdCdx.DataMember = ""
        Me.grdCdx.ForeColor = System.Drawing.Color.White
        Me.grdCdx.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCdx.Location = New System.Drawing.Point(8, 16)
        Me.grdCdx.Name = "grdCdx"
        Me.grdCdx.ReadOnly = True
        Me.grdCdx.Size = New System.Drawing.Size(776, 312)
        Me.grdCdx.TabIndex = 0
        Me.grdCdx.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        Me.grdCdx.TabStop = False
        Me.ToolTip1.SetToolTip(Me.grdCdx, "Clic en columna para ordenar.")
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.grdCdx
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.CuentaX, Me.NombreX, Me.DescripcionX, Me.DebeY, Me.HaberY, Me.Referencia})
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.MappingName = "grdCdx"
        Me.DataGridTableStyle1.ReadOnly = True
        '
        'CuentaX
        '
        Me.CuentaX.Format = ""
        Me.CuentaX.FormatInfo = Nothing
        Me.CuentaX.HeaderText = "       Cuenta"
        Me.CuentaX.MappingName = "aCta"
        Me.CuentaX.NullText = ""
        Me.CuentaX.ReadOnly = True
        Me.CuentaX.Width = 115
        '
        'NombreX
        '
        Me.NombreX.Format = ""
        Me.NombreX.FormatInfo = Nothing
        Me.NombreX.HeaderText = "                     Nombre"
        Me.NombreX.MappingName = "aNom"
        Me.NombreX.NullText = ""
        Me.NombreX.ReadOnly = True
        Me.NombreX.Width = 190
        '
        'DescripcionX
        '
        Me.DescripcionX.Format = ""
        Me.DescripcionX.FormatInfo = Nothing
        Me.DescripcionX.HeaderText = "                        Descripción"
        Me.DescripcionX.MappingName = "aDes"
        Me.DescripcionX.NullText = ""
        Me.DescripcionX.ReadOnly = True
        Me.DescripcionX.Width = 220
        '
        'DebeY
        '
        Me.DebeY.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.DebeY.Format = "#,##0.00"
        Me.DebeY.FormatInfo = Nothing
        Me.DebeY.HeaderText = "Debe  ."
        Me.DebeY.MappingName = "aDeb"
        Me.DebeY.NullText = ""
        Me.DebeY.ReadOnly = True
        Me.DebeY.Width = 105
        '
        'HaberY
        '
        Me.HaberY.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.HaberY.Format = "#,##0.00"
        Me.HaberY.FormatInfo = Nothing
        Me.HaberY.HeaderText = "Haber  ."
        Me.HaberY.MappingName = "aHab"
        Me.HaberY.NullText = ""
        Me.HaberY.ReadOnly = True
        Me.HaberY.Width = 105
        '
        'Referencia
        '
        Me.Referencia.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Referencia.Format = ""
        Me.Referencia.FormatInfo = Nothing
        Me.Referencia.HeaderText = "Referencia ."
        Me.Referencia.MappingName = "aRef"
        Me.Referencia.NullText = ""
        Me.Referencia.ReadOnly = True
        Me.Referencia.Width = 65
        '
        'lblNomMes
        '
        Me.lblNomMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomMes.ForeColor = System.Drawing.Color.Red
        Me.lblNomMes.Location = New System.Drawing.Point(344, 628)
        Me.lblNomMes.Name = "lblNomMes"
        Me.lblNomMes.Size = New System.Drawing.Size(128, 24)
        Me.lblNomMes.TabIndex = 72
        Me.lblNomMes.Text = "Septiembre"
        Me.lblNomMes.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblNomMes, "Mes de operación")
        '
        'dtpFecImp
        '
        Me.dtpFecImp.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFecImp.Location = New System.Drawing.Point(8, 24)
        Me.dtpFecImp.Name = "dtpFecImp"
        Me.dtpFecImp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.dtpFecImp.Size = New System.Drawing.Size(88, 20)
        Me.dtpFecImp.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.dtpFecImp, "Fecha de impresión")
        Me.dtpFecImp.Value = New Date(2007, 10, 9, 11, 4, 36, 468)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grdPol)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 32)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(416, 231)
        Me.GroupBox1.TabIndex = 70
        Me.GroupBox1.TabStop = False
        '
        'grdPol
        '
        Me.grdPol.CaptionForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.grdPol.CaptionText = "POLIZAS"
        Me.grdPol.DataMember = ""
        Me.grdPol.ForeColor = System.Drawing.Color.White
        Me.grdPol.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdPol.Location = New System.Drawing.Point(8, 8)
        Me.grdPol.Name = "grdPol"
        Me.grdPol.ReadOnly = True
        Me.grdPol.Size = New System.Drawing.Size(400, 217)
        Me.grdPol.TabIndex = 57
        Me.grdPol.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle2})
        '
        'DataGridTableStyle2
        '
        Me.DataGridTableStyle2.DataGrid = Me.grdPol
        Me.DataGridTableStyle2.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.PolizaX, Me.FechaX, Me.DebeX, Me.DataGridTextBoxColumn4})
        Me.DataGridTableStyle2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle2.MappingName = "grdPol"
        Me.DataGridTableStyle2.ReadOnly = True
        '
        'PolizaX
        '
        Me.PolizaX.Format = ""
        Me.PolizaX.FormatInfo = Nothing
        Me.PolizaX.HeaderText = "   Póliza"
        Me.PolizaX.MappingName = "aCve"
        Me.PolizaX.NullText = ""
        Me.PolizaX.ReadOnly = True
        Me.PolizaX.Width = 75
        '
        'FechaX
        '
        Me.FechaX.Format = ""
        Me.FechaX.FormatInfo = Nothing
        Me.FechaX.HeaderText = "    Fecha"
        Me.FechaX.MappingName = "aFec"
        Me.FechaX.NullText = ""
        Me.FechaX.ReadOnly = True
        Me.FechaX.Width = 70
        '
        'DebeX
        '
        Me.DebeX.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.DebeX.Format = "#,##0.00"
        Me.DebeX.FormatInfo = Nothing
        Me.DebeX.HeaderText = "Debe  ."
        Me.DebeX.MappingName = "aDeb"
        Me.DebeX.NullText = ""
        Me.DebeX.ReadOnly = True
        Me.DebeX.Width = 99
        '
        'DataGridTextBoxColumn4
        '
        Me.DataGridTextBoxColumn4.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.DataGridTextBoxColumn4.Format = "#,##0.00"
        Me.DataGridTextBoxColumn4.FormatInfo = Nothing
        Me.DataGridTextBoxColumn4.HeaderText = "Haber  ."
        Me.DataGridTextBoxColumn4.MappingName = "aHab"
        Me.DataGridTextBoxColumn4.NullText = ""
        Me.DataGridTextBoxColumn4.ReadOnly = True
        Me.DataGridTextBoxColumn4.Width = 99
        '
        'tbaPrincipal
        '
        Me.tbaPrincipal.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1, Me.ToolBarButton3, Me.ExhibeTodo, Me.ToolBarButton4, Me.Insertar, Me.ToolBarButton2, Me.Imprimir})
        Me.tbaPrincipal.DropDownArrows = True
        Me.tbaPrincipal.ImageList = Me.imlToolBar
        Me.tbaPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tbaPrincipal.Name = "tbaPrincipal"
        Me.tbaPrincipal.ShowToolTips = True
        Me.tbaPrincipal.Size = New System.Drawing.Size(806, 28)
        Me.tbaPrincipal.TabIndex = 68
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
        'ExhibeTodo
        '
        Me.ExhibeTodo.ImageIndex = 3
        Me.ExhibeTodo.Name = "ExhibeTodo"
        Me.ExhibeTodo.ToolTipText = "Exhibe Todo"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.grdCdx)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 269)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(792, 337)
        Me.GroupBox4.TabIndex = 71
        Me.GroupBox4.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.dtpFecImp)
        Me.GroupBox3.Location = New System.Drawing.Point(696, 612)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(104, 48)
        Me.GroupBox3.TabIndex = 73
        Me.GroupBox3.TabStop = False
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 60
        Me.Label1.Text = "Impresión"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmChp_ConsultaPol
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(806, 668)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.lblNomMes)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.tbaPrincipal)
        Me.Controls.Add(Me.PicLogo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChp_ConsultaPol"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Cheques Póliza - Consultar Cheques Póliza"
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.grdPol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
