' Records accounts-payable payments and loads, edits and prints the lines of an accounting policy
' on the cheque form. Grabar_Cxp sets shared fields for each payment row and calls Grabar_CdxCxp,
' which builds an INSERT text in strDatos for Actualiza_datosCxp to run. Carga_Pol and
' Carga_PolPro query a view into a DataView and then replay each row through the edit fields into
' Registra_EnGrid. The reset methods clear the cheque, account and movement fields, and
' Rango_Fecha limits the date picker to the operating month. Imprimir_Poliza reloads the lines and
' copies form values into module fields before it opens the report dialog.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient

Partial Public Class frmChp_Poliza
    Inherits Form

#Region "Grabar Cxp"
    ''' <summary>
    ''' Walks modDavDoc by moving the grid's CurrentRowIndex, not by indexing with intI, so every
    ''' read takes the grid's current row. A row is written only when its payment is positive: rows
    ''' paying 100, 0 and 50 give two inserts. Each insert reads the shared fields this loop sets,
    ''' so they must all be assigned before Grabar_CdxCxp is called.
    ''' </summary>
    Private Sub Grabar_Cxp()

        ' This type code is copied into strTip for every row and ends up in the type column of
        ' each inserted record.
        modTipCxp = "021"
        ' The grid is bound first so that CurrentRowIndex refers to rows of modDavDoc. It is set
        ' to 0 only when there is at least one row.
        Me.grdDoc.DataSource = modDavDoc
        If modDavDoc.Count > 0 Then
            grdDoc.CurrentRowIndex = 0
        End If
        For intI = 0 To modDavDoc.Count - 1
            Try
                ' If a column cannot be read, the variable is left empty, so no value of the
                ' previous row is written with this one.
                strClave = modDavDoc.Item(grdDoc.CurrentRowIndex).Item("aCve")
            Catch ex As Exception
                strClave = ""
            End Try
            Try
                strDoc = modDavDoc.Item(grdDoc.CurrentRowIndex).Item("aDoc")
            Catch ex As Exception
                strDoc = ""
            End Try
            Try
                strNum = modDavDoc.Item(grdDoc.CurrentRowIndex).Item("aNum")
            Catch ex As Exception
                strNum = ""
            End Try
            ' An unreadable payment becomes 0, and the test below then skips the row.
            Try
                decDeb = modDavDoc.Item(grdDoc.CurrentRowIndex).Item("aPago")
            Catch ex As Exception
                decDeb = 0
            End Try
            ' Only positive payments are written. Every record written here is a debit, and its
            ' credit is always 0.
            If decDeb > 0 Then
                strPrv = txtProveedor.Text.Trim()
                strNomPrv = txtDescripcionCheque.Text.Trim()
                decHab = 0
                ' Both dates are written as eight digits in year, month, day order, which is the
                ' text format the insert sends.
                strFechaG = Format(dtpFecha.Value.Date, "yyyyMMdd")
                ' Unlike the columns above, aVen and aTca are read without their own Try. A value
                ' here that cannot be converted raises out of Grabar_Cxp and ends the loop.
                strFechaG2 = Format(CDate(modDavDoc.Item(grdDoc.CurrentRowIndex).Item("aVen")), "yyyyMMdd")
                strDes = modConcepto
                decTca = modDavDoc.Item(grdDoc.CurrentRowIndex).Item("aTca")
                strTip = modTipCxp
                Grabar_CdxCxp()
            End If
            ' Moves the grid to the next row, so the next pass reads row intI + 1.
            grdDoc.CurrentRowIndex = intI + 1
        Next
    End Sub
