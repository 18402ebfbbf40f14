' Depósitos (frmChp_AltDep): banco 51 en pesos sobre la cuenta 5100 0001; abonos a 5100 0002 y 5100 0003.
Public Class DepositosTests

    ''' <summary>
    ''' Deletes and reinserts the 5100 accounts and bank 51 so every run starts from the same rows;
    ''' deleting first avoids duplicate keys left by an earlier run, and the LIKE also removes the
    ''' extra 5100 accounts another test adds.
    ''' </summary>
    Private Function Abre_Deposito() As frmChp_AltDep
        Inicia()
        Ejecuta(modstrcnnBDCnt, "DELETE FROM CntCat WHERE CntCat_Clave LIKE '5100%'")
        Ejecuta(modstrcnnBDCnt, "INSERT INTO CntCat VALUES ('5100', 'BANCOS DEPOSITOS', '0'), ('5100 0001', 'BANCO 51', '0'), " & _
            "('5100 0002', 'CLIENTES', '1'), ('5100 0003', 'INTERESES', '1')")
        Ejecuta(modstrcnnBDCnt, "DELETE FROM ChpBan WHERE ChpBan_Num = '51'")
        ' Bank 51's ledger account is 5100 0001, which is where the automatic debit line lands in
        ' the tests below.
        Ejecuta(modstrcnnBDCnt, "INSERT INTO ChpBan VALUES ('51', 'BANCO 51', 'SUCURSAL 1', '0123456789', '5100 0001', 0, '0', NULL, 0, " & _
            "NULL, NULL, 30, '002', 'N')")
        Dim frm As New frmChp_AltDep
        frm.Show()
        ' The bank and beneficiary are set through Text directly, while the policy description and
        ' amount go through Captura.
        frm.txtBan.Text = "51"
        frm.txtRfcBenef.Text = "XAXX010101000"
        frm.txtDescripcionCheque.Text = "DEPOSITO DE VENTAS"
        Captura(frm.txtDescPoliza, "DEPOSITO BANCO 51")
        ' An amount of 1000 is the total the credit lines must reach before the bank line appears.
        Captura(frm.txtImporte, "1000")
        Return frm
    End Function

    ' Un renglón de abono como lo captura el usuario: cuenta, concepto, Enter en Debe vacío, Haber.
    Private Sub Abono(ByVal frm As frmChp_AltDep, ByVal strSub As String, ByVal strConc As String, ByVal strImp As String)
        ' Only two account levels are typed; Enter on the empty third level accepts the account.
        frm.txtCc1.Text = "5100"
        frm.txtCc2.Text = strSub
        Tecla(frm.txtCc3, Keys.Enter)
        Captura(frm.txtConc, strConc)
        ' Debe is left empty so the amount goes to Haber.
        Captura(frm.txtDebe, "")
        Captura(frm.txtHaber, strImp)
    End Sub

    Private Function Lineas(ByVal frm As frmChp_AltDep) As String
        ' Each grid row becomes "cuenta debe haber" with two decimals and rows are joined by "|",
        ' e.g. "5100 0002 0.00 600.00"; an empty grid gives "".
        Dim dav As DataView = frm.grdCdx.DataSource
        Return String.Join("|", dav.Cast(Of DataRowView).Select(Function(r) r("aCta").ToString.Trim & " " & _
            CDec(r("aDeb")).ToString("0.00") & " " & CDec(r("aHab")).ToString("0.00")))
    End Function

    <Fact>
    Public Sub Un_deposito_con_dos_abonos_se_graba_con_el_cargo_al_banco_y_muestra_el_siguiente_folio()
        Dim frm = Abre_Deposito()
        Assert.Equal("PESOS", frm.lblMoneda.Text)
        Assert.Equal("002", frm.lblBcoSat.Text)
        Assert.Equal("(MIL PESOS 00/100 M.N.)", frm.lblImporteLetra.Text)
        Abono(frm, "0002", "COBRO A CLIENTES", "600")
        ' With 600 of the 1000 captured, there is still no bank line.
        Assert.Equal("5100 0002 0.00 600.00", Lineas(frm))
        Abono(frm, "0003", "INTERESES", "400")
        ' After 600 + 400 = 1000, the bank's debit line for 1000 is appended last.
        Assert.Equal("5100 0002 0.00 600.00|5100 0003 0.00 400.00|5100 0001 1000.00 0.00", Lineas(frm))
        Assert.Equal("1,000.00", frm.lblDebe.Text)
        Assert.Equal("1,000.00", frm.lblHaber.Text)

        ' Read before saving, since the label moves to the next folio afterward.
        Dim strFolio As String = frm.lblFolio.Text
        Dim strClave As String = "CH" & modMesOpe & strFolio
        ' Button 32 saves, and no dialog may appear during the save.
        Assert.Empty(Con_Dialogos(Sub() Boton(frm.tbaPrincipal, 32)))

        Dim datPol = Consulta(modstrcnnBDCnt, "SELECT CntPol_Tip, CntPol_BanOri, CntPol_Rfc, CntPol_Benef, CntPol_Des FROM CntPol " & _
            "WHERE CntPol_Clave = @p0", strClave)
        Assert.Equal("CH 002 XAXX010101000 DEPOSITO DE VENTAS DEPOSITO BANCO 51", _
            String.Join(" ", datPol.Rows(0).ItemArray.Select(Function(o) o.ToString.Trim)))
        Dim datCdx = Consulta(modstrcnnBDCnt, "SELECT CntCdx_Cta, CntCdx_Deb, CntCdx_Hab, CntCdx_Ref FROM CntCdx WHERE CntCdx_Clave = @p0 " & _
            "ORDER BY CntCdx_Con", strClave)
        ' Every line carries reference 00000001, and the bank line is stored last in CntCdx_Con
        ' order.
        Assert.Equal({"5100 0002 0 600 00000001", "5100 0003 0 400 00000001", "5100 0001 1000 0 00000001"}, _
            datCdx.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString.Trim & " " & CDec(r(1)).ToString("0.##") & " " & _
            CDec(r(2)).ToString("0.##") & " " & r(3).ToString.Trim).ToArray())
        ' Exactly one log entry exists for the new policy; the pattern keeps the two spaces after
        ' "Póliza".
        Assert.Equal(1, Consulta(modstrcnnBDCnt, "SELECT CntSeg_Actividad FROM CntSeg WHERE CntSeg_Actividad LIKE @p0", _
            "Alta: Póliza  CH" & strFolio & "%").Rows.Count)
        ' For example, folio "000007" becomes 7 + 1, shown as "000008"; the grid is empty and the
        ' bank field is enabled for the next deposit.
        Assert.Equal(Format(CInt(strFolio) + 1, "000000"), frm.lblFolio.Text)
        Assert.Equal("", Lineas(frm))
        Assert.True(frm.txtBan.Enabled)
        frm.Close()
    End Sub

    ' El depositante 51001 propone su cuenta de cuarto nivel; el cargo automático sigue yendo al banco.
    <Fact>
    Public Sub El_depositante_propone_su_cuenta_y_el_cargo_va_al_banco()
        Dim frm = Abre_Deposito()
        ' The accounts and provider are added after the form opens but before txtProveedor is set,
        ' so the provider lookup finds them.
        Ejecuta(modstrcnnBDCnt, "INSERT INTO CntCat VALUES ('5100 0004', 'ANTICIPOS', '1'), ('5100 0004 0001', 'CLIENTES', '1'), " & _
            "('5100 0004 0001 0001', 'CLIENTE 51001', '1')")
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpePrv WHERE OpePrv_Cve = '51001'")
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpePrv (OpePrv_Cve, OpePrv_Nom, OpePrv_Cta) VALUES ('51001', 'CLIENTE 51001', '5100 0004 0001 0001')")
        frm.txtProveedor.Text = "51001"
        ' Typing the provider fills the description with its name and proposes its fourth-level
        ' account, so only the concept and amounts are typed.
        Assert.Equal("CLIENTE 51001", frm.txtDescripcionCheque.Text)
        Captura(frm.txtConc, "ANTICIPO")
        Captura(frm.txtDebe, "")
        Captura(frm.txtHaber, "1000")
        ' The provider's account takes the credit while the automatic debit still goes to 5100
        ' 0001.
        Assert.Equal("5100 0004 0001 0001 0.00 1000.00|5100 0001 1000.00 0.00", Lineas(frm))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Una_cuenta_que_no_existe_se_rechaza()
        Dim frm = Abre_Deposito()
        frm.txtCc1.Text = "5100"
        ' Typing the second level triggers the lookup, and the message names the full two-level
        ' account.
        Assert.Equal({"No existe la cuenta contable 5100 0099"}, Con_Dialogos(Sub() frm.txtCc2.Text = "0099"))
        ' The rejected level is cleared and no line is added.
        Assert.Equal("", frm.txtCc2.Text)
        Assert.Equal("", Lineas(frm))
        frm.Close()
    End Sub

    <Fact>
    Public Sub Los_renglones_se_borran_del_grid_antes_de_grabar()
        Dim frm = Abre_Deposito()
        Abono(frm, "0002", "COBRO A CLIENTES", "600")
        Abono(frm, "0003", "INTERESES", "300")
        Borra_Primero(frm)
        ' After the 600 line is deleted, one line and 300 remain.
        Assert.Equal("5100 0003 0.00 300.00", Lineas(frm))
        Assert.Equal("1", frm.lblReg.Text)
        Assert.Equal("300.00", frm.lblHaber.Text)
        Borra_Primero(frm)
        Assert.Equal("", Lineas(frm))
        Assert.Equal("0.00", frm.lblHaber.Text)
        ' Once the grid is empty, a single 1000 credit reaches the amount and brings back the bank
        ' line.
        Abono(frm, "0002", "COBRO A CLIENTES", "1000")
        Assert.Equal("5100 0002 0.00 1000.00|5100 0001 1000.00 0.00", Lineas(frm))
        frm.Close()
    End Sub

    ' Clic en el primer renglón del grid y en el botón de borrar.
    Private Sub Borra_Primero(ByVal frm As frmChp_AltDep)
        frm.grdCdx.CurrentRowIndex = 0
        Clic(frm.grdCdx)
        ' Checks that clicking the row made the delete button available before it is pressed.
        Assert.True(frm.btnBorrar.Visible)
        frm.btnBorrar.PerformClick()
    End Sub

    ' Un importe mal escrito se avisa y se vuelve a pedir; sin conexión a los proveedores, la búsqueda del
    ' depositante (que corre ya al crear la forma) avisa y la forma abre.
    <Fact>
    Public Sub Un_importe_mal_escrito_y_una_busqueda_sin_conexion_se_avisan()
        Dim frm = Abre_Deposito()
        ' An amount with two decimal points is reported with this message.
        Assert.Equal({"Importe 1.2.3 inválido. "}, Con_Dialogos(Sub() Captura(frm.txtImporte, "1.2.3")))
        frm.Close()
        Dim strCnn As String = modstrcnnBDOpe
        ' The form searches providers as soon as it is created, so the connection is swapped
        ' before New; Finally restores it for the other tests.
        modstrcnnBDOpe = Sin_Servidor(strCnn)
        Try
            Assert.NotEmpty(Con_Dialogos(Sub()
                                             frm = New frmChp_AltDep
                                             frm.Show()
                                         End Sub))
        Finally
            modstrcnnBDOpe = strCnn
        End Try
        ' The form still opens after the failed search.
        Assert.True(frm.Visible)
        frm.Close()
    End Sub

    ' Si otra póliza ya tomó el folio que se muestra, el depósito se graba con el que da el procedimiento.
    <Fact>
    Public Sub El_deposito_se_graba_con_el_folio_que_da_el_procedimiento()
        Dim frm = Abre_Deposito()
        Dim strFolio As String = frm.lblFolio.Text
        ' Bumps the CH folio counter in this month's column and takes the shown folio with another
        ' policy, as if another user had saved first.
        Ejecuta(modstrcnnBDCnt, "UPDATE CntTipPol SET CntTipPol_Fol" & modMesOpe & " = CntTipPol_Fol" & modMesOpe & " + 1 WHERE CntTipPol_Clave = 'CH'")
        Ejecuta(modstrcnnBDCnt, "INSERT INTO CntPol (CntPol_Clave, CntPol_Tip, CntPol_Mes, CntPol_Fol, CntPol_Fec) VALUES (@p0, 'CH', @p1, @p2, @p3)",
                "CH" & modMesOpe & strFolio, modMesOpe, strFolio, Today)
        Abono(frm, "0002", "COBRO A CLIENTES", "1000")
        Assert.Empty(Con_Dialogos(Sub() Boton(frm.tbaPrincipal, 32)))
        ' The deposit is stored under the next folio, with its credit line and the bank line.
        Assert.Equal(2, Consulta(modstrcnnBDCnt, "SELECT * FROM CntCdx WHERE CntCdx_Clave = @p0", "CH" & modMesOpe & Format(CInt(strFolio) + 1, "000000")).Rows.Count)
        frm.Close()
    End Sub

End Class
