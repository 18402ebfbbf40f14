Imports System.Data.SqlClient

Partial Public Class frmChp_AltDep
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The m-prefixed values are taken from the bank and beneficiary fields and written by
    ''' Grabar_poliza into the CntPol row. strNalExt holds the bank's N/E flag read in Leer_Banco.
    ''' strRfc and strUuid are copied onto each grid line by Registra_EnGrid.
    ''' </summary>
    Private mRfcBenef, mNomBenef, mBanOri, mCtaBanOri, mMetPag, strNalExt, strRfc, strUuid, strDes, strCtaContabPv As String
    ''' <summary>
    ''' mTc is the exchange rate saved on the voucher header and falls back to 1 when txtTipCam does
    ''' not convert. decTc is the rate stamped on each grid line, and Registra_EnGrid sets it to 1.
    ''' </summary>
    Private mTc, decTc As Decimal

    ''' <summary>
    ''' Rebuilds the line grid. Clearing dasCdx drops the lines of the previous voucher. Filling
    ''' tblGrid from vwPolCdx with a fixed key gives the table the columns aCta, aNom, aDes, aDeb,
    ''' aHab, aRef, aUuidCdx, aRfcCdx and aTcCdx, which Registra_EnGrid writes and Grabar_Cdx
    ''' inserts. davCdx is the view bound to grdCdx, and the totals, the validation and the
    ''' interface load read their lines through it.
    ''' </summary>
    Private Sub Carga_FormatoGrid()
        Try
            dasCdx.Clear()
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            strCdx = "SELECT * FROM vwPolCdx " & _
                        "WHERE aCve='0000000000'"
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDCnt)
            dapCdx.Fill(dasCdx, "tblGrid")
            davCdx = dasCdx.Tables("tblGrid").DefaultView
            grdCdx.DataSource = davCdx
        Catch exc As Exception
            MessageBox.Show(exc.Message)
        Finally
            dapCdx.Dispose()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Splits a spaced account key into the four boxes. Positions 1, 6, 11 and 16 skip the single
    ''' spaces between groups, so "1101 0001 0002 0003" fills the boxes with 1101, 0001, 0002 and
    ''' 0003. A shorter key leaves the later boxes empty, because Mid past the end returns an empty
    ''' string.
    ''' </summary>
    Private Sub Asigna_txtCC()
        txtCc1.Text = Mid(modClaveCnt, 1, 4)
        txtCc2.Text = Mid(modClaveCnt, 6, 4)
        txtCc3.Text = Mid(modClaveCnt, 11, 4)
        txtCc4.Text = Mid(modClaveCnt, 16, 4)
        strCtaContab = modClaveCnt
    End Sub

    ''' <summary>
    ''' Validates the typed account. It joins the four boxes without spaces, then Agregar_espacios
    ''' rebuilds the spaced key in strCtaContab, which every lookup here uses. The joined length
    ''' counts digits only: 8, 12 or 16 digits become keys of 9, 14 or 19 characters. Each ancestor
    ''' level is read by putting its prefix into strCtaContab, because Leer_CtaContab reads only
    ''' that field, and then restoring the key from strCtaContabAnt.
    ''' </summary>
    Private Sub Verifica_Cc()
        strClave = (txtCc1.Text.Trim & txtCc2.Text.Trim & txtCc3.Text.Trim & txtCc4.Text.Trim).Trim
        ' An empty key only returns focus to the first box; nothing is read or changed.
        If Len(strClave) <> 0 Then
            Activar_cuenta(False)
            Activar_concepto(True)
            ' Each new line takes the bank's cheque folio as its default reference.
            txtRef.Text = lblFolioCheque.Text
            strRef = txtRef.Text
            Agregar_espacios()
            Inicializa_MensajeCuenta()
            ' Set True before the Select, so keys of 1, 2 or 4 digits, which match no case, keep
            ' it True without any query.
            bolExisteNivInf = True
            Select Case Len(strClave)
                ' Eight digits, for example "11010001" spaced to "1101 0001". It shows the major
                ' account name, then checks for children whose first 9 characters equal this key
                ' and whose key is 14 characters long.
                Case 8
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4)
                    Leer_CtaContab()
                    lblMayor.Text = strDesc
                    lblMayorx.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    ' PreparaStr quotes the length as well, so the filter reads LEN(CntCat_Clave)
                    ' = '14', and SQL Server converts the string for the comparison.
                    Me.strNivInf = "SELECT * FROM CntCat WHERE " & _
                                    "LEFT(CntCat_Clave,9) = " & PreparaStr(strCtaContab) & _
                                    " AND LEN(CntCat_Clave)= " & PreparaStr("14")
                    Leer_NivelInf()
                ' Twelve digits: reads the major name and the first sub-account name, then checks
                ' for 19-character children of the 14-character key.
                Case 12
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4)
                    Leer_CtaContab()
                    lblMayor.Text = strDesc
                    lblMayorx.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4) & " " & Mid(strCtaContab, 6, 4)
                    Leer_CtaContab()
                    lblSub1.Text = strDesc
                    lblSub1x.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    Me.strNivInf = "SELECT * FROM CntCat WHERE " & _
                                    "LEFT(CntCat_Clave,14) = " & PreparaStr(strCtaContab) & _
                                    " AND LEN(CntCat_Clave)= " & PreparaStr("19")
                    Leer_NivelInf()
                ' Sixteen digits make a 19-character key, the deepest level. No children query
                ' runs, and bolExisteNivInf is forced False after the three ancestor names are
                ' shown.
                Case 16
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4)
                    Leer_CtaContab()
                    lblMayor.Text = strDesc
                    lblMayorx.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4) & " " & Mid(strCtaContab, 6, 4)
                    Leer_CtaContab()
                    lblSub1.Text = strDesc
                    lblSub1x.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    Me.strCtaContab = Mid(strCtaContab, 1, 4) & " " & Mid(strCtaContab, 6, 4) & " " & Mid(strCtaContab, 11, 4)
                    Leer_CtaContab()
                    lblSub2.Text = strDesc
                    lblsub2x.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    bolExisteNivInf = False
            End Select
            ' Final lookup with the restored full key. When the account does not exist, strDesc
            ' stays empty and lblDesc goes blank. This call also leaves bolExisteCnt set for the
            ' full key.
            Leer_CtaContab()
            lblDesc.Text = strDesc
            txtDebe.Focus()
        Else
            txtCc1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the ancestor names from the box contents, choosing by the length of the spaced
    ''' key. A length of 4 shows one level, 9 shows two, and 14 or 19 shows three; any other length
    ''' shows nothing. Each Exhibe_ call overwrites strCtaContab with its own prefix, so afterwards
    ''' strCtaContab holds the deepest prefix shown, not the original key.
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

    ''' <summary>
    ''' Uses txtCc1 as typed, without trimming. Because a String compared with Nothing also matches
    ''' an empty string, an empty or missing name clears the label.
    ''' </summary>
    Private Sub Exhibe_Mayor()
        strCtaContab = txtCc1.Text
        strNomCta = "EXEC sp_NomMayor " & PreparaStr(strCtaContab)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblMayorx.Text = strCtaM123.Trim
        Else
            lblMayorx.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same pattern one level down: the first two boxes joined by one space form the 9-character
    ''' key passed to sp_NomSub.
    ''' </summary>
    Private Sub Exhibe_Sub1()
        strCtaContab = txtCc1.Text & " " & txtCc2.Text
        strNomCta = "EXEC sp_NomSub " & PreparaStr(strCtaContab)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblSub1x.Text = strCtaM123.Trim
        Else
            lblSub1x.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The first three boxes joined by spaces give the 14-character key passed to sp_NomSubSub.
    ''' </summary>
    Private Sub Exhibe_Sub2()
        strCtaContab = txtCc1.Text & " " & txtCc2.Text & " " & txtCc3.Text
        strNomCta = "EXEC sp_NomSubSub " & PreparaStr(strCtaContab)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblsub2x.Text = strCtaM123.Trim
        Else
            lblsub2x.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Looks up the concept for modClaveConc, leaves its text in strConc, and sets bolExisteConPol
    ''' to show whether it was found. The Exit Sub inside the loop stops after the first row, and
    ''' the Finally block still runs on that path, closing the reader and the connection.
    ''' </summary>
    Private Sub Leer_Conc()
        Try
            bolExisteConPol = False
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            strConPol = "SELECT * FROM CntCon WHERE CntCon_Clave = " & PreparaStr(modClaveConc)
            cmdConPol = New SqlCommand(strConPol, cnnBDCnt)
            dapConPol.SelectCommand = New SqlCommand(strConPol, cnnBDCnt)
            darConPol = cmdConPol.ExecuteReader()
            If darConPol.HasRows Then
                Do While darConPol.Read
                    strConc = darConPol.GetString(1).Trim
                    bolExisteConPol = True
                    Exit Sub
                Loop
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message)
        Finally
            cmdConPol.Dispose()
            dapConPol.Dispose()
            If Not darConPol Is Nothing Then darConPol.Close()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Only tests whether the query that Verifica_Cc built in strNivInf returns any row; no row
    ''' data is read. It runs on its own connection field, cnnBDCnt2.
    ''' </summary>
    Private Sub Leer_NivelInf()
        Try
            bolExisteNivInf = False
            cnnBDCnt2.ConnectionString = modstrcnnBDCnt
            cnnBDCnt2.Open()
            cmdNivInf = New SqlCommand(strNivInf, cnnBDCnt2)
            dapNivInf.SelectCommand = New SqlCommand(strNivInf, cnnBDCnt2)
            darNivInf = cmdNivInf.ExecuteReader()
            If darNivInf.HasRows Then
                bolExisteNivInf = True
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message)
        Finally
            cmdNivInf.Dispose()
            dapNivInf.Dispose()
            If Not darNivInf Is Nothing Then darNivInf.Close()
            cnnBDCnt2.Close()
            cnnBDCnt2.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the account in strCtaContab in its stored, spaced form. The description from column 1
    ''' goes to strDesc, and existence goes to bolExisteCnt. strDesc is cleared before the Try, so a
    ''' missing account or a failed query leaves it empty rather than holding the previous lookup's
    ''' text.
    ''' </summary>
    Private Sub Leer_CtaContab()
        strDesc = ""
        Try
            bolExisteCnt = False
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            strCuenta = "SELECT * FROM CntCat WHERE CntCat_Clave = " & PreparaStr(strCtaContab)
            cmdCuenta = New SqlCommand(strCuenta, cnnBDCnt)
            dapCuenta.SelectCommand = New SqlCommand(strCuenta, cnnBDCnt)
            darCuenta = cmdCuenta.ExecuteReader()
            If darCuenta.HasRows Then
                Do While darCuenta.Read
                    strDesc = darCuenta.GetString(1).Trim
                    bolExisteCnt = True
                    Exit Sub
                Loop
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message)
        Finally
            cmdCuenta.Dispose()
            dapCuenta.Dispose()
            If Not darCuenta Is Nothing Then darCuenta.Close()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the voucher type typed in txtTip. Its description goes to txtDescPoliza, and the next
    ''' folio for the operating month goes to lblFolio.
    ''' </summary>
    Private Sub Leer_TipPol()
        Try
            bolExisteTipPol = False
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            strTipPol = "SELECT * FROM CntTipPol WHERE CntTipPol_Clave = " & PreparaStr(txtTip.Text)
            cmdTipPol = New SqlCommand(strTipPol, cnnBDCnt)
            dapTipPol.SelectCommand = New SqlCommand(strTipPol, cnnBDCnt)
            darTipPol = cmdTipPol.ExecuteReader()
            If darTipPol.HasRows Then
                Do While darTipPol.Read
                    txtDescPoliza.BorderStyle = BorderStyle.Fixed3D
                    txtDescPoliza.Text = darTipPol.GetString(1).Trim
                    ' Leer_Folio reads from darTipPol, so it must run here while the reader is on
                    ' the row, before the Finally block closes it.
                    Leer_Folio()
                    ' Pads the folio to six digits: intFol 42 gives "000042". If modMesOpe is
                    ' outside 01 to 12, Leer_Folio leaves intFol unchanged and the previous value
                    ' is shown.
                    strFolio = StrDup(6 - Len(intFol.ToString), "0") & intFol.ToString
                    lblFolio.Text = strFolio
                    bolExisteTipPol = True
                    Exit Sub
                Loop
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message)
        Finally
            cmdTipPol.Dispose()
            dapTipPol.Dispose()
            If Not darTipPol Is Nothing Then darTipPol.Close()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

    ' Columns 2 to 13 of CntTipPol hold the last folio of months 01 to 12.
    Private Sub Leer_Folio()
        ' Example: modMesOpe "03" gives Val 3, so column 4 is read, and the stored value plus one
        ' becomes intFol.
        If Val(modMesOpe) >= 1 And Val(modMesOpe) <= 12 Then intFol = darTipPol.GetInt32(Val(modMesOpe) + 1) + 1
    End Sub

    ''' <summary>
    ''' Writes the entry fields into the grid. It appends a row when bolNuevoCdx is True and
    ''' otherwise overwrites the row at grdCdx.CurrentRowIndex, then recomputes the totals. Because
    ''' printing is enabled first, any registered line makes the print buttons available.
    ''' </summary>
    Private Sub Registra_EnGrid()
        Activar_imprimir(True)
        Try
            decTc = 1
        Catch exc As Exception
            decTc = 1
        End Try
        Try
            strRfc = txtRfcBenef.Text.Trim
        Catch exc As Exception
            strRfc = ""
        End Try
        Try
            strUuid = ""
        Catch exc As Exception
            strUuid = ""
        End Try
        strDes = txtConc.Text.Trim & " " & strUuid
        If Len(strDes) > 150 Then
            strDes = Mid(strDes, 1, 150)
        End If
        ' bolNuevoCdx is reset to True at the end, so an edit applies only to the one selected
        ' line and later entries append again.
        If bolNuevoCdx = True Then
            Try
                ' AddNew returns a DataRowView. EndEdit commits it to tblGrid as an added row,
                ' which is the state Grabar_Cdx later inserts.
                With davCdx.AddNew
                    .BeginEdit()
                    .Item("aCta") = strCtaContab.Trim
                    .Item("aNom") = lblDesc.Text.Trim
                    .Item("aDes") = txtConc.Text.Trim
                    .Item("aDeb") = txtDebe.Text
                    .Item("aHab") = txtHaber.Text
                    .Item("aRef") = txtRef.Text
                    .Item("aUuidCdx") = strUuid
                    .Item("aRfcCdx") = strRfc
                    .Item("aTcCdx") = decTc
                    .EndEdit()
                End With
            Catch exc As Exception
                MessageBox.Show(exc.Message)
            End Try
        Else
            Try
                With davCdx
                    ' The edit path indexes davCdx with the grid's current row, so it relies on
                    ' the grid rows being in the same order as the view.
                    .Item(grdCdx.CurrentRowIndex).Item("aCta") = strCtaContab.Trim
                    .Item(grdCdx.CurrentRowIndex).Item("aNom") = lblDesc.Text.Trim
                    .Item(grdCdx.CurrentRowIndex).Item("aDes") = txtConc.Text.Trim
                    .Item(grdCdx.CurrentRowIndex).Item("aDeb") = txtDebe.Text
                    .Item(grdCdx.CurrentRowIndex).Item("aHab") = txtHaber.Text
                    .Item(grdCdx.CurrentRowIndex).Item("aRef") = txtRef.Text
                    .Item(grdCdx.CurrentRowIndex).Item("aUuidCdx") = strUuid
                    .Item(grdCdx.CurrentRowIndex).Item("aRfcCdx") = strRfc
                    .Item(grdCdx.CurrentRowIndex).Item("aTcCdx") = decTc
                End With
            Catch exc As Exception
                MessageBox.Show(exc.Message)
            End Try
        End If
        Calcula_total()
        bolNuevoCdx = True
    End Sub

    ''' <summary>
    ''' Sums the debit and credit of every line by moving grdCdx.CurrentRowIndex from 0 through the
    ''' view. The index advances after each row, so it ends one past the last row and is set back to
    ''' the last row at the end. With no lines the loop does not run, both totals are 0.00, and the
    ''' date picker is unlocked again.
    ''' </summary>
    Private Sub Calcula_total()
        decDebe = 0
        decHaber = 0
        intReg = davCdx.Count
        grdCdx.CurrentRowIndex = 0
        For intI = 1 To intReg
            decDebe = decDebe + CDec(davCdx.Item(grdCdx.CurrentRowIndex).Item("aDeb"))
            decHaber = decHaber + CDec(davCdx.Item(grdCdx.CurrentRowIndex).Item("aHab"))
            grdCdx.CurrentRowIndex = intI
        Next
        lblReg.Text = davCdx.Count.ToString
        lblDebe.Text = Format(decDebe, "#,##0.00")
        lblHaber.Text = Format(decHaber, "#,##0.00")
        ' The totals are compared as formatted text. 1,500.00 against 1,500.00 disables button 40,
        ' and any difference in cents enables it.
        If lblDebe.Text = lblHaber.Text Then
            tbaPrincipal.Buttons(40).Enabled = False
        Else
            tbaPrincipal.Buttons(40).Enabled = True
        End If
        If Val(lblReg.Text) = 0 Then
            dtpFecha.Enabled = True
        End If
        If intReg > 0 Then grdCdx.CurrentRowIndex = intReg - 1
    End Sub

    ' Bank line: with pesos it balances the voucher; otherwise the deposit debits the amount.
    Private Sub Registrar_MovTxtImporte()
        ' Adds the bank line for the account read from the bank, strCtaContabCh. Nothing happens
        ' unless sp_NomSub returns a name for that key.
        strNomCta = "EXEC sp_NomSub " & PreparaStr(strCtaContabCh.Trim)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            Asigna_CtaBanco(strCtaContabCh)
            txtConc.Text = txtDescripcionCheque.Text & "   F/" & txtRef.Text
            lblDesc.Text = strCtaM123.Trim
            ' Pesos: the bank line takes the difference of the current totals on the opposite
            ' side. Example: lblDebe 1,000.00 and lblHaber 250.00 give decDif 750, which goes in
            ' the credit box, so after registering both totals read 1,000.00.
            If strMon = "0" Then
                decDeb = CDec(lblDebe.Text)
                decHab = CDec(lblHaber.Text)
            Else
                decDeb = CDec(txtImporte.Text)
                decHab = 0
                txtHaber.Text = "0"
                txtHaber.Text = Format(CDec(txtHaber.Text), "#,##0.00")
                txtDebe.Text = Format(CDec(txtImporte.Text), "#,##0.00")
                Proceso_BorraModifica()
                Exit Sub
            End If
            If decDeb > decHab Then
                decDif = decDeb - decHab
                txtDebe.Text = "0"
                txtDebe.Text = Format(CDec(txtDebe.Text), "#,##0.00")
                txtHaber.Text = Format(decDif, "#,##0.00")
            Else
                decDif = decHab - decDeb
                txtHaber.Text = "0"
                txtHaber.Text = Format(CDec(txtHaber.Text), "#,##0.00")
                txtDebe.Text = Format(decDif, "#,##0.00")
            End If
            ' strCtaContab is set to the bank account just before registering, because
            ' Registra_EnGrid writes aCta from it.
            strCtaContab = strCtaContabCh
            Proceso_BorraModifica()
            tbaPrincipal.Buttons(42).Enabled = False
            txtCc1.Focus()
        End If
    End Sub

    ' Fills the account boxes and the name of a bank-side account (4, 9, 14 or 19 characters).
    Private Sub Asigna_CtaBanco(ByVal strCta As String)
        ' Fills the boxes from positions 1, 6, 11 and 16, skipping the separator spaces, and
        ' chooses the name procedure by level, overwriting strCtaM123 with that name. A key of any
        ' other length changes nothing.
        Select Case Len(strCta.Trim)
            Case 4
                strNomCta = "EXEC sp_NomMayor " & PreparaStr(strCta.Trim)
                Leer_NomCta()
                txtCc1.Text = Mid(strCta, 1, 4)
            Case 9
                txtCc1.Text = Mid(strCta, 1, 4)
                txtCc2.Text = Mid(strCta, 6, 4)
                strNomCta = "EXEC sp_NomSub " & PreparaStr(strCta.Trim)
                Leer_NomCta()
            Case 14
                txtCc1.Text = Mid(strCta, 1, 4)
                txtCc2.Text = Mid(strCta, 6, 4)
                txtCc3.Text = Mid(strCta, 11, 4)
                strNomCta = "EXEC sp_NomSubSub " & PreparaStr(strCta.Trim)
                Leer_NomCta()
            Case 19
                txtCc1.Text = Mid(strCta, 1, 4)
                txtCc2.Text = Mid(strCta, 6, 4)
                txtCc3.Text = Mid(strCta, 11, 4)
                txtCc4.Text = Mid(strCta, 16, 4)
                strNomCta = "EXEC sp_NomSubSubSub " & PreparaStr(strCta.Trim)
                Leer_NomCta()
        End Select
    End Sub

    ' The complementary account of a foreign-currency deposit: a debit for importe × TC − importe.
    Private Sub Registrar_MovTxtImporte2()
        ' Adds the complementary line for a foreign-currency deposit. Like the bank line, it is
        ' skipped when sp_NomSub returns no name for strCtaCompCh.
        strNomCta = "EXEC sp_NomSub " & PreparaStr(strCtaCompCh.Trim)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            Asigna_CtaBanco(strCtaCompCh)
            txtConc.Text = txtDescripcionCheque.Text & "   F/" & txtRef.Text
            lblDesc.Text = strCtaM123.Trim
            decHab = 0
            ' lblHaber is given "0" when empty. decHab is set to zero here and is not read from
            ' that label.
            If Len(lblHaber.Text) = 0 Then
                lblHaber.Text = "0"
            End If
            If Len(txtTipCam.Text) = 0 Then
                txtTipCam.Text = "1"
            End If
            ' Example: importe 100 at a rate of 17.5000 gives 1750 − 100 = 1650 as the debit. With
            ' a blank rate the default 1 gives 0, and Proceso_BorraModifica then registers nothing
            ' because both boxes are zero.
            decDeb = (CDec(txtImporte.Text) * CDec(txtTipCam.Text)) - CDec(txtImporte.Text)
            txtHaber.Text = "0"
            txtHaber.Text = Format(CDec(txtHaber.Text), "#,##0.00")
            txtDebe.Text = Format(decDeb, "#,##0.00")
            Proceso_BorraModifica()
            tbaPrincipal.Buttons(42).Enabled = False
            txtCc1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Computes the same amounts as Registrar_MovTxtImporte but ends in Proceso_BorraModificaDum,
    ''' which formats and resets the entry fields without adding a grid line. Neither the concept
    ''' text nor strCtaContab is set here.
    ''' </summary>
    Private Sub Registrar_MovTxtImporteDum()
        strNomCta = "EXEC sp_NomSub " & PreparaStr(strCtaContabCh.Trim)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            Asigna_CtaBanco(strCtaContabCh)
            lblDesc.Text = strCtaM123.Trim
            If strMon = "0" Then
                decDeb = CDec(lblDebe.Text)
                decHab = CDec(lblHaber.Text)
            Else
                decDeb = CDec(txtImporte.Text)
                decHab = 0
                txtHaber.Text = "0"
                txtHaber.Text = Format(CDec(txtHaber.Text), "#,##0.00")
                txtDebe.Text = Format(CDec(txtImporte.Text), "#,##0.00")
                Proceso_BorraModificaDum()
                Exit Sub
            End If
            If decDeb > decHab Then
                decDif = decDeb - decHab
                txtDebe.Text = "0"
                txtDebe.Text = Format(CDec(txtDebe.Text), "#,##0.00")
                txtHaber.Text = Format(decDif, "#,##0.00")
            Else
                decDif = decHab - decDeb
                txtHaber.Text = "0"
                txtHaber.Text = Format(CDec(txtHaber.Text), "#,##0.00")
                txtDebe.Text = Format(decDif, "#,##0.00")
            End If
            Proceso_BorraModificaDum()
            txtCc1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Val stops at the thousands comma, so "1,500.00" reads as 1. That only affects the zero test:
    ''' a line is registered when either box is nonzero. The entry area is then reset for the next
    ''' account, and Inicializa_Movimiento sets bolNuevoCdx back to True.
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

    ''' <summary>
    ''' Resets the entry area exactly as Proceso_BorraModifica does but never calls Registra_EnGrid.
    ''' </summary>
    Private Sub Proceso_BorraModificaDum()
        txtDebe.Text = Format(CDec(txtDebe.Text), "#,##0.00")
        txtHaber.Text = Format(CDec(txtHaber.Text), "#,##0.00")
        btnBorrar.Visible = False
        btnModificar.Visible = False
        Activar_cuenta(True)
        Inicializar_cuenta()
        Inicializa_Movimiento()
        Activar_concepto(False)
        Activar_cancelar(True)
        txtCc1.Focus()
    End Sub

    ''' <summary>
    ''' Loads the bank typed in txtBan and spreads its columns over the form and the shared fields:
    ''' names, account, next cheque folio, currency, ledger accounts, logo, SAT bank code and N/E
    ''' flag. Each column is read inside its own Try, so a null or mistyped column falls back to a
    ''' default instead of stopping the load. strNalExt is reset to "N" first, so an unknown bank
    ''' keeps that default.
    ''' </summary>
    Private Sub Leer_Banco()
        Try
            strNalExt = "N"
            bolExisteBan = False
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            strBan = "SELECT * FROM ChpBan " & _
                      "WHERE ChpBan_Num = @Num"
            cmdBan = New SqlCommand(strBan, cnnBDCnt)
            ' The command and the adapter each get their own @Num parameter; only cmdBan is
            ' executed.
            cmdBan.Parameters.AddWithValue("@Num", txtBan.Text)
            dapBan.SelectCommand = New SqlCommand(strBan, cnnBDCnt)
            dapBan.SelectCommand.Parameters.AddWithValue("@Num", txtBan.Text)
            darBan = cmdBan.ExecuteReader()
            If darBan.HasRows Then
                If darBan.Read() Then
                    Try
                        lblNombreBanco.Text = darBan.GetString(1).Trim
                    Catch ex As Exception
                        lblNombreBanco.Text = ""
                    End Try
                    Try
                        lblSucursalBanco.Text = darBan.GetString(2).Trim
                    Catch ex As Exception
                        lblSucursalBanco.Text = ""
                    End Try
                    Try
                        lblMaxMov.Text = darBan.GetInt32(11).ToString
                    Catch ex As Exception
                        lblMaxMov.Text = ""
                    End Try
                    Try
                        lblCuentaBanco.Text = darBan.GetString(3).Trim
                    Catch ex As Exception
                        lblCuentaBanco.Text = ""
                    End Try
                    mCtaBanOri = lblCuentaBanco.Text
                    ' Column 8 gives how many folio digits are shown; zero means intMaxDigFol is
                    ' used.
                    Try
                        intDig = darBan.GetInt32(8)
                        If intDig = 0 Then
                            intDig = intMaxDigFol
                        End If
                    Catch ex As Exception
                    End Try
                    Try
                        ' Example: last folio 41 in column 5, intMaxDigFol 8 and intDig 4. 42 is
                        ' padded to "00000042", then the right 4 characters give "0042", which
                        ' also becomes the default line reference.
                        lblFolioCheque.Text = (darBan.GetInt32(5) + 1).ToString
                        lblFolioCheque.Text = (StrDup(intMaxDigFol - Len(lblFolioCheque.Text.Trim), "0")) + lblFolioCheque.Text.Trim
                        lblFolioCheque.Text = Strings.Right(lblFolioCheque.Text.Trim, intDig)
                        txtRef.Text = lblFolioCheque.Text
                        strRef = txtRef.Text
                    Catch ex As Exception
                        lblFolioCheque.Text = "0"
                    End Try
                    Try
                        strMon = darBan.GetString(6).Trim
                    Catch ex As Exception
                        strMon = "0"
                    End Try
                    Try
                        strCtaContab = darBan.GetString(4).Trim
                        strCtaContabCh = strCtaContab
                    Catch ex As Exception
                        strCtaContab = ""
                        strCtaContabCh = ""
                    End Try
                    ' Only currency "1" loads the complementary account. For any other value
                    ' StrCtaComp is cleared, while strCtaCompCh is cleared by Inicializa_cheque.
                    If strMon = "1" Then
                        Try
                            StrCtaComp = darBan.GetString(7).Trim
                            strCtaCompCh = StrCtaComp
                        Catch ex As Exception
                            StrCtaComp = ""
                            strCtaCompCh = ""
                        End Try
                    Else
                        StrCtaComp = ""
                    End If
                    bolExisteBan = True
                End If
                ' These reads come after the Read block but inside HasRows, so they use the same
                ' row. The logo path joins strPF, the program folders and the file name from
                ' column 9. A missing file only leaves imgLogo set to Nothing.
                Try
                    strBan = darBan.GetString(9).Trim
                    imgLogo = Image.FromFile(strPF & modPathDirZalvirio & modPathDirLog & "\" & strBan)
                    PicLogoBanco.Image = imgLogo
                Catch ex As Exception
                    imgLogo = Nothing
                End Try
                Try
                    mBanOri = darBan.GetString(12).Trim
                Catch ex As Exception
                    mBanOri = ""
                End Try
                lblBcoSat.Text = mBanOri
                Try
                    strNalExt = darBan.GetString(13).Trim
                Catch ex As Exception
                    strNalExt = "N"
                End Try
                ' Currency "0" is shown as pesos and hides the rate. Any other value is shown as
                ' dollars, with the rate prefilled from modTipCamb to four decimals.
                If strMon = "0" Then
                    lblMoneda.Text = "PESOS"
                    lblMoneda.ForeColor = Color.Black
                    txtTipCam.Visible = False
                    lblTipCam.Visible = False
                Else
                    lblMoneda.Text = "DOLARES"
                    lblMoneda.ForeColor = Color.Red
                    txtTipCam.Visible = True
                    lblTipCam.Visible = True
                    txtTipCam.Text = Format(CDec(modTipCamb), "#,##0.0000")
                End If
                ' Flag "E" shows the rate box even for a pesos bank, so the rate in txtTipCam is
                ' what Grabar_poliza saves as mTc.
                Select Case strNalExt
                    Case "E"
                        txtTipCam.Visible = True
                        lblTipCam.Visible = True
                        txtTipCam.Text = Format(CDec(modTipCamb), "#,##0.0000")
                End Select
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            cmdBan.Dispose()
            dapBan.Dispose()
            If Not darBan Is Nothing Then darBan.Close()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Shows the ledger balance of the account in strCtaContab as debits minus credits. Each read
    ''' has its own fallback: a missing row or an unreadable sum counts as 0, so an account with no
    ''' movements shows 0.00. A negative balance turns red.
    ''' </summary>
    Private Sub Exhibe_Saldo()
        Leer_DebHab()
        Try
            dr1 = dasImporte.Tables("tabImporte").Rows(0)
        Catch ex As Exception
            dr1 = Nothing
        End Try
        Try
            decDebe = dr1("aDeb")
        Catch ex As Exception
            decDebe = 0
        End Try
        Try
            decHaber = dr1("aHab")
        Catch ex As Exception
            decHaber = 0
        End Try
        decSaldo = decDebe - decHaber
        lblSaldo.Text = Format(decSaldo, "#,##0.00")
        If decSaldo < 0 Then
            lblSaldo.ForeColor = System.Drawing.Color.Red
        Else
            lblSaldo.ForeColor = Color.Black
        End If
    End Sub

    Private Sub Leer_DebHab()
        Try
            cnnBDCntImporte.ConnectionString = modstrcnnBDCnt
            cnnBDCntImporte.Open()
            strImporte = "SELECT CntCdx_Cta AS aCta, SUM(CntCdx_Deb) AS aDeb, SUM(CntCdx_Hab) AS aHab" & _
                        " FROM CntCdx" & _
                        " GROUP BY CntCdx_Cta" & _
                        " HAVING CntCdx_Cta = @Cta"
            dapImporte.SelectCommand = New SqlCommand(strImporte, cnnBDCntImporte)
            dapImporte.SelectCommand.Parameters.AddWithValue("@Cta", If(strCtaContab, ""))
            dasImporte = New DataSet
            dapImporte.Fill(dasImporte, "tabImporte")
            datImporte = dasImporte.Tables("tabImporte")
            If Not dasImporte Is Nothing Then
                davImporte = dasImporte.Tables("tabImporte").DefaultView
            End If
        Catch ex As Exception
        Finally
            dapImporte.Dispose()
            dasImporte.Dispose()
            cnnBDCntImporte.Close()
            cnnBDCntImporte.Dispose()
        End Try
    End Sub

    ' A deposit writes no cheque row and pays no documents: only its voucher is saved.
    Private Sub Proceso_GrabarPoliza()
        ' The voucher is saved before Proceso_inicializar clears the grid and the fields it reads.
        ' Asigna_PolizaCH then reloads type CH and its next folio. Grabar_poliza shows its own
        ' errors, so this reset runs whether or not the save succeeded.
        Grabar_poliza()
        Proceso_inicializar()
        Inicializa_cheque()
        Asigna_PolizaCH()
        Activar_cuenta(False)
        dtpFecha.Enabled = True
        txtBan.Enabled = True
        strRef = ""
        txtBan.Focus()
    End Sub

    ''' <summary>
    ''' Saves the header in CntPol, logs the action and inserts the lines. The folio comes from the
    ''' month's folio procedure, not from the lblFolio value shown by Leer_TipPol. Key example: type
    ''' "CH", month "03" and folio 42 give "CH03000042".
    ''' </summary>
    Private Sub Grabar_poliza()
        Try
            Selecciona_strIncFolio()
            Genera_folio()
            lblFolio.Text = StrDup(6 - Len(intFolio.ToString), "0") & intFolio.ToString
            strFechaG = Format(dtpFecha.Value.Date, "yyyyMMdd")
            ' Pads the month to two characters, so "3" becomes "03" and the voucher key keeps a
            ' fixed width.
            lblMes.Text = StrDup(2 - Len(lblMes.Text.Trim), "0") & lblMes.Text.Trim
            strClavePol = txtTip.Text + lblMes.Text + lblFolio.Text
            Try
                mRfcBenef = txtRfcBenef.Text.Trim
            Catch ex As Exception
                mRfcBenef = ""
            End Try
            Try
                mNomBenef = txtDescripcionCheque.Text.Trim
            Catch ex As Exception
                mNomBenef = ""
            End Try
            Try
                ' A blank or non-numeric rate makes CDec throw, so the header falls back to a rate
                ' of 1.
                mTc = CDec(txtTipCam.Text)
            Catch ex As Exception
                mTc = 1
            End Try
            mMetPag = "02"
            ' The values are positional, so their order must match the CntPol column order.
            ' PreparaStr writes blank strings as NULL, and mTc reaches it converted to text.
            strPol = "INSERT INTO CntPol VALUES ("
            strPol = strPol & PreparaStr(strClavePol)
            strPol = strPol & "," & PreparaStr(txtTip.Text)
            strPol = strPol & "," & PreparaStr(lblMes.Text)
            strPol = strPol & "," & PreparaStr(lblFolio.Text)
            strPol = strPol & "," & PreparaStr(strFechaG)
            strPol = strPol & "," & PreparaStr("CHP")
            strPol = strPol & "," & PreparaStr(mBanOri)
            strPol = strPol & "," & PreparaStr(mCtaBanOri)
            strPol = strPol & "," & PreparaStr("")
            strPol = strPol & "," & PreparaStr("")
            strPol = strPol & "," & PreparaStr(mRfcBenef)
            strPol = strPol & "," & PreparaStr(mNomBenef)
            strPol = strPol & "," & PreparaStr("")
            strPol = strPol & "," & PreparaStr(strDescPol)
            strPol = strPol & "," & PreparaStr(mTc)
            strPol = strPol & "," & PreparaStr(mMetPag)
            strPol = strPol & "," & PreparaStr(strNalExt)
            strPol = strPol & ")"
            dapPol.InsertCommand = New SqlCommand(strPol, cnnBDCnt)
            strDatos = strPol
            Actualiza_Datos()
            strTipo = "A"
            strActividad = "Alta: Póliza  " & txtTip.Text & lblFolio.Text & ", " & dtpFecha.Text
            Registra_seguridad()
            Grabar_Cdx()
            Beep()
        Catch Expr As Exception
            MessageBox.Show(Expr.Message)
        Finally
            dapPol.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs strIncFolio, which Selecciona_strIncFolio must build first, and takes its scalar result
    ''' as the new folio.
    ''' </summary>
    Private Sub Genera_folio()
        Try
            cnnBDCntfolio.ConnectionString = modstrcnnBDCnt
            cnnBDCntfolio.Open()
            cmdFolio = New System.Data.SqlClient.SqlCommand(strIncFolio, cnnBDCntfolio)
            intFolio = cmdFolio.ExecuteScalar()
        Catch ex As Exception
            ' Grabar_poliza shows the error and saves no voucher without its folio.
            Throw
        Finally
            cmdFolio.Dispose()
            cnnBDCntfolio.Close()
            cnnBDCntfolio.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Example: modMesOpe "03" and type "CH" give EXEC dbo.sp_Folio03Cnt 'CH'. A month outside 1 to
    ''' 12 leaves strIncFolio as it was.
    ''' </summary>
    Private Sub Selecciona_strIncFolio()
        If Val(modMesOpe) >= 1 And Val(modMesOpe) <= 12 Then strIncFolio = "EXEC dbo.sp_Folio" & modMesOpe & "Cnt " & PreparaStr(txtTip.Text)
    End Sub

    Private Sub Grabar_Cdx()
        Try
            cnnBDCntCdx.ConnectionString = modstrcnnBDCnt
            cnnBDCntCdx.Open()
            Dim cmdCdx As SqlCommand
            cmdCdx = New SqlCommand("Insert CntCdx (CntCdx_Clave,CntCdx_Cta,CntCdx_Nom,CntCdx_Des,CntCdx_Ref,CntCdx_Deb,CntCdx_Hab,CntCdx_Uuid,CntCdx_Rfc,CntCdx_Tc) values (@aClave,@aCta,@aNom,@aDes,@aRef,@aDeb,@aHab,@aUuidCdx,@aRfcCdx,@aTcCdx)")
            cmdCdx.Parameters.AddWithValue("@aClave", strClavePol)
            cmdCdx.Parameters.Add("@aCta", SqlDbType.Char, 19, "aCta")
            cmdCdx.Parameters.Add("@aNom", SqlDbType.Char, 100, "aNom")
            cmdCdx.Parameters.Add("@aDes", SqlDbType.Char, 150, "aDes")
            cmdCdx.Parameters.Add("@aRef", SqlDbType.Char, 8, "aRef")
            cmdCdx.Parameters.Add("@aDeb", SqlDbType.Decimal, 9, "aDeb")
            cmdCdx.Parameters.Add("@aHab", SqlDbType.Decimal, 9, "aHab")
            cmdCdx.Parameters.Add("@aUuidCdx", SqlDbType.Char, 36, "aUuidCdx")
            cmdCdx.Parameters.Add("@aRfcCdx", SqlDbType.Char, 20, "aRfcCdx")
            cmdCdx.Parameters.Add("@aTcCdx", SqlDbType.Decimal, 9, "aTcCdx")
            cmdCdx.Connection = cnnBDCntCdx
            dapCdx.InsertCommand = cmdCdx
            dapCdx.Update(dasCdx, "tblGrid")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            dapCdx.Dispose()
            cnnBDCntCdx.Close()
            cnnBDCntCdx.Dispose()
        End Try
        ' Runs after the Finally block whether or not the insert succeeded, re-enabling the date.
        dtpFecha.Enabled = True
        txtTip.Focus()
    End Sub

    ''' <summary>
    ''' Executes the SQL in strDatos as a non-query on cnnBDCnt; the caller must set strDatos first.
    ''' </summary>
    Private Sub Actualiza_Datos()
        Try
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDCnt)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            ' The caller shows the error and skips what rests on this row: its log entry and its lines.
            Throw New Exception("Error al actualizar datos: " & ex.Message, ex)
        Finally
            cmdDatos.Dispose()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Checks every line's account against CntCat, then the header fields. The connection is opened
    ''' once here and shared with Leer_CtaContab2, which neither opens nor closes it, so each early
    ''' return closes it here. The first failing check shows its message and returns False, and the
    ''' later checks do not run.
    ''' </summary>
    Private Function Validar_Info() As Boolean
        cnnBDCnt.ConnectionString = modstrcnnBDCnt
        cnnBDCnt.Open()
        ' strCtaContab is overwritten with each line's account, so after the loop it holds the
        ' last line's key.
        For intI = 0 To davCdx.Count - 1
            Try
                strCtaContab = davCdx.Item(intI).Item("aCta")
                Leer_CtaContab2()
                If bolExisteCnt = False Then
                    MessageBox.Show("No existe la cuenta contable " & strCtaContab.Trim, "Error en datos...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    cnnBDCnt.Close()
                    cnnBDCnt.Dispose()
                    Return False
                End If
            Catch ex As Exception
                MessageBox.Show("No existe la cuenta contable " & strCtaContab.Trim, "Error en datos...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cnnBDCnt.Close()
                cnnBDCnt.Dispose()
                Return False
            End Try
            ' Moves the grid selection along with the check; it is set back to the first row after
            ' the loop.
            grdCdx.CurrentRowIndex = intI + 1
        Next
        cnnBDCnt.Close()
        cnnBDCnt.Dispose()
        Try
            strDescPol = Me.txtDescPoliza.Text.Trim
        Catch ex As Exception
            strDescPol = ""
        End Try
        If davCdx.Count > 0 Then
            Me.grdCdx.CurrentRowIndex = 0
        End If
        If strDescPol = "" Then
            Beep()
            MessageBox.Show("Debe asignar una descripción de la póliza.", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If Me.lblBcoSat.Text = "" Then
            Beep()
            MessageBox.Show("Debe asignar clave de banco origen Sat ", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If Me.lblCuentaBanco.Text = "" Then
            Beep()
            MessageBox.Show("Debe asignar cuenta de banco origen Sat ", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If Me.txtRfcBenef.Text = "" Then
            Beep()
            MessageBox.Show("Debe asignar Rfc del beneficiario ", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' Only an RFC of 12 or 13 characters after trimming passes; an 11-character value is
        ' refused.
        Select Case Len(Me.txtRfcBenef.Text.Trim())
            Case 12, 13
            Case Else
                Beep()
                MessageBox.Show("El Rfc del beneficiario ", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
        End Select
        If Me.txtDescripcionCheque.Text = "" Then
            Beep()
            MessageBox.Show("Debe asignar Nombre del beneficiario ", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Same lookup as Leer_CtaContab, but on the cnnBDCnt connection that Validar_Info already
    ''' opened, and it only sets bolExisteCnt without reading the description.
    ''' </summary>
    Private Sub Leer_CtaContab2()
        Try
            bolExisteCnt = False
            strCuenta = "SELECT * FROM CntCat WHERE " & _
                        "CntCat_Clave = " & PreparaStr(strCtaContab)
            cmdCuenta = New SqlCommand(strCuenta, cnnBDCnt)
            dapCuenta.SelectCommand = New SqlCommand(strCuenta, cnnBDCnt)
            darCuenta = cmdCuenta.ExecuteReader
            If darCuenta.HasRows = True Then
                If darCuenta.Read = True Then
                    bolExisteCnt = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            cmdCuenta.Dispose()
            dapCuenta.Dispose()
            If Not darCuenta Is Nothing Then darCuenta.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Refuses an empty amount or one that starts with a space; any other text passes, including
    ''' non-numeric text.
    ''' </summary>
    Private Function ValidaImporte() As Boolean
        If txtImporte.Text = "" Or Len(txtImporte.Text) = 0 Or Mid(txtImporte.Text, 1, 1) = " " Then
            Beep()
            ErrorProv.SetError(txtImporte, MsgErr(0))
            Return False
        End If
        ErrorProv.SetError(txtImporte, "")
        Return True
    End Function

    ''' <summary>
    ''' Refuses a new line once the line count reaches the bank's maximum. Both labels go through
    ''' Val, so with an empty lblMaxMov the limit is 0 and the check fails even before the first
    ''' line.
    ''' </summary>
    Private Function ValidaMaxMov() As Boolean
        If Val(lblReg.Text) >= Val(lblMaxMov.Text) Then
            Beep()
            ErrorProv.SetError(lblMaxMov, MsgErr(9))
            Return False
        End If
        ErrorProv.SetError(lblMaxMov, "")
        Return True
    End Function

    ''' <summary>
    ''' Applies the same test as ValidaImporte to the beneficiary name.
    ''' </summary>
    Private Function ValidaDescripcion() As Boolean
        If txtDescripcionCheque.Text = "" Or Len(txtDescripcionCheque.Text) = 0 Or Mid(txtDescripcionCheque.Text, 1, 1) = " " Then
            Beep()
            ErrorProv.SetError(txtDescripcionCheque, MsgErr(0))
            Return False
        End If
        ErrorProv.SetError(txtDescripcionCheque, "")
        Return True
    End Function

    ''' <summary>
    ''' Chooses the message by the length of the spaced key. Lengths 1, 2 and 4 are the rubro,
    ''' sección and mayor levels; 9 and 14 are accounts with subaccounts; a 19-character key shows
    ''' nothing.
    ''' </summary>
    Private Sub Mensaje_ErrorCuenta()
        Select Case Len(strCtaContab)
            Case 1
                MessageBox.Show("No se permiten movimientos a nivel rubro. " & vbCr & "La cuenta " & txtCc1.Text & " " & strDesc & vbCr & "es una cuenta de rubro. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Case 2
                MessageBox.Show("No se permiten movimientos a nivel sección. " & vbCr & "La cuenta " & txtCc1.Text & " " & strDesc & vbCr & "es una sección. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Case 4
                MessageBox.Show("No se permiten movimientos a nivel cuenta de mayor. " & vbCr & "La cuenta " & txtCc1.Text & " " & strDesc & vbCr & "es una cuenta de mayor. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Case 9, 14
                MessageBox.Show("Sólo se permiten movimientos a último nivel." & vbCr & "La cuenta " & vbCr & strCtaContab & " " & lblDesc.Text & vbCr & "tiene subcuentas. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    Private Sub Activar_CuentaContab(ByVal bolValor As Boolean)
        txtCc1.Enabled = bolValor
        txtCc2.Enabled = bolValor
        txtCc3.Enabled = bolValor
        txtCc4.Enabled = bolValor
    End Sub

    Private Sub Activar_tipo(ByVal bolValor As Boolean)
        tbaPrincipal.Buttons(2).Enabled = bolValor
        tbaPrincipal.Buttons(4).Enabled = bolValor
        txtTip.Enabled = bolValor
    End Sub

    ''' <summary>
    ''' Button 12 is set here and then re-checked by Autoriza_botones when enabling, so the user's
    ''' permission can turn it back off.
    ''' </summary>
    Private Sub Activar_cuenta(ByVal bolValor As Boolean)
        tbaPrincipal.Buttons(10).Enabled = bolValor
        tbaPrincipal.Buttons(12).Enabled = bolValor
        Activar_CuentaContab(bolValor)
        If bolValor = True Then
            Autoriza_botones()
        End If
    End Sub

    ''' <summary>
    ''' The provider box is enabled only when modStaCnx is "1"; the other cheque fields follow
    ''' bolValor.
    ''' </summary>
    Private Sub Activar_cheque(ByVal bolValor As Boolean)
        If modStaCnx = "1" Then
            txtProveedor.Enabled = bolValor
        Else
            txtProveedor.Enabled = False
        End If
        txtRfcBenef.Enabled = bolValor
        txtDescripcionCheque.Enabled = bolValor
        txtImporte.Enabled = bolValor
        txtDescPoliza.Enabled = bolValor
        tbaPrincipal.Buttons(10).Enabled = bolValor
        tbaPrincipal.Buttons(12).Enabled = bolValor
        If bolValor = True Then
            Autoriza_botones()
        End If
    End Sub

    Private Sub Activar_concepto(ByVal bolValor As Boolean)
        tbaPrincipal.Buttons(18).Enabled = bolValor
        tbaPrincipal.Buttons(20).Enabled = bolValor
        tbaPrincipal.Buttons(22).Enabled = bolValor
        tbaPrincipal.Buttons(24).Enabled = bolValor
        txtConc.Enabled = bolValor
        txtDebe.Enabled = bolValor
        txtHaber.Enabled = bolValor
        txtRef.Enabled = bolValor
    End Sub

    Private Sub Activar_imprimir(ByVal bolValor As Boolean)
        tbaPrincipal.Buttons(30).Enabled = bolValor
        tbaPrincipal.Buttons(32).Enabled = bolValor
    End Sub

    Private Sub Activar_cancelar(ByVal bolValor As Boolean)
        tbaPrincipal.Buttons(34).Enabled = bolValor
    End Sub

    ''' <summary>
    ''' Position 2 of modOpciones grants button 12. Any other character disables it, whatever the
    ''' caller asked for.
    ''' </summary>
    Private Sub Autoriza_botones()
        If Mid(modOpciones, 2, 1) = "1" Then
            tbaPrincipal.Buttons(12).Enabled = True
        Else
            tbaPrincipal.Buttons(12).Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Runs the name procedure in strNomCta and stores its scalar in strCtaM123, which is Nothing
    ''' when the procedure returns no row. On an exception the assignment does not happen, so
    ''' strCtaM123 keeps the previous name, which the callers then test.
    ''' </summary>
    Private Sub Leer_NomCta()
        Try
            cnnBDCntNomCta.ConnectionString = modstrcnnBDCnt
            cnnBDCntNomCta.Open()
            cmdNomCta = New SqlCommand(strNomCta, cnnBDCntNomCta)
            strCtaM123 = cmdNomCta.ExecuteScalar()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            cmdNomCta.Dispose()
            cnnBDCntNomCta.Close()
            cnnBDCntNomCta.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the nature procedure in strNatCta. The result goes to strNat, which
    ''' Proceso_CargarInterfase compares with "0".
    ''' </summary>
    Private Sub Leer_NatCta()
        Try
            cnnBDCntNatCta.ConnectionString = modstrcnnBDCnt
            cnnBDCntNatCta.Open()
            cmdNatCta = New SqlCommand(strNatCta, cnnBDCntNatCta)
            strNat = cmdNatCta.ExecuteScalar()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            cmdNatCta.Dispose()
            cnnBDCntNatCta.Close()
            cnnBDCntNatCta.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the spaced key from the unspaced digits. 8, 12 or 16 digits become 9, 14 or 19
    ''' characters with a space after every four, so "11010001" gives "1101 0001". Keys of 1, 2 or 4
    ''' characters are kept as they are, and any other length leaves strCtaContab empty.
    ''' </summary>
    Private Sub Agregar_espacios()
        strClave = (txtCc1.Text.Trim & txtCc2.Text.Trim & txtCc3.Text.Trim & txtCc4.Text.Trim).Trim
        strCtaContab = ""
        Select Case Len(strClave)
            Case 1, 2, 4
                strCtaContab = Mid(strClave, 1, 4)
            Case 8
                strCtaContab = Mid(strClave, 1, 4) & " " & Mid(strClave, 5, 4)
            Case 12
                strCtaContab = Mid(strClave, 1, 4) & " " & Mid(strClave, 5, 4) & " " & Mid(strClave, 9, 4)
            Case 16
                strCtaContab = Mid(strClave, 1, 4) & " " & Mid(strClave, 5, 4) & " " & Mid(strClave, 9, 4) & " " & Mid(strClave, 13, 4)
        End Select
    End Sub

    Private Sub Inicializar_camposTxt()
        lblBcoSat.Text = ""
        txtRfcBenef.Text = "" : mRfcBenef = ""
        mNomBenef = ""
        mBanOri = ""
        mCtaBanOri = ""
        txtTip.Text = ""
        strRef = ""
        decDeb = 0 : decHab = 0
        Inicializar_cuenta()
        Inicializa_Movimiento()
        txtConc.Text = ""
        lblMaxMov.Text = ""
        lblFolio.Text = ""
        txtDescPoliza.Text = ""
        strFechaG = Format(CDate(dtpFecha.Text), "yyyyMMdd")
        lblMes.Text = modMesOpe
        lblNomMes.Text = modNomMes
    End Sub

    Private Sub Inicializar_cuenta()
        txtCc1.Text = "" : txtCc2.Text = "" : txtCc3.Text = "" : txtCc4.Text = ""
    End Sub

    ''' <summary>
    ''' Builds a SQL literal. Blank or whitespace-only text becomes the keyword NULL. Otherwise
    ''' single quotes are doubled and the trimmed text is quoted, so a'b becomes 'a''b'. A Nothing
    ''' argument makes .Trim throw.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            Return "'" & strValor.Trim & "'"
        End If
    End Function

    ''' <summary>
    ''' Index 0 is used by the empty-field checks and index 9 by ValidaMaxMov.
    ''' </summary>
    Private Sub Msg_Error() 'carga mensajes de error
        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Sólo números"
        MsgErr(3) = "Sólo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        MsgErr(6) = "No existe la clave de ciudad"
        MsgErr(7) = "No existe la tabla de iva"
        MsgErr(8) = "No existe la clave de concepto"
        MsgErr(9) = "Está al máximo de registros"
    End Sub

    ' Menu slots 1 to 4 read positions 7, 13, 15 and 23 of modOpciones.
    Private Sub Autoriza_Opciones()
        ' intJ and intAut are shared fields that Autoriza_opcion reads, so both must be set before
        ' each call; for intJ 3, Choose gives position 15.
        For intJ = 1 To intMaxOpc
            intAut = Choose(intJ, 7, 13, 15, 23)
            Autoriza_opcion()
        Next
    End Sub

    ''' <summary>
    ''' Enables menu slot intJ when position intAut of modOpciones is "1"; Carga_controles must
    ''' already have filled ctrlMenu.
    ''' </summary>
    Private Sub Autoriza_opcion()
        If Mid(modOpciones, intAut, 1) = "1" Then
            ctrlMenu(intJ).Enabled = True
        Else
            ctrlMenu(intJ).Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The slot order here must match the positions chosen in Autoriza_Opciones.
    ''' </summary>
    Private Sub Carga_controles()
        ctrlMenu(1) = mniConBan
        ctrlMenu(2) = mniDatGrl
        ctrlMenu(3) = mniModPol
        ctrlMenu(4) = mnuAltPrv
    End Sub

    Private Sub Carga_ParametrosImagenes()
        modLogoChico = modPathImag & "\Sierra1x.png"
        modLogoGrande = modPathImag & "\Sierra1.png"
        modLogoSolo = modPathImag & "\Sierra6.jpg"
        modLogoSierra = modPathImag & "\Sierra4.jpg"
        modSierraNet = modPathImag & "\SierraNet.png"
    End Sub

    ''' <summary>
    ''' The legend is copied into modLeyendaImp from the checkbox before the checkbox and its label
    ''' are hidden. The method then clears the bank and cheque fields, the error marks and both
    ''' bank-side accounts, and disables the cheque inputs.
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
        tbaPrincipal.Buttons(34).Enabled = False
    End Sub

    ''' <summary>
    ''' Zeros modImpIntVta at indexes 1 to 55, the amounts Proceso_CargarInterfase reads by line
    ''' number.
    ''' </summary>
    Private Sub Inicializar_Imp()
        intI = 1
        Do While intI <= 55
            modImpIntVta(intI) = 0
            intI = intI + 1
        Loop
    End Sub

    ''' <summary>
    ''' Reopens an existing voucher: the type comes from modNomTipPolPro and the lines from vwPolCdx
    ''' for modClavePol.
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

    ''' <summary>
    ''' Same as Proceso_ExhibirPoliza, but the lines come from vwPro for modPolPro.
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

    ''' <summary>
    ''' Fills amounts into grid lines already loaded from the template, pairing grid row intI with
    ''' template row intI. aNum indexes modImpIntVta: aNum "7" puts modImpIntVta(7) in the debit
    ''' when the major account's nature is "0", and in the credit otherwise. A row that fails sets
    ''' strNum to "0", and the loop continues.
    ''' </summary>
    Private Sub Proceso_CargarInterfase()
        For intI = 0 To davPolPro.Count - 1
            grdCdx.CurrentRowIndex = intI
            Try
                dr3 = dasPolPro.Tables("tblPolPro").Rows.Item(intI)
                Try
                    strNum = dr3("aNum")
                    strCtaContab = dr3("aCta")
                    strNatCta = "EXEC sp_NatMayor " & PreparaStr(Mid$(strCtaContab, 1, 4))
                    Leer_NatCta()
                    strTem = modImpIntVta(Val(strNum)).ToString()
                    If strNat = "0" Then
                        davCdx.Item(grdCdx.CurrentRowIndex).Item("aDeb") = modImpIntVta(Val(strNum))
                    Else
                        davCdx.Item(grdCdx.CurrentRowIndex).Item("aHab") = modImpIntVta(Val(strNum))
                    End If
                    davCdx.Item(grdCdx.CurrentRowIndex).Item("aDes") = modConVta & "  " & modFecha.Value.ToShortDateString()
                Catch ex As Exception
                    strNum = "0"
                End Try
            Catch ex As Exception
            End Try
            ' Runs for every row, leaving the date picker on modFecha.
            dtpFecha.Text = modFecha.Value.ToShortDateString()
        Next intI
    End Sub

    ''' <summary>
    ''' Leer_TipPol loads the CH description and next folio. If that type does not exist, the form
    ''' closes after the message.
    ''' </summary>
    Private Sub Asigna_PolizaCH()
        txtTip.Text = "CH"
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

    ''' <summary>
    ''' Shows the legend controls only after the beneficiary name passes ValidaDescripcion.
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

    ''' <summary>
    ''' Loads the lines of modPolPro from vwPro into davPolPro. Registra_Lineas then adds them to
    ''' the grid, and Proceso_CargarInterfase later pairs them with the grid rows.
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
        Registra_Lineas(davPolPro)
    End Sub

    ''' <summary>
    ''' Same load for a stored voucher: the lines of modClavePol from vwPolCdx.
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
        Registra_Lineas(davPolCdx)
    End Sub

    ' Each stored line is registered in the grid as if it had been typed.
    Private Sub Registra_Lineas(ByVal davLineas As DataView)
        ' strCtaContab carries the account, because Registra_EnGrid reads it. After each call
        ' Registra_EnGrid leaves bolNuevoCdx True, so later rows append in view order. References
        ' are blanked.
        For intJ = 0 To davLineas.Count - 1
            dr3 = davLineas.Item(intJ).Row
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

    ''' <summary>
    ''' The date limits are set before strFechaG is taken from the picker.
    ''' </summary>
    Private Sub Inicializa_forma()
        strCtaContab = ""
        Inicializar_cuenta()
        Rango_Fecha()
        strFechaG = Format(CDate(dtpFecha.Text), "yyyyMMdd")
    End Sub

    ''' <summary>
    ''' The full year is set first, so the month limits below fall inside the picker's current
    ''' range. In the current month of the current year, dates run from the first of the month up to
    ''' today. Otherwise they run up to day modDia of the operating month, with the first day
    ''' selected.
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

    ''' <summary>
    ''' Resets the whole form for a new voucher: it clears the fields and the grid, then enables
    ''' only the type selection. bolNuevoCdx True makes the next line an append.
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

    ''' <summary>
    ''' Clears the line being typed. Setting bolNuevoCdx to True makes the next registration append
    ''' a row.
    ''' </summary>
    Private Sub Inicializa_Movimiento()
        txtDebe.Text = ""
        txtHaber.Text = ""
        lblDesc.Text = ""
        Inicializa_MensajeCuenta()
        bolNuevoCdx = True
    End Sub

    Private Sub Inicializa_MensajeCuenta()
        lblMayor.Text = ""
        lblSub1.Text = ""
        lblSub2.Text = ""
        lblMayorx.Text = ""
        lblSub1x.Text = ""
        lblsub2x.Text = ""
    End Sub

End Class
