' Lets the user browse cheques from the vwCheques view, narrow them by name, bank, status,
' currency and date range, then pick one or print a report. On load the view is read once into an
' in-memory DataSet by Exhibe_grid. After that, every filter change calls Procesa_grid, which
' rebuilds a RowFilter in Ejecuta_Proceso and applies it to davBan without querying the database
' again. The bLoad flag keeps control events from filtering until Inicializar_filtros has set the
' defaults and the date limits. Choosing a row writes its aCve to modClaveBan, and printing hands
' davBan, the title, the dates and the bank text to frmChp_ImpReportes through module variables.
Option Strict Off
Option Explicit On

Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Drawing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Text

Public Class frmChp_ConsultarCheques

    Inherits System.Windows.Forms.Form

    Dim claExhibeLogo As New claseExhibeLogo
    ''' <summary>
    ''' Shared by Exhibe_grid and Leer_Banco; each one opens it and then closes and disposes it in
    ''' its Finally block.
    ''' </summary>
    Dim cnnBDCnt As New SqlConnection
    Dim dapBan As New SqlDataAdapter
    Dim dasBan As New DataSet
    Dim cmdBan As New SqlCommand
    Dim strBan As String

    ''' <summary>
    ''' View bound to grdBan. Ejecuta_Proceso filters it, Asigna_campos reads the chosen row from
    ''' it, and the report receives it as modDataView.
    ''' </summary>
    Dim davBan As New DataView
    Dim datBan As New DataTable
    Dim darBan As SqlDataReader

    ''' <summary>
    ''' Separate connection used only by Limite_Fechas.
    ''' </summary>
    Dim cnnBDCntFec As New SqlConnection
    Dim cmdCnt As New SqlCommand
    Dim strCnt As String
    ''' <summary>
    ''' Earliest and latest cheque dates, or Today when the query fails.
    ''' </summary>
    Dim datFecha1 As Date
    Dim datFecha2 As Date
    Dim claRegSeg As New claseRegistraSeguridad

    Private strFiltro As String
    Private strFilNombre As String
    Private strFilImporte As String
    Private strFilMoneda As String
    Private strFilFecha As String
    Private strFilBanco As String
    Private strFecha1 As String
    Private strFecha2 As String
    Private decFilImp As Decimal
    ''' <summary>
    ''' True until Load has set the filter controls, so the change handlers skip filtering a grid
    ''' whose data is not loaded yet.
    ''' </summary>
    Private bLoad As Boolean = True

