' La póliza cheque (frmChp_Poliza): el cheque con su póliza, capturado como lo hace el usuario.
Public Class PolizaTests

    ''' <summary>
    ''' Banks set up so far in this run, shared by every test in the class: the catalog accounts are
    ''' inserted while the list is empty, and each bank's rows go in only the first time its number
    ''' is asked for.
    ''' </summary>
    Private Shared lstBancos As New List(Of String)

    ' Un banco en pesos con su cuenta 1102 0001 00<banco> y las cuentas de gastos 6000 0001 0001 y 0002.
    Friend Shared Sub Banco(ByVal strBan As String)
        Inicia()
        If lstBancos.Count = 0 Then
            For Each strCta As String In New String() {"1102|BANCOS", "1102 0001|BANCOS NACIONALES", _
                "6000|GASTOS", "6000 0001|GASTOS DE OFICINA", "6000 0001 0001|PAPELERIA", "6000 0001 0002|LUZ"}
                ' Each entry is "clave|nombre" split in two, and all are inserted with '0' as the
                ' third column.
                Ejecuta(modstrcnnBDCnt, "INSERT INTO CntCat VALUES (@p0, @p1, '0')", strCta.Split("|"c)(0), strCta.Split("|"c)(1))
            Next
        End If
        ' A repeated bank number returns here, so its INSERTs don't collide with the rows already
        ' present.
        If lstBancos.Contains(strBan) Then Return
        ' The bank's account is built from its number, e.g. "11" gives "1102 0001 0011", the
        ' account that takes the automatic credit.
        Ejecuta(modstrcnnBDCnt, "INSERT INTO CntCat VALUES (@p0, @p1, '0')", "1102 0001 00" & strBan, "BANCO " & strBan)
        ' The bank's account number is "00112233" plus its number, and @p3 links the bank to its
        ' ledger account.
        Ejecuta(modstrcnnBDCnt, "INSERT INTO ChpBan VALUES (@p0, @p1, 'MATRIZ', @p2, @p3, 100, '0', NULL, 8, NULL, '002', 30, '002', 'N')", _
            strBan, "BANCO " & strBan, "00112233" & strBan, "1102 0001 00" & strBan)
        lstBancos.Add(strBan)
    End Sub

    Friend Shared Sub Cuenta(ByVal frm As frmChp_Poliza, ByVal strCta As String)
        ' Expects three space-separated levels, e.g. "6000 0001 0001", and fewer raises an index
        ' error; Enter on the empty fourth level accepts the account.
        Dim strNiv() As String = strCta.Split(" "c)
        frm.txtCc1.Text = strNiv(0) : frm.txtCc2.Text = strNiv(1) : frm.txtCc3.Text = strNiv(2)
        Tecla(frm.txtCc4, Keys.Enter)
    End Sub

    ' Captura un cheque de 1,500.00 a JUAN PEREZ con dos gastos (1,000 y 500) y la línea automática del banco.
    Friend Shared Sub Captura_Cheque(ByVal frm As frmChp_Poliza, ByVal strBan As String)
        Captura(frm.txtBan, strBan)
        Captura(frm.txtDescripcionCheque, "JUAN PEREZ")
        frm.txtRfcBenef.Text = "PEJJ800101AB1"
        Captura(frm.txtDescPoliza, "PAGO DE GASTOS")
        ' The 1500 amount equals the 1000 + 500 below, so once the second expense is entered the
        ' form adds the bank's credit line.
        Captura(frm.txtImporte, "1500")
        Cuenta(frm, "6000 0001 0001")
        Captura(frm.txtConc, "PAPELERIA")
        Captura(frm.txtDebe, "1000")
        Cuenta(frm, "6000 0001 0002")
        Captura(frm.txtConc, "LUZ")
        Captura(frm.txtDebe, "500")
    End Sub

    ' El mismo cheque, grabado con "Solo grabar"; devuelve los mensajes que mostró.
    Friend Shared Function Graba_Cheque(ByVal frm As frmChp_Poliza, ByVal strBan As String) As List(Of String)
        ' Capture and save run inside one Con_Dialogos so messages from either step are returned;
        ' button 32 is "Solo grabar".
        Return Con_Dialogos(Sub()
                                Captura_Cheque(frm, strBan)
                                Boton(frm.tbaPrincipal, 32)
                            End Sub)
    End Function

    ''' <summary>
    ''' Each result row becomes its values joined by "|", with decimals as the database returns
    ''' them, e.g. "1000.00".
    ''' </summary>
    Private Shared Function Renglones(ByVal strSql As String, ByVal ParamArray objValores() As Object) As String()
        Return Consulta(modstrcnnBDCnt, strSql, objValores).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray
    End Function

    <Fact>
    Public Sub Solo_grabar_escribe_el_cheque_su_poliza_y_sus_movimientos()
        Banco("11")
        Using frm As frmChp_Poliza = Abre_Poliza()
            ' The folio and key are read before saving because the form shows the next folio
            ' afterward.
            Dim strFolio As String = frm.lblFolio.Text
            Dim strClave As String = "CH" & modMesOpe & strFolio

            Assert.Empty(Graba_Cheque(frm, "11"))

            ' The provider is "0" since none was chosen, and the cheque folio is 00000101.
            Assert.Equal({"00000101|11|0|JUAN PEREZ|1500.00|PAGO DE GASTOS"}, _
                Renglones("SELECT ChpChe_Folio, ChpChe_Ban, ChpChe_Prv, ChpChe_Nombre, ChpChe_Imp, ChpChe_Concepto FROM ChpChe WHERE ChpChe_Clave = @p0", strClave))
            ' After this one cheque, the bank's folio reads 101, matching the cheque's folio.
            Assert.Equal({"101"}, Renglones("SELECT ChpBan_Fol FROM ChpBan WHERE ChpBan_Num = '11'"))
            Assert.Equal({"CH|" & modMesOpe & "|" & strFolio & "|PEJJ800101AB1|JUAN PEREZ|PAGO DE GASTOS"}, _
                Renglones("SELECT CntPol_Tip, CntPol_Mes, CntPol_Fol, CntPol_Rfc, CntPol_Benef, CntPol_Des FROM CntPol WHERE CntPol_Clave = @p0", strClave))
            ' Bank 11's account takes the 1500 credit, described with the beneficiary and the
            ' cheque folio.
            Assert.Equal({"6000 0001 0001|PAPELERIA|1000.00|0.00", "6000 0001 0002|LUZ|500.00|0.00", "1102 0001 0011|JUAN PEREZ   F/00000101|0.00|1500.00"}, _
                Renglones("SELECT CntCdx_Cta, CntCdx_Des, CntCdx_Deb, CntCdx_Hab FROM CntCdx WHERE CntCdx_Clave = @p0 ORDER BY CntCdx_Con", strClave))
            ' La forma queda lista para el cheque siguiente.
            Assert.Equal(Format(Val(strFolio) + 1, "000000"), frm.lblFolio.Text)
            Assert.Equal("", frm.txtBan.Text)
            ' The form is cleared, with no bank and no lines.
            Assert.Equal(0, frm.davCdx.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Una_cuenta_inexistente_y_una_poliza_descuadrada_se_rehusan()
        Banco("12")
        Using frm As frmChp_Poliza = Abre_Poliza()
            ' Typing 9999 as the first level is rejected as soon as it is entered, before any line
            ' exists.
            Dim lstMsg As List(Of String) = Con_Dialogos(Sub()
                                                             Captura(frm.txtBan, "12")
                                                             Captura(frm.txtDescripcionCheque, "PEDRO LOPEZ")
                                                             frm.txtRfcBenef.Text = "LOPP800101AB1"
                                                             Captura(frm.txtDescPoliza, "PAGO")
                                                             Captura(frm.txtImporte, "1500")
                                                             frm.txtCc1.Text = "9999"
                                                         End Sub)
            Assert.Equal({"No existe la cuenta de mayor 9999"}, lstMsg)

            ' Only 1000 of the 1500 amount is entered, so no bank line is generated and saving is
            ' refused.
            lstMsg = Con_Dialogos(Sub()
                                      Cuenta(frm, "6000 0001 0001")
                                      Captura(frm.txtConc, "PAPELERIA")
                                      Captura(frm.txtDebe, "1000")
                                      Boton(frm.tbaPrincipal, 32)
                                  End Sub)
            Assert.Equal({"La póliza está descuadrada" & vbCr & "Debe cuadrarla para registrarla. "}, lstMsg)
            ' No cheque row exists for bank 12.
            Assert.Empty(Renglones("SELECT * FROM ChpChe WHERE ChpChe_Ban = '12'"))
        End Using
    End Sub

    ' Clic en la última línea (la del banco) y en el botón de borrar: la forma sigue, con sus totales, y
    ' la póliza se completa y se graba.
    <Fact>
    Public Sub Borrar_la_ultima_linea_deja_la_poliza_lista_para_completarla()
        Banco("16")
        Using frm As frmChp_Poliza = Abre_Poliza()
            Assert.Empty(Con_Dialogos(Sub() Captura_Cheque(frm, "16")))
            ' Row 2 is the bank's automatic credit line, after the two expenses.
            frm.grdCdx.CurrentRowIndex = 2
            Clic(frm.grdCdx)
            frm.btnBorrar.PerformClick()
            frm.Refresh()
            ' Two lines remain, with 1500 in Debe and nothing in Haber.
            Assert.Equal({"2", "1,500.00", "0.00"}, {frm.lblReg.Text, frm.lblDebe.Text, frm.lblHaber.Text})

            Assert.Empty(Con_Dialogos(Sub()
                                          ' The bank line is re-entered by hand with the same
                                          ' account and 1500 in Haber, which balances the policy.
                                          Cuenta(frm, "1102 0001 0016")
                                          Captura(frm.txtConc, "BANCO")
                                          Captura(frm.txtDebe, "")
                                          Captura(frm.txtHaber, "1500")
                                          frm.Refresh()
                                      End Sub))
            Assert.Equal({"3", "1,500.00", "1,500.00"}, {frm.lblReg.Text, frm.lblDebe.Text, frm.lblHaber.Text})
            Assert.Empty(Con_Dialogos(Sub() Boton(frm.tbaPrincipal, 32)))
        End Using
        ' Checked after the form is disposed: the hand-entered bank line was saved.
        Assert.Equal({"1102 0001 0016|0.00|1500.00"}, Renglones("SELECT CntCdx_Cta, CntCdx_Deb, CntCdx_Hab FROM CntCdx " & _
            "WHERE CntCdx_Clave LIKE 'CH%' AND CntCdx_Cta = '1102 0001 0016'"))
    End Sub

    ' Con el renglón del banco seleccionado, la validación revisa también el primero: su cuenta, quitada del catálogo
    ' después de capturarla, se rehúsa y nada se graba.
    <Fact>
    Public Sub La_validacion_revisa_cada_renglon_aunque_otro_este_seleccionado()
        Banco("19")
        Using frm As frmChp_Poliza = Abre_Poliza()
            Assert.Empty(Con_Dialogos(Sub() Captura_Cheque(frm, "19")))
            ' Renaming the account in the catalog leaves row 0 pointing at an account that no
            ' longer exists, while the form still holds it.
            Ejecuta(modstrcnnBDCnt, "UPDATE CntCat SET CntCat_Clave = '6000 0001 9001' WHERE CntCat_Clave = '6000 0001 0001'")
            Try
                ' Selecting the bank line shows that validation does not look only at the current
                ' row.
                frm.grdCdx.CurrentRowIndex = 2
                Assert.Equal({"No existe la cuenta contable 6000 0001 0001"}, Con_Dialogos(Sub() Boton(frm.tbaPrincipal, 32)))
            Finally
                ' Restores the account because Banco inserts catalog accounts only once per run,
                ' so later tests in this class depend on it.
                Ejecuta(modstrcnnBDCnt, "UPDATE CntCat SET CntCat_Clave = '6000 0001 0001' WHERE CntCat_Clave = '6000 0001 9001'")
            End Try
        End Using
        ' The refusal leaves no cheque for bank 19.
        Assert.Empty(Renglones("SELECT * FROM ChpChe WHERE ChpChe_Ban = '19'"))
    End Sub

    ' "Exhibe póliza" muestra el parámetro; un importe mal escrito se avisa y se vuelve a pedir.
    <Fact>
    Public Sub Exhibe_poliza_sigue_el_parametro_y_un_importe_mal_escrito_se_vuelve_a_pedir()
        Banco("20")
        ' modExhPol is module-level state; it is saved here and restored in Finally so other tests
        ' see the original value.
        Dim strExhPol As String = modExhPol
        modExhPol = "0"
        Try
            Using frm As frmChp_Poliza = Abre_Poliza()
                ' With the parameter at "0", the show-policy box starts unchecked.
                Assert.False(frm.chkPoliza.Checked)
                Dim lstMsg As List(Of String) = Con_Dialogos(Sub()
                                                                 Captura(frm.txtBan, "20")
                                                                 Captura(frm.txtDescripcionCheque, "JUAN PEREZ")
                                                                 Captura(frm.txtDescPoliza, "PAGO")
                                                                 Captura(frm.txtImporte, "1.2.3")
                                                             End Sub)
                Assert.Equal({"Importe 1.2.3 inválido. "}, lstMsg)
                ' The bad amount is cleared so it is asked for again.
                Assert.Equal("", frm.txtImporte.Text)
            End Using
        Finally
            modExhPol = strExhPol
        End Try
    End Sub

    ' Si la póliza no se puede grabar (otra ya tiene su clave), se avisa y no quedan sus movimientos ni su alta en la bitácora.
    <Fact>
    Public Sub Una_poliza_que_no_se_graba_no_deja_movimientos_ni_bitacora()
        Banco("21")
        Using frm As frmChp_Poliza = Abre_Poliza()
            Dim strFolio As String = frm.lblFolio.Text
            Dim strClave As String = "CH" & modMesOpe & strFolio
            ' A policy with the same key is inserted first, so saving this cheque fails on the
            ' duplicate.
            Ejecuta(modstrcnnBDCnt, "INSERT INTO CntPol (CntPol_Clave, CntPol_Tip, CntPol_Mes, CntPol_Fol, CntPol_Fec) VALUES (@p0, 'CH', @p1, @p2, @p3)",
                    strClave, modMesOpe, strFolio, Today)
            ' Exactly one message is shown, the save error.
            Assert.StartsWith("Error al actualizar datos: ", Assert.Single(Graba_Cheque(frm, "21")))
            Assert.Empty(Renglones("SELECT * FROM CntCdx WHERE CntCdx_Clave = @p0", strClave))
            ' Neither the lines nor the "Alta" log entry remain for the failed key.
            Assert.Empty(Renglones("SELECT * FROM CntSeg WHERE CntSeg_Actividad LIKE @p0", "Alta: Póliza  CH" & strFolio & "%"))
        End Using
    End Sub

    Private Function Lineas(ByVal frm As frmChp_Poliza) As String()
        ' Each line is "cuenta debe haber" with amounts rounded to whole units, e.g. "6000 0001
        ' 0001 1500 0".
        Return frm.davCdx.Cast(Of DataRowView).Select(Function(r) String.Join(" ", r("aCta").ToString.Trim, CDec(r("aDeb")).ToString("0"), CDec(r("aHab")).ToString("0"))).ToArray
    End Function

    ' Un proveedor sin cuenta contable no quita la del banco: el abono automático va al banco.
    <Fact>
    Public Sub Un_proveedor_sin_cuenta_deja_el_abono_en_el_banco()
        Banco("22")
        ' This provider has no OpePrv_Cta, unlike the depositor in DepositosTests.
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpePrv (OpePrv_Cve, OpePrv_Rfc, OpePrv_Nom) VALUES ('22001', 'PEJJ800101AB1', 'PROVEEDOR SIN CUENTA')")
        Using frm As frmChp_Poliza = Abre_Poliza()
            ' The messages are not checked here, only the resulting lines.
            Con_Dialogos(Sub()
                             Captura(frm.txtBan, "22")
                             frm.txtProveedor.Text = "22001"
                             Captura(frm.txtDescPoliza, "PAGO")
                             Captura(frm.txtImporte, "1500")
                             Cuenta(frm, "6000 0001 0001")
                             Captura(frm.txtConc, "PAPELERIA")
                             Captura(frm.txtDebe, "1500")
                         End Sub)
            ' With no provider account, the automatic 1500 credit stays on bank 22's account.
            Assert.Equal({"6000 0001 0001 1500 0", "1102 0001 0022 0 1500"}, Lineas(frm))
        End Using
    End Sub

End Class
