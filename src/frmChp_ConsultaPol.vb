' Shows one month's cheque vouchers from vwPol in grdPol and, for the selected voucher, its
' movements from vwPolCdx in grdCdx. Load reads the list for modMesOpe and selects the first row;
' when modPolX is 1 it then reselects the voucher whose reduced key matches modClavePolX. Each
' selection runs Asigna_campos and then Exhibe_cdx, so strClave, strPoliza and modClavePol
' describe the row whose movements are shown. Printing loads the cheque and its bank into
' module-level mod values, opens frmChp_ImpReportes and records an audit entry. Choosing a voucher
' copies its values and closes the form.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient

Public Class frmChp_ConsultaPol

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    'Herramientas
    Private claExhibeLogo As New claseExhibeLogo
    Private claImpTxt As New claseImporteAtexto
    'Conexiones
    Private cnnBDCnt As New SqlConnection
    ''' <summary>
    ''' Separate connections let Exhibe_cdx run while Exhibe_grid still holds cnnBDCnt open, and let
    ''' Leer_Banco run inside Leer_PolizaCheque.
    ''' </summary>
    Private cnnBDCntCdx As New SqlConnection
    Private cnnBDCntPolTod As New SqlConnection
    Private cnnBDCntPolChe As New SqlConnection
    'Grid Pol
    Private dapPol As New SqlDataAdapter
    Private dasPol As New DataSet
    Private cmdPol As New SqlCommand
    Private strPol As String
    Private davPol As New DataView
    Private datPol As New DataTable
    Private dapBan As New SqlDataAdapter
    Private cmdBan As New SqlCommand
    Private darBan As SqlDataReader
    Private dasBan As New DataSet
    'Grid cdx
    Private dapCdx As New SqlDataAdapter
    Private dasCdx As New DataSet
    Private cmdCdx As New SqlCommand
    Private strCdx As String
    Private davCdx As New DataView
    Private datCdx As New DataTable
    'Para leer todas las pólizas
    Private dapPolChe As New SqlDataAdapter
    Private cmdPolChe As New SqlCommand
    Private darPolChe As SqlDataReader
    Private strPolChe As String
    Private dapPolTod As New SqlDataAdapter
    Private dasPolTod As New DataSet
    Private cmdPolTod As New SqlCommand
    Private strPolTod As String
    Private davPolTod As New DataView
    Private datPolTod As New DataTable
    ''' <summary>
    ''' Key of the selected voucher, set by Asigna_campos and used by Exhibe_cdx to filter vwPolCdx.
    ''' </summary>
    Private strClave As String
    Private strPoliza As String
    ''' <summary>
    ''' Holds a row key cut down to the form that Exhibe_Pol compares with modClavePolX.
    ''' </summary>
    Private strClavePol As String
    Private strMon As String
    ''' <summary>
    ''' First holds the bank number read from the cheque row, then Leer_Banco reuses it for that
    ''' query's SQL text.
    ''' </summary>
    Private strBan As String
    Private intI As Integer
    ''' <summary>
    ''' Amount rounded to two decimals and passed to claImpTxt for the amount-in-words text.
    ''' </summary>
    Private decImporte As Decimal
    Private claRegSeg As New claseRegistraSeguridad
    Private strFiltro As String
    Private strFilNombre As String
    '
    Private Sub frmChp_ConsultaPol_Load(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles MyBase.Load
        'Para exhibir el logo
        claExhibeLogo.clase_ExhibeLogo()
        PicLogo.Image = claExhibeLogo.clase_imgLogo
        ' Mono paints a DataGrid's rows with the grid's own ForeColor, .NET with its table style's.
        grdPol.ForeColor = DataGridTableStyle2.ForeColor
        grdCdx.ForeColor = DataGridTableStyle1.ForeColor
        'Valores iniciales
        modClavePol = ""
        ' Runs before the modPolX check so that davPol is filled before Exhibe_Pol searches it. If
        ' the month has no vouchers, modClavePol keeps the blank set above.
        Exhibe_grid()
        Tool_tips()
        dtpFecImp.Text = Today.ToShortDateString
        modStrSort = ""
        'Para lblNomMes
        lblNomMes.Text = modNomMes
        'No-hay
        If modPolX = 1 Then
            ' Reselects the voucher given by modClavePolX; modPolX is then reset so a later load
            ' starts again from the first row.
            Exhibe_Pol()
        End If
        modPolX = 0
        'Para catálogo
        If modCatCta = 1 Then
            ' Buttons(4) is the Insertar button, case 5 in tbaPrincipal_ButtonClick, because that
            ' handler adds 1 to the zero-based index.
            tbaPrincipal.Buttons(4).Enabled = False
        End If
    End Sub
    '
    Private Sub Exhibe_Pol()
        ' Walks the rows in view order and stops at the first whose reduced key matches. If no row
        ' matches, the first-row selection made by Exhibe_grid stays in the mod values.
        For intI = 0 To davPol.Count - 1
            grdPol.CurrentRowIndex() = intI
            grdPol.UnSelect(grdPol.CurrentRowIndex)
            strClavePol = davPol.Item(grdPol.CurrentRowIndex)("aCve").ToString.Trim
            ' Keeps characters 1–2 and 5–10 of the key, so "ABCDEFGHIJ" becomes "ABEFGHIJ".
            strClavePol = Mid(strClavePol, 1, 2) & Mid(strClavePol, 5, 6)
            If modClavePolX = strClavePol Then
                'Selecciona el renglón original
                grdPol.Select(grdPol.CurrentRowIndex)
                Asigna_campos()
                Exhibe_cdx()
                Exit For
            End If
        Next intI
    End Sub
    ''' <summary>
    ''' Buttons are numbered from 1 here, so case 3 is Buttons(2), case 5 is Buttons(4) and case 7
    ''' is Buttons(6).
    ''' </summary>
    Private Sub tbaPrincipal_ButtonClick(ByVal sender As System.Object, _
                ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        'Qué botón?
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button) + 1
            Case 3 ' ExhibeTodo
                Cursor.Current = Cursors.WaitCursor
                ' Rebinds the view already in memory; it does not read the database again.
                Procesa_grid()
                Cursor.Current = Cursors.Default
            '
            Case 5 ' Insertar
                ' With no row selected, Asigna_campos reads davPol at index -1 and throws. The
                ' empty Catch then leaves the form open instead of closing it.
                Try
                    Asigna_campos()
                    ' After closing, the chosen voucher's key, date and type remain in
                    ' modClavePol, modFechaPol and modNomTipPolPro.
                    Me.Close()
                Catch eError As Exception
                    'No-hay
                End Try
            '
            Case 7 ' Imprimir
                Cursor.Current = Cursors.WaitCursor
                ' Printing needs a movement row selected in grdCdx.
                If grdCdx.CurrentRowIndex <> -1 Then
                    Try
                        'Para imprimir   
                        modRep = 6
                        modStaExhRep = 0
                        '
                        Leer_PolizaCheque()
                        '
                        modDataView = davCdx
                        Dim frmI As New frmChp_ImpReportes()
                        frmI.ShowDialog()
                        'Registra seguridad
                        'Asigna valores
                        strTipo = "R"
                        ' Builds, for example, "Reporte: Póliza 15, 03/05/2024, 1,234.50, "
                        ' followed by at most the first 100 characters of the payee.
                        strActividad = "Reporte: Póliza " & strPoliza & ", " _
                                    & modFechaPol & ", " & modImporte & ", " _
                                    & Mid(modPagueseA, 1, 100)
                        Registra_seguridad()
                    Catch eError As Exception
                        MessageBox.Show(eError.Message)
                    End Try
                Else
                    MessageBox.Show("Debe seleccionar la póliza a imprimir ", "Status", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                Cursor.Current = Cursors.Default
        End Select
    End Sub
    ''' <summary>
    ''' Reads the first ChpChe row whose key is modClavePol. Each column is read in its own Try, so
    ''' a null or wrongly typed column becomes its default while the other columns are still read.
    ''' </summary>
    Private Sub Leer_PolizaCheque()
        Try
            ' A voucher with no cheque row prints these empty, not the cheque printed before.
            modLeyendaImp = "" : modPagueseA = "" : modForCheque = "000" : modFolio = "" : modFecImp = ""
            modImporte = "0" : modImporteTexto = "" : modConceptoPoliza = ""
            cnnBDCntPolChe.ConnectionString = modstrcnnBDCnt
            cnnBDCntPolChe.Open()
            'SELECT command
            strPolChe = "SELECT * FROM ChpChe WHERE ChpChe_Clave = @Clave"
            cmdPolChe = New SqlCommand(strPolChe, _
                        cnnBDCntPolChe)
            ' A blank key becomes DBNull, which matches no row, and the mod values stay empty.
            cmdPolChe.Parameters.AddWithValue("@Clave", PreparaPar(modClavePol))
            dapPolChe.SelectCommand = New SqlCommand(strPolChe, _
                        cnnBDCntPolChe)
            ' Only the parameterised cmdPolChe is executed; dapPolChe just gets the same SQL as
            ' its select command.
            darPolChe = cmdPolChe.ExecuteReader
            If darPolChe.HasRows Then
                If darPolChe.Read Then
                    Try
                        modLeyendaImp = darPolChe.GetString(10).Trim
                    Catch eErr As Exception
                        modLeyendaImp = ""
                    End Try
                    '
                    Try
                        modPagueseA = darPolChe.GetString(6).Trim
                    Catch eErr As Exception
                        modPagueseA = ""
                    End Try
                    '
                    Try
                        ' A missing bank number falls back to "001" before the bank lookup.
                        strBan = darPolChe.GetString(3).Trim
                    Catch eErr As Exception
                        strBan = "001"
                    End Try
                    ' Must follow the strBan read, because Leer_Banco looks up that number to set
                    ' modForCheque.
                    Leer_Banco()
                    '
                    Try
                        modFolio = darPolChe.GetString(1).Trim
                    Catch eErr As Exception
                        modFolio = ""
                    End Try
                    '
                    Try
                        modFecImp = darPolChe.GetDateTime(2).ToShortDateString
                    Catch eErr As Exception
                        modFecImp = ""
                    End Try
                    '
                    Try
                        ' A missing currency counts as "0", which later selects "P" and the "
                        ' M.N.)" ending.
                        strMon = darPolChe.GetString(11).Trim
                    Catch eErr As Exception
                        strMon = "0"
                    End Try
                    '
                    Try
                        modImporte = darPolChe.GetDecimal(7).ToString
                    Catch eErr As Exception
                        modImporte = "0"
                    End Try
                    '
                    decImporte = modImporte
                    decImporte = Math.Round(decImporte, 2)
                    modImporte = Format(CDec(modImporte), "#,##0.00")
                    claImpTxt.Clase_DblImporte = decImporte
                    claImpTxt.Clase_StrImporte = ""
                    ' Currency code "0" maps to "P"; any other code maps to "D".
                    If strMon = "0" Then
                        claImpTxt.Clase_StrMoneda = "P"
                    Else
                        claImpTxt.Clase_StrMoneda = "D"
                    End If
                    claImpTxt.Clase_ConvierteImporteAtexto()
                    modImporteTexto = claImpTxt.Clase_StrImporte
                    ' The ending is added as frmChp_Poliza adds it to the print.
                    If strMon = "0" Then
                        modImporteTexto = modImporteTexto & " M.N.)"
                    Else
                        modImporteTexto = modImporteTexto & " DLLS)"
                    End If
                    '
                    Try
                        modConceptoPoliza = darPolChe.GetString(9).Trim
                    Catch eErr2 As Exception
                        modConceptoPoliza = ""
                    End Try
                End If
            End If
        Catch eErr As Exception
            MessageBox.Show(eErr.Message)
        Finally
            ' Runs whether the read succeeds or fails, so the connection is closed and disposed
            ' before the next print opens it again.
            cmdPolChe.Dispose()
            dapPolChe.Dispose()
            If Not darPolChe Is Nothing Then darPolChe.Close()
            cnnBDCntPolChe.Close()
            cnnBDCntPolChe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Sets modForCheque from column 10 of the ChpBan row numbered strBan. It keeps "000", set by
    ''' Leer_PolizaCheque, when no row exists or the column is null.
    ''' </summary>
    Private Sub Leer_Banco()
        Try
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            'SELECT command
            Dim objNum As Object = PreparaPar(strBan)
            strBan = "SELECT * FROM ChpBan WHERE ChpBan_Num = @Num"
            cmdBan = New SqlCommand(strBan, cnnBDCnt)
            cmdBan.Parameters.AddWithValue("@Num", objNum)
            dapBan.SelectCommand = New SqlCommand(strBan, cnnBDCnt)
            darBan = cmdBan.ExecuteReader
            If darBan.HasRows Then
                If darBan.Read Then
                    Try
                        modForCheque = darBan.GetString(10).Trim
                    Catch eErr As Exception
                        modForCheque = "000"
                    End Try
                End If
            End If
        Catch eErr As Exception
            MessageBox.Show(eErr.Message)
        Finally
            cmdBan.Dispose()
            dapBan.Dispose()
            If Not darBan Is Nothing Then darBan.Close()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Also handles CurrentCellChanged, so keyboard moves reload the movements the same way clicks
    ''' do.
    ''' </summary>
    Private Sub grdPol_Click(ByVal sender As Object, _
                ByVal e As System.EventArgs) Handles grdPol.Click, _
                grdPol.CurrentCellChanged
        'Número de renglones en el grid?
        If grdPol.CurrentRowIndex <> -1 Then
            'Selecciona el renglón original
            grdPol.Select(grdPol.CurrentRowIndex)
            ' Must come before Exhibe_cdx, which filters by strClave and puts strPoliza in the
            ' caption.
            Asigna_campos()
            Exhibe_cdx()
        End If
    End Sub
    ''' <summary>
    ''' The Click handler has already loaded this row's values; this handler reassigns them and
    ''' closes the form.
    ''' </summary>
    Private Sub grdPol_DoubleClick(ByVal sender As Object, _
                    ByVal e As System.EventArgs) Handles grdPol.DoubleClick
        'Número de renglones en el grid?
        If grdPol.CurrentRowIndex <> -1 Then
            Asigna_campos()
            Me.Close()
        End If
    End Sub
    '
    Private Sub grdCdx_Click(ByVal sender As Object, _
                    ByVal e As System.EventArgs) Handles grdCdx.Click, _
                    grdCdx.CurrentCellChanged, grdCdx.DoubleClick
        'Número de renglones en el grid?
        If grdCdx.CurrentRowIndex <> -1 Then
            'Selecciona el renglón original
            grdCdx.Select(grdCdx.CurrentRowIndex)
        End If
    End Sub
    ''' <summary>
    ''' Sets grdPol back to davPol and selects the first row.
    ''' </summary>
    Private Sub Procesa_grid()
        'grdPol contra davPol
        grdPol.DataSource = davPol
        'Número de renglones en el grid?
        If grdPol.CurrentRowIndex <> -1 Then
            'Selecciona el renglón original
            grdPol.Select(0)
        End If
    End Sub
    ' 
    Private Sub Inactivar_campos()
        grdPol.Enabled = False
        tbaPrincipal.Buttons(2).Enabled = False
        tbaPrincipal.Buttons(4).Enabled = False
    End Sub
    '
    Private Sub Asigna_campos()
        'Asigna los datos de la póliza seleccionada
        strClave = davPol.Item(grdPol.CurrentRowIndex)("aCve").ToString.Trim
        strPoliza = davPol.Item(grdPol.CurrentRowIndex)("aPol").ToString.Trim
        modFechaPol = CType(davPol.Item(grdPol.CurrentRowIndex)("aFec"), String)
        modNomTipPolPro = CType(davPol.Item(grdPol.CurrentRowIndex)("aTip"), String)
        modClavePol = strClave
    End Sub
    ' 
    Private Sub Tool_tips()
        '
        ToolTip1.SetToolTip(Me.grdPol, _
        "Click en registro para exhibir movimientos" & vbCr & _
        "Click en columna para ordenar")
        '
    End Sub
    ' 
    Private Sub Exhibe_grid()
        ' Fills grdPol with the month's vouchers of type CH, ordered by date, and then loads the
        ' first voucher's movements.
        Try
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            'Para mes operación 
            modMesOpe = StrDup(2 - Len(modMesOpe.Trim), "0") & modMesOpe.Trim
            'Filtro?
            strPol = "SELECT * FROM vwPol WHERE aMes = @Mes" & _
                        " AND aTip = " & _
                        PreparaStr("CH") & " ORDER BY aFec"
            dapPol.SelectCommand = New SqlCommand(strPol, cnnBDCnt)
            ' A blank month becomes DBNull, which matches no row and leaves the grid empty.
            dapPol.SelectCommand.Parameters.AddWithValue("@Mes", PreparaPar(modMesOpe))
            dasPol = New DataSet
            dapPol.Fill(dasPol, "grdPol")
            datPol = dasPol.Tables("grdPol")
            If Not dasPol Is Nothing Then
                davPol = dasPol.Tables("grdPol").DefaultView
                'Exhibe grid
                grdPol.DataSource = davPol
                'Número de renglones en el grid?
                If grdPol.CurrentRowIndex <> -1 Then
                    'Selecciona el renglón original
                    grdPol.Select(0)
                    ' Runs only when the grid has a current row, so modClavePol and strClave stay
                    ' as they were for an empty month.
                    Asigna_campos()
                    Exhibe_cdx() ' Para cdx
                End If
            End If
        Catch eErr As Exception
            ' Shows the number and text from Err, which the Catch fills in along with eErr.
            MessageBox.Show("Error al exhibir grid: " & CStr(Err.Number) & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapPol.Dispose()
            dasPol.Dispose()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub
    ' 
    Private Sub Exhibe_cdx()
        'Para mostrar la póliza que se está presentando
        grdCdx.CaptionText = "Movimientos de la póliza  " & strPoliza
        ' Fills grdCdx with the vwPolCdx rows whose aCve equals strClave. The caption is set
        ' first, so it shows strPoliza even if the query fails.
        Try
            cnnBDCntCdx.ConnectionString = modstrcnnBDCnt
            cnnBDCntCdx.Open()
            'Filtro para grid cdx
            strCdx = "SELECT * FROM vwPolCdx " & _
                        "WHERE aCve = @Cve"
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDCntCdx)
            ' A blank strClave becomes DBNull, which matches no row.
            dapCdx.SelectCommand.Parameters.AddWithValue("@Cve", PreparaPar(strClave))
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "grdCdx")
            datCdx = dasCdx.Tables("grdCdx")
            If Not dasCdx Is Nothing Then
                davCdx = dasCdx.Tables("grdCdx").DefaultView
                'Exhibe grid cdx
                grdCdx.DataSource = davCdx
                'Número de renglones en el grid cdx?
                If grdCdx.CurrentRowIndex <> -1 Then
                    'Selecciona el renglón original
                    grdCdx.Select(0)
                End If
            End If
        Catch eErr As Exception
            MessageBox.Show("Error al exhibir grid: " & CStr(Err.Number) & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDCntCdx.Close()
            cnnBDCntCdx.Dispose()
        End Try
    End Sub
    '
    Private Sub Exhibe_polizas()
        ' Loads every CntPol voucher joined to its CntCdx movements, with no month or type filter,
        ' into davPolTod.
        Try
            cnnBDCntPolTod.ConnectionString = modstrcnnBDCnt
            cnnBDCntPolTod.Open()
            '
            strPolTod = "SELECT    " & _
                "dbo.CntPol.CntPol_Tip AS aTip, " & _
                "dbo.CntPol.CntPol_Fol AS aFol, " & _
                "dbo.CntPol.CntPol_Fec AS aFec, " & _
                "dbo.CntCdx.CntCdx_Cta AS aCta, " & _
                "dbo.CntCdx.CntCdx_Nom AS aNom, " & _
                "dbo.CntCdx.CntCdx_Des AS aDes, " & _
                "dbo.CntCdx.CntCdx_Deb AS aDeb, " & _
                "dbo.CntCdx.CntCdx_Hab AS aHab, " & _
                "dbo.CntCdx.CntCdx_Ref AS aRef " & _
                "FROM   dbo.CntPol INNER JOIN " & _
                "dbo.CntCdx ON dbo.CntPol.CntPol_Clave = dbo.CntCdx.CntCdx_Clave"
            dapPolTod.SelectCommand = New SqlCommand(strPolTod, cnnBDCntPolTod)
            dasPolTod = New DataSet
            dapPolTod.Fill(dasPolTod, "grdTbl")
            datPolTod = dasPolTod.Tables("grdTbl")
            If Not dasPolTod Is Nothing Then
                davPolTod = dasPolTod.Tables("grdTbl").DefaultView
            End If
        Catch eErr As Exception
            MessageBox.Show("Error al exhibir grid: " & CStr(Err.Number) & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapPolTod.Dispose()
            dasPolTod.Dispose()
            cnnBDCntPolTod.Close()
            cnnBDCntPolTod.Dispose()
        End Try
    End Sub
    ' 
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            PreparaStr = "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            PreparaStr = "'" & strValor.Trim & "'"
        End If
    End Function
    ' 
    Private Function PreparaPar(ByVal strValor As String) As Object
        If strValor.Trim = "" Then
            PreparaPar = DBNull.Value
        Else
            PreparaPar = strValor.Trim
        End If
    End Function
End Class