#Region " Event handlers "

    ''' <summary>
    ''' The order matters: defaults are set while bLoad suppresses the handlers, then the data is
    ''' loaded, then the filter is applied once.
    ''' </summary>
    Private Sub frmChp_ConsultarCheques_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '****************Se visualiza con el logo del cliente****************************************
        'Obtiene el logo del cliente.
        claExhibeLogo.clase_ExhibeLogo()
        'Asigna ubicación en el formato
        PicLogo.Image = claExhibeLogo.clase_imgLogo
        '******************************************************************************
        modClaveBan = ""
        Inicializar_filtros()
        bLoad = False
        Exhibe_grid()
        Procesa_grid()
        Tool_tips()
        modStrSort = ""
        ' When modCatCta is 1, the Selecciona toolbar button is disabled.
        If modCatCta = 1 Then
            tbaPrincipal.Buttons(4).Enabled = False
        End If
        txtNombre.Focus()
    End Sub

    Private Sub tbaPrincipal_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)
            Case 2
                'Actualiza
                Cursor.Current = Cursors.WaitCursor
                ' bLoad is already False here, so each control Inicializar_filtros resets fires
                ' its handler and filters again. The data itself is not re-read from the database.
                Inicializar_filtros()
                Procesa_grid()
                Cursor.Current = Cursors.Default
            Case 4
                'Selecciona
                Try
                    ' If there is no current row, Asigna_campos throws, the empty Catch swallows
                    ' it, and Me.Close is skipped, so the form stays open.
                    Asigna_campos()
                    Me.Close()
                Catch oExcept As Exception
                End Try
            Case 6
                Cursor.Current = Cursors.WaitCursor
                Try
                    If chkCon.Checked Then
                        ' The report number is 13 when chkCon is checked and 4 otherwise. It is
                        ' set back to 4 after the dialog closes.
                        modRep = 13
                    Else
                        modRep = 4
                    End If
                    Select Case cmbChe.SelectedIndex
                        Case 0
                            modTit = "CHEQUES"
                        Case 1
                            modTit = "CHEQUES EMITIDOS"
                        Case 2
                            modTit = "CHEQUES CANCELADOS"
                    End Select
                    modFec1 = dtpFecha1.Text
                    modFec2 = dtpFecha2.Text
                    ' modBan is empty without a bank filter; otherwise Leer_Banco turns it into
                    ' the bank number followed by fields of the bank record.
                    If txtBan.Text = "" Then
                        modBan = ""
                    Else
                        Leer_Banco()
                    End If
                    modDataView = davBan
                    Dim oform As New frmChp_ImpReportes
                    oform.ShowDialog()
                    modRep = 4
                    strTipo = "R"
                    strActividad = "Reporte: Cheques Emitidos."
                    ' Records a report activity of type "R" with the text set just above.
                    Registra_seguridad()

                Catch oExcept As Exception
                End Try
                Cursor.Current = Cursors.Default
        End Select
    End Sub

    ''' <summary>
    ''' Each filter control below re-filters the grid as soon as it changes, except during Load.
    ''' </summary>
    Private Sub cmbMon_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMon.SelectedIndexChanged
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub

    Private Sub cmbChe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbChe.SelectedIndexChanged
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub

    Private Sub dtpFecha1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFecha1.ValueChanged
        If bLoad Then Exit Sub
        Procesa_grid()

    End Sub

    Private Sub dtpFecha2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFecha2.ValueChanged
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub

    Private Sub txtBan_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBan.TextChanged
        If bLoad Then Exit Sub
        Procesa_grid()
    End Sub

    ''' <summary>
    ''' Opens the bank lookup. If modClaveBan holds a value after the dialog closes, it is copied
    ''' into txtBan, whose TextChanged event then re-filters.
    ''' </summary>
    Private Sub mniConBan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mniConBan.Click
        '****************************** Catalogo de consulta *******************************
        Dim oform As New frmChp_ConsultarBancos
        oform.ShowDialog()
        'Verifica procedencia de la clave de consulta del registro
        If modClaveBan = "" Then
            txtBan.Focus()
        Else
            txtBan.Text = modClaveBan
        End If
    End Sub

    ''' <summary>
    ''' Highlights the whole current row on a click or a cell move. CurrentRowIndex is -1 when the
    ''' grid has no rows.
    ''' </summary>
    Private Sub grdBan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdBan.Click, grdBan.CurrentCellChanged
        Dim intRen As Integer
        intRen = grdBan.CurrentRowIndex
        If intRen = -1 Then Exit Sub
        grdBan.Select(intRen)
    End Sub
    Private Sub grdBan_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdBan.DoubleClick
        ' The guard avoids indexing davBan with -1 in Asigna_campos.
        If grdBan.CurrentRowIndex = -1 Then Exit Sub
        Asigna_campos()
        Me.Close()
    End Sub
#End Region

#Region " Private functions "


    ''' <summary>
    ''' Filters davBan, rebinds it, and moves the selection to the first row when any row exists.
    ''' </summary>
    Private Sub Procesa_grid()
        Ejecuta_Proceso()
        grdBan.DataSource = davBan
        If grdBan.CurrentRowIndex <> -1 Then
            Me.grdBan.Select(0)
        End If
    End Sub

    ''' <summary>
    ''' Example: name "JUAN", cmbChe 1, cmbMon 2 and a blank bank give "(aNom LIKE 'JUAN*') AND aImp
    ''' &gt; '0' AND aPod = '1' AND (aFec &gt;= '…' AND aFec &lt;= '…') AND (aBan LIKE '*')".
    ''' </summary>
    Private Sub Ejecuta_Proceso()
        ' The trailing * makes both text filters prefix matches; PreparaStr doubles any single
        ' quotes.
        strFilNombre = "(aNom LIKE " & PreparaStr(txtNombre.Text & "*") & ")"
        strFilBanco = "(aBan LIKE " & PreparaStr(txtBan.Text & "*") & ")"
        strFecha1 = Format(dtpFecha1.Value.Date, "yyyyMMdd")
        strFecha2 = Format(dtpFecha2.Value.Date, "yyyyMMdd")
        ' Both date bounds are quoted short-date strings taken from the pickers' values.
        strFilFecha = "(aFec >= " & PreparaStr(dtpFecha1.Value.ToShortDateString) &
                      " AND aFec <= " & PreparaStr(dtpFecha2.Value.ToShortDateString) & ")"

        strFiltro = ""
        If Not txtNombre.Text = "" Then strFiltro = strFilNombre
        ' Index 1 keeps rows with an amount above zero (issued), index 2 keeps rows with zero
        ' (cancelled), and index 0 adds no condition.
        Select Case cmbChe.SelectedIndex
            Case 1
                If strFiltro = "" Then
                    strFiltro = "aImp > " & PreparaStr("0")
                Else
                    ' At this point strFiltro is either empty or exactly strFilNombre, so
                    ' rebuilding from strFilNombre keeps the name clause.
                    strFiltro = strFilNombre & " AND aImp > " & PreparaStr("0")
                End If
            Case 2
                If strFiltro = "" Then
                    strFiltro = "aImp = " & PreparaStr("0")
                Else
                    strFiltro = strFilNombre & " AND aImp = " & PreparaStr("0")
                End If
        End Select
        ' Index 1 keeps rows with aPod 0, index 2 keeps rows with aPod 1, and index 0 allows both.
        Select Case cmbMon.SelectedIndex
            Case 1
                If strFiltro = "" Then
                    strFiltro = "aPod = " & PreparaStr("0")
                Else
                    strFiltro = strFiltro & " AND aPod = " & PreparaStr("0")
                End If
            Case 2
                If strFiltro = "" Then
                    strFiltro = "aPod = " & PreparaStr("1")
                Else
                    strFiltro = strFiltro & " AND aPod = " & PreparaStr("1")
                End If
        End Select

        If strFiltro = "" Then
            strFiltro = strFilFecha
        Else
            strFiltro = strFiltro & " AND " & strFilFecha
        End If

        'buscar banco

        If strFiltro = "" Then
            strFiltro = strFilBanco
        Else
            strFiltro = strFiltro & " AND " & strFilBanco
        End If

        davBan.RowFilter = strFiltro
        ' Publishes the active filter in modStrFiltro alongside the view.
        modStrFiltro = strFiltro
    End Sub

    Private Sub Inactivar_campos()
        grdBan.Enabled = False
        tbaPrincipal.Buttons(2).Enabled = False 'Actualizar
        tbaPrincipal.Buttons(4).Enabled = False 'Insertar
    End Sub

    ''' <summary>
    ''' The grid is bound to davBan, so the grid's row index matches the row position in the view,
    ''' including after a column-click sort.
    ''' </summary>
    Private Sub Asigna_campos()
        'En el datagrid se asigna la variable pública modClaveBan, el resto de las variables se asigna, una vez que se regresa a
        'la forma llamadora, y se consulta el grid. Si es el caso. 
        modClaveBan = davBan.Item(grdBan.CurrentRowIndex).Item("aCve").ToString.Trim
    End Sub

    Private Sub Tool_tips()
        'Asigna descripciones para la barra de herramientas
        ToolTip1.SetToolTip(grdBan, "Doble click en registro para insertar" & vbCr & "Click en columna para ordenar")
    End Sub


