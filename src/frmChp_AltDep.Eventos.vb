Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource

Imports System
Imports ControlTextBoxEntero
Imports ControlTextBoxDecimal
Imports ControlTextBoxString
Imports ControlTextBoxStringNup


Partial Public Class frmChp_AltDep
    Inherits System.Windows.Forms.Form
    Private Sub frmChp_AltDep_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' On a 64-bit processor architecture strPF gets the 32-bit Program Files folder, otherwise
        ' the plain Program Files folder.
        strPF = System.Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = System.Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = System.Environment.GetEnvironmentVariable("programfiles")
        End If
        modCtaContab = ""
        strClaveParametros = "0001"
        Msg_Error()
        Inicializa_forma()
        Proceso_inicializar()
        ' The operating month is normalised to two digits through Val and Format, so "3" becomes
        ' "03". The padding on the next line then adds nothing to a value that is already two
        ' characters long.
        modMesOpe = Format(Val(modMesOpe), "00")
        modMesOpe = StrDup(2 - Len(modMesOpe.Trim), "0") & modMesOpe.Trim
        ' The date picker's month is formatted the same way, so an operating month of "03" against
        ' a date in April ("04") shows the error and closes the form before anything else loads.
        If modMesOpe <> Format(Me.dtpFecha.Value.Month, "00") Then
            MessageBox.Show("Mes fuera del período de captura" & vbCr & _
            "El mes actual de captura es " & modMesOpe & vbCr & _
            "Modifique el período.", "Alta de pólizas no autorizado ", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Close alone does not stop this handler, so Exit Sub keeps the rest of the load from
            ' running on a form that is closing.
            Me.Close()
            Exit Sub
        End If
        Carga_ParametrosImagenes()
        ' Timer2 counts ticks until the logo rotation driven by Timer1 should start again.
        Me.Timer2.Enabled = True
        claExhibeLogo.clase_ExhibeLogo()
        PicLogo.Image = claExhibeLogo.clase_imgLogo
        ' PicLogoF keeps the unrotated logo, which Timer1 reads on every tick. PicLogo receives
        ' the rotated frames.
        PicLogoF.Image = claExhibeLogo.clase_imgLogo
        ' The box is enabled only long enough to take its checked state from modExhPol. It is then
        ' disabled, so the user sees the setting but cannot change it.
        chkPoliza.Enabled = True
        If modExhPol = "1" Then
            chkPoliza.Checked = True
        Else
            chkPoliza.Checked = False
        End If
        chkPoliza.Enabled = False
        ' modVecAud holds one flag character per month, read at the operating month's position.
        ' Month "03" reads the third character, and "1" there closes the form.
        If Mid(modVecAud, CInt(modMesOpe), 1) = "1" Then
            MessageBox.Show("Este mes ya fué auditado " & vbCr & _
           "No se permite el alta de pólizas. ", "Alta de pólizas no autorizado", _
           MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
            Exit Sub
        End If
        Carga_controles()
        Autoriza_Opciones()
        ' Button 40 (adjustment) and button 42 (register amount) start disabled.
        ' txtImporte_KeyDown enables 42 once an amount is accepted and ValidaMaxMov passes.
        Me.tbaPrincipal.Buttons(40).Enabled = False
        Me.tbaPrincipal.Buttons(42).Enabled = False
        ' The cheque fields are reset and a voucher number assigned, and account entry stays
        ' locked until a bank is found in txtBan_TextChanged.
        Inicializa_cheque()
        Asigna_PolizaCH()
        Activar_cuenta(False)
        ' Cancelling transactions stays off until a valid bank has been entered.
        tbaPrincipal.Buttons(34).Enabled = False
        strRef = ""
        Me.txtBan.Focus()
    End Sub

    ''' <summary>
    ''' On close, the text fields are cleared, the rotation countdown stops and the cnnBDCnt
    ''' connection is closed.
    ''' </summary>
    Private Sub frmChp_AltDep_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed
        Inicializar_camposTxt()
        Timer2.Enabled = False
        cnnBDCnt.Close()
        Me.Close()
    End Sub

    Private Sub tbaPrincipal_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        ' Cases are chosen by the button's position in the Buttons collection, so inserting or
        ' reordering toolbar buttons changes which case a click runs.
        Select Case Me.tbaPrincipal.Buttons.IndexOf(e.Button)
            Case 2
                Cursor.Current = Cursors.WaitCursor
                ' An empty ModClaveTipPol means no voucher type was chosen, so the user is sent
                ' back to the type box.
                If ModClaveTipPol = "" Then
                    Me.txtTip.Focus()
                Else
                    Me.txtTip.Text = ModClaveTipPol
                    ' Type "PA" is accepted only when the operating month is "01". In any other
                    ' month the box is cleared and the click ends.
                    If modMesOpe <> "01" Then
                        If Me.txtTip.Text = "PA" Then
                            Me.txtTip.Text = ""
                            Exit Sub
                        End If
                    End If
                    ' After the type is read, type entry is locked and account entry opens, with
                    ' cancelling enabled.
                    Leer_TipPol()
                    Activar_tipo(False)
                    Activar_cuenta(True)
                    Activar_cancelar(True)
                    Me.txtCc1.Focus()
                End If
                Cursor.Current = Cursors.Default
            Case 4      ' Alta tipo de póliza
                Me.txtTip.Focus()
            Case 10        'Buscar Cuenta
                Cursor.Current = Cursors.WaitCursor
                Try
                    ' The catalogue dialog returns its choice through modClaveCnt, and an empty
                    ' value means nothing was picked.
                    Dim frmAux As New frmChp_CatCtaDesMay
                    frmAux.ShowDialog()
                    If modClaveCnt = "" Then
                        Me.txtCc1.Focus()
                        Exit Try
                    End If
                    ' When ValidaMaxMov fails, the chosen account is not copied into the account
                    ' boxes.
                    If ValidaMaxMov() = False Then
                        Exit Try
                    End If
                    Asigna_txtCC()
                    Verifica_Cc()
                    ' If Verifica_Cc leaves bolExisteNivInf false, entry moves on to the concept.
                    ' Otherwise the error is shown and the account and movement fields are reset
                    ' for another choice.
                    If Not bolExisteNivInf Then
                        Activar_cancelar(False)
                        Me.txtConc.Focus()
                    Else
                        Mensaje_ErrorCuenta()
                        Activar_cuenta(True)
                        Inicializar_cuenta()
                        Inicializa_Movimiento()
                        Activar_concepto(False)
                        Activar_cancelar(True)
                        Me.txtCc1.Focus()
                    End If
                Catch ex As Exception
                End Try
                Cursor.Current = Cursors.Default
            Case 12      'Alta de cuentas
                Dim frmAux As New frmChp_AltaCtaContab
                frmAux.ShowDialog()
                Me.txtCc1.Focus()
            Case 18    'Buscar concepto
                Cursor.Current = Cursors.WaitCursor
                Dim frmAux As New frmChp_ConsultaConc
                frmAux.ShowDialog()
                If modClaveConc = "" Then
                    Me.txtConc.Focus()
                Else
                    ' Leer_Conc runs with strConc set to the chosen key, and the box then shows
                    ' strConc as it stands after that call.
                    strConc = modClaveConc
                    Leer_Conc()
                    Me.txtConc.Text = strConc
                    Me.txtConc.Focus()
                End If
                Cursor.Current = Cursors.Default
            Case 20   'Alta de concepto
                Dim frmAux As New frmChp_AltaConc
                frmAux.ShowDialog()
                Me.txtConc.Focus()
            Case 22    'Limpiar concepto
                Me.txtConc.Text = ""
                Me.txtConc.Focus()
            Case 24    'Cancelar
                Activar_cuenta(True)
                Inicializar_cuenta()
                Inicializa_Movimiento()
                Activar_concepto(False)
                Activar_cancelar(True)
                Me.txtCc1.Focus()
            ' A deposit prints no cheque: both buttons save the voucher.
            Case 30, 32         'Grabar póliza y registrar
                Cursor.Current = Cursors.WaitCursor
                ' Validar_Info runs only when the voucher already has lines. An empty voucher goes
                ' straight to the description and amount checks.
                If davCdx.Count > 0 Then
                    If Not Validar_Info() Then
                        Exit Sub
                    End If
                End If
                If ValidaDescripcion() Then
                    If ValidaImporte() Then
                        ' The totals are compared as text, so both labels must be formatted alike.
                        ' "1,500.00" against "1,500.00" balances and the voucher is saved.
                        If Me.lblDebe.Text = Me.lblHaber.Text Then
                            Proceso_GrabarPoliza()
                            Me.txtRef.Text = ""
                            strRef = ""
                        Else
                            MessageBox.Show("La póliza está descuadrada" & vbCr & _
                            "Debe cuadrarla para registrarla. ", "Alta no autorizada", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Me.txtCc1.Focus()
                        End If
                    Else
                        ' The error marker on the amount box is cleared here.
                        Me.ErrorProv.SetError(Me.txtImporte, "")
                    End If
                Else
                    Me.ErrorProv.SetError(Me.txtDescripcionCheque, "")
                End If
                Cursor.Current = Cursors.Default
            Case 34         ' Cancelar transacciones
                ' Proceso_Cancelar returns the form to bank entry, and the reference is cleared in
                ' the box and in strRef.
                Proceso_Cancelar()
                Me.txtRef.Text = ""
                strRef = ""
            Case 40          'Registrar Ajuste
                If ValidaMaxMov() = False Then
                    Exit Sub
                End If
                ' The statement text is built from the trimmed adjustment account passed through
                ' PreparaStr. Leer_NomCta then runs it and leaves the account name in strCtaM123.
                strNomCta = "EXEC sp_NomSub " & PreparaStr(modCtaAju.Trim)
                Leer_NomCta()
                ' In VB a string compared with Nothing also matches an empty string, so an empty
                ' name counts as a missing adjustment account.
                If Not strCtaM123 = Nothing Then
                    ' Characters 1–4 go to the first box and characters 6–9 to the second,
                    ' skipping the fifth. "1234 5678" fills "1234" and "5678".
                    Me.txtCc1.Text = Mid(modCtaAju, 1, 4)
                    Me.txtCc2.Text = Mid(modCtaAju, 6, 4)
                    Me.txtConc.Text = "-------------------------------------------------"
                    Me.lblDesc.Text = strCtaM123.Trim
                    decDeb = CDec(Me.lblDebe.Text)
                    decHab = CDec(Me.lblHaber.Text)
                    ' The difference goes on the lighter side so the voucher balances. With debits
                    ' 1,500.00 and credits 1,200.00, the credit is 300.00 and the debit 0.00.
                    ' Equal totals take the Else branch and leave both at 0.00.
                    If decDeb > decHab Then
                        decDif = decDeb - decHab
                        ' Assigning "0" and then formatting it through CDec gives "0.00", the same
                        ' format as every other amount.
                        Me.txtDebe.Text = "0"
                        Me.txtDebe.Text = Format(CDec(Me.txtDebe.Text), "#,##0.00")
                        Me.txtHaber.Text = Format(decDif, "#,##0.00")
                    Else
                        decDif = decHab - decDeb
                        Me.txtHaber.Text = "0"
                        Me.txtHaber.Text = Format(CDec(Me.txtHaber.Text), "#,##0.00")
                        Me.txtDebe.Text = Format(decDif, "#,##0.00")
                    End If
                    ' Proceso_BorraModifica records the adjustment line built in the fields above.
                    Proceso_BorraModifica()
                Else
                    MessageBox.Show("No existe la cuenta de ajuste", "Error", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Case 42      'Registrar importe en txt
                ' strMon "0" registers one line. "1" first defaults a zero or blank exchange rate
                ' to 1.0000, fills blank totals with "0" and keeps the debit total in strTotDebe,
                ' then registers two lines. Any other value registers nothing.
                Select Case strMon
                    Case "0"      '"Moneda Nacional"
                        Registrar_MovTxtImporteX()
                    Case "1"       '= "Moneda extrangera"
                        If Val(Me.txtTipCam.Text) = 0 Then
                            Me.txtTipCam.Text = "1.0000"
                        End If
                        If Len(Me.lblHaber.Text) = 0 Then
                            Me.lblHaber.Text = "0"
                        End If
                        If Len(Me.lblDebe.Text) = 0 Then
                            Me.lblDebe.Text = "0"
                        End If
                        strTotDebe = Me.lblDebe.Text
                        Registrar_MovTxtImporteX()
                        Registrar_MovTxtImporte2()
                End Select
                ' The button can be used once per amount and is enabled again only when an amount
                ' is accepted in txtImporte_KeyDown.
                Me.tbaPrincipal.Buttons(42).Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' Returns the form to the state the load leaves it in: fields initialised, date enabled, new
    ''' cheque and voucher number, accounts locked, cancel button off, error markers cleared and the
    ''' bank box open for input.
    ''' </summary>
    Private Sub Proceso_Cancelar()
        Proceso_inicializar()
        Me.dtpFecha.Enabled = True
        Inicializa_cheque()
        Asigna_PolizaCH()
        Activar_cuenta(False)
        Me.tbaPrincipal.Buttons(34).Enabled = False
        Me.ErrorProv.SetError(Me.txtDescripcionCheque, "")
        Me.ErrorProv.SetError(Me.txtCc1, "")
        Me.ErrorProv.SetError(Me.lblMaxMov, "")
        Me.txtBan.Enabled = True
        Me.txtBan.Focus()
    End Sub

    Private Sub btnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrar.Click
        ' CurrentRowIndex is -1 when the grid has no current row, so there is nothing to delete.
        If Me.grdCdx.CurrentRowIndex = -1 Then
            Exit Sub
        End If
        ' The row is deleted from davCdx at the grid's current index, which relies on the grid
        ' showing the view's rows in the same order. The totals are then recomputed.
        davCdx.Delete(Me.grdCdx.CurrentRowIndex)
        Calcula_total()
        Me.btnBorrar.Visible = False
        Me.btnModificar.Visible = False
        Activar_cuenta(True)
        Inicializar_cuenta()
        Inicializa_Movimiento()
        Activar_concepto(False)
        Activar_cancelar(True)
        Me.txtCc1.Focus()
    End Sub

    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        ' The four boxes are joined with single spaces and then trimmed. "1234", "5678", "" and ""
        ' give "1234 5678  ", which becomes "1234 5678" (9 characters).
        Me.strCtaContab = Me.txtCc1.Text.Trim & _
            " " & Me.txtCc2.Text.Trim & _
            " " & Me.txtCc3.Text.Trim & _
            " " & Me.txtCc4.Text.Trim
        Me.strCtaContab = Me.strCtaContab.Trim
        Leer_CtaContab()
        If bolExisteCnt Then
            ' A length of 0, 1 or 4 is refused as a ledger-level account. "1234" is rejected and
            ' "1234 5678" goes on to Proceso_BorraModifica.
            Select Case Len(Me.strCtaContab)
                Case 0, 1, 4
                    MessageBox.Show("No se permiten movimientos a nivel cuenta de mayor. " & vbCr & _
                        "La cuenta " & Me.strCtaContab & " " & Me.strDesc & vbCr & _
                        "es una cuenta de mayor. ", "Cuenta contable no autorizada", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.txtCc2.Focus()
                Case Else
                    Proceso_BorraModifica()
            End Select
        Else
            MessageBox.Show("No existe la cuenta contable " & vbCr & _
                "La cuenta " & Me.strCtaContab & " " & Me.strDesc & vbCr, "Cuenta contable no autorizada", _
                 MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.txtCc2.Focus()
        End If
    End Sub

    Private Sub cmnuConTipPol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuConTipPol.Click
        ' Does the same as toolbar button 2, but also returns focus to the type box when "PA" is
        ' refused outside month "01".
        If modClaveTipPol = "" Then
            Me.txtTip.Focus()
            Exit Sub
        End If
        Me.txtTip.Text = modClaveTipPol
        If modMesOpe <> "01" Then
            If Me.txtTip.Text = "PA" Then
                Me.txtTip.Text = ""
                Me.txtTip.Focus()
                Exit Sub
            End If
        End If
        Leer_TipPol()
        Activar_tipo(False)
        Activar_cuenta(True)
        Activar_cancelar(True)
        Me.txtCc1.Focus()
    End Sub

    Private Sub mniModPol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniModPol.Click
        ' modBan is set to 0 before the maintenance dialog opens.
        modBan = 0
        Dim frmAux As New frmChp_ManModPol
        frmAux.ShowDialog()
    End Sub

    Private Sub mncModPol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mncModPol.Click
        modBan = 0
    End Sub

    Private Sub mncBorPol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mncBorPol.Click
    End Sub

    Private Sub mncModMes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mncModMes.Click
        ' The operating month and its name are shown before Rango_Fecha runs.
        Me.lblMes.Text = modMesOpe
        Me.lblNomMes.Text = modNomMes
        Rango_Fecha()
    End Sub

    Private Sub mncPolPro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mncPolPro.Click
        ' An empty modPolPro means there is no voucher to display.
        If modPolPro = "" Then
            Me.txtTip.Focus()
            Exit Sub
        End If
        Proceso_ExhibirPolizaProt()
    End Sub

    Private Sub mncDupPol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mncDupPol.Click
        If modClavePol = "" Then
            Me.txtTip.Focus()
            Exit Sub
        End If
        Proceso_ExhibirPoliza()
    End Sub

    Private Sub mniConBan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniConBan.Click
        Dim frmAux As New frmChp_ConsultarBancos
        frmAux.ShowDialog()
        If modClaveBan = "" Then
            Me.txtBan.Focus()
        Else
            Me.txtBan.Text = modClaveBan
        End If
    End Sub

    Private Sub mniDatGrl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniDatGrl.Click
        Dim frmAux As New frmChp_DatGrl
        frmAux.ShowDialog()
    End Sub

    Private Sub mnuGenPolVtaDia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGenPolVtaDia.Click
        Cursor.Current = Cursors.WaitCursor
        ' The loaded voucher is shown. Only when it has type "PV" are the amounts cleared, the
        ' interface data loaded and the totals recalculated.
        If modPolPro = "" Then
            Me.txtTip.Focus()
        Else
            Proceso_ExhibirPolizaProt()
            If Me.txtTip.Text = "PV" Then
                Inicializar_Imp()
                Proceso_CargarInterfase()
                Calcula_total()
            End If
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuConCatCta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConCatCta.Click
        ' Follows toolbar button 10 without its exception handling, and also runs Exhibe_Cuentas.
        Dim frmAux As New frmChp_CatCtaDesMay
        frmAux.ShowDialog()
        If modClaveCnt = "" Then
            Me.txtCc1.Focus()
            Exit Sub
        End If
        If ValidaMaxMov() = False Then
            Exit Sub
        End If
        Asigna_txtCC()
        Verifica_Cc()
        ' strCtaContab is saved before Exhibe_Cuentas and restored after it, so whatever that call
        ' leaves there does not replace the chosen account.
        Me.strCtaContabAnt = Me.strCtaContab
        Exhibe_Cuentas()
        Me.strCtaContab = Me.strCtaContabAnt
        If Not bolExisteNivInf Then
            Activar_cancelar(False)
            Me.txtConc.Focus()
        Else
            Mensaje_ErrorCuenta()
            Activar_cuenta(True)
            Inicializar_cuenta()
            Inicializa_Movimiento()
            Activar_concepto(False)
            Activar_cancelar(True)
            Me.txtCc1.Focus()
        End If
    End Sub

    ' Context menu shared by txtConc and txtDescPoliza: fills the box it was opened on.
    Private Sub cmnuConConc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuConConc.Click
        ' SourceControl is the control the context menu was opened over. With Option Strict Off
        ' its conversion to TextBox happens at run time.
        Dim txtCaja As TextBox = cmnuConc.SourceControl
        Dim frmAux As New frmChp_ConsultaConc
        frmAux.ShowDialog()
        If modClaveConc = "" Then
            txtCaja.Focus()
        Else
            strConc = modClaveConc
            Leer_Conc()
            txtCaja.Text = strConc
            ' The new text is selected so that typing replaces it.
            txtCaja.SelectAll()
            txtCaja.Focus()
        End If
    End Sub

    Private Sub txtBan_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBan.TextChanged
        ' The bank is looked up only once the box holds MaxLength characters, so partial keys
        ' trigger no lookup.
        If Len(Me.txtBan.Text) = Me.txtBan.MaxLength Then
            Leer_Banco()
            ' A known bank shows its balance, locks the bank box, enables cheque entry and the
            ' cancel button, and moves to the supplier field. An unknown bank beeps and sets an
            ' error marker.
            If bolExisteBan Then
                Exhibe_Saldo()
                Activar_cheque(True)
                Activar_cuenta(False)
                Me.tbaPrincipal.Buttons(34).Enabled = True
                Me.txtBan.Enabled = False
                Me.ErrorProv.SetError(Me.txtBan, "")
                Me.txtProveedor.Focus()
            Else
                Beep()
                Me.ErrorProv.SetError(Me.txtBan, "No existe el banco")
                Me.txtBan.Focus()
            End If
        End If
    End Sub

    Private Sub txtBan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBan.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' Enter or Down left-pads the key with zeros to two characters, so "5" becomes "05".
            ' If that length equals MaxLength, TextChanged then runs the lookup.
            If Len(Me.txtBan.Text) <> 0 Then
                Me.txtBan.Text = StrDup(2 - Len(Me.txtBan.Text), "0") & Me.txtBan.Text
            Else
                Me.txtBan.Focus()
            End If
        End If
    End Sub

    Private Sub txtBan_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBan.KeyPress
        ' Enter, Tab and Escape are swallowed here because navigation is handled in KeyDown and
        ' KeyUp.
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            Exit Sub
        End If
        ' Only digits and control keys reach the box.
        If Not Char.IsNumber(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDescripcionCheque_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDescripcionCheque.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then Exhibe_Leyenda()
    End Sub

    Private Sub txtDescripcionCheque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDescripcionCheque.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDescripcionCheque_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescripcionCheque.LostFocus
        ' An empty description is judged by ValidaDescripcion. If it passes, the legend checkbox
        ' and label appear and focus moves on. If it fails, they are hidden and focus is returned
        ' to the box.
        If Len(Me.txtDescripcionCheque.Text) = 0 Then
            If ValidaDescripcion() Then
                Me.chkLeyenda.Visible = True
                Me.lblleyenda.Visible = True
                Me.txtDescPoliza.Focus()
            Else
                Me.chkLeyenda.Visible = False
                Me.lblleyenda.Visible = False
                Me.txtDescripcionCheque.Focus()
            End If
        Else
            Me.txtDescPoliza.Focus()
        End If
    End Sub

    Private Sub chkLeyenda_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLeyenda.CheckedChanged
        ' Checking the box copies the trimmed modLeyenda into the label, and unchecking it empties
        ' the label.
        If Me.chkLeyenda.Checked = True Then
            Me.lblleyenda.Text = modLeyenda.Trim
        Else
            Me.lblleyenda.Text = ""
        End If
    End Sub

    Private Sub txtImporte_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtImporte.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            Me.txtDescPoliza.Focus()
        End If
    End Sub

    ' A deposit pays no supplier documents: the amount only shows in words and opens the accounts.
    Private Sub txtImporte_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtImporte.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' Blank text, a value Val reads as zero, or a leading space go to ValidaImporte
            ' instead of being converted. A lone "-" gives Val 0 and lands here.
            If Len(txtImporte.Text) = 0 Or Val(txtImporte.Text) = 0 Or Mid(txtImporte.Text, 1, 1) = " " Then
                If ValidaImporte() Then
                    txtCc1.Focus()
                Else
                    txtImporte.Focus()
                End If
            Else
                Try
                    ' Text that CDec cannot read, such as "1.2.3", throws. The user is told, and
                    ' the box is cleared for another try.
                    txtImporte.Text = Format(CDec(txtImporte.Text), "#,##0.00")
                Catch ex As Exception
                    MessageBox.Show("Importe " & txtImporte.Text & " inválido. ", "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    txtImporte.Text = "" : txtImporte.Focus() : Exit Sub
                End Try
                decImporte = CDec(txtImporte.Text)
                ' The text was already formatted to two decimals, so this rounding leaves the
                ' value read back from it unchanged.
                decImporte = Math.Round(decImporte, 2)
                ' The converter takes the amount, an emptied result string and a currency letter
                ' ("P" for national, "D" otherwise). Clase_ConvierteImporteAtexto then leaves the
                ' words in Clase_StrImporte.
                claImpTxt.Clase_DblImporte = decImporte
                claImpTxt.Clase_StrImporte = ""
                If strMon = "0" Then
                    claImpTxt.Clase_StrMoneda = "P"
                Else
                    claImpTxt.Clase_StrMoneda = "D"
                End If
                claImpTxt.Clase_ConvierteImporteAtexto()
                modImporteTexto = claImpTxt.Clase_StrImporte
                ' A suffix with a closing parenthesis is appended to the text, chosen by currency.
                If strMon = "0" Then
                    modImporteTexto = modImporteTexto & " M.N.)"
                Else
                    modImporteTexto = modImporteTexto & " DLLS)"
                End If
                lblImporteLetra.Text = modImporteTexto
                Activar_cuenta(True)
                ' Registering the amount through button 42 is allowed only while ValidaMaxMov
                ' passes.
                If ValidaMaxMov() Then tbaPrincipal.Buttons(42).Enabled = True
                ErrorProv.SetError(txtImporte, "")
                txtCc1.Focus()
            End If
        End If
    End Sub

    Private Sub txtImporte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtImporte.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        Else
            ' Digits, control keys, "." and "-" are allowed. Commas cannot be typed, although the
            ' formatted text contains them.
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
                Return
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtTipCam_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTipCam.LostFocus
        ' Under Option Strict Off a nonzero length counts as True. "17.5" is shown as "17.50000".
        If Len(txtTipCam.Text) Then txtTipCam.Text = Format(CDec(txtTipCam.Text), "#,##0.00000")
    End Sub

    Private Sub txtDescPoliza_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDescPoliza.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then txtImporte.Focus()
    End Sub

    Private Sub txtDescPoliza_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDescPoliza.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' National currency has no exchange rate, so the rate box is skipped.
            If strMon = "0" Then
                txtImporte.Focus()
            Else
                txtTipCam.Focus()
            End If
        End If
    End Sub

    Private Sub txtDescPoliza_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDescPoliza.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then e.Handled = True
    End Sub

    Private Sub txtConc_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtConc.KeyUp
        ' Up or Escape abandons the current line, resets the account and movement fields and
        ' returns to the first account box.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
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

    ' In a deposit the bank line follows the credits (txtHaber_KeyDown), so a debit line only registers.
    Private Sub txtDebe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDebe.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' A zero debit becomes "0.00" and entry moves on to the credit. A nonzero debit sets
            ' the credit to 0.00 and registers the line.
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
                ' Unless the first flag in modVecCnt is "1", a line whose amounts both read zero
                ' is refused. "0.001" passes the first test, is formatted to "0.00" and is stopped
                ' here.
                If Mid(modVecCnt, 1, 1) <> "1" Then
                    If Val(txtDebe.Text) = 0 And Val(txtHaber.Text) = 0 Then
                        txtDebe.Focus()
                        Exit Sub
                    End If
                End If
                ' Registra_EnGrid adds the line, and the fields are then reset for the next one.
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

    Private Sub txtDebe_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDebe.GotFocus
        ' Once a credit is nonzero, the debit box cannot take focus, so a line does not carry both
        ' amounts.
        If Val(txtHaber.Text) <> 0 Then txtHaber.Focus()
    End Sub

    Private Sub txtHaber_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHaber.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then txtDebe.Focus()
    End Sub

    Private Sub grdCdx_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.DoubleClick, grdCdx.Click
        ' Calcula_total can move the current row, so the index is saved before it and restored
        ' after it.
        Dim intFil As Integer = grdCdx.CurrentRowIndex
        Calcula_total()
        grdCdx.CurrentRowIndex = intFil
        ' Val reads only up to the first comma, so "1,500" gives 1. The test is whether the count
        ' is nonzero.
        If Val(lblReg.Text) > 0 Then
            ' The line's account, name, concept, reference and amounts are copied from the view
            ' into the edit fields. Editing then targets this row, which bolNuevoCdx False marks
            ' as an existing line.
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

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The current angle is kept as text in strRota and parsed at the theta line. Each tick
        ' turns the logo one degree more than the last.
        strRota = intIr
        intIr = intIr + 1
        Dim imgOriginal As New Bitmap(PicLogoF.Image)
        Dim imgRotated As Bitmap
        Dim g As Graphics
        Dim wid As Single = imgOriginal.Width
        Dim hgt As Single = imgOriginal.Height
        Dim corners(3) As Point
        ' The four corners are moved so the image's centre is the origin. Point holds integers, so
        ' a half-pixel centre is rounded.
        corners(0) = New Point(0, 0)
        corners(1) = New Point(wid, 0)
        corners(2) = New Point(0, hgt)
        corners(3) = New Point(wid, hgt)
        Dim cx As Single = wid / 2.0
        Dim cy As Single = hgt / 2.0
        Dim i As Long
        For i = 0 To 3
            corners(i).X -= cx
            corners(i).Y -= cy
        Next i
        Dim theta As Single = CSng(Single.Parse(strRota) * Math.PI / 180.0)
        Dim sin_theta As Single = CSng(Math.Sin(theta))
        Dim cos_theta As Single = CSng(Math.Cos(theta))
        Dim X, Y As Single
        For i = 0 To 3
            X = corners(i).X
            Y = corners(i).Y
            ' Each corner is rotated by theta about the centre, and the results are rounded back
            ' to whole pixels.
            corners(i).X = CInt(X * cos_theta + Y * sin_theta)
            corners(i).Y = CInt(-X * sin_theta + Y * cos_theta)
        Next i
        Dim xmin As Single = corners(0).X
        Dim ymin As Single = corners(0).Y
        For i = 1 To 3
            If xmin > corners(i).X Then xmin = corners(i).X
            If ymin > corners(i).Y Then ymin = corners(i).Y
        Next i
        ' The corners are shifted so the smallest X and Y are zero. Rotation about the centre
        ' makes the box symmetric, so -2·xmin by -2·ymin is its size. A 100×50 image at 90° gives
        ' xmin -25 and ymin -50, so the bitmap is 50×100.
        For i = 0 To 3
            corners(i).X = CInt(corners(i).X - xmin)
            corners(i).Y = CInt(corners(i).Y - ymin)
        Next i
        imgRotated = New Bitmap(CInt(-2 * xmin), CInt(-2 * ymin))
        g = Graphics.FromImage(imgRotated)
        ' DrawImage with three destination points maps the image's upper-left, upper-right and
        ' lower-left corners, so the fourth corner is dropped.
        ReDim Preserve corners(2)
        g.DrawImage(imgOriginal, corners)
        ' The drawing objects and the frame it replaces are released; the first frame is the logo
        ' itself, which PicLogoF still shows.
        g.Dispose()
        imgOriginal.Dispose()
        If Not PicLogo.Image Is Nothing And Not PicLogo.Image Is PicLogoF.Image Then PicLogo.Image.Dispose()
        PicLogo.Image = imgRotated
        ' The angle drawn is the value before the increment. After the 360° frame, intIr reaches
        ' 361, the rotation stops and the next run starts at 1 degree.
        If intIr > 360 Then
            Timer1.Enabled = False
            intIr = 1
        End If
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' When the counter equals intSegundos, the rotation starts and the count restarts at 1.
        ' After that, intSegundos − 1 ticks pass before the next start, so 10 gives 9 ticks.
        intJr = intJr + 1
        If intJr = intSegundos Then
            Timer1.Enabled = True
            intJr = 1
        End If
    End Sub

End Class
