' Lists positive-amount cheques from ChpChe in grdBan and lets the user filter them by payee name,
' date range, supplier flag and accounting-audit status; double-click or toolbar button 4 returns
' the chosen cheque key in modClaveBan and closes the form. All filtering works on one DataView,
' davBan, whose RowFilter Ejecuta_Proceso rebuilds from the controls each time Procesa_grid runs.
' Toolbar button 8 runs the audit: Carga_Subtotal marks each cheque's aCnt column "1" or "0"
' depending on whether CntPol holds a policy with the same key, and then it unlocks the filters.
' Clicking the logo runs a separate pass that copies each cheque policy's first non-empty movement
' reference onto all CntCdx rows of that policy.
Imports System.Data.SqlClient
Public Class frmChp_ConsultarAudCnt
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    Private claExhibeLogo As New claseExhibeLogo
    ''' <summary>
    ''' Each connection is given its connection string and opened just before use, then closed and
    ''' disposed by the method that opened it. Leer_PolCnt, Leer_Cdx and Actualiza_datos2 expect
    ''' their caller to have opened cnnBDCntPol, cnnBDCntCdx and cnnBDCnt first.
    ''' </summary>
    Private cnnBDCnt, cnnBDCntCdx, cnnBDCntPol, cnnBDCxp, cnnBDCntFec, cnnBDOpeDoc As New SqlConnection
    Private dapBan As New SqlDataAdapter, dasBan As New DataSet, cmdBan As New SqlCommand, strBan As String
    ''' <summary>
    ''' davBan is the DefaultView of the filled "grdBan" table, and the grid is bound to it. Its
    ''' filtered and sorted order is what Asigna_campos indexes and what the report receives.
    ''' </summary>
    Private davBan As New DataView, datBan As New DataTable, darBan As SqlDataReader
    Private dapCdx As New SqlDataAdapter, dasCdx As New DataSet, strCdx As String
    Private davCdx As New DataView, datCdx As New DataTable
    Private dapPol As New SqlDataAdapter, cmdPol As New SqlCommand, darPol As SqlDataReader
    Private dasPol As New DataSet, strPol As String, davPol As New DataView, datPol As New DataTable
    Private dapDoc As New SqlDataAdapter, cmdDoc As New SqlCommand, darDoc As SqlDataReader
    Private dasDoc As New DataSet, strDoc As String
    Private cmdCnt As New SqlCommand, strCnt, strDatos As String
    Private cmdDatos As New SqlCommand
    Private claRegSeg As New claseRegistraSeguridad
    Private dr1, dr2 As DataRow
    Private datFecha1, datFecha2, datFec As DateTime
    Private strFiltro, strFilNombre, strFilImporte, strFilMoneda, strFilFecha, strFilBanco As String
    Private strFecha1, strFecha2, staCnxCxp, strClave, strPrv, strFac, strClaveCxp As String
    ''' <summary>
    ''' strCvePol carries the current policy key from the loop bodies into Leer_PolCnt, Leer_Cdx and
    ''' Actualiza_datos2, which read it instead of taking a parameter.
    ''' </summary>
    Private strCvePol, strAudCnt, strFilAudCnt, strFilPrv, staCnx As String
    Private intMax, intI, intJ, intK As Integer
    Private decFilImp, decIvaIns, decSub, decImp As Decimal
    ''' <summary>
    ''' bolExistePol is the only output of Leer_PolCnt and is reset to False at the start of each
    ''' call.
    ''' </summary>
    Private bolExisteDoc, bolExistePol As Boolean, strRef As String
    ''' <summary>
    ''' While bLoad is True, the control change handlers return at once, so setting the initial
    ''' filter values during Load does not refilter a grid that is not loaded yet.
    ''' </summary>
    Private bLoad As Boolean = True


    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

#Region "Inicialización"

    Private Sub frmChp_ConsultarAudCnt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Obtiene logo
        claExhibeLogo.clase_ExhibeLogo()
        PicLogo.Image = claExhibeLogo.clase_imgLogo
        ' Cleared here so that closing the form without picking a row leaves no key behind.
        modClaveBan = ""
        Inicializar_filtros()
        ' bLoad is cleared before Exhibe_grid, so every later change to a filter control calls
        ' Procesa_grid.
        bLoad = False
        Exhibe_grid()
        Procesa_grid()
        Tool_tips()
        modStrSort = ""
        If modCatCta = 1 Then
            tbaPrincipal.Buttons(4).Enabled = False
        End If
        tbaPrincipal.Buttons(2).Enabled = False
        tbaPrincipal.Buttons(4).Enabled = False
        tbaPrincipal.Buttons(6).Enabled = False
        ' The filters stay locked until button 8 has filled aCnt. Before that, every row holds
        ' '-', so the "1" and "0" audit filters would match nothing.
        cmbAudCxp.Enabled = False
        fraFec.Enabled = False
        txtNombre.Enabled = False
        chkPrv.Enabled = False
        txtNombre.Focus()
    End Sub

    Private Sub tbaPrincipal_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)
            ' Resets the filters and date limits and re-filters. Because bLoad is already False,
            ' each control reset also fires its own change handler.
            Case 2
                Cursor.Current = Cursors.WaitCursor
                Inicializar_filtros()
                Procesa_grid()
                Cursor.Current = Cursors.Default
            Case 4
                Try
                    Asigna_campos()
                    Me.Close()
                Catch ex As Exception
                End Try
            Case 6
                Cursor.Current = Cursors.WaitCursor
                Try
                    ' Maps the audit combo index to the text the report form reads from modAudCxp.
                    ' Index 0 means no audit restriction.
                    Select Case cmbAudCxp.SelectedIndex
                        Case 0
                            modAudCxp = ""
                        Case 1
                            modAudCxp = "REGISTRADOS"
                        Case 2
                            modAudCxp = "NO REGISTRADOS"
                    End Select
                    modRep = 15
                    modTit = "CHEQUES EMITIDOS"
                    modFec1 = dtpFecha1.Text
                    modFec2 = dtpFecha2.Text
                    modBan = ""
                    ' The report gets the view as currently filtered and sorted, not the whole
                    ' table.
                    modDataView = davBan
                    Dim frmA As New frmChp_ImpReportes
                    frmA.ShowDialog()
                    strTipo = "R"
                    strActividad = "Reporte: Cheques Emitidos."
                    Registra_seguridad()
                Catch ex As Exception
                End Try
                Cursor.Current = Cursors.Default
            ' Audit pass. Setting chkPrv and cmbAudCxp afterwards fires their handlers, so the
            ' grid ends up showing only supplier cheques whose aCnt is "0", in date then folio
            ' order.
            Case 8
                Cursor.Current = Cursors.WaitCursor

                Carga_Subtotal()
                Procesa_grid()
                tbaPrincipal.Buttons(2).Enabled = True
                tbaPrincipal.Buttons(6).Enabled = True
                ' Selection stays disabled when modCatCta is 1.
                If modCatCta <> 1 Then tbaPrincipal.Buttons(4).Enabled = True
                tbaPrincipal.Buttons(8).Enabled = False
                cmbAudCxp.Enabled = True
                fraFec.Enabled = True
                txtNombre.Enabled = True
                chkPrv.Enabled = True
                davBan.Sort = "aFec, aFol"
                chkPrv.Checked = True
                cmbAudCxp.SelectedIndex = 2
                txtNombre.Focus()
                Cursor.Current = Cursors.Default
        End Select
    End Sub

    Private Sub cmbMon_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub

    Private Sub dtpFecha1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFecha1.ValueChanged
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub

    Private Sub dtpFecha2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFecha2.ValueChanged
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub

    Private Sub txtBan_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub

    Private Sub cmbAudCxp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAudCxp.SelectedIndexChanged
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub

    Private Sub chkPrv_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrv.CheckedChanged
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub

    Private Sub grdBan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdBan.CurrentCellChanged, grdBan.Click
        If grdBan.CurrentRowIndex = -1 Then Exit Sub

        ' Highlights the whole current row instead of a single cell.
        grdBan.Select(grdBan.CurrentRowIndex())
    End Sub

    Private Sub grdBan_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdBan.DoubleClick

        If grdBan.CurrentRowIndex = -1 Then Exit Sub

        Asigna_campos()
        Me.Close()
    End Sub

    Private Sub Carga_Subtotal()

        ' Counts the view only to decide whether to run. The loop walks the underlying table, so
        ' rows hidden by the current filter are marked too.
        If davBan.Count > 0 Then
            ' Every row of the table is audited, also those the date filter hides.
            intMax = dasBan.Tables("grdBan").Rows.Count
            Parametros_ProgressBar()

            cnnBDCntPol.ConnectionString = modstrcnnBDCnt
            cnnBDCntPol.Open()
            For intI = 0 To dasBan.Tables("grdBan").Rows.Count - 1
                PBar1.PerformStep()

                Try
                    dr1 = dasBan.Tables("grdBan").Rows(intI)

                    Try

                        Try

                            ' A missing or null aCve falls back to "". ValorParametro then sends
                            ' DBNull, which under SQL Server's default null comparison matches no
                            ' CntPol row, so the cheque is marked "0".
                            strCvePol = dr1.Item("aCve")

                        Catch ex As Exception
                            strCvePol = ""
                        End Try

                        Leer_PolCnt()

                        If bolExistePol Then

                            dr1.Item("aCnt") = "1"

                        Else

                            dr1.Item("aCnt") = "0"

                        End If

                    Catch ex As Exception
                    End Try

                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

            Next
            cnnBDCntPol.Close()
            cnnBDCntPol.Dispose()
            PBar1.Visible = False
        End If

        ' The count reflects the filter in force before the audit. Procesa_grid, which the caller
        ' runs next, rebuilds it.
        lblReg.Text = davBan.Count.ToString
    End Sub

    ''' <summary>
    ''' Checks whether CntPol has at least one row whose CntPol_Clave equals strCvePol, using the
    ''' already open cnnBDCntPol. The reader is closed in Finally so that the next call can run a
    ''' reader on the same connection.
    ''' </summary>
    Private Sub Leer_PolCnt()

        Try
            bolExistePol = False
            strPol = "SELECT * FROM CntPol WHERE CntPol_Clave = @Clave"
            cmdPol = New SqlCommand(strPol, cnnBDCntPol)
            cmdPol.Parameters.AddWithValue("@Clave", ValorParametro(strCvePol))
            dapPol.SelectCommand = New SqlCommand(strPol, cnnBDCntPol)
            darPol = cmdPol.ExecuteReader
            If darPol.HasRows Then
                If darPol.Read Then
                    bolExistePol = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            cmdPol.Dispose()
            dapPol.Dispose()
            If Not darPol Is Nothing Then darPol.Close()
        End Try

    End Sub

