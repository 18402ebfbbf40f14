' Drives the cheque-and-policy entry screen: loading checks the operating month and the audit
' flag, then prepares the cheque, the toolbar and the database connections, and it may close the
' form at either check. After that, user actions flow through event handlers. Toolbar clicks are
' dispatched by button position. Text-field handlers validate the bank and move focus through the
' cheque fields. Modal lookup dialogs hand their choice back through shared module variables such
' as modClaveCnt, modClaveConc, modClaveBan and modClaveTipPol, where an empty value means the
' user cancelled. The cheque section only opens once a bank has been accepted in
' txtBan_TextChanged.
Imports System.Data.SqlClient


Partial Public Class frmChp_Poliza
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Two checks can close the form early. A month mismatch closes it before the logo and controls
    ''' are set up, and an audited month closes it before Carga_controles runs. The rest of the
    ''' setup only runs once both checks have passed.
    ''' </summary>
    Private Sub frmChp_Poliza_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Propósito: Identificar arquitectura para instanciar rutas en ambientes de 32 y 64 bits

        strPF = System.Environment.GetEnvironmentVariable("processor_architecture")

        ' Only the value AMD64 selects the 32-bit Program Files folder. Any other value, including
        ' a missing variable, falls through to programfiles.
        If strPF = "AMD64" Then
            strPF = System.Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = System.Environment.GetEnvironmentVariable("programfiles")
        End If

        ' These values are assigned before the three initialization calls, so they are already in
        ' place when those calls run.
        modCtaContab = ""
        strClaveParametros = "0001"
        Msg_Error()
        Inicializa_forma()
        Proceso_inicializar()
        ' Normalises the month to two digits. For example "3" gives Val 3, which formats as "03",
        ' and blank gives "00". The next line pads again only when the length is under 2; for "03"
        ' StrDup(0) adds nothing.
        modMesOpe = Format(Val(modMesOpe), "00")
        modMesOpe = StrDup(2 - Len(modMesOpe.Trim), "0") & modMesOpe.Trim

        ' The comparison is between two-digit strings, so a picker month of 3 must match modMesOpe
        ' "03" exactly.
        If modMesOpe <> Format(Me.dtpFecha.Value.Month, "00") Then
            MessageBox.Show("Mes fuera del período de captura" & vbCr & _
            "El mes actual de captura es " & modMesOpe & vbCr & _
            "Modifique el período.", "Alta de pólizas no autorizado ", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If

        ' Image parameters are loaded before the timer and logo steps that follow, and the same
        ' logo image is shown in both picture boxes.
        Carga_ParametrosImagenes()
        Me.Timer2.Enabled = True
        claExhibeLogo.clase_ExhibeLogo()
        PicLogo.Image = claExhibeLogo.clase_imgLogo
        PicLogoF.Image = claExhibeLogo.clase_imgLogo

        ' The checkbox is enabled only long enough to mirror modExhPol, where "1" means checked.
        ' It is then disabled so it shows the setting read-only.
        chkPoliza.Enabled = True
        If modExhPol = "1" Then
            chkPoliza.Checked = True
        Else
            chkPoliza.Checked = False
        End If
        chkPoliza.Enabled = False

        ' modVecAud holds one flag per month, read by position. Month "03" becomes CInt 3, so the
        ' third character is read, and "1" blocks entry. This relies on the two-digit month
        ' produced above.
        If Mid(modVecAud, CInt(modMesOpe), 1) = "1" Then
            MessageBox.Show("Este mes ya fué auditado " & vbCr & _
           "No se permite el alta de pólizas. ", "Alta de pólizas no autorizado", _
           MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
            Exit Sub
        End If

        Carga_controles()

        Autoriza_Opciones()
        ' Buttons 40 and 42 are the adjustment and amount-text cases of tbaPrincipal_ButtonClick.
        ' They start disabled, and button 34 (cancel) stays disabled until txtBan_TextChanged
        ' accepts a bank.
        Me.tbaPrincipal.Buttons(40).Enabled = False
        Me.tbaPrincipal.Buttons(42).Enabled = False
        Inicializa_cheque()
        Asigna_PolizaCH()

        Activar_cuenta(False)
        tbaPrincipal.Buttons(34).Enabled = False
        strRef = ""

        ' The payables parameters are read only when the connection step leaves modStaCnxCxp at
        ' "1".
        Conexion_a_Cxp()
        If modStaCnxCxp = "1" Then
            Leer_ParametrosCxp()
        End If
        ' Under Mono a hidden control gets no handle, and a DataGrid without one cannot move its
        ' current row, which grdDoc's loops over the paid documents do.
        grdDoc.Handle.ToString()
        ' Mono's TextBox shows its own edit menu in preference to a ContextMenuStrip.
        txtConc.ContextMenu = Nothing
        txtDescPoliza.ContextMenu = Nothing

        Conexion_a_Dot()

        ' The prior-year catalog name is built from the licence key and modAno minus one. A year N
        ' gives BDCnt_<licence>_<N-1>.
        intAno = CInt(modAno - 1)

        strBDCnt2 = "BDCnt_" & modClaveLicencia & "_" & intAno.ToString

        strcnnBDCnt2 = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql _
        & ";Initial Catalog=" & strBDCnt2 & ";POOLING=FALSE"

        ' An empty string from the connection test counts as success. Any text returned marks the
        ' prior-year database as unavailable.
        If PruebaConexion_BDCntAnt("", "", "") <> "" Then
            bolCnxBDCntAnt = False
        Else
            bolCnxBDCntAnt = True
        End If

        ' The twentieth character of modVecCnt decides whether the post-dated option is shown.
        If Mid(modVecCnt, 20, 1) = "1" Then Me.chkPostFec.Visible = True Else Me.chkPostFec.Visible = False

        Me.txtBan.Focus()

    End Sub

    ''' <summary>
    ''' When the form closes, it clears the text fields, stops the timer so Timer2 stops raising
    ''' ticks, and closes the cnnBDCnt connection.
    ''' </summary>
    Private Sub frmChp_Poliza_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed
        Inicializar_camposTxt()
        Timer2.Enabled = False
        cnnBDCnt.Close()
        Me.Close()
    End Sub

    ''' <summary>
    ''' The cases are keyed by position in the Buttons collection, not by button identity. Inserting
    ''' or reordering buttons changes which case runs, and it also breaks the indexes 34, 40 and 42
    ''' used elsewhere in this form.
    ''' </summary>
    Private Sub tbaPrincipal_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        '** Determina el botón presionado por el usuario y llama al procedimiento comspondiente
        Select Case Me.tbaPrincipal.Buttons.IndexOf(e.Button)

            Case 2
                Cursor.Current = Cursors.WaitCursor
                ' Same flow as cmnuConTipPol_Click. A policy type is accepted only from the
                ' lookup, and type "PA" is refused in every month except "01".
                If ModClaveTipPol = "" Then
                    Me.txtTip.Focus()
                Else
                    Me.txtTip.Text = ModClaveTipPol
                    If modMesOpe <> "01" Then
                        If Me.txtTip.Text = "PA" Then
                            Me.txtTip.Text = ""
                            Exit Sub
                        End If
                    End If

                    Leer_TipPol()
                    Activar_tipo(False)
                    Activar_cuenta(True)
                    Activar_cancelar(True)
                    Me.txtCc1.Focus()
                End If
                Cursor.Current = Cursors.Default

            Case 4      ' Alta tipo de póliza
                Me.txtTip.Focus()


            ' The catalog dialog returns its choice in modClaveCnt, and empty means cancelled.
            ' Exit Try jumps to the cursor reset after the block. When Verifica_Cc sets
            ' bolExisteNivInf, the account is rejected and the movement row is reset.
            Case 10        'Buscar Cuenta
                Cursor.Current = Cursors.WaitCursor
                Try
                    Dim frmAux As New frmChp_CatCtaDesMay
                    frmAux.ShowDialog()
                    If modClaveCnt = "" Then
                        Me.txtCc1.Focus()
                        Exit Try
                    End If
                    If ValidaMaxMov() = False Then
                        Exit Try
                    End If
                    Asigna_txtCC()
                    Verifica_Cc()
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
                    MessageBox.Show(ex.Message)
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

            ' Discards the movement being typed and returns to account entry. The same reset
            ' sequence is used after a row is deleted.
            Case 24    'Cancelar
                Activar_cuenta(True)
                Inicializar_cuenta()
                Inicializa_Movimiento()
                Activar_concepto(False)
                Activar_cancelar(True)
                Me.txtCc1.Focus()

            ' Runs the same checks as case 32 but ends in Proceso_ImprimirPoliza instead of
            ' Proceso_GrabarPoliza. Validar_Info runs only when the grid view has rows, and the
            ' balance check compares the displayed totals as text, so both labels must be
            ' formatted alike.
            Case 30       'Grabar póliza sin registrar
                Cursor.Current = Cursors.WaitCursor
                If davCdx.Count > 0 Then
                    If Not Validar_Info() Then
                        Exit Sub
                    End If
                End If
                If ValidaDescripcion() Then
                    If ValidaImporte() Then
                        If Me.lblDebe.Text = Me.lblHaber.Text Then
                            Proceso_ImprimirPoliza()
                            Me.txtRef.Text = ""
                            strRef = ""
                        Else
                            MessageBox.Show("La póliza está descuadrada" & vbCr & _
                            "Debe cuadrarla para registrarla. ", "Alta no autorizada", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Me.txtCc1.Focus()
                        End If

                    Else

                        Me.ErrorProv.SetError(Me.txtImporte, "")

                    End If
                Else
                    Me.ErrorProv.SetError(Me.txtDescripcionCheque, "")

                End If
                Cursor.Current = Cursors.Default

            ' The checks are nested in a fixed order: description, then amount, then the debit
            ' total equal to the credit total. Only when all three pass is the policy recorded and
            ' the reference cleared.
            Case 32         'Grabar póliza y registrar
                Cursor.Current = Cursors.WaitCursor
                If davCdx.Count > 0 Then
                    If Not Validar_Info() Then
                        Exit Sub
                    End If
                End If
                If ValidaDescripcion() Then
                    If ValidaImporte() Then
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

                        Me.ErrorProv.SetError(Me.txtImporte, "")

                    End If
                Else
                    Me.ErrorProv.SetError(Me.txtDescripcionCheque, "")

                End If
                Cursor.Current = Cursors.Default

            ' Returns the form to its just-loaded state and clears the reference text and strRef.
            Case 34         ' Cancelar transacciones
                Proceso_Cancelar()
                Me.txtRef.Text = ""
                strRef = ""

            ' Looks up the name of the adjustment account modCtaAju. The adjustment line is filled
            ' only when Leer_NomCta leaves strCtaM123 set. The account segments are characters 1–4
            ' and 6–9 of modCtaAju.
            Case 40          'Registrar Ajuste
                If ValidaMaxMov() = False Then
                    Exit Sub
                End If
                strNomCta = "EXEC sp_NomSub " & PreparaStr(modCtaAju.Trim)
                Leer_NomCta()
                If Not strCtaM123 = Nothing Then
                    Me.txtCc1.Text = Mid(modCtaAju, 1, 4)
                    Me.txtCc2.Text = Mid(modCtaAju, 6, 4)
                    Me.txtConc.Text = "-------------------------------------------------"
                    Me.lblDesc.Text = strCtaM123.Trim
                    decDeb = CDec(Me.lblDebe.Text)
                    decHab = CDec(Me.lblHaber.Text)
                    ' The adjustment goes on the smaller side so the totals meet. With debits
                    ' 1,500.00 and credits 1,200.00, decDif is 300.00, which goes in txtHaber,
                    ' while txtDebe shows "0.00". When the totals are equal, both fields end as
                    ' "0.00".
                    If decDeb > decHab Then
                        decDif = decDeb - decHab
                        Me.txtDebe.Text = "0"
                        Me.txtDebe.Text = Format(CDec(Me.txtDebe.Text), "#,##0.00")
                        Me.txtHaber.Text = Format(decDif, "#,##0.00")
                    Else
                        decDif = decHab - decDeb
                        Me.txtHaber.Text = "0"
                        Me.txtHaber.Text = Format(CDec(Me.txtHaber.Text), "#,##0.00")
                        Me.txtDebe.Text = Format(decDif, "#,##0.00")
                    End If
                    Proceso_BorraModifica()
                Else
                    MessageBox.Show("No existe la cuenta de ajuste", "Error", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

            ' Moneda nacional ("0") writes only the amount text. Moneda extranjera ("1") first
            ' defaults a zero or blank exchange rate to "1.0000" and blank totals to "0", then
            ' copies the debit total to strTotDebe before both writes. Any other strMon writes
            ' nothing, but the button is still disabled afterwards.
            Case 42      'Registrar importe en txt para imprimir cheque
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
                Me.tbaPrincipal.Buttons(42).Enabled = False


        End Select

    End Sub

    ''' <summary>
    ''' Resets the policy and cheque, re-enables the date and bank entry, and clears the error
    ''' marks. Cancel stays disabled until a bank is accepted again.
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


    ''' <summary>
    ''' CurrentRowIndex is -1 when the grid has no current row. The row is removed from davCdx by
    ''' the grid's index, totals are recalculated, and the entry controls return to a fresh account
    ''' line.
    ''' </summary>
    Private Sub btnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrar.Click
        If Me.grdCdx.CurrentRowIndex = -1 Then
            Exit Sub
        End If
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

    ''' <summary>
    ''' The four segments are joined with single spaces and trimmed. For example "1101","0001","",""
    ''' becomes "1101 0001" (length 9) and is accepted, while "1101" alone (length 4) is rejected as
    ''' a cuenta de mayor. The length is only checked when Leer_CtaContab finds the account.
    ''' </summary>
    Private Sub btnModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModificar.Click
        Me.strCtaContab = Me.txtCc1.Text.Trim & _
            " " & Me.txtCc2.Text.Trim & _
            " " & Me.txtCc3.Text.Trim & _
            " " & Me.txtCc4.Text.Trim
        Me.strCtaContab = Me.strCtaContab.Trim

        Leer_CtaContab()
        If bolExisteCnt Then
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

    ''' <summary>
    ''' Same acceptance rules as toolbar case 2, except that a refused "PA" type also returns focus
    ''' to txtTip.
    ''' </summary>
    Private Sub cmnuConTipPol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuConTipPol.Click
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

    ''' <summary>
    ''' modBan is reset to 0 before the maintenance dialog opens.
    ''' </summary>
    Private Sub mniModPol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniModPol.Click
        modBan = 0
        Dim frmAux As New frmChp_ManModPol
        frmAux.ShowDialog()
    End Sub

    Private Sub mncModPol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mncModPol.Click
        modBan = 0

    End Sub

    Private Sub mncBorPol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mncBorPol.Click
    End Sub

    ''' <summary>
    ''' Shows the current operating month and its name, then runs Rango_Fecha.
    ''' </summary>
    Private Sub mncModMes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mncModMes.Click
        Me.lblMes.Text = modMesOpe
        Me.lblNomMes.Text = modNomMes
        Rango_Fecha()
    End Sub

    ''' <summary>
    ''' Nothing is shown when no prototype policy key is set, and focus returns to the type field.
    ''' </summary>
    Private Sub mncPolPro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mncPolPro.Click
        If modPolPro = "" Then
            Me.txtTip.Focus()
            Exit Sub
        End If
        Proceso_ExhibirPolizaProt()
    End Sub

    ''' <summary>
    ''' Same guard as the prototype option, but keyed on modClavePol.
    ''' </summary>
    Private Sub mncDupPol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mncDupPol.Click
        If modClavePol = "" Then
            Me.txtTip.Focus()
            Exit Sub
        End If
        Proceso_ExhibirPoliza()
    End Sub

    ''' <summary>
    ''' Assigning txtBan.Text raises txtBan_TextChanged, which performs the bank validation and
    ''' opens the cheque section.
    ''' </summary>
    Private Sub mniConBan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniConBan.Click
        '***Manda llamar la consulta de bancos y realiza la validación
        Dim frmAux As New frmChp_ConsultarBancos
        frmAux.ShowDialog()
        If modClaveBan = "" Then
            Me.txtBan.Focus()
        Else 'Si modClaveBan="" el usuario canceló y no se continúa
            Me.txtBan.Text = modClaveBan
        End If

    End Sub

    Private Sub mniDatGrl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniDatGrl.Click
        Dim frmAux As New frmChp_DatGrl
        frmAux.ShowDialog()
        ' The legend just saved is shown and printed on this cheque, as Inicializa_cheque does.
        If Me.chkLeyenda.Checked = True Then
            Me.lblleyenda.Text = modLeyenda
            modLeyendaImp = modLeyenda
        End If
    End Sub

    ''' <summary>
    ''' Only a prototype policy of type "PV" loads the interface movements and totals. For any other
    ''' type the prototype is just displayed.
    ''' </summary>
    Private Sub mnuGenPolVtaDia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGenPolVtaDia.Click
        Cursor.Current = Cursors.WaitCursor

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

    ''' <summary>
    ''' Same flow as toolbar case 10, plus the account list. strCtaContab is saved before
    ''' Exhibe_Cuentas and restored afterwards, so any change that call makes to it is undone.
    ''' </summary>
    Private Sub mnuConCatCta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConCatCta.Click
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

    ''' <summary>
    ''' The chosen concept fills the movement concept. SelectAll lets the next keystroke replace it.
    ''' </summary>
    Private Sub ConConcMov_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConConcMov.Click
        Dim frmAux As New frmChp_ConsultaConc
        frmAux.ShowDialog()

        If modClaveConc = "" Then
            Me.txtConc.Focus()
        Else
            strConc = modClaveConc
            Leer_Conc()
            Me.txtConc.Text = strConc
            Me.txtConc.SelectAll()
            Me.txtConc.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Same lookup as ConConcMov_Click, but the result goes into the policy description.
    ''' </summary>
    Private Sub ConConcPol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConConcPol.Click
        Dim frmAux As New frmChp_ConsultaConc
        frmAux.ShowDialog()

        If modClaveConc = "" Then
            Me.txtDescPoliza.Focus()
        Else
            strConc = modClaveConc
            Leer_Conc()
            Me.txtDescPoliza.Text = strConc
            Me.txtDescPoliza.SelectAll()
            Me.txtDescPoliza.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The lookup runs only when the text reaches MaxLength, whether the text was typed, padded by
    ''' KeyDown or set from the bank dialog. On success the bank field is locked, the cheque section
    ''' and cancel button are enabled, and focus moves to the provider field.
    ''' </summary>
    Private Sub txtBan_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBan.TextChanged
        If Len(Me.txtBan.Text) = Me.txtBan.MaxLength Then

            Leer_Banco()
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

    ''' <summary>
    ''' Left-pads to two digits, so "5" becomes "05". That change raises TextChanged again. An empty
    ''' field just keeps focus.
    ''' </summary>
    Private Sub txtBan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBan.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            If Len(Me.txtBan.Text) <> 0 Then
                Me.txtBan.Text = StrDup(2 - Len(Me.txtBan.Text), "0") & Me.txtBan.Text
            Else
                Me.txtBan.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter, Tab and Escape characters are swallowed, as are all other non-digit characters.
    ''' Control characters such as Backspace still pass through.
    ''' </summary>
    Private Sub txtBan_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBan.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            Exit Sub
        End If
        If Not Char.IsNumber(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter or Down shows the legend for the description typed so far.
    ''' </summary>
    Private Sub txtDescripcionCheque_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDescripcionCheque.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then Exhibe_Leyenda()
    End Sub

    ''' <summary>
    ''' Enter, Tab and Escape characters are swallowed so they never reach the description text.
    ''' </summary>
    Private Sub txtDescripcionCheque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDescripcionCheque.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' An empty description is left to ValidaDescripcion. If it passes, the legend controls are
    ''' shown and focus moves on; if it fails, they are hidden and focus returns here. A non-empty
    ''' description moves on without touching the legend controls.
    ''' </summary>
    Private Sub txtDescripcionCheque_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescripcionCheque.LostFocus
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

    ''' <summary>
    ''' The legend label follows the checkbox, showing modLeyenda trimmed or nothing.
    ''' </summary>
    Private Sub chkLeyenda_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLeyenda.CheckedChanged
        If Me.chkLeyenda.Checked = True Then
            Me.lblleyenda.Text = modLeyenda.Trim
        Else
            Me.lblleyenda.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Up or Escape in the amount field steps back to the policy description.
    ''' </summary>
    Private Sub txtImporte_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtImporte.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            Me.txtDescPoliza.Focus()
        End If
    End Sub

End Class
