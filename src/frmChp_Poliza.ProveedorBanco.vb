' Handles the cheque voucher form's account-segment and supplier boxes, loads supplier and bank
' rows, shows an account balance, and saves or prints the voucher. The ledger account is typed as
' four digit segments, txtCc1 to txtCc4, and kept in strCtaContab as "XXXX XXXX XXXX XXXX".
' Leer_Prv splits that layout by position and Registrar_MovTxtImporteX measures it by length.
' Results pass through shared form fields such as strCtaContab, strNomCta, strMon and bolExistePrv
' rather than return values. Leer_Prv reads strMon, which Leer_Banco sets, so the bank must be
' loaded first for the supplier's complementary account to be read.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Text
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmChp_Poliza
    Inherits System.Windows.Forms.Form

#Region "TEXTBOX Control's Events"

    ''' <summary>
    ''' When the third segment gets focus, focus is pushed back to the first earlier segment that is
    ''' not ready. An empty txtCc1 takes it. An empty txtCc2 takes it after a four-digit txtCc1, and
    ''' a txtCc1 of any other length clears txtCc2 and sends focus there. Only a four-digit txtCc1
    ''' with a non-empty txtCc2 leaves focus in txtCc3.
    ''' </summary>
    Private Sub txtCc3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc3.GotFocus

        If Len(txtCc2.Text) = 0 Then
            If Len(txtCc1.Text) = 0 Then
                txtCc1.Focus()
            Else
                If Len(txtCc1.Text) = 4 Then
                    txtCc2.Focus()
                Else
                    txtCc2.Text = ""
                    txtCc2.Focus()
                End If
            End If
        Else
            If Len(txtCc1.Text) = 4 Then
                txtCc3.Focus()
            Else
                txtCc2.Text = ""
                txtCc2.Focus()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Fires on every keystroke but acts only once the fourth segment is full, so the lookup runs
    ''' only for a complete last-level account.
    ''' </summary>
    Private Sub txtCc4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc4.TextChanged
        If Len(txtCc4.Text) = txtCc4.MaxLength Then
            ' Segments are joined with single spaces, so four full segments give a 19-character
            ' key such as "1101 0001 0002 0003".
            strCtaContab = txtCc1.Text & " " & txtCc2.Text & " " & txtCc3.Text & " " & txtCc4.Text
            strNomCta = "EXEC sp_NomSubSubSub " & PreparaStr(strCtaContab)
            Leer_NomCta()
            ' An empty strCtaM123 after Leer_NomCta is treated as an unknown account; the box is
            ' then cleared and refocused so the user retypes the last segment.
            If strCtaM123 <> vbNullString Then
                lblDesc.Text = strCtaM123.Trim

                Verifica_Cc()
                Activar_cancelar(False)
                txtConc.Focus()
            Else
                MessageBox.Show("No existe la cuenta contable " & strCtaContab, _
                     "Cuenta contable no autorizada", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtCc4.Text = ""
                txtCc4.SelectAll()
                txtCc4.Focus()
            End If
        End If

    End Sub


    ''' <summary>
    ''' Up arrow or Escape in the last segment moves back to the third one.
    ''' </summary>
    Private Sub txtCc4_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc4.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtCc3.Focus()

        End If

    End Sub
    ''' <summary>
    ''' Enter or Down commits the last segment, and what happens depends on how many digits it
    ''' holds.
    ''' </summary>
    Private Sub txtCc4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc4.KeyDown

        ' Si se presiona la tecla [Enter] o [Down]
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then


            Select Case Len(txtCc4.Text)
                ' An empty fourth segment means the account ends at a higher level. It is accepted
                ' only when Verifica_Cc leaves bolExisteNivInf False (no lower levels) and
                ' bolExisteCnt True (the account exists).
                Case 0
                    Verifica_Cc()
                    If bolExisteNivInf = False Then
                        If bolExisteCnt = True Then
                            Activar_cancelar(False)
                            Exhibe_Sub2()
                            txtConc.Focus()
                        Else
                            MessageBox.Show("No existe la cuenta contable " & strCtaContab, _
                                      "Cuenta contable no autorizada", _
                                      MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Activar_cuenta(True)
                            txtCc4.Text = ""
                            txtCc4.Focus()
                        End If

                    Else
                        ' An account that still has lower levels is rejected, because movements
                        ' may be posted only at the last level; account entry is re-enabled for
                        ' correction.
                        MessageBox.Show("Sólo se permiten movimientos a último nivel." & vbCr & "La cuenta " & vbCr & strCtaContab & " " & lblDesc.Text & vbCr & "tiene subcuentas. ", _
                        "Cuenta contable no autorizada", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Activar_cuenta(True)
                        txtCc4.Focus()
                    End If

                ' One to three digits are left-padded with zeros to four, so "7" becomes "0007".
                ' Setting Text raises TextChanged, which runs the lookup once the length equals
                ' MaxLength.
                Case Is = 1, Is = 2, Is = 3      ' Si la longitud es inferior a cuatro
                    txtCc4.Text = StrDup(4 - Len(txtCc4.Text), "0") & txtCc4.Text

                ' MaxLength is not a constant, which Select Case allows; if it is 1, 2 or 3, the
                ' padding case above is matched first.
                Case txtCc4.MaxLength

                    Verifica_Cc()
                    ' strCtaContab is saved before Exhibe_Sub2 and restored after it, so the typed
                    ' account stays current whatever Exhibe_Sub2 leaves in the field.
                    strCtaContabAnt = strCtaContab
                    Exhibe_Sub2()
                    strCtaContab = strCtaContabAnt
                    txtConc.Focus()

            End Select
        End If

    End Sub

    ''' <summary>
    ''' Enter, Tab and Escape are swallowed here so they add no character, because KeyDown and KeyUp
    ''' handle them for navigation. Only digits and control keys such as Backspace reach the box.
    ''' </summary>
    Private Sub txtCc4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc4.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        Else
            ' Si es un numero o caracter de control entonces se acepta la entrada
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
                MyBase.OnKeyPress(e)
            Else
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' When txtCc3 is empty, focus entering the fourth segment goes back to the earliest empty
    ''' segment. Unlike the txtCc3 handler, this one checks no lengths.
    ''' </summary>
    Private Sub txtCc4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc4.GotFocus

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

    ''' <summary>
    ''' The supplier lookup runs only when modStaCnx is 1 and the key fills MaxLength. A found
    ''' supplier shows its legend and moves on to the voucher description; otherwise an error mark
    ''' is set on the box and focus stays there.
    ''' </summary>
    Private Sub txtProveedor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProveedor.TextChanged

        If modStaCnx = 1 Then

            If Len(txtProveedor.Text) = txtProveedor.MaxLength Then

                modClavePrv = txtProveedor.Text

                Leer_Prv()

                If bolExistePrv = True Then
                    Exhibe_Leyenda()
                    txtDescPoliza.Focus()

                Else
                    ErrorProv.SetError(txtProveedor, "No existe el proveedor")
                    Beep()
                    txtProveedor.Focus()
                End If

            End If

        End If
    End Sub

    Private Sub txtProveedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProveedor.KeyDown

        ' Enter or Down left-pads the key with zeros to five digits, so "12" becomes "00012". The
        ' Text change then drives the lookup in TextChanged.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtProveedor.Text = StrDup(5 - Len(txtProveedor.Text), "0") & txtProveedor.Text

        End If

    End Sub

    ''' <summary>
    ''' Uses the same filter as the fourth account segment: navigation keys are swallowed and only
    ''' digits and control keys are accepted.
    ''' </summary>
    Private Sub txtProveedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtProveedor.KeyPress

        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then   'enter tab esc
            e.Handled = True

        Else
            ' Si es un numero o caracter de control entonces se acepta la entrada
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
                MyBase.OnKeyPress(e)
            Else
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Up arrow or Escape on the supplier box abandons the voucher through Proceso_Cancelar.
    ''' </summary>
    Private Sub txtProveedor_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProveedor.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            Proceso_Cancelar()

        End If

    End Sub

#End Region

#Region "Menu funcionalidad Proveedores"

    ''' <summary>
    ''' The search dialog is modal, so modClavePrv is read only after it closes; an empty key means
    ''' nothing was chosen.
    ''' </summary>
    Private Sub mncPrv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mncPrv.Click

        Dim objfrmChp_ConsultarProveedores As New frmChp_ConsultarProveedores

        objfrmChp_ConsultarProveedores.ShowDialog()

        If modClavePrv = "" Then
            txtProveedor.Focus()

        Else
            ' Assigning Text can already run Leer_Prv through TextChanged when the key fills
            ' MaxLength and modStaCnx is 1; the explicit call covers the other cases.
            txtProveedor.Text = modClavePrv
            Leer_Prv()
            txtDescPoliza.Focus()

        End If

    End Sub

    ''' <summary>
    ''' After the modal supplier registration dialog closes, focus returns to the supplier box so
    ''' the new key can be typed.
    ''' </summary>
    Private Sub mnuAltPrv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAltPrv.Click
        Dim objfrmChp_AltaProv As New frmChp_AltaProv
        objfrmChp_AltaProv.ShowDialog()
        txtProveedor.Focus()

    End Sub

#End Region

#Region "Lee tablas"

    ''' <summary>
    ''' Loads the supplier whose key is modClavePrv from OpePrv and copies its fields into the form.
    ''' bolExistePrv starts False and becomes True only after a row has been read, so a missing
    ''' supplier or any database error leaves it False.
    ''' </summary>
    Private Sub Leer_Prv()

        Try

            bolExistePrv = False

            cnnBDOpe.ConnectionString = modstrcnnBDOpe

            cnnBDOpe.Open()

            strPrv = "SELECT * FROM OpePrv " & _
                      "WHERE OpePrv_Cve = @Cve"

            cmdPrv = New SqlCommand(strPrv, cnnBDOpe)
            ' A Nothing key is sent as an empty string so the parameter always has a value.
            cmdPrv.Parameters.AddWithValue("@Cve", If(modClavePrv, ""))

            dapPrv.SelectCommand = New SqlCommand(strPrv, cnnBDOpe)
            dapPrv.SelectCommand.Parameters.AddWithValue("@Cve", If(modClavePrv, ""))

            darPrv = cmdPrv.ExecuteReader()

            If darPrv.HasRows Then

                If darPrv.Read() Then

                    ' Each column is read by ordinal inside its own Try, so the OpePrv column
                    ' order matters. A NULL or non-string value falls back to empty without
                    ' stopping the remaining fields.
                    Try
                        mRfcBenef = darPrv.GetString(1).Trim
                    Catch ex As Exception
                        mRfcBenef = ""

                    End Try

                    txtRfcBenef.Text = mRfcBenef

                    Try
                        mNomBenef = darPrv.GetString(2).Trim
                    Catch ex As Exception
                        mNomBenef = ""

                    End Try

                    txtDescripcionCheque.Text = mNomBenef

                    Try
                        ' The stored account is split at positions 1, 6, 11 and 16 into
                        ' four-character segments, matching the space-separated "XXXX XXXX XXXX
                        ' XXXX" layout. Setting each box's Text also fires that box's TextChanged
                        ' handler.
                        strCtaContabPv = darPrv.GetString(16).Trim
                        txtCc1.Text = Mid(strCtaContabPv, 1, 4)
                        txtCc2.Text = Mid(strCtaContabPv, 6, 4)
                        txtCc3.Text = Mid(strCtaContabPv, 11, 4)
                        txtCc4.Text = Mid(strCtaContabPv, 16, 4)

                        strCtaContab = strCtaContabPv
                        Leer_CtaContab()
                        lblDesc.Text = strDesc

                    Catch ex As Exception
                        strCtaContab = ""
                        strCtaContabPv = ""

                    End Try


                    ' strMon comes from Leer_Banco. The supplier's complementary account (column
                    ' 18) applies only for a bank with strMon "1"; otherwise StrCtaComp is
                    ' cleared.
                    If strMon = "1" Then

                        Try
                            StrCtaComp = darPrv.GetString(18).Trim
                            strCtaCompCh = StrCtaComp


                        Catch ex As Exception
                            StrCtaComp = ""
                            strCtaCompCh = ""
                        End Try
                    Else

                        StrCtaComp = ""

                    End If

                    Try

                        ' The zone reaches Leer_Zon through strZonPrv; if the column cannot be
                        ' read, Leer_Zon is skipped.
                        strZonPrv = darPrv.GetString(20).Trim
                        Leer_Zon()
                    Catch ex As Exception
                        strZonPrv = ""

                    End Try

                    ' A zero VAT rate falls back to the module default modPiva.
                    If strPivaPrv = 0 Then
                        strPivaPrv = modPiva
                    End If

                    bolExistePrv = True


                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        Finally
            ' Reader, command, adapter and connection are released on every path, including
            ' errors; the reader is closed only if it was assigned.
            cmdPrv.Dispose()
            dapPrv.Dispose()
            If Not darPrv Is Nothing Then darPrv.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Builds and registers the bank's credit line. The trimmed length of strCtaContabCh picks the
    ''' name procedure for its level: 4, 9, 14 or 19 characters for one to four segments. Any other
    ''' length leaves strNomCta with its previous text.
    ''' </summary>
    Private Sub Registrar_MovTxtImporteX()

        Select Case Len(strCtaContabCh.Trim)
            Case 4
                strNomCta = "EXEC sp_NomMayor " & _
                PreparaStr(strCtaContabCh.Trim)
            Case 9
                strNomCta = "EXEC sp_NomSub " & _
                PreparaStr(strCtaContabCh.Trim)
            Case 14
                strNomCta = "EXEC sp_NomSubSUb " & _
                PreparaStr(strCtaContabCh.Trim)
            Case 19
                strNomCta = "EXEC sp_NomSubSubSub " & _
                PreparaStr(strCtaContabCh.Trim)
        End Select

        Leer_NomCta()
        lblDesc.Text = strCtaM123.Trim
        strCtaContab = strCtaContabCh.Trim
        ' The concept is built from the payee name and the current txtRef before txtRef is
        ' replaced with the cheque folio. The order of these two lines therefore decides which
        ' reference appears after "F/".
        txtConc.Text = txtDescripcionCheque.Text + "   F/" + txtRef.Text
        txtRef.Text = lblFolioCheque.Text
        strRef = txtRef.Text
        ' The bank line is a credit: Debe is zero and Haber carries the cheque amount, so a
        ' txtImporte of "1500" gives "1,500.00".
        txtDebe.Text = "0"
        txtDebe.Text = Format(CDec(txtDebe.Text), "#,##0.00")
        txtHaber.Text = Format(CDec(txtImporte.Text), "#,##0.00")
        ' After the row is added to the grid, the entry controls are reset and focus returns to
        ' the first segment for the next movement.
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
    ''' Fills the same fields as Registrar_MovTxtImporteX for the bank's credit line, but stops
    ''' before adding it to the grid or resetting the entry controls.
    ''' </summary>
    Private Sub Registrar_MovTxtImporte2X()

        Select Case Len(strCtaContabCh.Trim)
            Case 4
                strNomCta = "EXEC sp_NomMayor " & _
                PreparaStr(strCtaContabCh.Trim)
            Case 9
                strNomCta = "EXEC sp_NomSub " & _
                PreparaStr(strCtaContabCh.Trim)
            Case 14
                strNomCta = "EXEC sp_NomSubSUb " & _
                PreparaStr(strCtaContabCh.Trim)
            Case 19
                strNomCta = "EXEC sp_NomSubSubSub " & _
                PreparaStr(strCtaContabCh.Trim)
        End Select

        Leer_NomCta()
        lblDesc.Text = strCtaM123.Trim
        strCtaContab = strCtaContabCh.Trim
        txtConc.Text = txtDescripcionCheque.Text + "   F/" + txtRef.Text
        txtRef.Text = lblFolioCheque.Text
        strRef = txtRef.Text
        txtDebe.Text = "0"
        txtDebe.Text = Format(CDec(txtDebe.Text), "#,##0.00")
        txtHaber.Text = Format(CDec(txtImporte.Text), "#,##0.00")

    End Sub

#Region "Leer_cheque"

    ''' <summary>
    ''' Loads the bank numbered txtBan.Text from ChpBan and fills the labels, next folio, currency
    ''' and accounts; bolExisteBan becomes True once a row has been read. Every column is read by
    ''' ordinal inside its own Try, so a NULL value takes the default set in that Catch.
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
                        modForCheque = darBan.GetString(10).Trim
                    Catch ex As Exception
                        modForCheque = "000"

                    End Try
                    Try
                        lblCuentaBanco.Text = darBan.GetString(3).Trim
                    Catch ex As Exception
                        lblCuentaBanco.Text = ""

                    End Try

                    mCtaBanOri = lblCuentaBanco.Text

                    ' A stored digit count of zero falls back to intMaxDigFol; if the column
                    ' cannot be read, intDig keeps its earlier value.
                    Try
                        intDig = darBan.GetInt32(8)
                        If intDig = 0 Then
                            intDig = intMaxDigFol
                        End If


                    Catch ex As Exception

                    End Try


                    ' The next folio is the stored last folio plus one, padded to intMaxDigFol
                    ' digits and then cut to its rightmost intDig digits. With last folio 41,
                    ' intMaxDigFol 7 and intDig 5, "42" becomes "0000042" and then "00042". A
                    ' folio longer than intMaxDigFol makes StrDup throw, and the folio becomes
                    ' "0".
                    Try
                        lblFolioCheque.Text = (darBan.GetInt32(5) + 1).ToString

                        lblFolioCheque.Text = (StrDup(intMaxDigFol - Len(lblFolioCheque.Text.Trim), "0")) + lblFolioCheque.Text.Trim

                        lblFolioCheque.Text = Strings.Right(lblFolioCheque.Text.Trim, intDig)
                        txtRef.Text = lblFolioCheque.Text
                        strRef = txtRef.Text

                    Catch ex As Exception
                        lblFolioCheque.Text = "0"

                    End Try

                    ' Detecta se el banco es en pesos

                    Try
                        strMon = darBan.GetString(6).Trim
                    Catch ex As Exception
                        strMon = "0"

                    End Try

                    ' strCtaContabCh keeps the bank's ledger account for Registrar_MovTxtImporteX,
                    ' because strCtaContab is later overwritten by typed accounts.
                    Try
                        strCtaContab = darBan.GetString(4).Trim
                        strCtaContabCh = strCtaContab
                    Catch ex As Exception
                        strCtaContab = ""
                        strCtaContabCh = ""
                    End Try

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

                ' Column 9 holds the logo file name, reusing strBan. A missing or unreadable file
                ' leaves imgLogo Nothing, and PicLogoBanco keeps whatever image it had.
                Try
                    strBan = darBan.GetString(9).Trim

                    imgLogo = Image.FromFile(strPF & modPathDirZalvirio & modPathDirLog & "\" & strBan)

                    PicLogoBanco.Image = imgLogo

                Catch ex As Exception
                    imgLogo = Nothing
                End Try


                ' Detecta el banco en la CNT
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

                ' Only strMon "0" is shown as pesos, with the exchange rate hidden. Any other
                ' value is shown as dollars in red, with modTipCamb to four decimals.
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


                ' A foreign bank (strNalExt "E") shows the exchange rate even when its currency is
                ' pesos.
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
    ''' Shows the balance of strCtaContab as debits minus credits, in red when negative. With aDeb
    ''' 1000 and aHab 1500, the label reads "-500.00".
    ''' </summary>
    Private Sub Exhibe_Saldo()

        Leer_DebHab()

        Try

            ' When the account has no row, dr1 is Nothing, so reading aDeb or aHab throws and the
            ' inner Catch sets that total to zero, as it does for a NULL sum.
            dr1 = dasImporte.Tables("tabImporte").Rows(0)

        Catch ex As Exception
            dr1 = Nothing
        End Try


        Try
            Try
                decDebe = dr1("aDeb")
            Catch ex As Exception
                decDebe = 0
            End Try
        Catch ex As Exception

        End Try

        Try
            Try
                decHaber = dr1("aHab")
            Catch ex As Exception
                decHaber = 0
            End Try
        Catch ex As Exception

        End Try

        decSaldo = decDebe - decHaber


        lblSaldo.Text = Format(decSaldo, "#,##0.00")
        If decSaldo < 0 Then
            lblSaldo.ForeColor = System.Drawing.Color.Red
        Else
            lblSaldo.ForeColor = Color.Black
        End If

    End Sub

    ''' <summary>
    ''' Sums CntCdx debits and credits per account and keeps only strCtaContab through HAVING, so
    ''' the table holds at most one row; strCtaContab must be set before the call.
    ''' </summary>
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
            MessageBox.Show(ex.Message)
        Finally
            dapImporte.Dispose()
            dasImporte.Dispose()
            cnnBDCntImporte.Close()
            cnnBDCntImporte.Dispose()


        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Saves in a fixed order: cheque, then voucher, then payables, then DIOT. It then resets the
    ''' form and assigns the next voucher number.
    ''' </summary>
    Private Sub Proceso_GrabarPoliza()


        ' When payables are linked (staCnxCxp "1") and a supplier is chosen (intPrv non-zero),
        ' modDecFalta must be zero, meaning the documents add up to the cheque amount; otherwise
        ' nothing is written.
        If staCnxCxp = "1" Then
            If intPrv <> 0 Then
                If modDecFalta <> 0 Then
                    MessageBox.Show("La suma de documentos no es igual al importe del cheque", _
                               "No autorizado...", MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                    txtImporte.Focus()
                    Exit Sub
                End If
            End If
        End If


        Grabar_cheque()
        Grabar_poliza()
        If staCnxCxp = "1" Then
            If intPrv <> 0 Then
                Grabar_Cxp()
            End If
        End If


        ' DIOT rows are written for the documents a supplier's cheque paid, the same ones Grabar_Cxp writes.
        If modStaCnxDot = "1" And staCnxCxp = "1" And intPrv <> 0 Then
            ' DIOT rows also need the twelfth character of modVecCnt to be "1".
            If Mid(modVecCnt, 12, 1) = "1" Then
                Grabar_Diot()
            End If
        End If


        ' After saving, the form is reset for a new cheque and reopens at the bank box, with the
        ' date and bank enabled again and strRef cleared.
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
    ''' Runs the same checks and saving order as Proceso_GrabarPoliza, but prints the voucher right
    ''' after saving it and before payables and DIOT are written; strRef is not cleared here.
    ''' </summary>
    Private Sub Proceso_ImprimirPoliza()


        If staCnxCxp = "1" Then
            If intPrv <> 0 Then
                If modDecFalta <> 0 Then
                    MessageBox.Show("La suma de documentos no es igual al importe del cheque", _
                               "No autorizado...", MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                    txtImporte.Focus()
                    Exit Sub
                End If
            End If
        End If
        Grabar_cheque()
        Grabar_poliza()
        Imprimir_Poliza()
        If staCnxCxp = "1" Then
            If intPrv <> 0 Then
                Grabar_Cxp()
            End If
        End If

        If modStaCnxDot = "1" And staCnxCxp = "1" And intPrv <> 0 Then
            If Mid(modVecCnt, 12, 1) = "1" Then
                Grabar_Diot()
            End If
        End If

        Proceso_inicializar()
        Inicializa_cheque()
        Asigna_PolizaCH()
        Activar_cuenta(False)
        dtpFecha.Enabled = True
        txtBan.Enabled = True
        txtBan.Focus()

    End Sub

End Class