#End Region

#Region "Procedimientos"

    ''' <summary>
    ''' Reapplies the filter and rebinds the grid, then selects the first visible row if there is
    ''' one.
    ''' </summary>
    Private Sub Procesa_grid()
        Ejecuta_Proceso()

        grdBan.DataSource = davBan
        If grdBan.CurrentRowIndex = -1 Then Exit Sub

        grdBan.Select(0)
    End Sub

    ''' <summary>
    ''' Builds a DataView RowFilter that ANDs the active conditions: the name prefix when text is
    ''' typed, aCnt when an audit option other than 0 is chosen, aPrv not '0' when chkPrv is ticked,
    ''' and always the date range.
    ''' </summary>
    Private Sub Ejecuta_Proceso()

        Select Case cmbAudCxp.SelectedIndex
            Case 0
                strAudCnt = ""
            Case 1
                strAudCnt = "1"
            Case 2
                strAudCnt = "0"
        End Select

        ' Example: typing O'Br gives (aNom LIKE 'O''Br*'), a prefix match with the apostrophe
        ' doubled by PreparaStr.
        strFilNombre = "(aNom LIKE " & PreparaStr(txtNombre.Text & "*") & ")"
        strFilAudCnt = "(aCnt = " & PreparaStr(strAudCnt) & ")"
        strFilPrv = "(aPrv <> " & PreparaStr("0") & ")"
        strFecha1 = Format(dtpFecha1.Value.Date, "yyyyMMdd")
        strFecha2 = Format(dtpFecha2.Value.Date, "yyyyMMdd")
        ' The range is inclusive at both ends and compares dates formatted by ToShortDateString,
        ' so it uses the current culture's date format.
        strFilFecha = "(aFec >= " & PreparaStr(dtpFecha1.Value.ToShortDateString) & _
                            " AND aFec <= " & PreparaStr(dtpFecha2.Value.ToShortDateString) & ")"
        strFiltro = ""

        If Not txtNombre.Text = "" Then
            strFiltro = strFilNombre
        End If

        If Not strAudCnt = "" Then
            If strFiltro = "" Then
                strFiltro = strFilAudCnt
            Else
                strFiltro = strFiltro & " AND " & strFilAudCnt
            End If
        End If

        If chkPrv.Checked Then
            If strFiltro = "" Then
                strFiltro = strFilPrv
            Else
                strFiltro = strFiltro & " AND " & strFilPrv
            End If
        End If

        If strFiltro = "" Then
            strFiltro = strFilFecha
        Else
            strFiltro = strFiltro & " AND " & strFilFecha
        End If
        davBan.RowFilter = strFiltro

        lblReg.Text = davBan.Count.ToString
        ' The finished filter is also published in modStrFiltro.
        modStrFiltro = strFiltro
    End Sub

    Private Sub Inactivar_campos()
        grdBan.Enabled = False
        tbaPrincipal.Buttons(2).Enabled = False
        tbaPrincipal.Buttons(4).Enabled = False
    End Sub

    Private Sub Asigna_campos()
        ' CurrentRowIndex is a position in davBan, so it picks the row as currently filtered and
        ' sorted. The key is trimmed.
        modClaveBan = davBan.Item(grdBan.CurrentRowIndex)("aCve").ToString.Trim
    End Sub

    Private Sub Tool_tips()
        ToolTip1.SetToolTip(grdBan, "Doble click en registro para insertar" & vbCr & "Click en columna para ordenar")
    End Sub

    Private Sub Exhibe_grid()
        Try
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()

            ' aCnt starts as the placeholder '-' until Carga_Subtotal overwrites it. aPol is "CH"
            ' plus the last six characters of the cheque key, so a key ABC0001234 gives CH001234.
            ' Only cheques with ChpChe_Imp above zero are loaded.
            strBan = "SELECT ChpChe.ChpChe_Folio AS aFol, UPPER(LEFT('Chp_Che_Folio', 2) + RIGHT(ChpChe.ChpChe_Clave, 6)) AS aPol, ChpChe.ChpChe_Fec AS aFec, ChpChe.ChpChe_Imp AS aImp, UPPER(ChpMon.Chp_Des) AS aMon, ChpChe.ChpChe_Nombre AS aNom, ChpChe.ChpChe_Concepto AS aCon, ChpChe.ChpChe_Ban AS aBan, ChpChe.ChpChe_NomBan AS aNba, ChpChe.ChpChe_Prv AS aPrv, ChpChe.ChpChe_CveCgo AS aCgo, ChpChe.ChpChe_Clave AS aCve, ChpChe.ChpChe_Mon AS aPod, '-' AS aCnt FROM ChpChe INNER JOIN ChpMon ON ChpChe.ChpChe_Mon = ChpMon.Chp_Mon WHERE (ChpChe.ChpChe_Imp > 0) "
            dapBan.SelectCommand = New SqlCommand(strBan, cnnBDCnt)
            dasBan = New DataSet
            dapBan.Fill(dasBan, "grdBan")
            datBan = dasBan.Tables("grdBan")
            If Not dasBan Is Nothing Then
                davBan = dasBan.Tables("grdBan").DefaultView
                grdBan.DataSource = davBan
                If Not grdBan.CurrentRowIndex = -1 Then grdBan.Select(0)
            End If
        Catch ex As Exception
            MessageBox.Show("Error al exhibir grid: " & _
                                    Err.Number & " " & Err.Description, "Error", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapBan.Dispose()
            dasBan.Dispose()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
        lblReg.Text = davBan.Count.ToString
    End Sub

    ''' <summary>
    ''' Sets both date pickers' allowed range and initial values to the oldest and newest cheque
    ''' dates in ChpChe. If either query throws, today's date is used for that end.
    ''' </summary>
    Private Sub Limite_Fechas()

        Try
            cnnBDCntFec.ConnectionString = modstrcnnBDCnt
            cnnBDCntFec.Open()
            strCnt = "SELECT MIN(ChpChe_Fec) FROM ChpChe"
            cmdCnt = New SqlCommand(strCnt, cnnBDCntFec)
            Try
                datFecha1 = cmdCnt.ExecuteScalar()
            Catch ex As Exception
                datFecha1 = Today
            End Try

            strCnt = "SELECT MAX(ChpChe_Fec) FROM ChpChe"
            cmdCnt = New SqlCommand(strCnt, cnnBDCntFec)
            Try
                datFecha2 = cmdCnt.ExecuteScalar()
            Catch ex As Exception
                datFecha2 = Today
            End Try

            dtpFecha1.MinDate = datFecha1
            dtpFecha1.MaxDate = datFecha2
            dtpFecha2.MinDate = datFecha1
            dtpFecha2.MaxDate = datFecha2
            ' Once bLoad is False, setting the text fires the ValueChanged handlers and re-filters
            ' the grid.
            dtpFecha1.Text = datFecha1.ToShortDateString
            dtpFecha2.Text = datFecha2.ToShortDateString
            modFec1 = dtpFecha1.Text
            modFec2 = dtpFecha2.Text
            ' Leaving here still runs the Finally block, which closes and disposes the date
            ' connection.
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            cmdCnt.Dispose()
            cnnBDCntFec.Close()
            cnnBDCntFec.Dispose()
        End Try
    End Sub

    Private Sub Inicializar_filtros()
        cmbAudCxp.SelectedIndex = 0
        txtNombre.Text = ""
        Limite_Fechas()
    End Sub

#End Region

#Region "Funciones"

    ''' <summary>
    ''' Turns text into a quoted filter literal. Blank input gives NULL. Otherwise apostrophes are
    ''' doubled and the value is trimmed and wrapped in single quotes, so "  Ana " becomes 'Ana'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        End If

        strValor = Replace(strValor, "'", "''")
        Return "'" & strValor.Trim & "'"
    End Function

    ''' <summary>
    ''' Nothing or blank becomes DBNull.Value so the SQL parameter is sent as null. Any other value
    ''' is sent trimmed.
    ''' </summary>
    Private Function ValorParametro(ByVal strValor As String) As Object
        If strValor Is Nothing OrElse strValor.Trim = "" Then
            Return DBNull.Value
        End If

        Return strValor.Trim
    End Function

    ''' <summary>
    ''' The bar counts from 0 to intMax in steps of 1, so callers must set intMax to the number of
    ''' loop iterations first.
    ''' </summary>
    Private Sub Parametros_ProgressBar()
        PBar1.Visible = True
        PBar1.Minimum = 0
        PBar1.Maximum = intMax
        PBar1.Value = 0
        PBar1.Step = 1
    End Sub

