' Drives keyboard capture of a cheque voucher: the header amount, then for each movement its
' account in segments, its concept and its debit or credit. Enter or Down moves forward and Up or
' Escape moves back. The amount handler spells the figure in words and, when payables are linked,
' opens a document picker and posts the paid documents' VAT as a debit and credit pair. Segment
' handlers look up each account level through stored procedures, and the concept and amount
' handlers post the line with Registra_EnGrid and reset the entry fields. All steps share
' form-level variables such as strMon, strCtaContab, strCtaM123 and the decimal totals, so each
' handler relies on values that earlier ones left.
Imports System.Data.SqlClient
Imports System.Math
Imports System.IO.StringWriter

Partial Public Class frmChp_Poliza
    Inherits System.Windows.Forms.Form

#Region "TEXTBOX Control's Events"

    ''' <summary>
    ''' Confirms the cheque amount. An empty, zero or space-led entry goes to ValidaImporte, which
    ''' decides whether focus moves on. Any other entry is normalized and spelled in words, and with
    ''' payables linked it starts the document and VAT postings before focus goes to the first
    ''' account segment.
    ''' </summary>
    Private Sub txtImporte_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtImporte.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' Val reads only the leading number, so text such as "abc" counts as zero and goes to
            ' ValidaImporte instead of to the parse below.
            If Len(txtImporte.Text) = 0 Or Val(txtImporte.Text) = 0 Or Mid(txtImporte.Text, 1, 1) = " " Then
                If ValidaImporte() Then
                    txtCc1.Focus()
                Else
                    txtImporte.Focus()
                End If
            Else
                Try
                    ' Formatting through CDec doubles as the parse check: text CDec cannot read
                    ' raises the message, clears the box and keeps focus here without touching any
                    ' total.
                    txtImporte.Text = Format(CDec(txtImporte.Text), "#,##0.00")
                Catch ex As Exception
                    MessageBox.Show("Importe " & txtImporte.Text & " inválido. ", "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    txtImporte.Text = "" : txtImporte.Focus() : Exit Sub
                End Try
                decImporte = CDec(txtImporte.Text)
                ' The text already holds two decimals after the formatting above ("1234.567"
                ' became "1,234.57"), so decImporte reaches the words converter at cents.
                decImporte = Round(decImporte, 2)
                claImpTxt.Clase_DblImporte = decImporte
                claImpTxt.Clase_StrImporte = ""
                ' strMon "0" is national currency, so the converter gets "P" and any other value
                ' gets "D"; the closing " M.N.)" or " DLLS)" below is appended to whatever text
                ' the converter returns.
                If strMon = "0" Then
                    claImpTxt.Clase_StrMoneda = "P"
                Else
                    claImpTxt.Clase_StrMoneda = "D"
                End If
                claImpTxt.Clase_ConvierteImporteAtexto()
                modImporteTexto = claImpTxt.Clase_StrImporte
                If strMon = "0" Then
                    modImporteTexto = modImporteTexto & " M.N.)"
                Else
                    modImporteTexto = modImporteTexto & " DLLS)"
                End If
                lblImporteLetra.Text = modImporteTexto
                Activar_cuenta(True)
                ' Toolbar button 42 is enabled only when ValidaMaxMov allows more movements;
                ' otherwise its state is left as it was.
                If ValidaMaxMov() Then tbaPrincipal.Buttons(42).Enabled = True
                ErrorProv.SetError(txtImporte, "")
                'Generar documentos del cheque***********************************************************************************************************************
                If staCnxCxp = "1" Then
                    Try
                        ' The implicit conversion throws for non-numeric supplier text, leaving
                        ' intPrv at 0, which the If below reads as False, so no document picker
                        ' opens.
                        intPrv = txtProveedor.Text
                    Catch ex As Exception
                        intPrv = 0
                    End Try
                    If intPrv Then
                        'Haber del documento
                        modClavePrv = txtProveedor.Text.Trim
                        ' These module-level values feed frmChp_ConsultarDocs, shown modally;
                        ' after ShowDialog returns, the code reads modBanDoc, modConcepto and
                        ' modDavDoc.
                        modNomPrv = txtDescripcionCheque.Text.Trim
                        modDecImp = CDec(txtImporte.Text)
                        decImp = CDec(txtImporte.Text)
                        modFecHoy = dtpFecha.Value.Date.ToShortDateString
                        modStaRep = 1

                        Dim frmDoc As New frmChp_ConsultarDocs
                        frmDoc.ShowDialog()

                        ' modBanDoc False means no documents were taken, so focus returns to the
                        ' amount and the handler ends without posting anything.
                        If modBanDoc Then
                            txtConc.Text = modConcepto

                            ' Posts the whole cheque amount as a debit line with the concept
                            ' returned from the picker, then resets the entry fields the same way
                            ' txtDebe_KeyDown does.
                            txtDebe.Text = Format(CDec(txtImporte.Text), "#,##0.00")
                            txtDebe.Text = Format(CDec(txtDebe.Text), "#,##0.00")
                            txtHaber.Text = "0"
                            txtHaber.Text = Format(CDec(txtHaber.Text), "#,##0.00")
                            Registra_EnGrid()
                            Activar_cuenta(True)
                            Inicializar_cuenta()
                            Inicializa_Movimiento()
                            Activar_concepto(False)
                            Activar_cancelar(True)
                            btnBorrar.Visible = False
                            btnModificar.Visible = False
                            Registrar_MovTxtImporteDum()
                            ' When the debit total equals the cheque amount plus the credit total,
                            ' the voucher balances and the cheque movement is registered; debe
                            ' 1,160.00 against importe 1,000.00 plus haber 160.00 is a match.
                            If CDec(lblDebe.Text) = (CDec(txtImporte.Text) + CDec(lblHaber.Text)) Then
                                Registrar_MovTxtImporte()
                            End If
                            ' The eighth flag of modVecCxp switches VAT postings on; inside, the
                            ' thirteenth flag chooses VAT figured per paid document over one VAT
                            ' figure for the voucher.
                            If Mid(modVecCxp, 8, 1) = "1" Then
                                strCon = txtDescPoliza.Text.Trim
                                ' Mid keeps only the first 150 characters of the voucher
                                ' description.
                                If Len(strCon) > 150 Then strCon = Mid(strCon, 1, 150)

                                ' VAT lines take the cheque folio as their reference.
                                txtRef.Text = lblFolioCheque.Text
                                strRef = txtRef.Text
                                decDif = Nothing

                                If Mid(modVecCxp, 13, 1) = "1" Then
                                    decTotIvaX = Nothing
                                    decTotDoc = Nothing
                                    ' Binding modDavDoc to grdDoc lets the loop walk the rows
                                    ' through CurrentRowIndex, starting at row 0 and advancing one
                                    ' row per pass.
                                    grdDoc.DataSource = modDavDoc
                                    If modDavDoc.Count > 0 Then grdDoc.CurrentRowIndex = 0
                                    decSubPol = Nothing 'Subtotal del documento
                                    decIvaPol = Nothing 'Tot_iva del documento

                                    For intI = 0 To modDavDoc.Count - 1
                                        ' Each read has its own empty handler: a failed key or
                                        ' document read keeps the previous row's value, while a
                                        ' failed payment read sets decDeb to zero so the row is
                                        ' skipped.
                                        Try
                                            strClave = modDavDoc(grdDoc.CurrentRowIndex).Item("aCve")
                                        Catch ex As Exception
                                        End Try
                                        Try
                                            strDoc = modDavDoc(grdDoc.CurrentRowIndex).Item("aDoc")
                                        Catch ex As Exception
                                        End Try
                                        Try
                                            decDeb = modDavDoc(grdDoc.CurrentRowIndex).Item("aPago")
                                        Catch ex As Exception
                                            decDeb = Nothing
                                        End Try
                                        If decDeb > 0 Then
                                            'Crear un movimiento por documento
                                            strDoc = "SELECT * FROM vwDoc WHERE aDoc = " & PreparaStr(strDoc) & " AND aPrv = " & PreparaStr(txtProveedor.Text)
                                            ' The query text has replaced the document number in
                                            ' strDoc just before Leer_Doc is called, and Leer_Iva
                                            ' follows to supply decImpX and decIvaX.
                                            Leer_Doc()

                                            Leer_Iva()
                                            ' decIvaX over decImpX minus decIvaX is the document's
                                            ' VAT rate: a total of 116 with 16 of VAT gives 16 /
                                            ' 100 = 0.16. A zero or negative total gives a rate of
                                            ' 0.
                                            If decImpX > 0 Then
                                                decPivaX = decIvaX / (decImpX - decIvaX)
                                            Else
                                                decPivaX = 0
                                            End If

                                            ' Takes the VAT share out of this document's payment:
                                            ' 58 paid at 0.16 gives 58 − 58 / 1.16 = 8, which is
                                            ' added to decIvaPol.
                                            decIvaX = decDeb - (decDeb / (1 + decPivaX))
                                            decIvaPol = decIvaPol + decIvaX
                                        End If

                                        grdDoc.CurrentRowIndex = intI + 1
                                    Next

                                    ' After all rows, the summed VAT is posted once as a debit to
                                    ' modCtaIva2 and a credit to modCtaiva through
                                    ' Registra_EnGrid2; a zero sum posts nothing.
                                    decIvaX = decIvaPol
                                    If decIvaX <> 0 Then
                                        strCta = modCtaIva2 : strNom = modNomCtaIva2 : decDeb = decIvaX : decHab = Nothing : Registra_EnGrid2()
                                        strCta = modCtaiva : strNom = modNomCtaIva : decDeb = Nothing : decHab = decIvaX : Registra_EnGrid2()
                                    End If
                                Else
                                    'Un cargo por poliza = tot_imp+tot_iva
                                    ' Leer_Iva reads the paid document's voucher and total, which Leer_Doc gives the
                                    ' per-document branch; here they come from the same vwDoc row in modDavDoc.
                                    For Each drvDoc As DataRowView In modDavDoc
                                        ' Only the first document with a positive payment supplies
                                        ' the voucher number and total; if no row has one, strPolX
                                        ' and decImpX keep whatever they held before.
                                        If drvDoc("aPago") > 0 Then
                                            strPolX = drvDoc("aPol").ToString.Trim
                                            decImpX = drvDoc("aImp")
                                            Exit For
                                        End If
                                    Next
                                    Leer_Iva()
                                    ' Applies the same rate formula as the per-document branch,
                                    ' but to that single document's total.
                                    decTotDoc = decImpX
                                    If decTotDoc > 0 Then
                                        decPivaX = decIvaX / (decTotDoc - decIvaX)
                                    Else
                                        decPivaX = 0
                                    End If

                                    ' When the cheque pays a different amount than the document
                                    ' total, VAT is prorated on the cheque amount: a total of 116
                                    ' with 16 of VAT and a cheque of 58 gives 58 − 58 / 1.16 = 8.
                                    ' Equal amounts keep the document's own VAT.
                                    If decTotDoc <> decImp Then
                                        If decIvaX > 0 Then decIvaX = decImp - (decImp / (1 + decPivaX))
                                    End If
                                    ' Unlike the per-document branch, which posts any nonzero sum,
                                    ' this branch posts the pair only for a positive VAT.
                                    If decIvaX > 0 Then
                                        strCta = modCtaIva2 : strNom = modNomCtaIva2 : decDeb = decIvaX : decHab = Nothing : Registra_EnGrid2()
                                        strCta = modCtaiva : strNom = modNomCtaIva : decDeb = Nothing : decHab = decIvaX : Registra_EnGrid2() 'Registrar iva trasladado
                                    End If
                                End If
                            End If
                            decDif = Nothing
                        Else
                            txtImporte.Focus()
                            Exit Sub
                        End If

                        Try
                            intPrv = txtProveedor.Text
                        Catch ex As Exception
                            intPrv = 0
                        End Try

                        End If
                    End If
                    ' Reached after the amount is accepted, whether or not payables were linked; a
                    ' cancelled picker has already left through Exit Sub.
                    txtCc1.Focus()
                End If

        End If
    End Sub

    ''' <summary>
    ''' Swallows the Enter, Tab and Escape characters, whose navigation KeyDown handles, and accepts
    ''' only digits, control keys, the point and the minus sign; the comma cannot be typed even
    ''' though the formatted text contains it.
    ''' </summary>
    Private Sub txtImporte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtImporte.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
                Return
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtTipCam_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTipCam.LostFocus
        ' Len returning nonzero is read as True, so any text is reformatted to five decimals, e.g.
        ' "17.5" becomes "17.50000".
        If Len(txtTipCam.Text) Then txtTipCam.Text = Format(CDec(txtTipCam.Text), "#,##0.00000")
    End Sub

    Private Sub txtDescPoliza_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDescPoliza.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then txtImporte.Focus()
    End Sub

    ''' <summary>
    ''' The exchange rate is skipped for national currency ("0"); otherwise txtTipCam comes before
    ''' the amount.
    ''' </summary>
    Private Sub txtDescPoliza_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDescPoliza.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            If strMon = "0" Then
                txtImporte.Focus()
            Else
                txtTipCam.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Suppresses the characters of the navigation keys so they neither reach the text nor trigger
    ''' default handling.
    ''' </summary>
    Private Sub txtDescPoliza_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDescPoliza.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up or Escape from the concept abandons the current movement: the account is re-enabled and
    ''' cleared, and focus goes back to the first segment.
    ''' </summary>
    Private Sub txtConc_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtConc.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            'Retroceder. Inicializar movimiento
            Activar_cuenta(True)
            Inicializar_cuenta()
            Inicializa_Movimiento()
            Activar_concepto(False)
            Activar_cancelar(True)
            txtCc1.Focus()
        End If
    End Sub

    Private Sub txtConc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtConc.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtDebe.Focus()
        End If
    End Sub

    Private Sub txtConc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtConc.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then e.Handled = True
    End Sub

    Private Sub txtDebe_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDebe.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then txtConc.Focus()
    End Sub

    ''' <summary>
    ''' Confirms a debit. A zero entry is written as 0.00 and focus moves to credit, so the line
    ''' becomes a credit line. A nonzero entry is posted, the credit is forced to zero and the
    ''' voucher balance is checked per currency.
    ''' </summary>
    Private Sub txtDebe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDebe.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            If Val(txtDebe.Text) = 0 Then
                txtDebe.Text = "0"
                txtDebe.Text = Format(CDec(txtDebe.Text), "#,##0.00")
                txtHaber.Focus()
            Else
                Try
                    txtDebe.Text = Format(CDec(txtDebe.Text), "#,##0.00")
                Catch ex As Exception
                    MessageBox.Show("Importe " & txtDebe.Text & " inválido. ", "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    txtDebe.Text = "" : txtDebe.Focus() : Exit Sub
                End Try

                txtHaber.Text = "0"
                txtHaber.Text = Format(CDec(txtHaber.Text), "#,##0.00")

                ' Unless the first flag of modVecCnt is "1", a line with both sides zero is
                ' refused.
                If Mid(modVecCnt, 1, 1) <> "1" Then
                    If Val(txtDebe.Text) = 0 And Val(txtHaber.Text) = 0 Then
                        txtDebe.Focus()
                        Exit Sub
                    End If
                End If

                ' Posting order matters: the line goes into the grid, the entry fields are reset,
                ' and Registrar_MovTxtImporteDum runs before the balance check below reads lblDebe
                ' and lblHaber.
                Registra_EnGrid()
                Activar_cuenta(True)
                Inicializar_cuenta()
                Inicializa_Movimiento()
                Activar_concepto(False)
                Activar_cancelar(True)
                btnBorrar.Visible = False
                btnModificar.Visible = False
                Registrar_MovTxtImporteDum()


                Select Case strMon
                    Case "0"    'Moneda nacional
                        If CDec(lblDebe.Text) = (CDec(txtImporte.Text) + CDec(lblHaber.Text)) Then Registrar_MovTxtImporte()
                    Case "1"    'Moneda extranjera
                        ' An empty or zero exchange rate is taken as 1 and an empty credit total
                        ' as 0, so the conversions below do not fail on empty text.
                        If Val(txtTipCam.Text) = 0 Then txtTipCam.Text = "1.0000"
                        If Len(lblHaber.Text) = 0 Then lblHaber.Text = "0"
                        ' Foreign currency balances when the debit total equals the amount
                        ' converted at the rate plus the credit total: 100 at 17.50000 with 250.00
                        ' of credit gives 2,000.00.
                        strImpXtc = (CDec(txtImporte.Text) * CDec(txtTipCam.Text) + CDec(lblHaber.Text)).ToString
                        strImpXtc = Format(CDec(strImpXtc), "#,##0.00")

                        ' The totals are compared as text, so they match only because both sides
                        ' use the "#,##0.00" format.
                        If lblDebe.Text = strImpXtc Then
                            strTotDebe = lblDebe.Text

                            'Registra en par procesado el movimiento
                            Registrar_MovTxtImporte()

                            ' strRef carries the cheque folio only while Registrar_MovTxtImporte2
                            ' runs and is cleared afterwards.
                            txtRef.Text = lblFolioCheque.Text
                            strRef = txtRef.Text

                            Registrar_MovTxtImporte2()

                            strRef = ""
                        End If
                End Select
                txtCc1.Focus()
            End If
        End If
    End Sub

    Private Sub txtDebe_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDebe.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
                Return
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Once the credit holds a nonzero value, focus skips past the debit, so both sides of one line
    ''' cannot be filled from the keyboard.
    ''' </summary>
    Private Sub txtDebe_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDebe.GotFocus
        'Agilizar captura invirtiendo orden de captura
        If Val(txtHaber.Text) <> 0 Then txtHaber.Focus()
    End Sub

    Private Sub txtHaber_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHaber.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then txtDebe.Focus()
    End Sub

    ''' <summary>
    ''' Confirms a credit. Empty text keeps focus here; otherwise the debit is forced to zero, the
    ''' credit is parsed and formatted, and the line is posted. No balance check runs here, so only
    ''' debit entries trigger the voucher registration.
    ''' </summary>
    Private Sub txtHaber_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHaber.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            If Len(txtHaber.Text) = 0 Then
                txtHaber.Focus()
            Else
                ' The debit is zeroed before the credit is parsed, so an invalid credit leaves the
                ' debit at 0.00 and the credit empty.
                txtDebe.Text = "0"
                txtDebe.Text = Format(CDec(txtDebe.Text), "#,##0.00")
                Try
                    txtHaber.Text = Format(CDec(txtHaber.Text), "#,##0.00")
                Catch ex As Exception
                    MessageBox.Show("Importe " & txtHaber.Text & " inválido. ", "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    txtHaber.Text = "" : txtHaber.Focus() : Exit Sub
                End Try
                ' Applies the same zero-line rule as the debit handler, but shows a message before
                ' returning to the debit.
                If Mid(modVecCnt, 1, 1) <> "1" Then
                    If Val(txtDebe.Text) = 0 And Val(txtHaber.Text) = 0 Then
                        MessageBox.Show("Debe indicar un importe.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        txtDebe.Focus()
                        Exit Sub
                    End If
                End If

                Registra_EnGrid()
                Activar_cuenta(True)
                Inicializar_cuenta()
                Inicializa_Movimiento()
                Activar_concepto(False)
                Activar_cancelar(True)
                btnBorrar.Visible = False
                btnModificar.Visible = False

                txtCc1.Focus()
            End If
        End If
    End Sub

    Private Sub txtHaber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHaber.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
                Return
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors txtDebe_GotFocus: a nonzero debit sends focus away from the credit.
    ''' </summary>
    Private Sub txtHaber_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHaber.GotFocus
        'Agilizar captura invirtiendo orden de captura
        If Val(txtDebe.Text) <> 0 Then txtDebe.Focus()
    End Sub

    ''' <summary>
    ''' The reference field leads straight to the debit amount.
    ''' </summary>
    Private Sub txtRef_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRef.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtDebe.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Fires on each keystroke but looks up the major account only when the segment reaches
    ''' MaxLength and ValidaMaxMov allows another movement. The name is read from strCtaM123 after
    ''' Leer_NomCta; an empty name counts as not found, since VB treats a Nothing string as equal to
    ''' "".
    ''' </summary>
    Private Sub txtCc1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCc1.TextChanged
        If Len(txtCc1.Text) = txtCc1.MaxLength AndAlso ValidaMaxMov() Then
                strCtaContab = txtCc1.Text

                strNomCta = "EXEC sp_NomMayor " & PreparaStr(strCtaContab)
                Leer_NomCta()

                If strCtaM123 <> Nothing Then
                    lblMayor.Text = strCtaM123.Trim
                    lblMayorx.Text = strCtaM123.Trim
                    txtCc2.Focus()
                Else
                    MessageBox.Show("No existe la cuenta de mayor " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    txtCc1.SelectAll()
                    txtCc1.Focus()
                End If
            End If
    End Sub

    ''' <summary>
    ''' Enter moves to the second segment only with four digits; otherwise focus stays.
    ''' </summary>
    Private Sub txtCc1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc1.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            If Len(txtCc1.Text) = 4 Then
                txtCc2.Focus()
            Else
                txtCc1.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Account segments accept only digits and control keys.
    ''' </summary>
    Private Sub txtCc1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc1.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
                Return
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The sub-account key joins the first two segments with one space, e.g. "1105 0007", for
    ''' sp_NomSub. When it is not found the segment is cleared, and that change fires this handler
    ''' again at length 0, which does nothing.
    ''' </summary>
    Private Sub txtCc2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCc2.TextChanged
        If Len(txtCc2.Text) = txtCc2.MaxLength Then
            strCtaContab = txtCc1.Text & " " & txtCc2.Text
            strNomCta = "EXEC sp_NomSub " & PreparaStr(strCtaContab)
            Leer_NomCta()
            If strCtaM123 <> Nothing Then lblSub1.Text = strCtaM123.Trim : lblSub1x.Text = strCtaM123.Trim : txtCc3.Focus() Else MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Stop) : txtCc2.Text = "" : txtCc2.SelectAll() : txtCc2.Focus()
        End If
    End Sub

    Private Sub txtCc2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc2.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtCc1.Focus()
        End If
    End Sub

    Private Sub txtCc2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc2.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            'Si el valor digitable es <1000 poner ceros por el usuario
            Select Case Len(txtCc2.Text)
                ' An empty second segment means posting to the major account, which is refused
                ' after its description is read for the message.
                Case 0
                    strCtaContab = txtCc1.Text
                    Leer_CtaContab()
                    lblDesc.Text = strDesc
                    MessageBox.Show("No se permiten movimientos a nivel cuenta de mayor. " & vbCr & "La cuenta " & txtCc1.Text & " " & strDesc & vbCr & "es una cuenta de mayor. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    txtCc2.Focus() : Exit Sub
                ' Left-pads with zeros, so "7" becomes "0007"; setting Text fires TextChanged,
                ' which runs the lookup when four equals the box's MaxLength.
                Case 1, 2, 3
                    txtCc2.Text = StrDup(4 - Len(txtCc2.Text), "0") & txtCc2.Text
                Case txtCc2.MaxLength
                    txtCc3.Focus() : Exit Sub
            End Select
        End If
    End Sub

    Private Sub txtCc2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc2.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
                Return
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Focus cannot stay on the second segment while the first is empty.
    ''' </summary>
    Private Sub txtCc2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc2.GotFocus
        If Len(txtCc1.Text) = 0 Then txtCc1.Focus()
    End Sub

    ''' <summary>
    ''' The third level joins three segments, e.g. "1105 0007 0002", for sp_NomSubSub; on success
    ''' focus moves to txtCc4.
    ''' </summary>
    Private Sub txtCc3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCc3.TextChanged
        If Len(txtCc3.Text) = txtCc3.MaxLength Then
            strCtaContab = txtCc1.Text & " " & txtCc2.Text & " " & txtCc3.Text
            strNomCta = "EXEC sp_NomSubSub " & PreparaStr(strCtaContab)
            Leer_NomCta()
            If strCtaM123 <> Nothing Then lblSub2.Text = strCtaM123.Trim : lblsub2x.Text = strCtaM123.Trim : txtCc4.Focus() Else MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Stop) : txtCc3.Text = "" : txtCc3.SelectAll() : txtCc3.Focus()
        End If
    End Sub

    Private Sub txtCc3_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc3.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtCc2.Focus()

        End If
    End Sub

    Private Sub txtCc3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc3.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then

            Select Case Len(txtCc3.Text)
                ' An empty third segment means posting at the second level. Verifica_Cc sets
                ' bolExisteNivInf and bolExisteCnt, and the account is accepted only when it
                ' exists and has no lower levels; then the concept opens, otherwise the user goes
                ' back to the second or third segment.
                Case 0
                    Verifica_Cc()
                    If Not bolExisteNivInf Then
                        If bolExisteCnt Then
                            Activar_cancelar(False)
                            Exhibe_Sub1()
                            txtConc.Focus()
                        Else
                            MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                            Activar_cuenta(True)
                            txtCc2.Text = ""
                            txtCc2.Focus()
                        End If
                    Else
                        MessageBox.Show("Sólo se permiten movimientos a último nivel." & vbCr & "La cuenta " & vbCr & strCtaContab & " " & lblDesc.Text & vbCr & "tiene subcuentas. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Activar_cuenta(True)
                        txtCc3.Focus()
                    End If
                ' Pads with zeros as in the second segment, so "12" becomes "0012" and TextChanged
                ' runs the third-level lookup.
                Case 1, 2, 3
                    txtCc3.Text = StrDup(4 - Len(txtCc3.Text), "0") & txtCc3.Text
                Case txtCc3.MaxLength
                    txtCc4.Focus()
            End Select
        End If
    End Sub

    Private Sub txtCc3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc3.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
                Return
            Else
                e.Handled = True
            End If
        End If
    End Sub


#End Region

End Class
