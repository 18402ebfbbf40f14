' Loads every cheque with a positive amount from the cheques database into a DataSet and shows it
' in a grid through one shared DataView, davBan. Every filter control calls Procesa_grid, which
' rebuilds that view's RowFilter. The Audit button runs Carga_Subtotal, which looks each cheque's
' key up in the payables database and writes "1" or "0" into its aCxp column, so the audit filter
' has data to work on. A double-click or the Insert button stores the chosen cheque's key in
' modClaveBan and closes the form. The Print button hands the same view and filter values to the
' report form through module variables.
Imports System.Data.SqlClient
Partial Public Class frmChp_ConsultarAudCxp
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Load calls clase_ExhibeLogo before reading clase_imgLogo, so the image is ready when it is
    ''' read.
    ''' </summary>
    Dim claExhibeLogo As New claseExhibeLogo
#Region "Variables"
    ''' <summary>
    ''' cnnBDCnt reads the cheques, cnnBDCntFec reads the date limits, cnnBDCxp is only opened to
    ''' test the payables link, and cnnBDOpeDoc stays open through the whole audit loop.
    ''' </summary>
    Dim cnnBDCnt, cnnBDCxp, cnnBDCntFec, cnnBDOpeDoc As New SqlConnection
    'Para obtener todos los bco
    Dim dapBan As New SqlDataAdapter
    Dim dasBan As New DataSet
    Dim cmdBan As New SqlCommand
    Dim strBan As String
    ''' <summary>
    ''' davBan is the DefaultView of the "grdBan" table, and it is shared. Filtering, sorting, grid
    ''' binding, the report and the selected key all go through it.
    ''' </summary>
    Dim davBan As New DataView
    Dim datBan As New DataTable
    Dim darBan As SqlDataReader
    'Para ver fechas
    Dim dapDoc As New SqlDataAdapter
    Dim cmdDoc As New SqlCommand
    Dim darDoc As SqlDataReader
    Dim dasDoc As New DataSet
    Dim strDoc As String
    Dim cmdCnt As New SqlCommand
    Dim strCnt As String
    Dim claRegSeg As New claseRegistraSeguridad
    Dim dr1, dr2 As DataRow
    Dim datFecha1, datFecha2, datFec As Date
    Dim strFiltro, strFilNombre, strFilImporte, strFilMoneda, strFilFecha, strFilBanco As String
    Dim strFecha1, strFecha2 As String
    Dim staCnxCxp As String
    Dim strClave, strPrv, strFac As String
    Dim strClaveCxp, strCvePol As String
    ''' <summary>
    ''' strAudCxp holds the code for the audit combo: "" means all, "1" means found in payables and
    ''' "0" means not found.
    ''' </summary>
    Dim strAudCxp, strFilAudCxp, strFilPrv As String
    Dim intMax As Integer
    Dim intI As Integer
    Dim decFilImp, decIvaIns As Decimal
    Dim decSub, decImp As Decimal
    Dim bolExisteDoc As Boolean
    ''' <summary>
    ''' bLoad stays True until Load has reset the filters. While it is True, the change handlers
    ''' don't refilter a view that isn't bound yet.
    ''' </summary>
    Dim bLoad As Boolean = True
