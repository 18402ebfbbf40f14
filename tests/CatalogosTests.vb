Imports System.Reflection

' Los catálogos que la póliza consulta y da de alta: bancos, proveedores, conceptos y cuentas.
' Claves propias: bancos '61'-'62', proveedores '61001'-'61002', conceptos '61C1'-'61C4', cuentas bajo '6100'.
Public Class CatalogosTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so the globals and the two accounts are reset
    ''' before every test in this class.
    ''' </summary>
    Public Sub New()
        Inicia()
        Cuenta("6100", "GASTOS PRUEBA")
        Cuenta("6100 0001", "PAPELERIA")
    End Sub

    Private Sub Cuenta(ByVal strCta As String, ByVal strNom As String)
        ' The row is deleted first so that the insert does not fail on an existing key when the
        ' tests are run again.
        Ejecuta(modstrcnnBDCnt, "DELETE FROM CntCat WHERE CntCat_Clave = @p0", strCta)
        Ejecuta(modstrcnnBDCnt, "INSERT INTO CntCat (CntCat_Clave, CntCat_Nom) VALUES (@p0, @p1)", strCta, strNom)
    End Sub

    Private Sub Banco(ByVal strNum As String, ByVal strNom As String)
        Ejecuta(modstrcnnBDCnt, "INSERT INTO ChpBan (ChpBan_Num, ChpBan_Nom, ChpBan_Suc, ChpBan_Cta, ChpBan_CtaCnt, ChpBan_BanSat) " & _
            "VALUES (@p0, @p1, 'CENTRO', '0123456789', '6100 0001', '002')", strNum, strNom)
    End Sub

    ' Atiende el diálogo de consulta: elige el renglón cuya columna strCol vale strClave y oprime Insertar.
    Private Function Elige(ByVal strCol As String, ByVal strClave As String) As Action(Of Form)
        Return Sub(frm)
                   Dim grd As DataGrid = frm.Controls.OfType(Of DataGrid).FirstOrDefault()
                   ' Forms without a grid, such as message boxes raised by the lookup, are simply
                   ' closed. This lets the same handler serve every modal that Con_Dialogos finds.
                   If grd Is Nothing Then frm.Close() : Return
                   Dim dav As DataView = grd.DataSource
                   For intI As Integer = 0 To dav.Count - 1
                       ' Every row is scanned, so if several rows match the last one wins. If none
                       ' matches, the grid's current row stays where it was before the first
                       ' button is pressed.
                       If dav(intI)(strCol).ToString = strClave Then grd.CurrentRowIndex = intI
                   Next
                   frm.Controls.OfType(Of Button).First().PerformClick()
               End Sub
    End Function

    ' Atiende la forma de alta: llena sus cajas en orden y oprime Grabar (si rehúsa, la cierra después).
    Private Function Llena(ByVal ParamArray strValores() As String) As Action(Of Form)
        Return Sub(frm)
                   Dim btn As Button = frm.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Name = "btnGrabar")
                   ' A message box raised while saving also reaches this handler; having no
                   ' btnGrabar, it is just closed.
                   If btn Is Nothing Then frm.Close() : Return
                   ' The values are matched to the boxes in tab order, not in the order of the
                   ' Controls collection. Passing more values than there are boxes throws.
                   Dim lstTxt = frm.Controls.OfType(Of TextBox).OrderBy(Function(t) t.TabIndex).ToList()
                   For intI As Integer = 0 To strValores.Length - 1
                       lstTxt(intI).Text = strValores(intI)
                   Next
                   ' The click is queued with BeginInvoke so it runs after this timer handler
                   ' returns. Any message that Grabar raises then opens as a new modal that a
                   ' later tick can catch. If the form is still visible afterwards, the save was
                   ' refused and the form is closed.
                   frm.BeginInvoke(Sub()
                                       btn.PerformClick()
                                       If frm.Visible Then frm.Close()
                                   End Sub)
               End Sub
    End Function

    Private Function Bitacora(ByVal strActividad As String) As Integer
        ' The test expects exactly 1, so a log entry written twice, or written with different
        ' text, fails the test.
        Return Consulta(modstrcnnBDCnt, "SELECT * FROM CntSeg WHERE CntSeg_Tipo = 'A' AND CntSeg_Actividad = @p0", strActividad).Rows.Count
    End Function

    <Fact>
    Public Sub Elegir_un_banco_lo_pone_en_la_poliza()
        Banco("61", "BANCO SESENTA Y UNO")
        Using frm As frmChp_Poliza = Abre_Poliza()
            ' The first opening is closed without choosing anything, which must leave both the
            ' global key and the bank box empty.
            Con_Dialogos(Sub() frm.mniConBan.PerformClick())
            Assert.Equal("", modClaveBan)
            Assert.Equal("", frm.txtBan.Text)
            Con_Dialogos(Sub() frm.mniConBan.PerformClick(), Elige("aCve", "61"))
            Assert.Equal("61", frm.txtBan.Text)
            Assert.Equal("BANCO SESENTA Y UNO", frm.lblNombreBanco.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Elegir_un_proveedor_llena_el_beneficiario_y_su_cuenta()
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpePrv (OpePrv_Cve, OpePrv_Rfc, OpePrv_Nom, OpePrv_Cta, OpePrv_Zon) " & _
            "VALUES ('61001', 'PRU610101AB1', 'PROVEEDOR UNO', '6100 0001', '61')")
        Using frm As frmChp_Poliza = Abre_Poliza()
            Con_Dialogos(Sub() frm.mncPrv.PerformClick())
            Assert.Equal("", modClavePrv)
            Con_Dialogos(Sub() frm.mncPrv.PerformClick(), Elige("aCve", "61001"))
            Assert.Equal("61001", frm.txtProveedor.Text)
            Assert.Equal("PRU610101AB1", frm.txtRfcBenef.Text)
            Assert.Equal("PROVEEDOR UNO", frm.txtDescripcionCheque.Text)
            ' The provider's account "6100 0001" is split across the account boxes, and lblDesc
            ' shows the name the constructor stored for that account.
            Assert.Equal({"6100", "0001", ""}, {frm.txtCc1.Text, frm.txtCc2.Text, frm.txtCc3.Text})
            Assert.Equal("PAPELERIA", frm.lblDesc.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Dar_de_alta_un_proveedor_lo_graba_y_la_poliza_lo_encuentra_una_clave_repetida_se_rehusa()
        Using frm As frmChp_Poliza = Abre_Poliza()
            ' The values fill the boxes in tab order: key, RFC, name, account and zone, matching
            ' the columns checked below.
            Con_Dialogos(Sub() frm.mnuAltPrv.PerformClick(), Llena("61002", "PRU610202CD2", "PROVEEDOR DOS", "6100 0001", "61"))
            Dim datPrv As DataTable = Consulta(modstrcnnBDOpe, "SELECT * FROM OpePrv WHERE OpePrv_Cve = '61002'")
            Assert.Equal({"PRU610202CD2", "PROVEEDOR DOS", "6100 0001", "61"},
                         {datPrv.Rows(0)("OpePrv_Rfc"), datPrv.Rows(0)("OpePrv_Nom"), datPrv.Rows(0)("OpePrv_Cta"), datPrv.Rows(0)("OpePrv_Zon")})
            Assert.Equal(1, Bitacora("Alta: Proveedor 61002, PROVEEDOR DOS"))
            Con_Dialogos(Sub() frm.mncPrv.PerformClick(), Elige("aCve", "61002"))
            Assert.Equal("PROVEEDOR DOS", frm.txtDescripcionCheque.Text)

            ' The second alta reuses key 61002. The refusal message must be among the captured
            ' texts, and the stored name must stay "PROVEEDOR DOS".
            Dim lstMsg = Con_Dialogos(Sub() frm.mnuAltPrv.PerformClick(), Llena("61002", "XXX", "OTRO", "6100 0001", "61"))
            Assert.Contains("Ya existe el proveedor 61002", lstMsg)
            Assert.Equal("PROVEEDOR DOS", Consulta(modstrcnnBDOpe, "SELECT OpePrv_Nom FROM OpePrv WHERE OpePrv_Cve = '61002'").Rows(0)(0))
        End Using
    End Sub

    <Fact>
    Public Sub Elegir_un_concepto_lo_escribe_en_el_movimiento()
        Ejecuta(modstrcnnBDCnt, "INSERT INTO CntCon (CntCon_Clave, CntCon_Des) VALUES ('61C1', 'PAGO DE PAPELERIA')")
        Using frm As frmChp_Poliza = Abre_Poliza()
            Con_Dialogos(Sub() frm.ConConcMov.PerformClick())
            Assert.Equal("", modClaveConc)
            Con_Dialogos(Sub() frm.ConConcMov.PerformClick(), Elige("aCve", "61C1"))
            Assert.Equal("PAGO DE PAPELERIA", frm.txtConc.Text)
        End Using
    End Sub

    ' Consultar conceptos de la barra (botón 18): el concepto elegido queda en el movimiento y se graba con él.
    <Fact>
    Public Sub Consultar_conceptos_en_la_barra_lo_escribe_en_el_movimiento_y_se_graba_con_el()
        PolizaTests.Banco("17")
        Ejecuta(modstrcnnBDCnt, "INSERT INTO CntCon (CntCon_Clave, CntCon_Des) VALUES ('61C3', 'PAGO DE LUZ')")
        Using frm As frmChp_Poliza = Abre_Poliza()
            ' All captures run inside one Con_Dialogos call, so any message they raise is closed
            ' instead of blocking the test.
            Con_Dialogos(Sub()
                             Captura(frm.txtBan, "17")
                             Captura(frm.txtDescripcionCheque, "JUAN PEREZ")
                             frm.txtRfcBenef.Text = "PEJJ800101AB1"
                             Captura(frm.txtImporte, "500")
                             PolizaTests.Cuenta(frm, "6000 0001 0002")
                         End Sub)
            ' Button 18 is the position of the concept lookup in tbaPrincipal's Buttons
            ' collection, not a command id.
            Con_Dialogos(Sub() Boton(frm.tbaPrincipal, 18), Elige("aCve", "61C3"))
            Assert.Equal("PAGO DE LUZ", frm.txtConc.Text)
            ' Assert.Empty requires that confirming the concept, entering a debit equal to the 500
            ' amount and pressing button 32 raise no modal at all.
            Assert.Empty(Con_Dialogos(Sub()
                                          Tecla(frm.txtConc, Keys.Enter)
                                          Captura(frm.txtDebe, "500")
                                          Boton(frm.tbaPrincipal, 32)
                                      End Sub))
        End Using
        ' The movement is found through the cheque of bank 17 that shares its key, on account 6000
        ' 0001 0002.
        Assert.Equal("PAGO DE LUZ", Consulta(modstrcnnBDCnt, "SELECT CntCdx_Des FROM CntCdx INNER JOIN ChpChe ON CntCdx_Clave = ChpChe_Clave " & _
            "WHERE ChpChe_Ban = '17' AND CntCdx_Cta = '6000 0001 0002'").Rows(0)(0))
    End Sub

    ' El menú de conceptos del depósito, abierto sobre el concepto general, llena esa caja y no la del movimiento.
    <Fact>
    Public Sub El_menu_de_conceptos_del_deposito_llena_la_caja_sobre_la_que_se_abrio()
        Ejecuta(modstrcnnBDCnt, "INSERT INTO CntCon (CntCon_Clave, CntCon_Des) VALUES ('61C4', 'DEPOSITO DE VENTAS')")
        Using frm As New frmChp_AltDep
            frm.Show()
            ' El clic derecho sobre la caja abre el menú; Mono anota la caja en src_control (SourceControl).
            GetType(ContextMenu).GetField("src_control", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(frm.cmnuConc, frm.txtDescPoliza)
            Con_Dialogos(Sub() frm.cmnuConConc.PerformClick(), Elige("aCve", "61C4"))
            Assert.Equal({"DEPOSITO DE VENTAS", ""}, {frm.txtDescPoliza.Text, frm.txtConc.Text})
        End Using
    End Sub

    <Fact>
    Public Sub Dar_de_alta_un_concepto_lo_graba_y_la_poliza_lo_encuentra_sin_descripcion_se_rehusa()
        Using frm As frmChp_Poliza = Abre_Poliza()
            ' Toolbar button 20 opens the concept form. The empty description must raise "Este
            ' campo requiere información" and leave no row for 61C2.
            Dim lstMsg = Con_Dialogos(Sub() Boton(frm.tbaPrincipal, 20), Llena("61C2", ""))
            Assert.Contains("Este campo requiere información", lstMsg)
            Assert.Equal(0, Consulta(modstrcnnBDCnt, "SELECT * FROM CntCon WHERE CntCon_Clave = '61C2'").Rows.Count)

            Con_Dialogos(Sub() Boton(frm.tbaPrincipal, 20), Llena("61C2", "PAGO DE RENTA"))
            Assert.Equal("PAGO DE RENTA", Consulta(modstrcnnBDCnt, "SELECT CntCon_Des FROM CntCon WHERE CntCon_Clave = '61C2'").Rows(0)(0))
            Assert.Equal(1, Bitacora("Alta: Concepto 61C2, PAGO DE RENTA"))
            Con_Dialogos(Sub() frm.ConConcMov.PerformClick(), Elige("aCve", "61C2"))
            Assert.Equal("PAGO DE RENTA", frm.txtConc.Text)
        End Using
    End Sub

    ' A two-level key "6100 0002" leaves the third and fourth boxes empty.
    <Fact>
    Public Sub Elegir_una_cuenta_del_catalogo_llena_las_cajas_de_la_cuenta()
        ' This second-level account sits under "6100", which the constructor created, so lblMayor
        ' can show that parent's name.
        Cuenta("6100 0002", "LIMPIEZA")
        Banco("62", "BANCO SESENTA Y DOS")
        Using frm As frmChp_Poliza = Abre_Poliza()
            frm.txtBan.Text = "62"
            ' The first lookup is closed without a choice, so no account key may be left in
            ' modClaveCnt.
            Con_Dialogos(Sub() Boton(frm.tbaPrincipal, 10))
            Assert.Equal("", modClaveCnt)
            Con_Dialogos(Sub() Boton(frm.tbaPrincipal, 10), Elige("aCta", "6100 0002"))
            Assert.Equal({"6100", "0002", "", ""}, {frm.txtCc1.Text, frm.txtCc2.Text, frm.txtCc3.Text, frm.txtCc4.Text})
            Assert.Equal("GASTOS PRUEBA", frm.lblMayor.Text)
            Assert.Equal("LIMPIEZA", frm.lblDesc.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Dar_de_alta_una_cuenta_la_graba_y_la_poliza_la_encuentra_sin_nivel_superior_o_repetida_se_rehusa()
        Banco("63", "BANCO SESENTA Y TRES")
        Using frm As frmChp_Poliza = Abre_Poliza()
            frm.txtBan.Text = "63"
            ' Both refusals are gathered in one list. "6100 0009" does not exist as a parent, and
            ' "6100 0001" was created by the constructor.
            Dim lstMsg = Con_Dialogos(Sub() Boton(frm.tbaPrincipal, 12), Llena("6100 0009 0001", "SIN PADRE"))
            lstMsg.AddRange(Con_Dialogos(Sub() Boton(frm.tbaPrincipal, 12), Llena("6100 0001", "REPETIDA")))
            Assert.Contains("No existe la cuenta de nivel superior 6100 0009", lstMsg)
            Assert.Contains("Ya existe la cuenta 6100 0001", lstMsg)
            Assert.Equal(0, Consulta(modstrcnnBDCnt, "SELECT * FROM CntCat WHERE CntCat_Clave = '6100 0009 0001'").Rows.Count)

            ' "6100 0003" is accepted because its parent "6100" exists and the key is not yet in
            ' CntCat.
            Con_Dialogos(Sub() Boton(frm.tbaPrincipal, 12), Llena("6100 0003", "MANTENIMIENTO"))
            Assert.Equal("MANTENIMIENTO", Consulta(modstrcnnBDCnt, "SELECT CntCat_Nom FROM CntCat WHERE CntCat_Clave = '6100 0003'").Rows(0)(0))
            Assert.Equal(1, Bitacora("Alta: Cuenta contable 6100 0003, MANTENIMIENTO"))
            Con_Dialogos(Sub() Boton(frm.tbaPrincipal, 10), Elige("aCta", "6100 0003"))
            Assert.Equal({"6100", "0003"}, {frm.txtCc1.Text, frm.txtCc2.Text})
            Assert.Equal("MANTENIMIENTO", frm.lblDesc.Text)
        End Using
    End Sub

End Class