#End Region

#Region " Database functions "

    ''' <summary>
    ''' Reads every row of vwCheques, ordered by aFol and then aFec, into table "grdBan", whose
    ''' DefaultView becomes davBan. The rows stay in memory after the connection is closed.
    ''' </summary>
    Private Sub Exhibe_grid()
        Try
            'Busca todos los registros
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            strBan = "SELECT * FROM vwCheques ORDER BY aFol, aFec "

            ' Crear el comando.
            dapBan.SelectCommand =
                New SqlCommand(strBan, cnnBDCnt)
            ' Llenar el conjunto de datos.
            dasBan = New DataSet
            dapBan.Fill(dasBan, "grdBan")
            datBan = dasBan.Tables("grdBan")
            If Not dasBan Is Nothing Then
                davBan = dasBan.Tables("grdBan").DefaultView
                grdBan.DataSource = davBan
                If grdBan.CurrentRowIndex <> -1 Then
                    Me.grdBan.Select(0)
                End If
            End If
        Catch oExcept As Exception
            ' Shows the error number and description and leaves the grid unbound.
            MessageBox.Show("Error al exhibir grid: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapBan.Dispose()
            dasBan.Dispose()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds modBan as the typed bank number followed by columns 1, 3 and 2 of the matching ChpBan
    ''' row, each preceded by ", ". For "5" with no match, modBan stays "5".
    ''' </summary>
    Private Sub Leer_Banco()
        'Leer registro
        modBan = txtBan.Text
        Try
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            strBan = "SELECT * FROM ChpBan WHERE ChpBan_Num = @Num"

            ' Crear el comando.
            cmdBan = New SqlCommand(strBan, cnnBDCnt)
            ' A blank entry is sent as DBNull, which never matches under =, so modBan keeps only
            ' the typed text.
            cmdBan.Parameters.AddWithValue("@Num", If(Trim(txtBan.Text) = "", CObj(DBNull.Value), CObj(txtBan.Text.Trim())))
            dapBan.SelectCommand =
            New SqlCommand(strBan, cnnBDCnt)

            darBan = cmdBan.ExecuteReader()

            If darBan.HasRows Then
                If darBan.Read() Then
                    ' Each column has its own Try, so a NULL or non-string column is skipped
                    ' without losing the others.
                    Try
                        modBan = modBan & ", " & darBan.GetString(1).Trim()
                    Catch oExcept As Exception
                    End Try
                    Try
                        modBan = modBan & ", " & darBan.GetString(3).Trim()
                    Catch oExcept As Exception
                    End Try
                    Try
                        modBan = modBan & ", " & darBan.GetString(2).Trim()
                    Catch oExcept As Exception
                    End Try

                End If
            End If

        Catch oExcept As Exception
            MessageBox.Show(oExcept.Message)
        Finally
            cmdBan.Dispose()
            dapBan.Dispose()
            If Not darBan Is Nothing Then darBan.Close()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Limits both pickers to the earliest through latest ChpChe_Fec and sets them to span that
    ''' whole range.
    ''' </summary>
    Private Sub Limite_Fechas()
        Try
            cnnBDCntFec.ConnectionString = modstrcnnBDCnt
            cnnBDCntFec.Open()
            'Busca registros
            strCnt = "SELECT MIN(ChpChe_Fec) FROM ChpChe"
            cmdCnt = New SqlCommand(strCnt, cnnBDCntFec)
            Try
                ' If the query fails (for example, a NULL result on an empty table), the date
                ' falls back to Today.
                datFecha1 = cmdCnt.ExecuteScalar()
            Catch oExcept As Exception
                datFecha1 = Today
            End Try
            strCnt = "SELECT MAX(ChpChe_Fec) FROM ChpChe"
            cmdCnt = New SqlCommand(strCnt, cnnBDCntFec)
            Try
                datFecha2 = cmdCnt.ExecuteScalar()
            Catch oExcept As Exception
                datFecha2 = Today
            End Try

            dtpFecha1.MinDate = datFecha1
            dtpFecha1.MaxDate = datFecha2
            dtpFecha2.MinDate = datFecha1
            dtpFecha2.MaxDate = datFecha2
            ' Setting Text fires ValueChanged, which filters the grid unless bLoad is True.
            dtpFecha1.Text = datFecha1.ToShortDateString
            dtpFecha2.Text = datFecha2.ToShortDateString
            modFec1 = dtpFecha1.Text
            modFec2 = dtpFecha2.Text
        Catch oExcept As Exception
        Finally
            cmdCnt.Dispose()
            cnnBDCntFec.Close()
            cnnBDCntFec.Dispose()
        End Try
    End Sub

#End Region

#Region "Funciones y procedimientos adicionales"

    ''' <summary>
    ''' Defaults: issued cheques, any currency, blank name and bank, and the full date range.
    ''' </summary>
    Private Sub Inicializar_filtros()
        cmbChe.SelectedIndex = 1
        cmbMon.SelectedIndex = 0
        txtNombre.Text = ""
        txtBan.Text = ""
        Limite_Fechas()
    End Sub

    ''' <summary>
    ''' Blank input returns the bare word NULL. Otherwise quotes are doubled, the value is trimmed
    ''' and wrapped in quotes; for example, "O'Neil*" becomes "'O''Neil*'".
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        'Prepara un valor de tipo string para ser usado en una consulta.
        If strValor.Trim() = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            Return "'" & strValor.Trim() & "'"
        End If
    End Function

#End Region

End Class