#End Region
#Region "Grabar CdxCxp"
    ''' <summary>
    ''' Builds a positional INSERT with fifteen values in the table's column order: key, document,
    ''' number, provider, name, the constant "1", debit, credit, the two dates, description,
    ''' exchange rate, type, policy key and bank. Every value goes through PreparaStr, including the
    ''' numbers after CStr. The statement runs through Actualiza_datosCxp, which reads strDatos.
    ''' </summary>
    Private Sub Grabar_CdxCxp()
        Try
            Try
                strCdx = "INSERT INTO CxpCdx VALUES (" & PreparaStr(strClave) & "," & PreparaStr(strDoc) & "," & PreparaStr(strNum) & "," & _
                 PreparaStr(strPrv) & "," & PreparaStr(strNomPrv) & "," & PreparaStr("1") & "," & PreparaStr(CStr(decDeb)) & "," & _
                 PreparaStr(CStr(decHab)) & "," & PreparaStr(strFechaG) & "," & PreparaStr(strFechaG2) & "," & PreparaStr(strDes.Trim) & "," & _
                 PreparaStr(CStr(decTca)) & "," & PreparaStr(strTip.Trim) & "," & PreparaStr(strClavePol) & "," & PreparaStr(txtBan.Text.Trim()) & ")"
                dapCdx.InsertCommand = New SqlCommand(strCdx, cnnBDCxp)
                strDatos = strCdx
                Actualiza_datosCxp()
            Catch ex As Exception
                ' An error while building the statement is shown, and the loop in Grabar_Cxp goes
                ' on with the next row.
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Finally
            dapCdx.Dispose()
        End Try
    End Sub
