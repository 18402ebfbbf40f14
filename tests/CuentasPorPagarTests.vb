' La interfase a Cuentas por Pagar: pagar con el cheque los documentos del proveedor, y sus parámetros.
' Claves propias: bancos '81'-'88', proveedores '81001'-'81008' y '83001', cuentas bajo '8100'.
Public Class CuentasPorPagarTests
    Implements IDisposable

    ''' <summary>
    ''' Holds the vector as it was before the constructor changed it. Dispose writes it back, which
    ''' also undoes any other position a test changes.
    ''' </summary>
    Private strVecCnt As String
    ''' <summary>
    ''' Both are written by the handler that Paga builds while frmChp_ConsultarDocs is open, and
    ''' read by the test after Cheque returns.
    ''' </summary>
    Private strOfrecidos, strFalta As String

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs before every test and Dispose runs
    ''' after it.
    ''' </summary>
    Public Sub New()
        Inicia()
        For Each strCta As String In {"8100", "8100 0001", "8100 0002"}
            ' Deleting before inserting lets the three accounts be created again on every run
            ' without duplicate keys.
            Ejecuta(modstrcnnBDCnt, "DELETE FROM CntCat WHERE CntCat_Clave = @p0", strCta)
            Ejecuta(modstrcnnBDCnt, "INSERT INTO CntCat (CntCat_Clave, CntCat_Nom) VALUES (@p0, @p1)", strCta, "CXP " & strCta)
        Next
        ' La interfase a Cuentas por Pagar (posición 7) y la DIOT (12) encendidas mientras dura la prueba, en el
        ' global y en CntPrm (frmChp_DatGrl vuelve a leerlo).
        strVecCnt = modVecCnt
        Dim strVec As String = modVecCnt
        ' Mid used as a statement replaces one character in place, at the 1-based positions 7 and
        ' 12.
        Mid(strVec, 7, 1) = "1"
        Mid(strVec, 12, 1) = "1"
        Vector(strVec)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Vector(strVecCnt)
    End Sub

    ''' <summary>
    ''' Keeps the global and CntPrm row '0001' equal, because frmChp_DatGrl reads the vector again
    ''' from CntPrm.
    ''' </summary>
    Private Sub Vector(ByVal strVec As String)
        modVecCnt = strVec
        Ejecuta(modstrcnnBDCnt, "UPDATE CntPrm SET CntPrm_VecCnt = @p0 WHERE CntPrm_Cve = '0001'", strVec)
    End Sub

    ' El banco, el proveedor y sus facturas (número, total con IVA al 16%), cada una con su renglón de la DIOT.
    Private Sub Datos(ByVal strBan As String, ByVal strPrv As String, ByVal ParamArray objDocs() As Object)
        ' The bank's ledger account is 8100 0001 and the provider's is 8100 0002, which are the
        ' accounts the cheque movements use.
        Ejecuta(modstrcnnBDCnt, "INSERT INTO ChpBan (ChpBan_Num, ChpBan_Nom, ChpBan_Suc, ChpBan_Cta, ChpBan_CtaCnt, ChpBan_BanSat) " & _
            "VALUES (@p0, 'BANCO OCHENTA', 'CENTRO', '0123456789', '8100 0001', '002')", strBan)
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpePrv (OpePrv_Cve, OpePrv_Rfc, OpePrv_Nom, OpePrv_Cta, OpePrv_Zon) " & _
            "VALUES (@p0, 'PRU810101AB1', 'PROVEEDOR OCHENTA', '8100 0002', '81')", strPrv)
        ' objDocs holds pairs of document number and total. An odd count makes objDocs(intI + 1)
        ' run past the end of the array.
        For intI As Integer = 0 To objDocs.Length - 1 Step 2
            ' The total includes 16% IVA. For example, 1160 / 1.16 gives a value of 1000 and
            ' leaves 160 of IVA, and 580 splits into 500 and 80.
            Dim decVa As Decimal = objDocs(intI + 1) / 1.16D
            ' The document key is provider, document and "01": provider 81001 with document 8101
            ' gives 81001810101. The total goes to CxpCdx_Hab, and today is both the date and the
            ' due date.
            Ejecuta(modstrcnnBDCxp, "INSERT INTO CxpCdx (CxpCdx_Cve, CxpCdx_Doc, CxpCdx_Num, CxpCdx_Prv, CxpCdx_Nom, CxpCdx_Nat, " & _
                "CxpCdx_Hab, CxpCdx_Fec, CxpCdx_Ven, CxpCdx_Tca, CxpCdx_Tip, CxpCdx_Pol) " & _
                "VALUES (@p0, @p1, '01', @p2, 'PROVEEDOR OCHENTA', '2', @p3, @p4, @p4, 1, '001', 'CP01000001')",
                strPrv & objDocs(intI) & "01", objDocs(intI), strPrv, objDocs(intI + 1), Today)
            ' The type '0' DIOT row is keyed "0" plus provider plus document. Its 15 columns and
            ' its totals carry the same value and IVA.
            Ejecuta(modstrcnnBDDot, "INSERT INTO DotDoc (DotDoc_Cve, DotDoc_Tip, DotDoc_Prv, DotDoc_Doc, DotDoc_Va15, DotDoc_Iva15, " & _
                "DotDoc_VaTot, DotDoc_IvaTot) VALUES (@p0, '0', @p1, @p2, @p3, @p4, @p3, @p4)",
                "0" & strPrv & objDocs(intI), strPrv, objDocs(intI), decVa, objDocs(intI + 1) - decVa)
        Next
    End Sub

    ' Banco y proveedor tecleados; el importe y Enter abren los documentos, que atiende recibe.
    Private Sub Cheque(ByVal frm As frmChp_Poliza, ByVal strBan As String, ByVal strPrv As String, ByVal atiende As Action(Of Form))
        ' Bank and provider go straight into Text, and only the amount goes through Captura inside
        ' Con_Dialogos. Passing Nothing as atiende leaves the documents form to close without
        ' being accepted.
        frm.txtBan.Text = strBan
        frm.txtProveedor.Text = strPrv
        Con_Dialogos(Sub() Captura(frm.txtImporte, "1,740.00"), atiende)
    End Sub

    ' Atiende frmChp_ConsultarDocs: anota los documentos ofrecidos, paga cada uno en orden y acepta.
    Private Function Paga(ByVal ParamArray strPagos() As String) As Action(Of Form)
        ' The lambda reaches the documents form as a plain Form and casts it. It fills
        ' strOfrecidos and strFalta before accepting, so the test can read them afterwards.
        Return Sub(frm)
                   Dim frmDoc As frmChp_ConsultarDocs = frm
                   Dim dav As DataView = frmDoc.grdDoc.DataSource
                   ' Each offered document becomes its number and balance, for example "8101
                   ' 1,160.00", and the entries are joined with ", ".
                   strOfrecidos = String.Join(", ", dav.Cast(Of DataRowView).Select(Function(r) r("aDoc") & " " & Format(r("aSal"), "#,##0.00")))
                   frmDoc.grdDoc.CurrentRowIndex = 0
                   ' Amounts go to the documents in order, starting from the first row.
                   ' Paga("1160", "580") ends with 8101 paid 1160 and 8102 paid 580.
                   For Each strPago As String In strPagos
                       Captura(frmDoc.txtPago, strPago)
                   Next
                   ' Read before accepting. It shows "0.00" when the amounts add up to the
                   ' 1,740.00 cheque, and "580.00" when only 1160 of it is paid.
                   strFalta = frmDoc.lblFalta.Text
                   frmDoc.txtConcepto.Text = "PAGO DE FACTURAS"
                   frmDoc.btnAceptar.PerformClick()
               End Sub
    End Function

    ' Un cheque de 100.00 sin proveedor: un cargo a 8100 0002 y el abono automático al banco; lo graba.
    Private Function Cheque_Sin_Proveedor(ByVal frm As frmChp_Poliza, ByVal strBan As String) As List(Of String)
        ' The whole capture runs inside one Con_Dialogos call, so the returned list is empty only
        ' if no message appeared between the bank entry and the save.
        Return Con_Dialogos(Sub()
                                Captura(frm.txtBan, strBan)
                                Captura(frm.txtDescripcionCheque, "GASTO SIN PROVEEDOR")
                                frm.txtRfcBenef.Text = "XAXX010101000"
                                Captura(frm.txtImporte, "100")
                                ' The account is split across three boxes. Enter is sent on the
                                ' third box instead of being captured.
                                frm.txtCc1.Text = "8100" : frm.txtCc2.Text = "0002"
                                Tecla(frm.txtCc3, Keys.Enter)
                                Captura(frm.txtConc, "GASTO")
                                Captura(frm.txtDebe, "100")
                                Boton(frm.tbaPrincipal, 32)
                            End Sub)
    End Function

    <Fact>
    Public Sub Pagar_los_documentos_con_el_cheque_graba_sus_pagos_y_la_diot_y_la_auditoria_lo_marca_registrado()
        ' The two invoices total 1160 + 580 = 1740, the same amount that Cheque captures.
        Datos("81", "81001", "8101", 1160D, "8102", 580D)
        Using frm As frmChp_Poliza = Abre_Poliza()
            Cheque(frm, "81", "81001", Paga("1160", "580"))
            Assert.Equal("8101 1,160.00, 8102 580.00", strOfrecidos)
            Assert.Equal("0.00", strFalta)
            ' El cargo al proveedor con el concepto capturado y el abono al banco.
            Assert.Equal({"8100 0002 PAGO DE FACTURAS 1740 0", "8100 0001 PROVEEDOR OCHENTA   F/00000001 0 1740"},
                         frm.davCdx.Cast(Of DataRowView).Select(Function(r) String.Join(" ", r("aCta"), r("aDes"), CDec(r("aDeb")).ToString("0"), CDec(r("aHab")).ToString("0"))))
            ' The poliza must be balanced, with debit and credit both at 1,740.00.
            Assert.Equal({"1,740.00", "1,740.00"}, {frm.lblDebe.Text, frm.lblHaber.Text})
            Assert.Empty(Con_Dialogos(Sub() Boton(frm.tbaPrincipal, 32)))
        End Using
        Dim strPol As String = Consulta(modstrcnnBDCnt, "SELECT ChpChe_Clave FROM ChpChe WHERE ChpChe_Ban = '81' AND ChpChe_Prv = '81001'").Rows(0)(0)
        Dim datCxp As DataTable = Consulta(modstrcnnBDCxp, "SELECT CxpCdx_Cve, CxpCdx_Deb, CxpCdx_Des, CxpCdx_Pol, CxpCdx_Ban " & _
            "FROM CxpCdx WHERE CxpCdx_Tip = '021' AND CxpCdx_Prv = '81001' ORDER BY CxpCdx_Doc")
        ' Each payment row (type '021') reuses the document's key. It carries the paid amount as
        ' its debit, the captured concept, the cheque key as its poliza and bank 81.
        Assert.Equal({"81001810101 1160 PAGO DE FACTURAS " & strPol & " 81", "81001810201 580 PAGO DE FACTURAS " & strPol & " 81"},
                     datCxp.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r("CxpCdx_Cve"), CDec(r("CxpCdx_Deb")).ToString("0"), r("CxpCdx_Des"), r("CxpCdx_Pol"), r("CxpCdx_Ban"))))
        Dim datDot As DataTable = Consulta(modstrcnnBDDot, "SELECT DotDoc_Cve, DotDoc_Va15, DotDoc_Iva15, DotDoc_Org, DotDoc_Pol " & _
            "FROM DotDoc WHERE DotDoc_Tip = '1' AND DotDoc_Prv = '81001' ORDER BY DotDoc_Cve")
        ' The paid DIOT rows (type '1') have keys that start with "1" instead of the seeded "0".
        ' Each payment splits into value and 16% IVA, so 1160 becomes 1000.00 and 160.00.
        Assert.Equal({"1810018101 1000.00 160.00 CHP " & strPol, "1810018102 500.00 80.00 CHP " & strPol},
                     datDot.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r(0), CDec(r(1)).ToString("0.00"), CDec(r(2)).ToString("0.00"), r(3), r(4))))
        ' Once both documents are paid in full, no document of this provider keeps a balance above
        ' zero.
        Assert.Equal(0, Consulta(modstrcnnBDCxp, "SELECT * FROM vwDoc WHERE aPrv = '81001' AND aSal > 0").Rows.Count)

        Using frmAud As New frmChp_ConsultarAudCxp
            Con_Dialogos(Sub() frmAud.Show())
            Con_Dialogos(Sub() Boton(frmAud.tbaPrincipal, 8))
            frmAud.cmbAudCxp.SelectedIndex = 1 ' Registrados
            Dim dav As DataView = frmAud.grdBan.DataSource
            Assert.Contains(strPol, dav.Cast(Of DataRowView).Select(Function(r) r("aCve").ToString.Trim))
        End Using
    End Sub

    ' Con la DIOT encendida, un cheque sin documentos se graba sin renglones de la DIOT: recién arrancado el programa
    ' y después del cheque de un proveedor, cuyos renglones no se repiten.
    <Fact>
    Public Sub Con_la_diot_un_cheque_sin_documentos_no_escribe_renglones()
        Datos("84", "81004", "8401", 1740D)
        ' Clearing modDavDoc puts the first poliza in the just-started state that the comment
        ' above describes.
        modDavDoc = Nothing
        Using frm As frmChp_Poliza = Abre_Poliza()
            Assert.Empty(Cheque_Sin_Proveedor(frm, "84"))
        End Using
        Using frm As frmChp_Poliza = Abre_Poliza()
            Cheque(frm, "84", "81004", Paga("1740"))
            Assert.Empty(Con_Dialogos(Sub() Boton(frm.tbaPrincipal, 32)))
        End Using
        Using frm As frmChp_Poliza = Abre_Poliza()
            Assert.Empty(Cheque_Sin_Proveedor(frm, "84"))
        End Using
        Dim lstRenglones As New List(Of String)
        ' The expected list assumes that ordering by key gives save order: no provider, then
        ' provider 81004, then no provider again.
        For Each drwChe As DataRow In Consulta(modstrcnnBDCnt, "SELECT ChpChe_Clave, ChpChe_Prv FROM ChpChe WHERE ChpChe_Ban = '84' ORDER BY ChpChe_Clave").Rows
            lstRenglones.Add(drwChe(1) & ": " & String.Join(" ", Consulta(modstrcnnBDDot, "SELECT DotDoc_Cve FROM DotDoc WHERE DotDoc_Pol = @p0", drwChe(0)) _
                .Rows.Cast(Of DataRow).Select(Function(r) r(0))))
        Next
        ' A cheque with no DIOT rows joins to an empty string, which gives "0: ". Only the
        ' provider's cheque has a row, its single 1810048401.
        Assert.Equal({"0: ", "81004: 1810048401", "0: "}, lstRenglones)
    End Sub

    ' Un solo par de IVA por póliza (CxpPrm_VecCxp: posición 8 "1", 13 "0"): el IVA del documento pagado, leído de su póliza.
    <Fact>
    Public Sub Con_un_iva_por_poliza_el_pago_lleva_un_par_de_iva()
        Datos("85", "81005", "8501", 1740D)
        ' Poliza CP85000001 holds a 240 debit on 8100 0005, and the invoice is pointed at it. 240
        ' is also 1740 minus the 1500 value that Datos computes.
        Ejecuta(modstrcnnBDCnt, "INSERT INTO CntCdx (CntCdx_Clave, CntCdx_Cta, CntCdx_Deb) VALUES ('CP85000001', '8100 0005', 240)")
        Ejecuta(modstrcnnBDCxp, "UPDATE CxpCdx SET CxpCdx_Pol = 'CP85000001' WHERE CxpCdx_Prv = '81005'")
        Dim datPrm As DataTable = Consulta(modstrcnnBDCxp, "SELECT CxpPrm_VecCxp, CxpPrm_CtaIva, CxpPrm_NomIva, CxpPrm_CtaIva2, CxpPrm_NomIva2 FROM CxpPrm WHERE CxpPrm_Cve = '0001'")
        Dim strVecCxp As String = datPrm.Rows(0)(0)
        Mid(strVecCxp, 8, 1) = "1"
        Mid(strVecCxp, 13, 1) = "0"
        Ejecuta(modstrcnnBDCxp, "UPDATE CxpPrm SET CxpPrm_VecCxp = @p0, CxpPrm_CtaIva = '8100 0005', CxpPrm_NomIva = 'IVA PENDIENTE', " & _
            "CxpPrm_CtaIva2 = '8100 0006', CxpPrm_NomIva2 = 'IVA PAGADO' WHERE CxpPrm_Cve = '0001'", strVecCxp)
        Try
            Using frm As frmChp_Poliza = Abre_Poliza()
                Cheque(frm, "85", "81005", Paga("1740"))
                ' The IVA pair moves 240 from the pending account to the paid one, with a debit on
                ' 8100 0006 and a credit on 8100 0005.
                Assert.Equal({"8100 0006 240 0", "8100 0005 0 240"},
                             frm.davCdx.Cast(Of DataRowView).Where(Function(r) {"8100 0005", "8100 0006"}.Contains(r("aCta").ToString.Trim)) _
                             .Select(Function(r) String.Join(" ", r("aCta"), CDec(r("aDeb")).ToString("0"), CDec(r("aHab")).ToString("0"))))
            End Using
        Finally
            ' ItemArray passes the five saved values in SELECT order, which matches @p0 to @p4.
            Ejecuta(modstrcnnBDCxp, "UPDATE CxpPrm SET CxpPrm_VecCxp = @p0, CxpPrm_CtaIva = @p1, CxpPrm_NomIva = @p2, CxpPrm_CtaIva2 = @p3, " & _
                "CxpPrm_NomIva2 = @p4 WHERE CxpPrm_Cve = '0001'", datPrm.Rows(0).ItemArray)
        End Try
    End Sub

    ' "No permitir pagos mayores al documento" (CntPrm_VecCnt posición 11): un pago mayor al saldo se rehúsa y el
    ' documento conserva su pago.
    <Fact>
    Public Sub Con_la_bandera_un_pago_mayor_al_saldo_se_rehusa()
        Datos("86", "81006", "8601", 1160D)
        Dim strVec As String = modVecCnt
        Mid(strVec, 11, 1) = "1"
        ' Dispose later writes back the vector saved in the constructor, which clears position 11
        ' again.
        Vector(strVec)
        Dim strPago As String = Nothing
        Using frm As frmChp_Poliza = Abre_Poliza()
            frm.txtBan.Text = "86"
            frm.txtProveedor.Text = "81006"
            Dim lstTextos = Con_Dialogos(Sub() Captura(frm.txtImporte, "1500"),
                                         Sub(frmDlg)
                                             ' Any other dialog is closed at once. The documents
                                             ' form is driven through BeginInvoke so its steps run
                                             ' after it is shown.
                                             Dim frmDoc = TryCast(frmDlg, frmChp_ConsultarDocs)
                                             If frmDoc Is Nothing Then frmDlg.Close() : Return
                                             frmDoc.BeginInvoke(Sub()
                                                                    frmDoc.grdDoc.CurrentRowIndex = 0
                                                                    Captura(frmDoc.txtPago, "1500")
                                                                    ' Records the pay box and row 0's aPago after the
                                                                    ' refused capture. "0.00 0" means the 1500 was kept
                                                                    ' neither in the box nor in the row.
                                                                    strPago = frmDoc.txtPago.Text & " " & CType(frmDoc.grdDoc.DataSource, DataView)(0)("aPago")
                                                                    frmDoc.Close()
                                                                End Sub)
                                         End Sub)
            Assert.Contains("El pago es mayor al saldo del documento", lstTextos)
            Assert.Equal("0.00 0", strPago)
        End Using
    End Sub

    ' La auditoría busca los pagos de cada cheque: el que pagó un documento queda registrado y el otro no.
    <Fact>
    Public Sub La_auditoria_marca_registrado_solo_el_cheque_con_pagos()
        For Each strPol As String In {"CH83000001", "CH83000002"}
            ' Both cheques are for 100, on bank 83 and provider 83001. Right(strPol, 6) takes the
            ' folio, 000001 or 000002.
            Ejecuta(modstrcnnBDCnt, "INSERT INTO ChpChe VALUES (@p0, @p1, @p2, '83', 'BANCO', '83001', 'PROVEEDOR AUDITADO', 100, '0', 'PAGO', '', '0')",
                    strPol, Right(strPol, 6), Today)
        Next
        ' Only CH83000001 gets a type '021' payment row whose poliza is its key.
        Ejecuta(modstrcnnBDCxp, "INSERT INTO CxpCdx (CxpCdx_Cve, CxpCdx_Doc, CxpCdx_Num, CxpCdx_Prv, CxpCdx_Nom, CxpCdx_Nat, CxpCdx_Deb, " & _
            "CxpCdx_Fec, CxpCdx_Ven, CxpCdx_Tca, CxpCdx_Tip, CxpCdx_Pol) VALUES ('83001830101', '8301', '01', '83001', 'PROVEEDOR AUDITADO', '1', " & _
            "100, @p0, @p0, 1, '021', 'CH83000001')", Today)
        Using frmAud As New frmChp_ConsultarAudCxp
            Con_Dialogos(Sub() frmAud.Show())
            Con_Dialogos(Sub() Boton(frmAud.tbaPrincipal, 8))
            ' The name filter narrows the list to this test's two cheques.
            frmAud.txtNombre.Text = "PROVEEDOR AUDITADO"
            Dim lstClaves As New List(Of String())
            For Each intFiltro As Integer In {1, 2} ' Registrados, No registrados
                frmAud.cmbAudCxp.SelectedIndex = intFiltro
                lstClaves.Add(CType(frmAud.grdBan.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) r("aCve").ToString.Trim).ToArray)
            Next
            ' Index 1 must list only the first cheque and index 2 only the second.
            Assert.Equal({({"CH83000001"}), ({"CH83000002"})}, lstClaves)
        End Using
    End Sub

    ' Cerrar los documentos sin aceptar no registra movimientos; pagar menos que el cheque se rehúsa al grabar.
    <Fact>
    Public Sub Pagar_menos_que_el_cheque_se_rehusa_al_grabar()
        Datos("82", "81002", "8201", 1160D, "8202", 580D)
        Using frm As frmChp_Poliza = Abre_Poliza()
            Cheque(frm, "82", "81002", Nothing)
            ' With the documents form closed without accepting, modBanDoc stays False and lblReg
            ' stays empty.
            Assert.False(modBanDoc)
            Assert.Equal("", frm.lblReg.Text)
            ' Paying 1160 and 0 leaves 580.00 uncovered. The save is then refused with exactly one
            ' message, and nothing reaches ChpChe or CxpCdx.
            Con_Dialogos(Sub() Captura(frm.txtImporte, "1,740.00"), Paga("1160", "0"))
            Assert.Equal("580.00", strFalta)
            Assert.Equal("2", frm.lblReg.Text)
            Assert.Equal({"La suma de documentos no es igual al importe del cheque"}, Con_Dialogos(Sub() Boton(frm.tbaPrincipal, 32)))
        End Using
        Assert.Equal(0, Consulta(modstrcnnBDCnt, "SELECT * FROM ChpChe WHERE ChpChe_Ban = '82'").Rows.Count)
        Assert.Equal(0, Consulta(modstrcnnBDCxp, "SELECT * FROM CxpCdx WHERE CxpCdx_Tip = '021' AND CxpCdx_Prv = '81002'").Rows.Count)
    End Sub

    ' Datos generales (menú de la caja del banco) > Parámetros de Cuentas por Pagar: cambia la cuenta de IVA y graba.
    <Fact>
    Public Sub La_cuenta_de_iva_grabada_en_los_parametros_es_la_que_carga_la_poliza()
        Dim datPrm As DataTable = Consulta(modstrcnnBDCxp, "SELECT CxpPrm_CtaIva, CxpPrm_NomIva FROM CxpPrm WHERE CxpPrm_Cve = '0001'")
        Try
            Using frm As frmChp_Poliza = Abre_Poliza()
                Con_Dialogos(Sub() frm.mniDatGrl.PerformClick(),
                             Sub(frmDlg)
                                 ' Either dialog can reach the handler. The general-data form
                                 ' presses button 4 and then closes, while the parameters form
                                 ' takes the new account and saves it.
                                 Dim frmDat = TryCast(frmDlg, frmChp_DatGrl), frmPrm = TryCast(frmDlg, frmChp_ManParametrosCxp)
                                 If frmDat IsNot Nothing Then
                                     frmDat.BeginInvoke(Sub()
                                                            Boton(frmDat.tbaPrincipal, 4)
                                                            frmDat.Close()
                                                        End Sub)
                                 ElseIf frmPrm IsNot Nothing Then
                                     frmPrm.txtCtaIva.Text = "8100 0003"
                                     frmPrm.txtNomIva.Text = "IVA PENDIENTE OCHENTA"
                                     frmPrm.BeginInvoke(Sub() frmPrm.btnGrabar.PerformClick())
                                 Else
                                     frmDlg.Close()
                                 End If
                             End Sub)
            End Using
            ' Saving the parameters must write exactly one CntSeg row of type 'M' with this
            ' activity text.
            Assert.Equal(1, Consulta(modstrcnnBDCnt, "SELECT * FROM CntSeg WHERE CntSeg_Tipo = 'M' AND CntSeg_Actividad = @p0",
                                     "Modificación: Parámetros de Cuentas por Pagar.").Rows.Count)
            ' Emptying modCtaiva makes the next poliza read the account again, so the assert sees
            ' what was saved in CxpPrm.
            modCtaiva = ""
            Using frm As frmChp_Poliza = Abre_Poliza()
                Assert.Equal({"8100 0003", "IVA PENDIENTE OCHENTA"}, {modCtaiva, modNomCtaIva})
            End Using
        Finally
            ' Finally restores the account and its name, so later tests keep the original IVA
            ' account.
            Ejecuta(modstrcnnBDCxp, "UPDATE CxpPrm SET CxpPrm_CtaIva = @p0, CxpPrm_NomIva = @p1 WHERE CxpPrm_Cve = '0001'",
                    datPrm.Rows(0)(0), datPrm.Rows(0)(1))
        End Try
    End Sub

    ' Una factura de importación (sólo importes Im) con retención, de un proveedor con tasa de 10: su renglón de la DIOT
    ' lleva el pago en los importes de importación y en su total.
    <Fact>
    Public Sub La_diot_de_una_importacion_con_retencion_lleva_el_pago_en_sus_importes_de_importacion()
        Datos("87", "81007", "8701", 1740D)
        ' The rate of 10 reaches the provider through zone 87.
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeIva VALUES ('R87', 10)")
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeZon (OpeZon_Cve, OpeZon_Nom, OpeZon_Iva) VALUES ('87', 'ZONA 87', 'R87')")
        Ejecuta(modstrcnnBDOpe, "UPDATE OpePrv SET OpePrv_Zon = '87' WHERE OpePrv_Cve = '81007'")
        ' The seeded invoice keeps only import amounts, 1500 and 240, plus a retention of 150.
        Ejecuta(modstrcnnBDDot, "UPDATE DotDoc SET DotDoc_Va15 = 0, DotDoc_Iva15 = 0, DotDoc_VaTot = 0, DotDoc_IvaTot = 0, DotDoc_VaIm10 = 1500, " & _
            "DotDoc_IvaIm10 = 240, DotDoc_VaImTot = 1500, DotDoc_IvaImTot = 240, DotDoc_IvaRet = 150 WHERE DotDoc_Prv = '81007'")
        Using frm As frmChp_Poliza = Abre_Poliza()
            Cheque(frm, "87", "81007", Paga("1740"))
            Assert.Empty(Con_Dialogos(Sub() Boton(frm.tbaPrincipal, 32)))
        End Using
        Dim drwDot As DataRow = Consulta(modstrcnnBDDot, "SELECT DotDoc_Va10, DotDoc_VaIm10, DotDoc_VaImTot FROM DotDoc WHERE DotDoc_Tip = '1' AND DotDoc_Prv = '81007'").Rows(0)
        ' The paid row carries 1933.33 in both the import value and its total, not the seeded
        ' 1500, and leaves the non-import 10 column at 0.
        Assert.Equal({"0.00", "1933.33", "1933.33"}, drwDot.ItemArray.Select(Function(o) CDec(o).ToString("0.00")))
    End Sub

    ' Sin conexión a la DIOT al grabar, la lectura de la factura avisa y el cheque se graba.
    <Fact>
    Public Sub Sin_conexion_a_la_diot_el_cheque_se_graba_con_el_aviso()
        Datos("88", "81008", "8801", 1740D)
        Dim strCnn As String = modstrcnnBDDot
        Using frm As frmChp_Poliza = Abre_Poliza()
            Cheque(frm, "88", "81008", Paga("1740"))
            ' The DIOT connection is broken only after the documents are chosen, so only the save
            ' meets it. Finally restores it before the form is disposed.
            modstrcnnBDDot = Sin_Servidor(strCnn)
            Try
                ' At least one message must appear, and the cheque row must still be written.
                Assert.NotEmpty(Con_Dialogos(Sub() Boton(frm.tbaPrincipal, 32)))
            Finally
                modstrcnnBDDot = strCnn
            End Try
        End Using
        Assert.Equal(1, Consulta(modstrcnnBDCnt, "SELECT * FROM ChpChe WHERE ChpChe_Ban = '88'").Rows.Count)
    End Sub

End Class