#End Region
#Region "Load"
    ''' <summary>
    ''' Load resets the filters and date limits while bLoad is True, then fills and filters the
    ''' grid. It disables toolbar buttons 2, 4 and 6 and the filter controls, and only the Audit
    ''' branch turns them back on.
    ''' </summary>
    Private Sub frmChp_ConsultarAudCxp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        claExhibeLogo.clase_ExhibeLogo()
        PicLogo.Image = claExhibeLogo.clase_imgLogo
        ' modClaveBan is cleared, so a form closed without a choice leaves an empty key.
        modClaveBan = ""
        Inicializar_filtros()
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
        cmbAudCxp.Enabled = False
        fraFec.Enabled = False
        txtNombre.Enabled = False
        chkPrv.Enabled = False
        ' Conexion_a_Cxp sets staCnxCxp to "0" when payables can't be reached or is switched off.
        ' In that case the form closes, because the audit needs that database.
        Conexion_a_Cxp()
        If staCnxCxp = 0 Then
            Me.Close()
        End If
        txtNombre.Focus()
    End Sub
#End Region
#Region "ToolBar Principal"
    Private Sub tbaPrincipal_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)
            Case 2 'Exhibe todo el grid
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                ' bLoad is False by now, so each reset value fires its own handler and refilters.
                ' The chkPrv box keeps its state.
                Inicializar_filtros()
                Procesa_grid()
                System.Windows.Forms.Cursor.Current = Cursors.Default
            Case 4 'Insertar datos por teclado
                Try
                    ' If there is no current row, the lookup throws and the empty Catch swallows
                    ' it. Close is then skipped, so the form stays open.
                    Asigna_campos()
                    Me.Close()
                Catch ex As Exception
                End Try
            Case 6 'Imprimir
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Try
                    ' The report gets a text label for the audit choice, not the "1"/"0" codes
                    ' that Ejecuta_Proceso filters with.
                    Select Case cmbAudCxp.SelectedIndex
                        Case 0
                            modAudCxp = ""
                        Case 1
                            modAudCxp = "REGISTRADOS"
                        Case 2
                            modAudCxp = "NO REGISTRADOS"
                    End Select
                    modRep = 14
                    modTit = "CHEQUES EMITIDOS"
                    modFec1 = dtpFecha1.Text
                    modFec2 = dtpFecha2.Text
                    modBan = ""
                    ' The report receives davBan itself, so it uses whatever filter and sort the
                    ' grid shows.
                    modDataView = davBan
                    Dim frmRpt As New frmChp_ImpReportes
                    frmRpt.ShowDialog()
                    strTipo = "R"
                    strActividad = "Reporte: Cheques Emitidos."
                    Registra_seguridad()
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
                System.Windows.Forms.Cursor.Current = Cursors.Default
            Case 8 'Auditar
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                ' Carga_Subtotal fills aCxp first, and Procesa_grid then refilters. Button 8 is
                ' disabled afterwards, so a form audits only once. Setting chkPrv and the combo
                ' fires their handlers. The grid ends on cheques with a provider that were not
                ' found in payables, sorted by date and then folio.
                Carga_Subtotal()
                Procesa_grid()
                tbaPrincipal.Buttons(2).Enabled = True
                tbaPrincipal.Buttons(6).Enabled = True
                tbaPrincipal.Buttons(8).Enabled = False
                cmbAudCxp.Enabled = True
                fraFec.Enabled = True
                txtNombre.Enabled = True
                chkPrv.Enabled = True
                davBan.Sort = "aFec, aFol"
                chkPrv.Checked = True
                cmbAudCxp.SelectedIndex = 2
                txtNombre.Focus()
                System.Windows.Forms.Cursor.Current = Cursors.Default
        End Select
    End Sub
#End Region
#Region "Combo's y TextBox's"
    Private Sub cmbMon_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If bLoad = False Then
            Procesa_grid()
        End If
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If bLoad = False Then
            Procesa_grid()
        End If
    End Sub
    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        If bLoad = False Then
            Procesa_grid()
        End If
    End Sub
    Private Sub dtpFecha1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFecha1.ValueChanged
        If bLoad = False Then
            Procesa_grid()
        End If
    End Sub
    Private Sub dtpFecha2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFecha2.ValueChanged
        If bLoad = False Then
            Procesa_grid()
        End If
    End Sub
    Private Sub txtBan_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If bLoad = False Then
            Procesa_grid()
        End If
    End Sub
    Private Sub cmbAudCxp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAudCxp.SelectedIndexChanged
        If bLoad = False Then
            Procesa_grid()
        End If
    End Sub
    Private Sub chkPrv_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPrv.CheckedChanged
        If bLoad = False Then
            Procesa_grid()
        End If
    End Sub
#End Region
    ''' <summary>
    ''' A click or a cell move highlights the whole row, so the user sees which row double-click or
    ''' Insert will act on.
    ''' </summary>
    Private Sub grdBan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdBan.Click, grdBan.CurrentCellChanged
        If grdBan.CurrentRowIndex <> -1 Then
            grdBan.Select(grdBan.CurrentRowIndex)
        End If
    End Sub
    Private Sub grdBan_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdBan.DoubleClick
        If grdBan.CurrentRowIndex <> -1 Then
            Asigna_campos()
            Me.Close()
        End If
    End Sub
#Region "Proc Propios"
    ''' <summary>
    ''' Runs only when the view has rows. It opens cnnBDOpeDoc once and reuses it for every
    ''' Leer_DocCxp call. For each row it reads aCve, setting it to empty on failure, the trimmed
    ''' aPrv and aImp, setting it to 0 on failure. It then writes the lookup result into aCxp.
    ''' </summary>
    Private Sub Carga_Subtotal()
        If davBan.Count > 0 Then
            intMax = dasBan.Tables("grdBan").Rows.Count
            Parametros_ProgressBar()
            cnnBDOpeDoc.ConnectionString = modstrcnnBDCxp
            cnnBDOpeDoc.Open()
            ' Every row of the table is audited by position, also those the date filter hides.
            For intI = 0 To dasBan.Tables("grdBan").Rows.Count - 1
                PBar1.PerformStep()
                Try
                    dr1 = dasBan.Tables("grdBan").Rows(intI)
                    Try
                        Try
                            strCvePol = dr1("aCve")
                        Catch ex As Exception
                            strCvePol = ""
                        End Try
                        ' If aPrv can't be converted, for example when it is DBNull, the inner
                        ' Catch skips the row. Its aCxp keeps the '-' from the query, so it
                        ' matches neither the "1" nor the "0" filter.
                        strPrv = dr1("aPrv").Trim
                        Try
                            decImp = dr1("aImp")
                        Catch ex As Exception
                            decImp = 0
                        End Try
                        Leer_DocCxp()
                        If bolExisteDoc Then
                            dr1("aCxp") = "1"
                        Else
                            dr1("aCxp") = "0"
                        End If
                    Catch exErr As Exception
                    End Try
                Catch exError As Exception
                    MessageBox.Show(exError.Message)
                End Try
            Next
            cnnBDOpeDoc.Close()
            cnnBDOpeDoc.Dispose()
            PBar1.Visible = False
        End If
        ' The count shown is for the filtered view, not the whole table.
        lblReg.Text = davBan.Count.ToString
    End Sub
    ''' <summary>
    ''' Uses the cheque key that the caller left in strCvePol and answers through bolExisteDoc,
    ''' which Carga_Subtotal reads right after the call.
    ''' </summary>
    Private Sub Leer_DocCxp()
        strClaveCxp = strPrv + strFac + "01"
        Try
            ' The flag is reset before the query, so a failed lookup leaves it False and the
            ' cheque is marked "0".
            bolExisteDoc = False
            ' Because of the inner join with CxpTip, a payables row whose type has no CxpTip entry
            ' is not found. Only the WHERE clause decides the result.
            strDoc = "SELECT " & _
                            "CxpCdx.CxpCdx_Con AS aCon, " & _
                            "CxpCdx.CxpCdx_Cve AS aCve, " & _
                            "CxpCdx.CxpCdx_Doc AS aDoc, " & _
                            "CxpCdx.CxpCdx_Num AS aNum, " & _
                            "CxpCdx.CxpCdx_Prv AS aPrv, " & _
                            "CxpCdx.CxpCdx_Nom AS aNom, " & _
                            "CxpCdx.CxpCdx_Nat AS aNat, " & _
                            "CxpCdx.CxpCdx_Deb AS aDeb, " & _
                            "CxpCdx.CxpCdx_Hab AS aHab, " & _
                            "CxpCdx.CxpCdx_Fec AS aFec, " & _
                            "CxpCdx.CxpCdx_Ven AS aVen, " & _
                            "CxpCdx.CxpCdx_Des AS aDes, " & _
                            "CxpCdx.CxpCdx_Tca AS aTca, " & _
                            "CxpCdx.CxpCdx_Tip AS aTip, " & _
                            "CxpTip.CxpTip_Des AS aDti, " & _
                            "0 AS aSta, " & _
                            "CxpCdx.CxpCdx_Pol AS aPol, " & _
                            "CxpCdx.CxpCdx_Ban AS aBan, " & _
                            "'-' AS aCnt " & _
                        "FROM CxpCdx " & _
                            "INNER JOIN CxpTip ON CxpCdx.CxpCdx_Tip = CxpTip.CxpTip_Tip " & _
                        "WHERE CxpCdx.CxpCdx_Pol = @Pol " & _
                        "ORDER BY " & _
                            "CxpCdx.CxpCdx_Fec, " & _
                            "CxpCdx.CxpCdx_Doc, " & _
                            "CxpCdx.CxpCdx_Num"
            cmdDoc = New SqlCommand(strDoc, cnnBDOpeDoc)
            ' The key is passed as a parameter, so its text is never spliced into the SQL.
            cmdDoc.Parameters.AddWithValue("@Pol", strCvePol)
            dapDoc.SelectCommand = New SqlCommand(strDoc, cnnBDOpeDoc)
            darDoc = cmdDoc.ExecuteReader()
            ' A payment that carries this cheque's key marks it as found in payables; none of its
            ' fields are read.
            If darDoc.HasRows Then
                If darDoc.Read Then
                    bolExisteDoc = True
                End If
            End If
        Catch ex As Exception
            ' The message shows once for each failing row, and that row is marked "0".
            MessageBox.Show(ex.Message)
        Finally
            cmdDoc.Dispose()
            dapDoc.Dispose()
            ' The reader must be closed before the next row's ExecuteReader on the same open
            ' connection, because a SqlConnection allows only one open reader by default.
            If Not darDoc Is Nothing Then darDoc.Close()
        End Try
    End Sub
    ''' <summary>
    ''' The grid is bound again after every filter change, and the selection moves to the first row.
    ''' </summary>
    Private Sub Procesa_grid()
        'Aplica filtros y ordenamientos
        Ejecuta_Proceso()
        'Amarrar Data VIew a la grid
        grdBan.DataSource = davBan
        If grdBan.CurrentRowIndex <> -1 Then
            grdBan.Select(0)
        End If
    End Sub
    Private Sub Ejecuta_Proceso()
        ' If the index is -1, strAudCxp keeps its last value.
        Select Case cmbAudCxp.SelectedIndex
            Case 0
                strAudCxp = ""
            Case 1
                strAudCxp = "1"
            Case 2
                strAudCxp = "0"
        End Select
        'Filtros para aplicar
        'Create Filter Expresions as they pertain to each filter applied
        strFilNombre = "(aNom LIKE " & PreparaStr(txtNombre.Text & "*") & ")"
        ' For example, combo index 2 gives (aCxp = '0'), which keeps the cheques the audit did not
        ' find in payables.
        strFilAudCxp = "(aCxp = " & PreparaStr(strAudCxp) & ")"
        ' When chkPrv is ticked, cheques whose provider value is '0' are dropped.
        strFilPrv = "(aPrv <> " & PreparaStr("0") & ")"
        strFecha1 = Format(dtpFecha1.Value.Date, "yyyyMMdd")
        strFecha2 = Format(dtpFecha2.Value.Date, "yyyyMMdd")
        ' The range includes both ends. The pickers' dates are written as short date strings in
        ' the current culture.
        strFilFecha = "(aFec >= " & PreparaStr(dtpFecha1.Value.ToShortDateString) & _
                        " AND aFec <= " & PreparaStr(dtpFecha2.Value.ToShortDateString) & ")"

        ' Parts are joined with AND, and the date range always comes last. With name JUA, combo 2
        ' and chkPrv ticked, the filter is (aNom LIKE 'JUA*') AND (aCxp = '0') AND (aPrv <> '0')
        ' AND (aFec >= ... AND aFec <= ...).
        strFiltro = ""
        If txtNombre.Text <> "" Then strFiltro = strFilNombre
        If strAudCxp <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilAudCxp
            Else
                strFiltro = strFiltro & " AND " & strFilAudCxp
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
        ' The filter text is copied to a module variable, so other code can read the current
        ' filter.
        modStrFiltro = strFiltro
    End Sub
    Private Sub Inactivar_campos()
        grdBan.Enabled = False
        tbaPrincipal.Buttons(2).Enabled = False
        tbaPrincipal.Buttons(4).Enabled = False
    End Sub
    Private Sub Asigna_campos()
        ' CurrentRowIndex indexes the view, so the key comes from the row as it is sorted and
        ' filtered on screen.
        modClaveBan = davBan.Item(grdBan.CurrentRowIndex).Item("aCve").ToString.Trim
    End Sub
    Private Sub Tool_tips()
        ToolTip1.SetToolTip(grdBan, "Doble click en registro para insertar" & vbCr & "Click en columna para ordenar")
    End Sub
    ''' <summary>
    ''' Fills the "grdBan" table once per form. aCxp starts as '-' for every row until the audit
    ''' overwrites it.
    ''' </summary>
    Private Sub Exhibe_grid()
        'Llenar el Data Set
        Try
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            strBan = "SELECT " & _
                            "ChpChe.ChpChe_Folio AS aFol, " & _
                            "UPPER(LEFT('Chp_Che_Folio', 2) + RIGHT(ChpChe.ChpChe_Clave, 6)) AS aPol, " & _
                            "ChpChe.ChpChe_Fec AS aFec, " & _
                            "ChpChe.ChpChe_Imp AS aImp, " & _
                            "UPPER(ChpMon.Chp_Des) AS aMon, " & _
                            "ChpChe.ChpChe_Nombre AS aNom, " & _
                            "ChpChe.ChpChe_Concepto AS aCon, " & _
                            "ChpChe.ChpChe_Ban AS aBan, " & _
                            "ChpChe.ChpChe_NomBan AS aNba, " & _
                            "ChpChe.ChpChe_Prv AS aPrv, " & _
                            "ChpChe.ChpChe_CveCgo AS aCgo, " & _
                            "ChpChe.ChpChe_Clave AS aCve, " & _
                            "ChpChe.ChpChe_Mon AS aPod, " & _
                            "'-' AS aCxp " & _
                        "FROM ChpChe " & _
                            "INNER JOIN ChpMon ON ChpChe.ChpChe_Mon = ChpMon.Chp_Mon " & _
                        "WHERE (ChpChe.ChpChe_Imp > 0) "
            dapBan.SelectCommand = New SqlCommand(strBan, cnnBDCnt)
            dasBan = New DataSet
            dapBan.Fill(dasBan, "grdBan")
            datBan = dasBan.Tables("grdBan")
            'Amarrar Data View a lDAta Set
            If Not dasBan Is Nothing Then
                ' Rebinding to DefaultView replaces davBan, so RowFilter and Sort start empty
                ' until Procesa_grid or the audit sets them.
                davBan = dasBan.Tables("grdBan").DefaultView
                grdBan.DataSource = davBan
                If grdBan.CurrentRowIndex <> -1 Then
                    grdBan.Select(0)
                End If
            End If
        Catch exError As Exception
            ' The text comes from the Visual Basic Err object, which the failed statement sets.
            MessageBox.Show("Error al exhibir grid: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapBan.Dispose()
            dasBan.Dispose()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
        lblReg.Text = davBan.Count.ToString
    End Sub
    ''' <summary>
    ''' Bounds both pickers by the earliest and latest cheque dates and sets them to that full
    ''' range, so the first filter covers every date. If either query can't be converted to a date,
    ''' for example when the table is empty, that bound falls back to Today.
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
            dtpFecha1.Text = datFecha1.ToShortDateString
            dtpFecha2.Text = datFecha2.ToShortDateString
            ' The report's module date values start from the same range.
            modFec1 = dtpFecha1.Text
            modFec2 = dtpFecha2.Text
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            cmdCnt.Dispose()
            cnnBDCntFec.Close()
            cnnBDCntFec.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Runs the date query each time, so button 2 also picks up cheques added since the form
    ''' opened.
    ''' </summary>
    Private Sub Inicializar_filtros()
        cmbAudCxp.SelectedIndex = 0
        txtNombre.Text = ""
        Limite_Fechas()
    End Sub
    ''' <summary>
    ''' A blank value becomes NULL. Otherwise apostrophes are doubled and the trimmed value is
    ''' wrapped in quotes, so O'NEIL* becomes 'O''NEIL*'. The name and audit code are only passed
    ''' when they are not empty.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        'Para construir el valor de la cadena asegurándose 
        'de poner el valor nulo ("NULL") o bien el 
        'valor entre apóstrofes. 
        If strValor.Trim = "" Then
            PreparaStr = "NULL"
        Else
            'Para duplicar apóstrofes en la cadena 
            'y que no cause conflicto 
            strValor = Replace(strValor, "'", "''")
            'Para poner apóstrofes a cada extremo 
            'de la cadena 
            PreparaStr = "'" & strValor.Trim & "'"
        End If
    End Function
    ''' <summary>
    ''' Runs two separate checks, so both messages can appear. The second check looks at the seventh
    ''' character of modVecCnt, and "0" there switches the link off.
    ''' </summary>
    Private Sub Conexion_a_Cxp()
        If PruebaConexion_BDCxp() <> "" Then
            MessageBox.Show("Interfase a Cuentas por Pagar Inactivada." & vbCr & "Sin conexión a la Base de Datos.", "No hay conexión a Cuentas por Pagar", MessageBoxButtons.OK, MessageBoxIcon.Error)
            staCnxCxp = "0"
        Else
            staCnxCxp = "1"
        End If
        If Mid(modVecCnt, 7, 1) = "0" Then
            MessageBox.Show("Interfase a Cuentas por Pagar Inactivada." & vbCr & "La conexión a la Base de Datos está " & vbCr & "inactivada en forma manual." & vbCr & "Opción en parámetros.", "No hay conexión a Cuentas por Pagar", MessageBoxButtons.OK, MessageBoxIcon.Error)
            staCnxCxp = "0"
        End If
    End Sub
    ''' <summary>
    ''' Opens the connection only as a test and closes it in Finally. It returns "" on success or
    ''' when the connection is already open, and the error text otherwise.
    ''' </summary>
    Public Function PruebaConexion_BDCxp(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        If cnnBDCxp.State <> ConnectionState.Open Then
            Try
                cnnBDCxp.ConnectionString = modstrcnnBDCxp
                cnnBDCxp.Open()
                Return ("")
            Catch exErr As Exception
                Return exErr.Message
            Finally
                cnnBDCxp.Close()
                cnnBDCxp.Dispose()
            End Try
        End If
        Return ("")
    End Function
    ''' <summary>
    ''' The maximum equals the table's row count, and the loop steps once per row, so the bar is
    ''' full when the loop ends.
    ''' </summary>
    Private Sub Parametros_ProgressBar()
        PBar1.Visible = True
        PBar1.Minimum = 0
        PBar1.Maximum = intMax
        PBar1.Value = 0
        PBar1.Step = 1
    End Sub
#End Region
End Class