#End Region
#Region "Actualizar DatosCxp"

    ''' <summary>
    ''' Runs whatever SQL text is in strDatos on cnnBDCxp. The Finally block closes and disposes the
    ''' connection on every call, so the connection string is assigned again before each Open.
    ''' </summary>
    Private Sub Actualiza_datosCxp()

        Try
            cnnBDCxp.ConnectionString = modstrcnnBDCxp
            cnnBDCxp.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDCxp)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            ' A failed statement is reported through Err and not rethrown, so the caller continues
            ' as if the row had been written.
            MessageBox.Show("Error al actualizar datos:" & CStr(Err.Number) & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDCxp.Close()
            cnnBDCxp.Dispose()
        End Try

    End Sub
#End Region
#Region "Inicializar cheque"
    ''' <summary>
    ''' Copies the legend into modLeyendaImp only while chkLeyenda is checked, before the check box
    ''' is hidden. Imprimir_Poliza later reads the label for the printed legend.
    ''' </summary>
    Private Sub Inicializa_cheque()
        If chkLeyenda.Checked = True Then
            lblleyenda.Text = modLeyenda
            modLeyendaImp = modLeyenda
        Else
            lblleyenda.Text = ""
            modLeyendaImp = ""
        End If
        lblSaldo.Text = ""
        chkLeyenda.Visible = False
        lblleyenda.Visible = False
        ' Clears the validation marks on the four controls so that errors from the previous cheque
        ' do not carry over.
        ErrorProv.SetError(txtDescripcionCheque, "")
        ErrorProv.SetError(txtProveedor, "")
        ErrorProv.SetError(txtImporte, "")
        ErrorProv.SetError(lblMaxMov, "")
        txtDescPoliza.Text = ""
        txtTipCam.Text() = ""
        txtTipCam.Visible() = False
        lblTipCam.Visible() = False
        strCtaContabCh = ""
        strCtaCompCh = ""
        PicLogoBanco.Image = Nothing
        lblNombreBanco.Text = ""
        txtProveedor.Text = ""
        txtDescripcionCheque.Text = ""
        lblImporteLetra.Text = ""
        lblCuentaBanco.Text = ""
        lblSucursalBanco.Text = ""
        lblFolioCheque.Text = ""
        txtImporte.Text = ""
        lblMoneda.Text = ""
        Activar_cheque(False)
        ' The cheque section and toolbar button 34 stay disabled until Activar_cheque enables them
        ' again.
        tbaPrincipal.Buttons(34).Enabled = False
    End Sub
#End Region
#Region "Inicializar impacto"
    ''' <summary>
    ''' Zeroes positions 1 through 55 of modImpIntVta; position 0 is not touched.
    ''' Proceso_CargarInterfase reads these positions by line number.
    ''' </summary>
    Private Sub Inicializar_Imp()
        intI = 1
        Do While intI <= 55
            modImpIntVta(intI) = 0
            intI = intI + 1
        Loop
    End Sub
#End Region
#Region "Proceso ExhibirPoliza"
    ''' <summary>
    ''' Sets txtTip before Leer_TipPol so the lookup uses this type. Then it loads the saved policy
    ''' lines for modClavePol through Carga_Pol.
    ''' </summary>
    Private Sub Proceso_ExhibirPoliza()

        txtTip.Text = modNomTipPolPro
        Leer_TipPol()
        Activar_tipo(False)
        Activar_cuenta(True)
        Activar_cancelar(True)
        Carga_Pol()
        txtCc1.Focus()

    End Sub
#End Region
#Region "Proceso exhibir poliza provisional"
    ''' <summary>
    ''' Same steps as Proceso_ExhibirPoliza, but the lines come from vwPro for modPolPro through
    ''' Carga_PolPro.
    ''' </summary>
    Private Sub Proceso_ExhibirPolizaProt()

        txtTip.Text = modNomTipPolPro
        Leer_TipPol()
        Activar_tipo(False)
        Activar_cuenta(True)
        Activar_cancelar(True)
        Carga_PolPro()
        txtCc1.Focus()
    End Sub
#End Region
#Region "Proceso cargar interfase"
    ''' <summary>
    ''' Pairs each provisional row with the grid row at the same position, so both must be in the
    ''' same order. aNum picks the amount from modImpIntVta, and the nature of the major account
    ''' decides the column. For example, aNum "3" with modImpIntVta(3) = 250 and strNat "0" sets
    ''' aDeb = 250 on grid row intI; any other strNat sets aHab instead.
    ''' </summary>
    Private Sub Proceso_CargarInterfase()
        For intI = 0 To davPolPro.Count - 1
            grdCdx.CurrentRowIndex = intI
            Try
                dr3 = dasPolPro.Tables("tblPolPro").Rows.Item(intI)
                Try
                    strNum = dr3("aNum")
                    strCtaContab = dr3("aCta")
                    ' The major account is the first four characters of the account code, and
                    ' sp_NatMayor is queried with that prefix.
                    strNatCta = "EXEC sp_NatMayor " & PreparaStr(Mid$(strCtaContab, 1, 4))
                    Leer_NatCta()
                    ' Val turns the line number text into an index; text that is not numeric gives
                    ' 0.
                    strTem = modImpIntVta(Val(strNum)).ToString()
                    If strNat = "0" Then
                        davCdx.Item(grdCdx.CurrentRowIndex).Item("aDeb") = modImpIntVta(Val(strNum))
                    Else
                        davCdx.Item(grdCdx.CurrentRowIndex).Item("aHab") = modImpIntVta(Val(strNum))
                    End If
                    davCdx.Item(grdCdx.CurrentRowIndex).Item("aDes") = modConVta & "  " & modFecha.Value.ToShortDateString()
                Catch ex As Exception
                    ' A failure on a row resets strNum and skips the rest of that row, leaving its
                    ' grid line unchanged. The outer Catch swallows any error in reading the row.
                    strNum = "0"
                End Try
            Catch ex As Exception
            End Try
            dtpFecha.Text = modFecha.Value.ToShortDateString()
        Next intI

    End Sub
#End Region
#Region "Exhibir Cuentas"

    ''' <summary>
    ''' The length of strCtaContab decides how many account levels are shown. Length 4 shows the
    ''' major level only, 9 adds the first sublevel, and 14 or 19 shows all three. Any other length
    ''' shows nothing.
    ''' </summary>
    Private Sub Exhibe_Cuentas()

        Select Case Len(strCtaContab)
            Case Is = 4
                Exhibe_Mayor()
            Case Is = 9
                Exhibe_Mayor()
                Exhibe_Sub1()
            Case Is = 14, 19
                Exhibe_Mayor()
                Exhibe_Sub1()
                Exhibe_Sub2()
        End Select

    End Sub
#End Region
#Region "Asigna polizaCH"

    ''' <summary>
    ''' Fixes the type to "CH" and looks it up. If the type is not in the catalogue, the form closes
    ''' after the message. Otherwise the account and cancel sections are enabled, and the bank field
    ''' is then cleared and focused.
    ''' </summary>
    Private Sub Asigna_PolizaCH()
        txtTip.Text = "CH"
        ' The period check applies only when the operating month is not "01".
        If modMesOpe <> "01" Then
            If txtTip.Text = "PA" Then
                MessageBox.Show("Tipo de póliza no autorizado para este período." & vbCr & _
                    "La póliza de apertura o de Saldos iniciales, " & vbCr & "sólo se permite en el mes de Enero.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtBan.Focus()
                Exit Sub
            End If
        End If
        Leer_TipPol()
        If bolExisteTipPol = True Then
            Activar_tipo(False)
            Activar_cuenta(True)
            Activar_cancelar(True)
            txtBan.Focus()
        Else
            MessageBox.Show("No existe el tipo de póliza " & txtTip.Text, "Tipo no autorizado ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End If
        txtBan.Enabled = True
        txtBan.Text = ""
        lblSaldo.Text = ""
        txtBan.Focus()
    End Sub
#End Region
#Region "Proceso borra modifica"

    ''' <summary>
    ''' Reformats debit and credit as #,##0.00, so "1234.5" becomes "1,234.50"; CDec raises on empty
    ''' text. Val stops at the first comma and reads "1,234.50" as 1, which is enough here because
    ''' the test only tells zero from nonzero. A line that is zero on both sides is not registered
    ''' again.
    ''' </summary>
    Private Sub Proceso_BorraModifica()

        txtDebe.Text = Format(CDec(txtDebe.Text), "#,##0.00")
        txtHaber.Text = Format(CDec(txtHaber.Text), "#,##0.00")
        If Val(txtDebe.Text) <> 0 Or Val(txtHaber.Text) <> 0 Then
            Registra_EnGrid()
        End If
        btnBorrar.Visible = False
        btnModificar.Visible = False
        Activar_cuenta(True)
        Inicializar_cuenta()
        Inicializa_Movimiento()
        Activar_concepto(False)
        Activar_cancelar(True)
        txtCc1.Focus()

    End Sub
#End Region
#Region "Proceso borra modifica dum"

    ''' <summary>
    ''' Formats the amounts and resets the entry area the same way, but never calls Registra_EnGrid.
    ''' </summary>
    Private Sub Proceso_BorraModificaDum()

        txtDebe.Text = Format(CDec(txtDebe.Text), "#,##0.00")
        txtHaber.Text = Format(CDec(txtHaber.Text), "#,##0.00")
        If Val(txtDebe.Text) Or Val(txtHaber.Text) <> 0 Then
        End If
        btnBorrar.Visible = False
        btnModificar.Visible = False
        Activar_cuenta(True)
        Inicializar_cuenta()
        Inicializa_Movimiento()
        Activar_concepto(False)
        Activar_cancelar(True)
        txtCc1.Focus()
    End Sub
#End Region
#Region "grdCdx Doble click"
    ''' <summary>
    ''' Handles both a click and a double-click. Calcula_total can move the current row, so the
    ''' index is saved and restored. Only when lblReg shows lines is the selected line loaded into
    ''' the edit fields. bolNuevoCdx = False marks the next save as a change to this line.
    ''' </summary>
    Private Sub grdCdx_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.DoubleClick, grdCdx.Click
        Dim intFil As Integer = grdCdx.CurrentRowIndex
        Calcula_total()
        grdCdx.CurrentRowIndex = intFil
        If Val(lblReg.Text) > 0 Then
            modClaveCnt = davCdx.Item(grdCdx.CurrentRowIndex).Item("aCta").ToString().Trim()
            Asigna_txtCC()
            lblDesc.Text = davCdx.Item(grdCdx.CurrentRowIndex).Item("aNom").ToString().Trim()
            txtConc.Text = davCdx.Item(grdCdx.CurrentRowIndex).Item("aDes").ToString().Trim()
            txtRef.Text = davCdx.Item(grdCdx.CurrentRowIndex).Item("aRef").ToString()
            strRef = txtRef.Text
            txtDebe.Text = Format(CDec(davCdx.Item(grdCdx.CurrentRowIndex).Item("aDeb").ToString()), "#,##0.00")
            txtHaber.Text = Format(CDec(davCdx.Item(grdCdx.CurrentRowIndex).Item("aHab").ToString()), "#,##0.00")
            grdCdx.Select(grdCdx.CurrentRowIndex)
            btnBorrar.Visible = True
            btnModificar.Visible = True
            bolNuevoCdx = False
            Verifica_Cc()
            Activar_cuenta(True)
            Activar_concepto(True)
            Activar_imprimir(False)
            txtCc1.Focus()
        End If
    End Sub
#End Region
#Region "Imprimir poliza"

    ''' <summary>
    ''' Reloads the lines for strClavePol into davCdx through Exhibe_cdx. It then copies the form
    ''' values into module fields that the report form reads, so all of these must be set before
    ''' ShowDialog.
    ''' </summary>
    Private Sub Imprimir_Poliza()

        strClave = strClavePol
        strPoliza = txtTip.Text + lblFolio.Text
        modFechaPol = dtpFecha.Text
        modClavePol = strClave
        Exhibe_cdx()

        Try
            modRep = 6
            modStaExhRep = 1
            ' The printed date is the post-date when chkPostFec is checked, and the policy date
            ' otherwise.
            If chkPostFec.Checked = False Then
                modFecImp = dtpFecha.Value.ToShortDateString()
            Else
                modFecImp = dtpPostFec.Value.ToShortDateString()
            End If
            modLeyendaImp = lblleyenda.Text.Trim()
            modPagueseA = txtDescripcionCheque.Text.Trim()
            modImporte = txtImporte.Text.Trim()
            modImporteTexto = lblImporteLetra.Text.Trim()
            modConceptoPoliza = txtDescPoliza.Text.Trim()
            modFolio = lblFolioCheque.Text.Trim()
            modDataView = davCdx

            Dim frmImp As New frmChp_ImpReportes
            frmImp.ShowDialog()
            frmImp.Dispose()
        Catch ex As Exception

        End Try

    End Sub
#End Region
#Region "ExhibirLeyenda"
    ''' <summary>
    ''' Shows the legend controls and moves on only when ValidaDescripcion returns True. Otherwise
    ''' it sends focus back to the payee text.
    ''' </summary>
    Private Sub Exhibe_Leyenda()
        If ValidaDescripcion() = True Then
            chkLeyenda.Visible = True
            lblleyenda.Visible = True
            txtDescPoliza.Focus()
        Else
            txtDescripcionCheque.Focus()
            chkLeyenda.Visible = False
            lblleyenda.Visible = False
        End If
    End Sub
#End Region

#Region "Exhibe cdx"

    ''' <summary>
    ''' Fills table "grdCdx" from vwPolCdx for strClave and points davCdx at its default view, which
    ''' Imprimir_Poliza passes on as modDataView.
    ''' </summary>
    Private Sub Exhibe_cdx()

        Try
            cnnBDCntCdx.ConnectionString = modstrcnnBDCnt
            cnnBDCntCdx.Open()
            strCdx = "SELECT * FROM vwPolCdx WHERE aCve = " & PreparaStr(strClave)
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDCntCdx)
            dasCdx = New DataSet()
            dapCdx.Fill(dasCdx, "grdCdx")
            datCdx = dasCdx.Tables("grdCdx")
            If Not dasCdx Is Nothing Then
                davCdx = dasCdx.Tables("grdCdx").DefaultView()
            End If
        Catch ex As Exception
            ' A failed query is shown and not rethrown, so the caller goes on with whatever davCdx
            ' held before.
            MessageBox.Show("Error al exhibir grid: " & CStr(Err.Number) & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDCntCdx.Close()
            cnnBDCntCdx.Dispose()
        End Try

    End Sub
#End Region
#Region "Cargar PolPro"
    ''' <summary>
    ''' Loads the provisional lines for modPolPro. Registra_PolPro runs only after the Finally block
    ''' has closed the connection.
    ''' </summary>
    Private Sub Carga_PolPro()

        Try
            cnnBDCntPolPro.ConnectionString = modstrcnnBDCnt
            cnnBDCntPolPro.Open()
            strPolPro = "SELECT * FROM vwPro WHERE aPol = " & PreparaStr(modPolPro)
            dapPolPro.SelectCommand = New SqlCommand(strPolPro, cnnBDCntPolPro)
            dasPolPro = New DataSet()
            dapPolPro.Fill(dasPolPro, "tblPolPro")
            datPolPro = dasPolPro.Tables("tblPolPro")
            If Not dasPolPro Is Nothing Then
                davPolPro = dasPolPro.Tables("tblPolPro").DefaultView()
            End If
        Catch ex As Exception
            MessageBox.Show("Error al exhibir grid: " & CStr(Err.Number) & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' No lines are registered from a view this query did not fill.
            Exit Sub
        Finally
            dapPolPro.Dispose()
            dasPolPro.Dispose()
            cnnBDCntPolPro.Close()
            cnnBDCntPolPro.Dispose()
        End Try
        Registra_PolPro()
    End Sub
#End Region
#Region "Registra PolPro"
    ''' <summary>
    ''' Copies each row into the same edit fields a typed line uses and calls Registra_EnGrid once
    ''' per row. The reference is cleared on each line. Rows come from the table by position while
    ''' the count comes from its default view. After the loop, the entry area is reset for a new
    ''' line.
    ''' </summary>
    Private Sub Registra_PolPro()
        For intJ = 0 To davPolPro.Count - 1
            dr3 = dasPolPro.Tables("tblPolPro").Rows.Item(intJ)
            strCtaContab = dr3("aCta")
            lblDesc.Text = dr3("aNom")
            txtConc.Text = dr3("aDes")
            txtDebe.Text = dr3("aDeb")
            txtHaber.Text = dr3("aHab")
            txtRef.Text = ""
            strRef = ""
            Registra_EnGrid()
        Next intJ
        Activar_cuenta(True)
        Inicializar_cuenta()
        Inicializa_Movimiento()
        Activar_concepto(False)
        Activar_cancelar(True)
        btnBorrar.Visible = False
        btnModificar.Visible = False
        txtCc1.Focus()
    End Sub
#End Region
#Region "Cargar pol"

    ''' <summary>
    ''' Loads the saved lines of the policy modClavePol from vwPolCdx and registers them through
    ''' Registra_PolCdx.
    ''' </summary>
    Private Sub Carga_Pol()

        Try
            cnnBDCntPolCdx.ConnectionString = modstrcnnBDCnt
            cnnBDCntPolCdx.Open()
            strPolCdx = "SELECT * FROM vwPolCdx WHERE aCve = " & PreparaStr(modClavePol)
            dapPolCdx.SelectCommand = New SqlCommand(strPolCdx, cnnBDCntPolCdx)
            dasPolCdx = New DataSet()
            dapPolCdx.Fill(dasPolCdx, "tblPolCdx")
            datPolCdx = dasPolCdx.Tables("tblPolCdx")
            If Not dasPolCdx Is Nothing Then
                davPolCdx = dasPolCdx.Tables("tblPolCdx").DefaultView()
            End If
        Catch ex As Exception
            MessageBox.Show("Error al exhibir grid: " & CStr(Err.Number) & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' No lines are registered from a view this query did not fill.
            Exit Sub
        Finally
            dapPolCdx.Dispose()
            dasPolCdx.Dispose()
            cnnBDCntPolCdx.Close()
            cnnBDCntPolCdx.Dispose()
        End Try
        Registra_PolCdx()
    End Sub
#End Region
#Region "Registra PolCdx"

    ''' <summary>
    ''' Same replay as Registra_PolPro, reading from tblPolCdx.
    ''' </summary>
    Private Sub Registra_PolCdx()

        For intJ = 0 To davPolCdx.Count - 1
            dr3 = dasPolCdx.Tables("tblPolCdx").Rows.Item(intJ)
            strCtaContab = dr3("aCta")
            lblDesc.Text = dr3("aNom")
            txtConc.Text = dr3("aDes")
            txtDebe.Text = dr3("aDeb")
            txtHaber.Text = dr3("aHab")
            txtRef.Text = ""
            strRef = ""
            Registra_EnGrid()
        Next intJ
        Activar_cuenta(True)
        Inicializar_cuenta()
        Inicializa_Movimiento()
        Activar_concepto(False)
        Activar_cancelar(True)
        btnBorrar.Visible = False
        btnModificar.Visible = False
        txtCc1.Focus()
    End Sub
#End Region
#Region "Inicializar forma"

    ''' <summary>
    ''' Rango_Fecha runs before strFechaG is taken, so the stored date is the one placed inside the
    ''' new range.
    ''' </summary>
    Private Sub Inicializa_forma()
        strCtaContab = ""
        Inicializar_cuenta()
        Rango_Fecha()
        strFechaG = Format(CDate(dtpFecha.Text), "yyyyMMdd")
    End Sub
#End Region
#Region "Rango_fecha"
    ''' <summary>
    ''' Sets the bounds to the whole year of modAno and then narrows them to month modMesOpe. In the
    ''' current year and month, the range runs from day 1 to today and the picker shows today.
    ''' Otherwise it ends on day modDia and the picker shows day 1; for example, month "03" with day
    ''' "31" in a past year allows days 1 to 31. A modDia past the month's end raises.
    ''' </summary>
    Private Sub Rango_Fecha()

        dtpFecha.MinDate = New Date(CInt(modAno), 1, 1)
        dtpFecha.MaxDate = New Date(CInt(modAno), 12, 31)

        If Val(modAno) = Today.Year Then
            If Today.Month = Val(modMesOpe) Then
                dtpFecha.MinDate = New Date(CInt(modAno), CInt(modMesOpe), 1)
                dtpFecha.MaxDate = Today.Date
                dtpFecha.Text = Today.ToShortDateString()
            Else
                dtpFecha.MinDate = New Date(CInt(modAno), CInt(modMesOpe), 1)
                dtpFecha.MaxDate = New Date(CInt(modAno), CInt(modMesOpe), CInt(modDia))
                dtpFecha.Text = New Date(CInt(modAno), CInt(modMesOpe), 1).ToShortDateString()
            End If
        Else
            dtpFecha.MinDate = New Date(CInt(modAno), CInt(modMesOpe), 1)
            dtpFecha.MaxDate = New Date(CInt(modAno), CInt(modMesOpe), CInt(modDia))
            dtpFecha.Text = New Date(CInt(modAno), CInt(modMesOpe), 1).ToShortDateString()
        End If
    End Sub
#End Region
#Region "Inicializar"

    ''' <summary>
    ''' Sets the starting state: only the type section is enabled, toolbar buttons 40 and 42 are
    ''' off, and the next line counts as new.
    ''' </summary>
    Private Sub Proceso_inicializar()

        Inicializar_camposTxt()
        Carga_FormatoGrid()
        lblDebe.Text = ""
        lblHaber.Text = ""
        lblReg.Text = ""
        Activar_tipo(True)
        Activar_cuenta(False)
        Activar_cheque(False)
        Activar_concepto(False)
        Activar_imprimir(False)
        Activar_cancelar(False)
        tbaPrincipal.Buttons(40).Enabled = False
        tbaPrincipal.Buttons(42).Enabled = False
        bolNuevoCdx = True
        btnBorrar.Visible = False
        btnModificar.Visible = False

    End Sub
#End Region
#Region "Inicializa movimiento"

    ''' <summary>
    ''' Resets bolNuevoCdx to True, undoing the False set by a grid click, so the next save adds a
    ''' line.
    ''' </summary>
    Private Sub Inicializa_Movimiento()
        txtDebe.Text = ""
        txtHaber.Text = ""
        lblDesc.Text = ""
        Inicializa_MensajeCuenta()
        bolNuevoCdx = True

    End Sub
#End Region
#Region "Inicializa MensajeCuenta"
    Private Sub Inicializa_MensajeCuenta()
        lblMayor.Text = ""
        lblSub1.Text = ""
        lblSub2.Text = ""
        lblMayorx.Text = ""
        lblSub1x.Text = ""
        lblsub2x.Text = ""
    End Sub
#End Region
#Region "Border"

    ''' <summary>
    ''' Changes only the border of the message label.
    ''' </summary>
    Private Sub Border_MensajeCuenta()
        lblMsg.BorderStyle = BorderStyle.Fixed3D
    End Sub
#End Region
End Class