#End Region

#Region "AUDITORIA"

    ''' <summary>
    ''' Loads every vwPol row with aTip 'CH' into dasPol and exposes it through davPol. The logo
    ''' routine walks this set by index.
    ''' </summary>
    Private Sub Carga_PolizasCh()
        Try

            cnnBDCntPol.ConnectionString = modstrcnnBDCnt
            cnnBDCntPol.Open()
            strPol = "SELECT * FROM vwPol WHERE aTip = " & PreparaStr("CH")
            dapPol.SelectCommand = New SqlCommand(strPol, cnnBDCntPol)
            dasPol = New DataSet
            dapPol.Fill(dasPol, "tabPol")
            datPol = dasPol.Tables("tabPol")
            If Not dasPol Is Nothing Then
                davPol = dasPol.Tables("tabPol").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show("Error al exhibir grid: " & _
                                                Err.Number & " " & Err.Description, "Error", _
                                                MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapPol.Dispose()
            dasPol.Dispose()
            cnnBDCntPol.Close()
            cnnBDCntPol.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills dasCdx with the vwDiaGrl rows whose aCve equals strCvePol and shows them in grdCdx. It
    ''' runs on cnnBDCntCdx, which the caller keeps open across the whole loop.
    ''' </summary>
    Private Sub Leer_Cdx()
        Try
            dasCdx.Clear()
            strCdx = "SELECT * FROM vwDiaGrl  WHERE aCve = @Clave"
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDCntCdx)
            dapCdx.SelectCommand.Parameters.AddWithValue("@Clave", ValorParametro(strCvePol))
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tabCdx")
            datCdx = dasCdx.Tables("tabCdx")
            If Not dasCdx Is Nothing Then
                davCdx = dasCdx.Tables("tabCdx").DefaultView
                grdCdx.DataSource = davCdx
            End If
        Catch ex As Exception
            MessageBox.Show("Error al exhibir grid: " & _
                                        Err.Number & " " & Err.Description, "Error", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
        End Try
    End Sub

    Private Sub Actualiza_datos2()
        Try
            cmdDatos = New SqlCommand(strDatos, cnnBDCnt)
            cmdDatos.Parameters.AddWithValue("@Ref", ValorParametro(strRef))
            cmdDatos.Parameters.AddWithValue("@Clave", ValorParametro(strCvePol))
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos:" & _
                                            Err.Number & " " & Err.Description, "Error", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Holds the confirmation result. It is declared without a type, so it is an Object compared
    ''' with vbYes.
    ''' </summary>
    Dim Respuesta
    Private Sub PicLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicLogo.Click
        Try
            ' The default button is No, so pressing Enter cancels the update.
            Respuesta = MessageBox.Show("Desea actualizar referencia en pólizas ?" & vbCr & vbCr & _
                                        "Este proceso actualiza la refrencia en todos los movimientos " & vbCr & _
                                        "de cada póliza cheque.", _
                 "Confirmar!!!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
        Catch ex As Exception


        End Try
        If Respuesta = vbYes Then
            Cursor.Current = Cursors.WaitCursor
            Carga_PolizasCh()
            If davPol.Count > 0 Then
                intMax = davPol.Count
                Parametros_ProgressBar()

                cnnBDCnt.ConnectionString = modstrcnnBDCnt
                cnnBDCnt.Open()

                cnnBDCntCdx.ConnectionString = modstrcnnBDCnt
                cnnBDCntCdx.Open()

                intI = 0
                ' davPol carries no filter, so its Count equals the row count of tabPol, and index
                ' intI addresses the same policy in both.
                While intI <= davPol.Count - 1
                    PBar1.PerformStep()
                    Try
                        dr1 = dasPol.Tables("tabPol").Rows(intI)
                        Try
                            strCvePol = dr1.Item("aCve")
                        Catch ex As Exception
                            strCvePol = ""
                        End Try
                        Leer_Cdx()

                        For intJ = 0 To davCdx.Count - 1

                            Try
                                strRef = davCdx.Item(intJ)("aRef").ToString.Trim
                            Catch ex As Exception
                                strRef = ""
                            End Try


                            ' The first movement with a non-empty reference decides the value. A
                            ' policy with no referenced movement is left unchanged.
                            If Not strRef = "" Then

                                ' The UPDATE keys only on CntCdx_Clave, so it writes that
                                ' reference onto every CntCdx row of the policy.
                                strDatos = "UPDATE CntCdx SET CntCdx_Ref = @Ref" & _
                                " WHERE CntCdx_Clave = @Clave"

                                dapBan.UpdateCommand = New SqlCommand(strDatos, cnnBDCnt)
                                Actualiza_datos2()

                                ' After a single update the jump skips the policy's remaining
                                ' movements and goes on to the next policy.
                                GoTo SiguientePoliza

                            End If

                        Next

                    Catch ex As Exception

                    End Try
SiguientePoliza:
                    intI = intI + 1
                End While

                cnnBDCntCdx.Close()
                cnnBDCntCdx.Dispose()

                cnnBDCnt.Close()
                cnnBDCnt.Dispose()
                PBar1.Visible = False

            End If

            Cursor.Current = Cursors.Default
        End If

    End Sub

#End Region

End Class
