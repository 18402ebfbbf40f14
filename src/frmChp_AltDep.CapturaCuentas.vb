' Drives keyboard entry of one accounting line on this deposit/cheque form. Account segments
' txtCc1 to txtCc4 are each looked up in the database as soon as they fill. The line then takes a
' concept, a reference and a debit or credit amount, and txtHaber's Enter posts it through
' Registra_EnGrid. Lookups share form-level strings: strNomCta must hold the EXEC text before
' Leer_NomCta runs, and the name is read back from strCtaM123 afterwards. Leer_Prv loads a
' supplier and writes the supplier's account into the four segment boxes; each assignment fires
' that box's TextChanged validation in turn.
Option Strict Off
Option Explicit On 

Imports System.Data.SqlClient

Partial Public Class frmChp_AltDep
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter or Down in the credit box ends amount entry for the current line. A zero credit hands
    ''' focus to the debit box. A non-zero credit posts the line, re-arms the account boxes and may
    ''' add the cheque's own counter-entries once the totals balance.
    ''' </summary>
    Private Sub txtHaber_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHaber.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' Val reads only the leading number, so blank or non-numeric text counts as zero and
            ' takes this branch, while "1,500.00" reads as 1 and does not.
            If Val(txtHaber.Text) = 0 Then
                txtHaber.Text = "0"
                ' Rewrites the zero as "0.00" so the box shows the same format as every posted
                ' amount.
                txtHaber.Text = Format(CDec(Me.txtHaber.Text), "#,##0.00")
                txtDebe.Focus()
            Else
                Try
                    ' CDec fails on text such as "1.2.3" or "--5", which the KeyPress filter still
                    ' lets through; the box is then cleared and the handler stops without posting.
                    txtHaber.Text = Format(CDec(Me.txtHaber.Text), "#,##0.00")
                Catch ex As Exception
                    MessageBox.Show("Importe " & txtHaber.Text & " inválido. ", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtHaber.Text = ""
                    txtHaber.Focus()
                    Exit Sub
                End Try
                ' The debit is forced to 0.00, so the line carries only the credit that was typed.
                txtDebe.Text = "0"
                txtDebe.Text = Format(CDec(txtDebe.Text), "#,##0.00")
                ' A credit that formats to zero can still reach here: "0.001" becomes "0.00", so
                ' both sides read 0. The line is then refused unless the first character of
                ' modVecCnt is "1".
                If Mid(modVecCnt, 1, 1) <> "1" AndAlso (Val(txtHaber.Text) = 0 And Val(txtDebe.Text) = 0) Then
                    txtHaber.Focus()
                    Exit Sub
                Else
                    ' Posts the line, then resets the account, movement and concept boxes for the
                    ' next entry; the Borrar and Modificar buttons are hidden because no existing
                    ' row is selected.
                    Registra_EnGrid()
                    Activar_cuenta(True)
                    Inicializar_cuenta()
                    Inicializa_Movimiento()
                    Activar_concepto(False)
                    Activar_cancelar(True)
                    btnBorrar.Visible = False
                    btnModificar.Visible = False

                    Registrar_MovTxtImporteDum()

                    ' strMon selects the balance test: "0" compares totals directly and "1"
                    ' converts the cheque amount with the exchange rate first.
                    Select Case strMon
                        Case "0"
                            ' Registers the cheque movement only when the credit total equals the
                            ' cheque amount plus the debit total, i.e. the entry has just
                            ' balanced.
                            If CDec(Me.lblHaber.Text) = CDec(Me.txtImporte.Text) + CDec(lblDebe.Text) Then
                                Registrar_MovTxtImporte()
                            End If

                        Case "1"
                            ' A missing or zero exchange rate is treated as 1.0000 so the product
                            ' below is not zero.
                            If Val(txtTipCam.Text) = 0 Then txtTipCam.Text = "1.0000"
                            If Len(lblDebe.Text) = 0 Then lblDebe.Text = "0"
                            ' Example: importe 100, tipo de cambio 17.5 and lblDebe 0 give 1750,
                            ' formatted below as "1,750.00".
                            strImpXtc = (CDec(txtImporte.Text) * CDec(txtTipCam.Text) + CDec(lblDebe.Text)).ToString
                            strImpXtc = Format(CDec(strImpXtc), "#,##0.00")
                            ' The comparison is textual, so lblHaber must carry exactly the
                            ' "#,##0.00" format for a balanced entry to match.
                            If lblHaber.Text = strImpXtc Then
                                strTotHaber = Me.lblHaber.Text
                                Registrar_MovTxtImporte()
                                ' Restores the reference kept in strRef before the second
                                ' registration, then clears strRef so it is not reused on a later
                                ' entry.
                                Me.txtRef.Text = strRef
                                Registrar_MovTxtImporte2()
                                strRef = ""
                            End If
                    End Select
                End If
                ' Reached only after a line was posted; entry restarts at the first account
                ' segment.
                txtCc1.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter, Tab and Escape are swallowed so they insert nothing; digits, control keys such as
    ''' Backspace, "." and "-" pass; everything else is discarded.
    ''' </summary>
    Private Sub txtHaber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHaber.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Once the debit box holds a non-zero amount, focus is sent back there instead of letting the
    ''' credit be edited. A formatted "0.00" reads as 0 and does not redirect.
    ''' </summary>
    Private Sub txtHaber_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHaber.GotFocus
        If Val(txtDebe.Text) <> 0 Then
            txtDebe.Focus()
        End If
    End Sub

    Private Sub txtRef_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRef.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtDebe.Focus()
        End If
    End Sub

    Private Sub txtCc1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc1.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then

            ' Focus leaves the first segment only when it holds exactly four characters.
            If Len(txtCc1.Text) = 4 Then
                txtCc2.Focus()
            Else
                txtCc1.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only digits and control keys reach the text, so account segments stay numeric.
    ''' </summary>
    Private Sub txtCc1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc1.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtCc1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc1.TextChanged
        ' Runs on every change, typed or assigned by code, but acts only when the segment reaches
        ' its MaxLength.
        If Len(txtCc1.Text) = txtCc1.MaxLength Then

            ' The major account is looked up only when ValidaMaxMov returns True; otherwise
            ' nothing here changes.
            If ValidaMaxMov() Then

                strCtaContab = txtCc1.Text
                strNomCta = "EXEC sp_NomMayor " & PreparaStr(strCtaContab)
                Leer_NomCta()

                ' In Visual Basic a string equals Nothing when it is Nothing or empty, so an empty
                ' name result is also treated as a missing account.
                If Not (strCtaM123 = Nothing) Then
                    lblMayor.Text = strCtaM123.Trim
                    lblMayorx.Text = strCtaM123.Trim
                    txtCc2.Focus()
                Else
                    MessageBox.Show("No existe la cuenta de mayor " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' The invalid segment is kept but selected, so the next keystroke replaces it.
                    txtCc1.SelectAll()
                    txtCc1.Focus()
                    Return
                End If

            End If
        End If
    End Sub

    Private Sub txtCc2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc2.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Dim lonCad As Integer
            lonCad = Len(txtCc2.Text)
            ' An empty second segment means the user stopped at the major account, which cannot
            ' take movements. Its description is still shown before the refusal.
            If lonCad = 0 Then
                strCtaContab = txtCc1.Text
                Leer_CtaContab()
                lblDesc.Text = strDesc
                MessageBox.Show("No se permiten movimientos a nivel cuenta de mayor. " & vbCr & "La cuenta " & txtCc1.Text & " " & strDesc & vbCr & "es una cuenta de mayor. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtCc2.Focus()
            ElseIf lonCad = 1 OrElse lonCad = 2 OrElse lonCad = 3 Then
                ' Left-pads short input with zeros, e.g. "7" becomes "0007". The new text then
                ' goes through txtCc2_TextChanged like typed input.
                txtCc2.Text = StrDup(4 - Len(txtCc2.Text), "0") & txtCc2.Text
            ElseIf lonCad = txtCc2.MaxLength Then
                txtCc3.Focus()
            End If
        End If
    End Sub

    Private Sub txtCc2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc2.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtCc2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc2.GotFocus
        ' The second segment cannot be edited before a major account is entered.
        If Len(txtCc1.Text) = 0 Then
            txtCc1.Focus()
        End If
    End Sub

    Private Sub txtCc2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc2.KeyUp
        ' Up or Escape steps back one segment; txtCc3 and txtCc4 follow the same rule.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtCc1.Focus()
        End If
    End Sub

    Private Sub txtCc2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc2.TextChanged
        If Len(txtCc2.Text) = txtCc2.MaxLength Then

            ' Segments are joined with one space, giving the 4, 9, 14 and 19 character account
            ' forms that Registrar_MovTxtImporteX also expects.
            strCtaContab = txtCc1.Text & " " & txtCc2.Text
            strNomCta = "EXEC sp_NomSub " & PreparaStr(strCtaContab)
            Leer_NomCta()

            If Not (strCtaM123 = Nothing) Then
                lblSub1.Text = strCtaM123.Trim
                lblSub1x.Text = strCtaM123.Trim
                txtCc3.Focus()
            Else
                MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Unlike the first segment, an unknown sub-account is cleared; the cleared text is
                ' shorter than MaxLength, so this handler does nothing on that change.
                txtCc2.Text = ""
                txtCc2.SelectAll()
                txtCc2.Focus()
                Return
            End If


        End If
    End Sub

    Private Sub txtCc3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc3.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Dim lonCad As Integer
            lonCad = Len(txtCc3.Text)
            ' An empty third segment means the account ends at the second level. Verifica_Cc is
            ' called first because the two flags read below are only checked after it.
            If lonCad = 0 Then
                Verifica_Cc()
                ' Posting is allowed only on an existing account that has no lower level; a parent
                ' account is refused and focus stays here.
                If Not (bolExisteNivInf) Then
                    If bolExisteCnt Then
                        Activar_cancelar(False)
                        Exhibe_Sub1()
                        txtConc.Focus()
                    Else
                        MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Activar_cuenta(True)
                        txtCc2.Text = ""
                        txtCc2.Focus()
                    End If
                Else
                    MessageBox.Show("Sólo se permiten movimientos a último nivel." & vbCr & "La cuenta " & vbCr & strCtaContab & " " & lblDesc.Text & vbCr & "tiene subcuentas. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Activar_cuenta(True)
                    txtCc3.Focus()
                End If
            ElseIf lonCad = 1 OrElse lonCad = 2 OrElse lonCad = 3 Then
                txtCc3.Text = StrDup(4 - Len(txtCc3.Text), "0") & txtCc3.Text
            ElseIf lonCad = txtCc3.MaxLength Then
                txtCc4.Focus()
            End If
        End If
    End Sub

    Private Sub txtCc3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc3.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtCc3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc3.GotFocus
        ' Sends focus back to the earliest incomplete segment. A first segment of any length other
        ' than four forces the second to be re-entered.
        If Len(txtCc2.Text) = 0 Then
            If Len(txtCc1.Text) = 0 Then
                txtCc1.Focus()
            ElseIf Len(txtCc1.Text) = 4 Then
                txtCc2.Focus()
            Else
                txtCc2.Text = ""
                txtCc2.Focus()
            End If
        ElseIf Len(txtCc1.Text) = 4 Then
            txtCc3.Focus()
        Else
            txtCc2.Text = ""
            txtCc2.Focus()
        End If
    End Sub

    Private Sub txtCc3_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc3.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtCc2.Focus()
        End If
    End Sub

    Private Sub txtCc3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc3.TextChanged
        If Len(txtCc3.Text) = txtCc3.MaxLength Then

            strCtaContab = txtCc1.Text & " " & txtCc2.Text & " " & txtCc3.Text
            strNomCta = "EXEC sp_NomSubSub " & PreparaStr(strCtaContab)
            Leer_NomCta()

            If Not (strCtaM123 = Nothing) Then
                lblSub2.Text = strCtaM123.Trim
                lblsub2x.Text = strCtaM123.Trim
                txtCc4.Focus()
            Else
                MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtCc3.Text = ""
                txtCc3.SelectAll()
                txtCc3.Focus()
                Return
            End If
        End If
    End Sub

    Private Sub txtCc4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc4.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Dim lonCad As Integer
            lonCad = Len(txtCc4.Text)
            ' Same last-level rule as txtCc3, applied to an account that ends at the third
            ' segment.
            If lonCad = 0 Then
                Verifica_Cc()
                If Not (bolExisteNivInf) Then
                    If bolExisteCnt Then
                        Activar_cancelar(False)
                        Exhibe_Sub2()
                        txtConc.Focus()
                    Else
                        MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Activar_cuenta(True)
                        txtCc4.Text = ""
                        txtCc4.Focus()
                    End If
                Else
                    MessageBox.Show("Sólo se permiten movimientos a último nivel." & vbCr & "La cuenta " & vbCr & strCtaContab & " " & lblDesc.Text & vbCr & "tiene subcuentas. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Activar_cuenta(True)
                    txtCc4.Focus()
                End If
            ElseIf lonCad = 1 OrElse lonCad = 2 OrElse lonCad = 3 Then
                txtCc4.Text = StrDup(4 - Len(txtCc4.Text), "0") & txtCc4.Text
            ElseIf lonCad = txtCc4.MaxLength Then
                ' A complete fourth segment is already the deepest level, so the details are shown
                ' and entry moves straight to the concept.
                Exhibe_Sub2()
                Verifica_Cc()
                txtConc.Focus()
            End If
        End If
    End Sub

    Private Sub txtCc4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc4.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            ' Allowed keys are also passed to the form's own OnKeyPress, which raises the form's
            ' KeyPress event with the same arguments.
            MyBase.OnKeyPress(e)
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtCc4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc4.GotFocus
        ' Focus is redirected only when the third segment is empty, to the first empty segment
        ' before it.
        If Len(txtCc3.Text) = 0 Then
            If Len(txtCc2.Text) = 0 Then
                If Len(txtCc1.Text) = 0 Then
                    txtCc1.Focus()
                Else
                    txtCc2.Focus()
                End If
            Else
                txtCc3.Focus()
            End If
        End If
    End Sub

    Private Sub txtCc4_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc4.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtCc3.Focus()
        End If
    End Sub

    Private Sub txtCc4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc4.TextChanged
        If Len(txtCc4.Text) = txtCc4.MaxLength Then
            ' The full account has four segments, 19 characters with separators. Its name goes
            ' straight to lblDesc, and the cancel button is switched off once a valid account is
            ' chosen.
            strCtaContab = txtCc1.Text & " " & txtCc2.Text & " " & txtCc3.Text & " " & txtCc4.Text
            strNomCta = "EXEC sp_NomSubSubSub " & PreparaStr(strCtaContab)
            Leer_NomCta()
            If Not (strCtaM123 = Nothing) Then
                lblDesc.Text = strCtaM123.Trim
                Exhibe_Sub2()
                Verifica_Cc()
                Activar_cancelar(False)
                txtConc.Focus()
            Else
                MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtCc4.Text = ""
                txtCc4.SelectAll()
                txtCc4.Focus()
                Return
            End If
        End If
    End Sub

    Private Sub txtProveedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProveedor.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' Left-pads the supplier key to five characters, e.g. "42" becomes "00042". The padded
            ' text reaches txtProveedor_TextChanged like typed input.
            txtProveedor.Text = StrDup(5 - Len(txtProveedor.Text), "0") & txtProveedor.Text
        End If
    End Sub

    Private Sub txtProveedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtProveedor.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            MyBase.OnKeyPress(e)
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtProveedor_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProveedor.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            Proceso_Cancelar()
        End If
    End Sub

    Private Sub txtProveedor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProveedor.TextChanged
        ' The supplier is looked up only when modStaCnx is 1 and the key has reached MaxLength.
        ' Failure marks the box through ErrorProv and beeps, and focus stays on the key.
        If modStaCnx = 1 Then
            If Len(txtProveedor.Text) = txtProveedor.MaxLength Then

                modClavePrv = txtProveedor.Text
                Leer_Prv()

                If bolExistePrv Then
                    txtDescPoliza.Focus()
                Else
                    ErrorProv.SetError(txtProveedor, "No existe el proveedor")
                    Beep()
                    txtProveedor.Focus()
                End If

            End If
        End If
    End Sub

    Private Sub mncPrv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mncPrv.Click
        Dim frmCatPrv As New frmChp_ConsultarProveedores
        frmCatPrv.ShowDialog()
        ' The catalog dialog returns its choice through modClavePrv; an empty value means nothing
        ' was picked.
        If modClavePrv = "" Then
            txtProveedor.Focus()
            Exit Sub
        Else
            ' Assigning the key may already trigger the lookup in txtProveedor_TextChanged. The
            ' explicit Leer_Prv call loads the supplier whatever modStaCnx or the key length is.
            txtProveedor.Text = modClavePrv
            Leer_Prv()
            txtDescPoliza.Focus()
        End If
    End Sub

    Private Sub mnuAltPrv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAltPrv.Click
        Dim frmAltProv As New frmChp_AltaProv
        frmAltProv.ShowDialog()
        ' Only focus is restored; a supplier added in the dialog is not loaded into this form
        ' here.
        txtProveedor.Focus()
    End Sub

    ''' <summary>
    ''' Loads the supplier whose key is in modClavePrv. It fills the cheque description, proposes
    ''' the supplier's account in the segment boxes and, for strMon "1", keeps a complementary
    ''' account. bolExistePrv ends True only when a row was read.
    ''' </summary>
    Private Sub Leer_Prv()
        Try
            bolExistePrv = False
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            ' Columns are read below by ordinal (2, 16 and 18), so they depend on the column order
            ' that SELECT * returns from OpePrv.
            strPrv = "SELECT * FROM OpePrv WHERE OpePrv_Cve = " & PreparaStr(modClavePrv)
            cmdPrv = New SqlCommand(strPrv, cnnBDOpe)
            dapPrv.SelectCommand = New SqlCommand(strPrv, cnnBDOpe)
            darPrv = cmdPrv.ExecuteReader
            ' Only the first matching row is used.
            If darPrv.HasRows Then
                If darPrv.Read Then
                    Try
                        ' GetString throws on a null column; the description then falls back to
                        ' empty instead of aborting the load.
                        txtDescripcionCheque.Text = darPrv.GetString(2).Trim
                    Catch ex As Exception
                        txtDescripcionCheque.Text = ""
                    End Try
                    Try
                        strCtaContabPv = darPrv.GetString(16).Trim
                        ' Mid starts at 1, 6, 11 and 16 to skip the single-space separators, e.g.
                        ' "1102 0001 0003 0000" gives 1102, 0001, 0003 and 0000. Each assignment
                        ' fires that box's TextChanged lookup.
                        txtCc1.Text = Mid(strCtaContabPv, 1, 4)
                        txtCc2.Text = Mid(strCtaContabPv, 6, 4)
                        txtCc3.Text = Mid(strCtaContabPv, 11, 4)
                        txtCc4.Text = Mid(strCtaContabPv, 16, 4)
                        strCtaContab = strCtaContabPv
                        Leer_CtaContab()
                        lblDesc.Text = strDesc
                    Catch ex As Exception
                        ' Without a readable account, no account is proposed.
                        strCtaContab = ""
                        strCtaContabPv = ""
                    End Try
                    ' The complementary account in column 18 is read only when strMon is "1", and
                    ' both copies are cleared if it cannot be read.
                    If strMon = "1" Then
                        Try
                            StrCtaComp = darPrv.GetString(18).Trim
                            strCtaCompCh = StrCtaComp
                        Catch ex As Exception
                            StrCtaComp = ""
                            strCtaCompCh = ""
                        End Try
                    Else
                        ' Here only StrCtaComp is cleared; strCtaCompCh keeps whatever an earlier
                        ' supplier left in it.
                        StrCtaComp = ""
                    End If
                    ' Set last, so the flag stays False if the account or any earlier step threw.
                    bolExistePrv = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' The command, adapter, reader and connection are released on every path, including
            ' after an error message.
            cmdPrv.Dispose()
            dapPrv.Dispose()
            If Not darPrv Is Nothing Then darPrv.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds and posts the cheque account's own line: concept from the cheque description,
    ''' reference from the cheque folio, credit 0.00 and the cheque amount as debit. The form is
    ''' then reset exactly as after a typed credit.
    ''' </summary>
    Private Sub Registrar_MovTxtImporteX()
        ' Módulo de registrar movimiento desde el cuadro de importe
        ' correspondiente a la cuenta de cheques
        Select Case Len(strCtaContabCh.Trim)
            ' The trimmed account length picks the lookup level: 4, 9, 14 or 19 characters for
            ' levels one to four. Any other length leaves strNomCta as the last query set.
            Case 4
                strNomCta = "EXEC sp_NomMayor " & PreparaStr(strCtaContabCh.Trim)
            Case 9
                strNomCta = "EXEC sp_NomSub " & PreparaStr(strCtaContabCh.Trim)
            Case 14
                strNomCta = "EXEC sp_NomSubSUb " & PreparaStr(strCtaContabCh.Trim)
            Case 19
                strNomCta = "EXEC sp_NomSubSubSub " & PreparaStr(strCtaContabCh.Trim)
        End Select
        Leer_NomCta()
        lblDesc.Text = strCtaM123.Trim
        strCtaContab = strCtaContabCh.Trim
        txtConc.Text = txtDescripcionCheque.Text
        txtRef.Text = lblFolioCheque.Text
        ' The folio is also kept in strRef, the reference that txtHaber_KeyDown puts back before
        ' its second registration.
        strRef = txtRef.Text
        txtHaber.Text = "0"
        txtHaber.Text = Format(CDec(txtHaber.Text), "#,##0.00")
        ' Example: a cheque amount of "1500" is written as a debit of "1,500.00".
        txtDebe.Text = Format(CDec(txtImporte.Text), "#,##0.00")
        Registra_EnGrid()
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
    ''' Uses the same account lookup but fills the opposite sides: debit 0.00 and the cheque amount
    ''' as credit. It neither calls Registra_EnGrid nor resets the form, so the line is left filled
    ''' in the entry boxes.
    ''' </summary>
    Private Sub Registrar_MovTxtImporte2X()
        ' Módulo de registrar movimiento desde el cuadro de importe
        ' correspondiente a la cuenta de cheques
        Select Case Len(strCtaContabCh.Trim)
            Case 4
                strNomCta = "EXEC sp_NomMayor " & PreparaStr(strCtaContabCh.Trim)
            Case 9
                strNomCta = "EXEC sp_NomSub " & PreparaStr(strCtaContabCh.Trim)
            Case 14
                strNomCta = "EXEC sp_NomSubSUb " & PreparaStr(strCtaContabCh.Trim)
            Case 19
                strNomCta = "EXEC sp_NomSubSubSub " & PreparaStr(strCtaContabCh.Trim)
        End Select
        Leer_NomCta()
        lblDesc.Text = strCtaM123.Trim
        strCtaContab = strCtaContabCh.Trim
        txtConc.Text = txtDescripcionCheque.Text
        txtRef.Text = lblFolioCheque.Text
        strRef = txtRef.Text
        txtDebe.Text = "0"
        txtDebe.Text = Format(CDec(txtDebe.Text), "#,##0.00")
        txtHaber.Text = Format(CDec(txtImporte.Text), "#,##0.00")
    End Sub

End Class
