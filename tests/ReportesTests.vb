' Cada impresión llega a frmChp_ImpReportes por el camino de la forma que la pide; la prueba lee
' lo que muestra su visor: el reporte, sus parámetros y los renglones.
Public Class ReportesTests

    ''' <summary>
    ''' Filled by Imprime's handler from the viewer and read by the assertions afterward; rpt is
    ''' reset on every call so an earlier report is never asserted by mistake.
    ''' </summary>
    Private rpt As Object, strTexto As String, datRep As DataTable
    Private Const TITULO As String = "Sistema de Cheques Póliza - Reportes"

    ' Corre accion; del frmChp_ImpReportes que abre guarda el reporte, el texto y los renglones del visor.
    Private Function Imprime(ByVal accion As Action) As List(Of String)
        rpt = Nothing
        ' The handler runs for each window the action opens, and every window is closed so the
        ' action can return.
        Return Con_Dialogos(accion, Sub(frm)
                                        If TypeOf frm Is frmChp_ImpReportes Then
                                            ' The viewer's ReportSource is the report object; its
                                            ' single Label holds the report name and parameters,
                                            ' one per line, and its single DataGrid holds the
                                            ' rows. Single throws unless there is exactly one of
                                            ' each.
                                            Dim crv As CrystalDecisions.Windows.Forms.CrystalReportViewer = CType(frm, frmChp_ImpReportes).crvReporte
                                            rpt = crv.ReportSource
                                            strTexto = crv.Controls.OfType(Of Label).Single.Text
                                            datRep = crv.Controls.OfType(Of DataGrid).Single.DataSource
                                        End If
                                        frm.Close()
                                    End Sub)
    End Function

    Private Function Claves() As String()
        ' Returns the trimmed keys of the rows read by the last Imprime, so datRep must already be
        ' set.
        Return datRep.Rows.Cast(Of DataRow).Select(Function(r) r("aCve").ToString.Trim).ToArray
    End Function

    Private Shared Sub Cheque(ByVal strClave As String, ByVal strBan As String, ByVal decImp As Decimal, ByVal strNombre As String, Optional ByVal strPrv As String = "0")
        ' Positional insert into ChpChe: the folio is the key's last six characters, and the
        ' concept is built in SQL as "CONCEPTO " plus that folio, e.g. "CONCEPTO 000001".
        Ejecuta(modstrcnnBDCnt, "INSERT INTO ChpChe VALUES (@p0, @p1, @p2, @p3, 'BANCO', @p4, @p5, @p6, '0', 'CONCEPTO ' + @p1, 'NO NEGOCIABLE', '0')",
                strClave, Right(strClave, 6), Today, strBan, strPrv, strNombre, decImp)
    End Sub

    <Fact>
    Public Sub La_lista_de_cheques_imprime_los_del_grid_con_o_sin_concepto()
        Inicia()
        ' Bank 73 gets only the columns that the report header shows.
        Ejecuta(modstrcnnBDCnt, "INSERT INTO ChpBan (ChpBan_Num, ChpBan_Nom, ChpBan_Suc, ChpBan_Cta) VALUES ('73', 'BANCO LISTA', 'CENTRO', '7300111')")
        Cheque("CH73000001", "73", 100, "LISTA UNO")
        Cheque("CH73000002", "73", 200, "LISTA DOS")
        ' The zero-amount cheque and the one for bank 74 are not expected in the list.
        Cheque("CH73000003", "73", 0, "LISTA CANCELADO")
        Cheque("CH74000001", "74", 300, "LISTA OTRO BANCO")
        Using frm As New frmChp_ConsultarCheques
            frm.Show()
            frm.txtBan.Text = "73"
            ' Button 6 prints, and the report window's title is the only one recorded.
            Assert.Equal({TITULO}, Imprime(Sub() Boton(frm.tbaPrincipal, 6)))
            Assert.IsType(Of cyrCheques)(rpt)
            Assert.Equal("cyrCheques.rpt" & vbCrLf & "Titulo: CHEQUES EMITIDOS" & vbCrLf & "Fecha1: " & frm.dtpFecha1.Text & vbCrLf &
                         "Fecha2: " & frm.dtpFecha2.Text & vbCrLf & "Banco: 73, BANCO LISTA, 7300111, CENTRO", strTexto)
            ' Only the nonzero cheques of bank 73 appear, in key order.
            Assert.Equal({"CH73000001", "CH73000002"}, Claves())
            Assert.Equal("CONCEPTO 000001", datRep.Rows(0)("aCon"))

            ' "No imprimir concepto": el mismo reporte sin la columna del concepto.
            frm.chkCon.Checked = True
            Assert.Equal({TITULO}, Imprime(Sub() Boton(frm.tbaPrincipal, 6)))
            Assert.IsType(Of cyrCheques)(rpt)
            Assert.Equal({"CH73000001", "CH73000002"}, Claves())
            ' The concept column is gone from the rows.
            Assert.False(datRep.Columns.Contains("aCon"))
        End Using
    End Sub

    <Fact>
    Public Sub Las_auditorias_imprimen_los_cheques_filtrados()
        Inicia()
        ' Cheques 1 and 2 have provider 75001, while cheque 3 keeps the default "0".
        Cheque("CH75000001", "75", 150, "AUDITA REGISTRADO", "75001")
        Cheque("CH75000002", "75", 250, "AUDITA SIN POLIZA", "75001")
        Cheque("CH75000003", "75", 350, "AUDITA SIN PROVEEDOR")
        ' Only cheque 1 gets a policy, which makes it the only registered one.
        Ejecuta(modstrcnnBDCnt, "INSERT INTO CntPol (CntPol_Clave, CntPol_Tip, CntPol_Mes, CntPol_Fol, CntPol_Fec) VALUES ('CH75000001', 'CH', '75', '000001', @p0)", Today)

        ' A contabilidad: sólo los registrados (con póliza).
        Using frm As New frmChp_ConsultarAudCnt
            frm.Show()
            Boton(frm.tbaPrincipal, 8)
            frm.txtNombre.Text = "AUDITA"
            ' Index 1 selects registered cheques, shown as "Aud: REGISTRADOS" in the header.
            frm.cmbAudCxp.SelectedIndex = 1
            Assert.Equal({TITULO}, Imprime(Sub() Boton(frm.tbaPrincipal, 6)))
            Assert.IsType(Of cyrAudCnt)(rpt)
            Assert.Contains(vbCrLf & "Titulo: CHEQUES EMITIDOS" & vbCrLf & "Fecha1: " & frm.dtpFecha1.Text & vbCrLf &
                            "Fecha2: " & frm.dtpFecha2.Text & vbCrLf & "Banco: " & vbCrLf & "Aud: REGISTRADOS", strTexto)
            Assert.Contains("NombreEmpresa: " & modNombreEmpresa & vbCrLf, strTexto)
            Assert.Equal({"CH75000001"}, Claves())
            ' aCnt holds "1" for the registered cheque.
            Assert.Equal("1", datRep.Rows(0)("aCnt"))
        End Using

        ' A cuentas por pagar (con la interfase encendida): todos los que tienen proveedor.
        Dim strVecCnt As String = modVecCnt
        ' Turns on the seventh flag of modVecCnt for the accounts-payable audit; Finally restores
        ' the shared value.
        Mid(modVecCnt, 7, 1) = "1"
        Try
            Using frm As New frmChp_ConsultarAudCxp
                frm.Show()
                Boton(frm.tbaPrincipal, 8)
                frm.txtNombre.Text = "AUDITA"
                ' Index 0 leaves the Aud header empty and lists both cheques with a provider,
                ' leaving out cheque 3 with provider "0".
                frm.cmbAudCxp.SelectedIndex = 0
                Assert.Equal({TITULO}, Imprime(Sub() Boton(frm.tbaPrincipal, 6)))
                Assert.IsType(Of cyrAudCxp)(rpt)
                Assert.EndsWith(vbCrLf & "Titulo: CHEQUES EMITIDOS" & vbCrLf & "Fecha1: " & frm.dtpFecha1.Text & vbCrLf &
                                "Fecha2: " & frm.dtpFecha2.Text & vbCrLf & "Banco: " & vbCrLf & "Aud: ", strTexto)
                Assert.Equal({"CH75000001", "CH75000002"}, Claves())
            End Using
        Finally
            modVecCnt = strVecCnt
        End Try
    End Sub

    <Fact>
    Public Sub La_reimpresion_de_la_poliza_usa_el_formato_del_banco()
        Inicia()
        Dim strClave As String = "CH" & modMesOpe & "760002"
        ' Bank 76 has format '002', and the reprint below is expected as Cheque002.
        Ejecuta(modstrcnnBDCnt, "INSERT INTO ChpBan (ChpBan_Num, ChpBan_Nom, ChpBan_For) VALUES ('76', 'BANCO REIMPRIME', '002')")
        ' Each of the two policies gets an expense line; only 760002 also gets the bank line and a
        ' cheque.
        For Each strPol As String In {"760001", "760002"}
            Ejecuta(modstrcnnBDCnt, "INSERT INTO CntPol (CntPol_Clave, CntPol_Tip, CntPol_Mes, CntPol_Fol, CntPol_Fec) VALUES (@p0, 'CH', @p1, @p2, @p3)",
                    "CH" & modMesOpe & strPol, modMesOpe, strPol, Today)
            Ejecuta(modstrcnnBDCnt, "INSERT INTO CntCdx (CntCdx_Clave, CntCdx_Cta, CntCdx_Des, CntCdx_Deb) VALUES (@p0, '7600 0001', 'GASTO', 1234.5)", "CH" & modMesOpe & strPol)
        Next
        Ejecuta(modstrcnnBDCnt, "INSERT INTO CntCdx (CntCdx_Clave, CntCdx_Cta, CntCdx_Des, CntCdx_Hab) VALUES (@p0, '7600 0002', 'BANCO', 1234.5)", strClave)
        Cheque(strClave, "76", 1234.5, "PAGUESE REIMPRESION")

        Using frm As New frmChp_ConsultaPol
            frm.Show()
            Dim dav As DataView = frm.grdPol.DataSource
            ' Selects the row whose key is strClave; FindIndex gives -1 if it is missing.
            frm.grdPol.CurrentRowIndex = dav.Cast(Of DataRowView).ToList.FindIndex(Function(r) r("aCve") = strClave)
            Assert.Equal({TITULO}, Imprime(Sub() Boton(frm.tbaPrincipal, 6)))
        End Using
        Assert.IsType(Of Cheque002)(rpt)
        ' The amount 1234.5 shows as 1,234.50 and in words, and the concept comes from the cheque
        ' helper's "CONCEPTO " plus the folio.
        Assert.Equal("Cheque002.rpt" & vbCrLf & "Importe: 1,234.50" & vbCrLf & "ImporteTexto: (MIL DOSCIENTOS TREINTA Y CUATRO PESOS 50/100 M.N.)" & vbCrLf &
                     "Leyenda: NO NEGOCIABLE" & vbCrLf & "PagueseA: PAGUESE REIMPRESION" & vbCrLf & "ConceptoPoliza: CONCEPTO 760002" & vbCrLf &
                     "Folio: 760002", strTexto)
        ' There are two keys because 760002 has both the expense line and the bank line.
        Assert.Equal({strClave, strClave}, Claves())

        ' La póliza 760001 no tiene cheque: se imprime sin los datos del cheque impreso antes.
        Using frm As New frmChp_ConsultaPol
            frm.Show()
            Dim dav As DataView = frm.grdPol.DataSource
            frm.grdPol.CurrentRowIndex = dav.Cast(Of DataRowView).ToList.FindIndex(Function(r) r("aCve") = "CH" & modMesOpe & "760001")
            Assert.Equal({TITULO}, Imprime(Sub() Boton(frm.tbaPrincipal, 6)))
        End Using
        ' This is the plain policy report, with the cheque fields blank or zero rather than
        ' carrying over 760002's values.
        Assert.Equal("cyrPoliza.rpt" & vbCrLf & "Importe: 0" & vbCrLf & "ImporteTexto: " & vbCrLf & "Leyenda: " & vbCrLf & "PagueseA: " & vbCrLf &
                     "ConceptoPoliza: " & vbCrLf & "Folio: ", strTexto)
    End Sub

    <Fact>
    Public Sub Imprimir_y_registrar_muestra_el_cheque_con_su_poliza()
        Inicia()
        ' Bank 71 has format '000', and the report expected below is cyrPoliza.
        Ejecuta(modstrcnnBDCnt, "INSERT INTO ChpBan VALUES ('71', 'BANCO IMPRIME', 'SUC 71', '7100111', '7100 0071', 500, '0', NULL, 0, NULL, '000', 30, '002', 'N')")
        Ejecuta(modstrcnnBDCnt, "INSERT INTO CntCat VALUES ('7100', 'BANCOS 71', '0'), ('7100 0071', 'BANCO 71', '0'), ('7100 0072', 'GASTOS 71', '0')")
        Using frm As New frmChp_Poliza
            frm.Show()
            frm.txtBan.Text = "71"
            frm.txtDescripcionCheque.Text = "PAGUESE IMPRESION"
            frm.txtRfcBenef.Text = "XAXX010101000"
            frm.txtDescPoliza.Text = "PAGO IMPRESION"
            ' The amount is typed as 1234.5 and confirmed with Enter; the 1234.50 expense equals
            ' it, so the bank line is added.
            frm.txtImporte.Text = "1234.5"
            Tecla(frm.txtImporte, Keys.Enter)
            frm.txtCc1.Text = "7100"
            frm.txtCc2.Text = "0072"
            Tecla(frm.txtCc3, Keys.Enter)
            frm.txtConc.Text = "GASTO"
            frm.txtDebe.Text = "1234.50"
            Tecla(frm.txtDebe, Keys.Enter)
            ' Button 30 prints and records, and the report is read while the viewer is open.
            Assert.Equal({TITULO}, Imprime(Sub() Boton(frm.tbaPrincipal, 30)))
        End Using
        ' Queried after saving, so the key and folio are the ones actually assigned.
        Dim datChe As DataTable = Consulta(modstrcnnBDCnt, "SELECT ChpChe_Clave, ChpChe_Folio FROM ChpChe WHERE ChpChe_Ban = '71'")
        Assert.IsType(Of cyrPoliza)(rpt)
        Assert.Equal("cyrPoliza.rpt" & vbCrLf & "Importe: 1,234.50" & vbCrLf & "ImporteTexto: (MIL DOSCIENTOS TREINTA Y CUATRO PESOS 50/100 M.N.)" & vbCrLf &
                     "Leyenda: " & modLeyenda & vbCrLf & "PagueseA: PAGUESE IMPRESION" & vbCrLf & "ConceptoPoliza: PAGO IMPRESION" & vbCrLf &
                     "Folio: " & datChe.Rows(0)(1), strTexto)
        ' The expense line and the bank line share the cheque's key.
        Assert.Equal({datChe.Rows(0)(0), datChe.Rows(0)(0)}, Claves())
    End Sub

End Class
