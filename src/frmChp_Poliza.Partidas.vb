' Builds the entry lines of a check's accounting policy in a grid bound to davCdx, and fills and
' validates them with lookups against SQL Server. Each lookup opens the shared connection and runs
' a query built with PreparaStr. It copies the first row into form fields or flags, then closes
' and disposes the connection in Finally. Account keys are up to four 4-character segments
' separated by single spaces, and the text boxes, the LEFT/LEN filters and the Mid offsets 1, 6,
' 11 and 16 all depend on that layout. Rows enter the grid through Registra_EnGrid or
' Registra_EnGrid2, and each of these ends in Calcula_total, so Carga_FormatoGrid must have bound
' davCdx first.
Imports System.Data.SqlClient
Partial Public Class frmChp_Poliza
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears dasCdx, refills its tblGrid table from vwPolCdx filtered on the literal key, and
    ''' binds that table's DefaultView to grdCdx. davCdx becomes the view that every later add, edit
    ''' and total works on, so any rows held before are dropped.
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
            ' Finally runs on success and on failure, so the connection is closed and disposed
            ' either way. Each lookup sets ConnectionString again before Open.
            dapCdx.Dispose()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Splits modClaveCnt at positions 1, 6, 11 and 16, skipping the separator after each segment:
    ''' "1100 0001 0002 0003" gives 1100, 0001, 0002 and 0003. With a shorter key the later boxes
    ''' get an empty string, because Mid past the end returns one.
    ''' </summary>
    Private Sub Asigna_txtCC()
        txtCc1.Text = Mid(modClaveCnt, 1, 4)
        txtCc2.Text = Mid(modClaveCnt, 6, 4)
        txtCc3.Text = Mid(modClaveCnt, 11, 4)
        txtCc4.Text = Mid(modClaveCnt, 16, 4)
        ' Verifica_Cc reads strCtaContab rather than the text boxes, so its lookups use this
        ' spaced copy.
        strCtaContab = modClaveCnt
    End Sub
    ''' <summary>
    ''' Once any segment is filled, moves the form from account entry to concept entry. It shows
    ''' each ancestor level's description, checks for children one level down, and finally loads the
    ''' selected account's own description.
    ''' </summary>
    Private Sub Verifica_Cc()
        ' The segments are joined without separators, so the length gives the level: 4, 8, 12 or
        ' 16 characters for one to four filled boxes.
        strClave = (txtCc1.Text.Trim & txtCc2.Text.Trim & txtCc3.Text.Trim & txtCc4.Text.Trim).Trim
        If Len(strClave) <> 0 Then
            Activar_cuenta(False)
            Activar_concepto(True)
            txtRef.Text = lblFolioCheque.Text
            strRef = txtRef.Text
            Agregar_espacios()
            Inicializa_MensajeCuenta()
            ' This is the default when no child query runs: a lone major segment (length 4)
            ' matches no Case and keeps the flag True.
            bolExisteNivInf = True
            Select Case Len(strClave)
                Case 8
                    ' Each ancestor lookup saves strCtaContab, cuts it to a prefix, reads the
                    ' description and then restores it, because Leer_CtaContab always queries
                    ' strCtaContab.
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4)
                    Leer_CtaContab()
                    lblMayor.Text = strDesc
                    lblMayorx.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    ' The children of a two-segment key such as "1100 0001" (9 characters) are the
                    ' 14-character keys that start with it. Leer_NivelInf only records whether any
                    ' exist.
                    Me.strNivInf = "SELECT * FROM CntCat WHERE " & _
                                    "LEFT(CntCat_Clave,9) = " & PreparaStr(strCtaContab) & _
                                    " AND LEN(CntCat_Clave)= " & PreparaStr("14")
                    Leer_NivelInf()
                Case 12
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4)
                    Leer_CtaContab()
                    lblMayor.Text = strDesc
                    lblMayorx.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    ' The second-level prefix keeps the space at position 5, so "1100 0001 0002"
                    ' becomes "1100 0001".
                    strCtaContab = Mid(strCtaContab, 1, 4) & " " & Mid(strCtaContab, 6, 4)
                    Leer_CtaContab()
                    lblSub1.Text = strDesc
                    lblSub1x.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    ' Same child test one level deeper: a 14-character prefix with 19-character
                    ' children.
                    Me.strNivInf = "SELECT * FROM CntCat WHERE " & _
                                    "LEFT(CntCat_Clave,14) = " & PreparaStr(strCtaContab) & _
                                    " AND LEN(CntCat_Clave)= " & PreparaStr("19")
                    Leer_NivelInf()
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
                    ' A four-segment key is the deepest level, so no child query runs and the flag
                    ' is cleared directly.
                    bolExisteNivInf = False
            End Select


            ' strCtaContab holds the full key again here, so this reads the selected account's own
            ' description. A missing account leaves lblDesc empty.
            Leer_CtaContab()
            lblDesc.Text = strDesc
            txtDebe.Focus()
        Else
            ' Nothing was typed, so focus returns to the first segment and no state changes.
            txtCc1.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Shows the name of the major account in txtCc1 via sp_NomMayor; Leer_NomCta returns the name
    ''' through strCtaM123. VB compares a String with Nothing as an empty string, so an empty name
    ''' also blanks the label. This overwrites strCtaContab with the partial key.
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
    ''' Same pattern with the first two segments joined by one space, via sp_NomSub.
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
    ''' Three-segment version of the same pattern, via sp_NomSubSub.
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
    ''' Looks up the concept whose key is modClaveConc and copies column 1, trimmed, into strConc.
    ''' bolExisteConPol reports whether it was found; when it isn't, strConc keeps its previous
    ''' value.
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
                    ' Leaving from inside Try still runs Finally, so only the first row is used
                    ' and the reader and connection are still closed.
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
    ''' Runs the query prepared in strNivInf on the second connection and only tests whether it
    ''' returns rows, setting bolExisteNivInf. No row data is read, and any failure shows the
    ''' message and leaves the flag False.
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
    ''' Reads the catalog row whose key equals strCtaContab exactly, spaces included, and puts
    ''' column 1 in strDesc. strDesc is emptied first, so a missing key or a failed query gives an
    ''' empty description instead of the previous account's.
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
    ''' Checks the policy type typed in txtTip. When it is found, shows its description and the next
    ''' folio for the operating month.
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
                    ' Must run while darTipPol is positioned on this row, because Leer_Folio reads
                    ' the month counters straight from the open reader.
                    Leer_Folio()
                    ' Left-pads the folio to six digits, so 42 becomes "000042". A folio of seven
                    ' or more digits passes StrDup a negative count, which throws an exception
                    ' that the Catch shows as a message.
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
    ''' <summary>
    ''' Maps modMesOpe "01" to "12" onto reader columns 2 to 13 and adds one to that month's stored
    ''' counter; for "03" it reads column 4. Any other month value leaves intFol unchanged.
    ''' </summary>
    Private Sub Leer_Folio()
        Select Case modMesOpe
            Case "01"
                intFol = darTipPol.GetInt32(2) + 1
            Case "02"
                intFol = darTipPol.GetInt32(3) + 1
            Case "03"
                intFol = darTipPol.GetInt32(4) + 1
            Case "04"
                intFol = darTipPol.GetInt32(5) + 1
            Case "05"
                intFol = darTipPol.GetInt32(6) + 1
            Case "06"
                intFol = darTipPol.GetInt32(7) + 1
            Case "07"
                intFol = darTipPol.GetInt32(8) + 1
            Case "08"
                intFol = darTipPol.GetInt32(9) + 1
            Case "09"
                intFol = darTipPol.GetInt32(10) + 1
            Case "10"
                intFol = darTipPol.GetInt32(11) + 1
            Case "11"
                intFol = darTipPol.GetInt32(12) + 1
            Case "12"
                intFol = darTipPol.GetInt32(13) + 1
        End Select
    End Sub
    ''' <summary>
    ''' Writes the entry fields into the grid, as a new row when bolNuevoCdx is True or over the row
    ''' at grdCdx.CurrentRowIndex otherwise, then retotals. The exchange rate is fixed at 1, the
    ''' UUID is empty, and the RFC comes from the beneficiary box.
    ''' </summary>
    Private Sub Registra_EnGrid()

        Activar_imprimir(True)
        '----------------------------------------
        '    TIPO DE CAMBIO EN GRID CDX
        Try
            decTc = 1
        Catch exc As Exception
            decTc = 1
        End Try

        '    RFC ASIGNADO EN GRID CDX
        Try
            strRfc = txtRfcBenef.Text.Trim
        Catch exc As Exception
            strRfc = ""
        End Try


        '    UUID ASIGNADO EN GRID CDX
        Try
            strUuid = ""
        Catch exc As Exception
            strUuid = ""
        End Try

        '    MODIFICACION PARA AGREGAR UUID EN CONCEPTO
        strDes = txtConc.Text.Trim & " " & strUuid
        ' The concept plus UUID is capped at 150 characters.
        If Len(strDes) > 150 Then
            strDes = Mid(strDes, 1, 150)
        End If



        If bolNuevoCdx = True Then
            Try
                With davCdx.AddNew
                    .BeginEdit()
                    .Item("aCta") = strCtaContab.Trim
                    .Item("aNom") = lblDesc.Text.Trim
                    .Item("aDes") = txtConc.Text.Trim
                    ' Debit and credit are stored as the text-box strings, and Calcula_total
                    ' converts them back with CDec, so they must hold numbers it can parse.
                    .Item("aDeb") = txtDebe.Text
                    .Item("aHab") = txtHaber.Text
                    .Item("aRef") = txtRef.Text
                    '----------------------------------------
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
                    ' The edit path targets whichever row the grid has selected, so the selection
                    ' must not move between picking the row and saving it.
                    .Item(grdCdx.CurrentRowIndex).Item("aCta") = strCtaContab.Trim
                    .Item(grdCdx.CurrentRowIndex).Item("aNom") = lblDesc.Text.Trim
                    .Item(grdCdx.CurrentRowIndex).Item("aDes") = txtConc.Text.Trim
                    .Item(grdCdx.CurrentRowIndex).Item("aDeb") = txtDebe.Text
                    .Item(grdCdx.CurrentRowIndex).Item("aHab") = txtHaber.Text
                    .Item(grdCdx.CurrentRowIndex).Item("aRef") = txtRef.Text
                    '----------------------------------------
                    .Item(grdCdx.CurrentRowIndex).Item("aUuidCdx") = strUuid
                    .Item(grdCdx.CurrentRowIndex).Item("aRfcCdx") = strRfc
                    .Item(grdCdx.CurrentRowIndex).Item("aTcCdx") = decTc
                End With
            Catch exc As Exception
                MessageBox.Show(exc.Message)
            End Try
        End If

        Calcula_total()

        ' Resetting the flag makes the next save an insert unless something sets it False again
        ' first.
        bolNuevoCdx = True
    End Sub
    ''' <summary>
    ''' Adds a row from the variables strCta, strNom, strCon, decDeb, decHab and strRef instead of
    ''' the form fields. Only the six base columns are filled, leaving UUID, RFC and exchange rate
    ''' unset; then it retotals and resets bolNuevoCdx.
    ''' </summary>
    Private Sub Registra_EnGrid2()


        If bolNuevoCdx = True Then
            Try
                With davCdx.AddNew
                    .BeginEdit()
                    .Item("aCta") = strCta.Trim
                    .Item("aNom") = strNom.Trim
                    .Item("aDes") = strCon.Trim
                    .Item("aDeb") = decDeb
                    .Item("aHab") = decHab
                    .Item("aRef") = strRef.Trim
                    .EndEdit()
                End With
            Catch exc As Exception
                MessageBox.Show(exc.Message)
            End Try
        Else
            Try

            Catch exc As Exception
                MessageBox.Show(exc.Message)
            End Try
        End If


        Calcula_total()

        bolNuevoCdx = True
    End Sub

    ''' <summary>
    ''' Resums debit and credit over every row of davCdx by moving the grid's selected row up from 0
    ''' and reading the row at the current index. It then shows the row count and both totals.
    ''' </summary>
    Private Sub Calcula_total()
        decDebe = 0
        decHaber = 0

        intReg = davCdx.Count

        grdCdx.CurrentRowIndex = 0
        ' With three rows whose debits are 100, 0 and 50, the loop reads indexes 0, 1 and 2 and
        ' decDebe ends at 150. The last pass moves the index to 3 before the final step selects
        ' the last row.
        For intI = 1 To intReg
            decDebe = decDebe + CDec(davCdx.Item(grdCdx.CurrentRowIndex).Item("aDeb"))
            decHaber = decHaber + CDec(davCdx.Item(grdCdx.CurrentRowIndex).Item("aHab"))
            grdCdx.CurrentRowIndex = intI
        Next

        lblReg.Text = davCdx.Count.ToString

        lblDebe.Text = Format(decDebe, "#,##0.00")
        lblHaber.Text = Format(decHaber, "#,##0.00")

        ' Balance is judged on the formatted two-decimal strings, so totals that differ only after
        ' the second decimal count as equal. Button 40 is enabled only while debit and credit
        ' differ.
        If lblDebe.Text = lblHaber.Text Then
            tbaPrincipal.Buttons(40).Enabled = False
        Else
            tbaPrincipal.Buttons(40).Enabled = True
        End If

        ' Re-enables the date picker only once no rows remain; nothing here disables it.
        If Val(lblReg.Text) = 0 Then
            dtpFecha.Enabled = True
        End If

        ' Selects the last row; with an empty view the index becomes -1.
        grdCdx.CurrentRowIndex = intReg - 1
    End Sub
    ''' <summary>
    ''' Builds the balancing line for the check account strCtaContabCh. Its trimmed length of 4, 9,
    ''' 14 or 19 tells how many segments to fill. The first sp_NomSub call gates everything: if no
    ''' name comes back, nothing happens.
    ''' </summary>
    Private Sub Registrar_MovTxtImporte()
        strNomCta = "EXEC sp_NomSub " & PreparaStr(strCtaContabCh.Trim)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            ' Each Case reads the name again with that level's procedure, so strCtaM123 ends up
            ' holding the name for the matching level.
            Select Case Len(strCtaContabCh.Trim)
                Case 4
                    strNomCta = "EXEC sp_NomMayor " & PreparaStr(strCtaContabCh.Trim)
                    Leer_NomCta()
                    txtCc1.Text = Mid(strCtaContabCh, 1, 4)
                Case 9
                    txtCc1.Text = Mid(strCtaContabCh, 1, 4)
                    txtCc2.Text = Mid(strCtaContabCh, 6, 4)
                    strNomCta = "EXEC sp_NomSub " & PreparaStr(strCtaContabCh.Trim)
                    Leer_NomCta()
                Case 14
                    txtCc1.Text = Mid(strCtaContabCh, 1, 4)
                    txtCc2.Text = Mid(strCtaContabCh, 6, 4)
                    txtCc3.Text = Mid(strCtaContabCh, 11, 4)
                    strNomCta = "EXEC sp_NomSubSub " & PreparaStr(strCtaContabCh.Trim)
                    Leer_NomCta()
                Case 19
                    txtCc1.Text = Mid(strCtaContabCh, 1, 4)
                    txtCc2.Text = Mid(strCtaContabCh, 6, 4)
                    txtCc3.Text = Mid(strCtaContabCh, 11, 4)
                    txtCc4.Text = Mid(strCtaContabCh, 16, 4)
                    strNomCta = "EXEC sp_NomSubSubSub " & PreparaStr(strCtaContabCh.Trim)
                    Leer_NomCta()
            End Select

            ' The concept joins the check description and the reference after an F/ marker.
            txtConc.Text = txtDescripcionCheque.Text & "   F/" & txtRef.Text
            lblDesc.Text = strCtaM123.Trim

            ' When strMon is "0", the amount is the difference between the grid's current totals,
            ' parsed back from the labels. Otherwise the whole txtImporte goes to credit, and the
            ' method returns after Proceso_BorraModifica without setting strCtaContab or changing
            ' button 42.
            If strMon = "0" Then
                decDeb = CDec(lblDebe.Text)
                decHab = CDec(lblHaber.Text)
            Else
                decDeb = 0
                decHab = CDec(txtImporte.Text)
                txtDebe.Text = "0"
                txtDebe.Text = Format(CDec(txtDebe.Text), "#,##0.00")
                txtHaber.Text = Format(CDec(txtImporte.Text), "#,##0.00")
                Proceso_BorraModifica()
                Exit Sub
            End If

            ' The difference goes on the smaller side so the totals balance: debit 1,000.00 and
            ' credit 400.00 give 600.00 in credit and 0.00 in debit. Equal totals take the Else
            ' branch and leave both at 0.00.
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

            strCtaContab = strCtaContabCh
            Proceso_BorraModifica()
            tbaPrincipal.Buttons(42).Enabled = False
            txtCc1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Same as Registrar_MovTxtImporte, except that it leaves txtConc unchanged, finishes with
    ''' Proceso_BorraModificaDum, and never copies the account into strCtaContab or disables button
    ''' 42.
    ''' </summary>
    Private Sub Registrar_MovTxtImporteDum()
        strNomCta = "EXEC sp_NomSub " & PreparaStr(strCtaContabCh.Trim)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            Select Case Len(strCtaContabCh.Trim)
                Case 4
                    strNomCta = "EXEC sp_NomMayor " & PreparaStr(strCtaContabCh.Trim)
                    Leer_NomCta()
                    txtCc1.Text = Mid(strCtaContabCh, 1, 4)
                Case 9
                    txtCc1.Text = Mid(strCtaContabCh, 1, 4)
                    txtCc2.Text = Mid(strCtaContabCh, 6, 4)
                    strNomCta = "EXEC sp_NomSub " & PreparaStr(strCtaContabCh.Trim)
                    Leer_NomCta()
                Case 14
                    txtCc1.Text = Mid(strCtaContabCh, 1, 4)
                    txtCc2.Text = Mid(strCtaContabCh, 6, 4)
                    txtCc3.Text = Mid(strCtaContabCh, 11, 4)
                    strNomCta = "EXEC sp_NomSubSub " & PreparaStr(strCtaContabCh.Trim)
                    Leer_NomCta()
                Case 19
                    txtCc1.Text = Mid(strCtaContabCh, 1, 4)
                    txtCc2.Text = Mid(strCtaContabCh, 6, 4)
                    txtCc3.Text = Mid(strCtaContabCh, 11, 4)
                    txtCc4.Text = Mid(strCtaContabCh, 16, 4)
                    strNomCta = "EXEC sp_NomSubSubSub " & PreparaStr(strCtaContabCh.Trim)
                    Leer_NomCta()
            End Select
            lblDesc.Text = strCtaM123.Trim
            If strMon = "0" Then
                decDeb = CDec(lblDebe.Text)
                decHab = CDec(lblHaber.Text)
            Else
                decDeb = 0
                decHab = CDec(txtImporte.Text)
                txtDebe.Text = "0"
                txtDebe.Text = Format(CDec(txtDebe.Text), "#,##0.00")
                txtHaber.Text = Format(CDec(txtImporte.Text), "#,##0.00")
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

End Class
