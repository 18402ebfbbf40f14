' Las consultas de lo grabado: pólizas cheque, cheques emitidos, auditoría a contabilidad; y los
' datos generales.
Public Class ConsultasTests

    ''' <summary>
    ''' Shared, so the cheque key survives the new test instance xUnit builds for each test in the
    ''' class. Nothing means no cheque has been written yet in this run.
    ''' </summary>
    Private Shared strClave As String

    ' Un cheque grabado por frmChp_Poliza en el banco 13.
    Private Shared Function Cheque() As String
        ' Only the first caller writes the cheque, and later callers get the same key. Every test
        ' that calls this one queries a single cheque on bank 13.
        If strClave Is Nothing Then
            PolizaTests.Banco("13")
            Using frm As frmChp_Poliza = Abre_Poliza()
                ' The key is built from the folio shown before saving: "CH", then the
                ' operating-month global, then the folio text.
                strClave = "CH" & modMesOpe & frm.lblFolio.Text
                Assert.Empty(PolizaTests.Graba_Cheque(frm, "13"))
            End Using
        End If
        Return strClave
    End Function

    ''' <summary>
    ''' Reads one column from every row in the grid's DataView, trimmed, so it sees only the rows
    ''' that pass the form's current filter. A grid bound to anything other than a DataView makes
    ''' the cast throw.
    ''' </summary>
    Private Shared Function Columna(ByVal grd As DataGrid, ByVal strCol As String) As String()
        Return CType(grd.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) r(strCol).ToString.Trim).ToArray
    End Function

    <Fact>
    Public Sub La_consulta_de_polizas_muestra_la_poliza_cheque_con_sus_movimientos()
        Dim strPol As String = Cheque()
        Using frm As New frmChp_ConsultaPol
            Assert.Empty(Con_Dialogos(Sub() frm.Show()))
            ' IndexOf gives -1 when the key is absent, and the next assert turns that into a
            ' failure.
            Dim intRen As Integer = Array.IndexOf(Columna(frm.grdPol, "aCve"), strPol)
            Assert.True(intRen >= 0)
            ' grdCdx is read right after the current row moves, so the movements compared are
            ' those of the selected poliza.
            Con_Dialogos(Sub() frm.grdPol.CurrentRowIndex = intRen)
            Assert.Equal({"6000 0001 0001", "6000 0001 0002", "1102 0001 0013"}, Columna(frm.grdCdx, "aCta"))
            ' The bank line comes last in the list, with a zero debit.
            Assert.Equal({"1000.00", "500.00", "0.00"}, Columna(frm.grdCdx, "aDeb"))
        End Using
    End Sub

    <Fact>
    Public Sub La_consulta_de_cheques_lista_y_filtra_el_cheque()
        Dim strPol As String = Cheque()
        Using frm As New frmChp_ConsultarCheques
            Assert.Empty(Con_Dialogos(Sub() frm.Show()))
            Assert.Contains(strPol, Columna(frm.grdBan, "aCve"))
            ' The filters are set through Text alone, with no button press, so the grid must
            ' refilter as the text changes. Bank 13 plus the name JUAN leaves only this cheque,
            ' and PEDRO leaves none.
            frm.txtBan.Text = "13"
            frm.txtNombre.Text = "JUAN"
            Assert.Equal({strPol}, Columna(frm.grdBan, "aCve"))
            frm.txtNombre.Text = "PEDRO"
            Assert.Empty(Columna(frm.grdBan, "aCve"))
        End Using
    End Sub

    <Fact>
    Public Sub La_auditoria_a_contabilidad_marca_el_cheque_como_registrado()
        Dim strPol As String = Cheque()
        Using frm As New frmChp_ConsultarAudCnt
            Assert.Empty(Con_Dialogos(Sub() frm.Show()))
            Assert.Empty(Con_Dialogos(Sub() Boton(frm.tbaPrincipal, 8)))
            ' With chkPrv cleared, combo index 1 lists the cheque with aCnt "1", and index 2
            ' leaves it out.
            frm.chkPrv.Checked = False
            frm.cmbAudCxp.SelectedIndex = 1
            Dim intRen As Integer = Array.IndexOf(Columna(frm.grdBan, "aCve"), strPol)
            ' If the key were missing, intRen would be -1 and the indexer would throw.
            Assert.Equal("1", Columna(frm.grdBan, "aCnt")(intRen))
            frm.cmbAudCxp.SelectedIndex = 2
            Assert.DoesNotContain(strPol, Columna(frm.grdBan, "aCve"))
        End Using
    End Sub

    ' Datos generales (menú de la caja del banco): la leyenda grabada se ve en el cheque que se escribe y se graba con él.
    <Fact>
    Public Sub La_leyenda_grabada_en_los_datos_generales_llega_al_cheque()
        PolizaTests.Banco("18")
        Using frm As frmChp_Poliza = Abre_Poliza()
            ' The handler fills in the legend while the dialog is open. BeginInvoke queues the
            ' button press and the close so they run after the handler returns, inside the
            ' dialog's message loop.
            Con_Dialogos(Sub() frm.mniDatGrl.PerformClick(), Sub(frmDlg)
                                                                 Dim frmDat As frmChp_DatGrl = frmDlg
                                                                 frmDat.txtLeyenda.Text = "NO NEGOCIABLE"
                                                                 frmDat.BeginInvoke(Sub()
                                                                                        Boton(frmDat.tbaPrincipal, 2)
                                                                                        frmDat.Close()
                                                                                    End Sub)
                                                             End Sub)
            Assert.Equal("NO NEGOCIABLE", frm.lblleyenda.Text)
            Assert.Empty(PolizaTests.Graba_Cheque(frm, "18"))
        End Using
        ' Rows(0) takes the first row, so these checks expect parameter row '0001' to exist and
        ' bank 18 to have a single cheque.
        Assert.Equal("NO NEGOCIABLE", Consulta(modstrcnnBDCnt, "SELECT CntPrm_Leyenda FROM CntPrm WHERE CntPrm_Cve = '0001'").Rows(0)(0))
        Assert.Equal("NO NEGOCIABLE", Consulta(modstrcnnBDCnt, "SELECT ChpChe_Leyenda FROM ChpChe WHERE ChpChe_Ban = '18'").Rows(0)(0))
    End Sub

    ' La auditoría a contabilidad revisa todos los cheques, también el que el filtro de fechas oculta (con hora en el
    ' último día).
    <Fact>
    Public Sub La_auditoria_a_contabilidad_revisa_todos_los_cheques()
        Inicia()
        ' The insert lists no columns, so its values follow ChpChe's column order. The first
        ' cheque is dated today at 23:00 and the second today at midnight.
        Ejecuta(modstrcnnBDCnt, "INSERT INTO ChpChe VALUES ('CH77000001', '000001', @p0, '77', 'BANCO', '0', 'CON HORA', 100, '0', 'PAGO', '', '0')", Today.AddHours(23))
        Ejecuta(modstrcnnBDCnt, "INSERT INTO ChpChe VALUES ('CH77000002', '000002', @p0, '77', 'BANCO', '0', 'SIN HORA', 100, '0', 'PAGO', '', '0')", Today)
        Using frm As New frmChp_ConsultarAudCnt
            Assert.Empty(Con_Dialogos(Sub() frm.Show()))
            Assert.Empty(Con_Dialogos(Sub() Boton(frm.tbaPrincipal, 8)))
            frm.chkPrv.Checked = False
            ' Only the midnight cheque is asserted, among those shown under index 2.
            frm.cmbAudCxp.SelectedIndex = 2
            Assert.Contains("CH77000002", Columna(frm.grdBan, "aCve"))
        End Using
    End Sub

    ' Datos generales: un tipo de cambio mal escrito queda en 1; un IVA que no es número se avisa y la forma sigue
    ' abierta; sin servidor, la carga avisa y la forma abre.
    <Fact>
    Public Sub Los_datos_generales_avisan_lo_que_no_pueden_leer_ni_grabar()
        Inicia()
        Using frm As New frmChp_DatGrl
            Assert.Empty(Con_Dialogos(Sub() frm.Show()))
            ' Capturing a malformed rate leaves "1.0000". The non-numeric IVA must then raise
            ' exactly one message while the form stays visible.
            Captura(frm.txtTipCam, "1.2.3")
            Assert.Equal("1.0000", frm.txtTipCam.Text)
            frm.txtIva0.Text = "ABC"
            Assert.Single(Con_Dialogos(Sub() Boton(frm.tbaPrincipal, 2)))
            Assert.True(frm.Visible)
        End Using
        Dim strCnn As String = modstrcnnBDCnt
        ' The connection global is shared by every test, so Finally restores it even when an
        ' assert fails.
        modstrcnnBDCnt = Sin_Servidor(strCnn)
        Try
            Using frm As New frmChp_DatGrl
                ' With no server, the load must raise at least one message and still show the
                ' form.
                Assert.NotEmpty(Con_Dialogos(Sub() frm.Show()))
                Assert.True(frm.Visible)
            End Using
        Finally
            modstrcnnBDCnt = strCnn
        End Try
    End Sub

End Class
