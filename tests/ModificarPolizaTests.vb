Public Class ModificarPolizaTests

    ' La póliza cheque del banco strBan como la escriben Grabar_poliza y Grabar_Cdx (frmChp_Poliza.10.vb): 100.00
    ' cargados a la cuenta 9100 01<ban> y abonados al banco 9100 00<ban>. Devuelve su clave.
    Private Function Poliza(ByVal strBan As String) As String
        Dim strClave As String = "CH" & modMesOpe & "9100" & strBan
        Ejecuta(modstrcnnBDCnt, "INSERT INTO CntPol VALUES (@p0, 'CH', @p1, @p2, @p3, 'CHP', '002', '0123456789', '', '', " &
            "'XAXX010101000', 'BENEFICIARIO', '', 'POLIZA CHEQUE', 1, '02', 'N')", strClave, modMesOpe, "9100" & strBan, Format(Today, "yyyyMMdd"))
        Dim strCdx As String = "Insert CntCdx (CntCdx_Clave,CntCdx_Cta,CntCdx_Nom,CntCdx_Des,CntCdx_Ref,CntCdx_Deb,CntCdx_Hab,CntCdx_Uuid," &
            "CntCdx_Rfc,CntCdx_Tc) values (@p0,@p1,@p2,@p3,'00000001',@p4,@p5,'','XAXX010101000',1)"
        Ejecuta(modstrcnnBDCnt, strCdx, strClave, "9100 01" & strBan, "GASTOS", "GASTO", 100D, 0D)
        Ejecuta(modstrcnnBDCnt, strCdx, strClave, "9100 00" & strBan, "BANCO", "BENEFICIARIO   F/00000001", 0D, 100D)
        Return strClave
    End Function

    ' Abre "Modificar Póliza" en el banco de frmChp_Poliza, elige la póliza strClave, cambia sus movimientos
    ' en grdCdx con cambia y oprime Grabar. Devuelve el texto de cada ventana y el Debe que muestra grdPol.
    Private Function Modifica(ByVal strClave As String, ByVal cambia As Action(Of DataGrid)) As List(Of String)
        Dim lst As List(Of String)
        Dim objDebe As Object = Nothing
        Using frm As New frmChp_Poliza
            frm.Show()
            lst = Con_Dialogos(Sub() frm.mniModPol.PerformClick(),
                Sub(dlg)
                    Dim frmM = TryCast(dlg, frmChp_ManModPol)
                    If frmM Is Nothing Then dlg.Close() : Return
                    frmM.BeginInvoke(Sub()
                                         Dim dav As DataView = frmM.grdPol.DataSource
                                         For i = 0 To dav.Count - 1
                                             If dav(i)("aCve") = strClave Then frmM.grdPol.CurrentRowIndex = i
                                         Next
                                         cambia(frmM.grdCdx)
                                         frmM.btnGrabar.PerformClick()
                                         objDebe = frmM.grdPol(frmM.grdPol.CurrentRowIndex, 2)
                                         frmM.Close()
                                     End Sub)
                End Sub)
        End Using
        lst.Add(objDebe.ToString)
        Return lst
    End Function

    ' El usuario va a la celda y escribe el valor.
    Private Sub Celda(ByVal grd As DataGrid, ByVal intRen As Integer, ByVal intCol As Integer, ByVal objValor As Object)
        grd.CurrentCell = New DataGridCell(intRen, intCol)
        grd(intRen, intCol) = objValor
    End Sub

    Private Function Movimientos(ByVal strClave As String) As String
        Return String.Join("; ", Consulta(modstrcnnBDCnt, "SELECT CntCdx_Cta, CntCdx_Des, CntCdx_Ref, CntCdx_Deb, CntCdx_Hab FROM CntCdx " &
            "WHERE CntCdx_Clave = @p0 ORDER BY CntCdx_Con", strClave).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)))
    End Function

    <Fact>
    Public Sub Modifica_el_concepto_y_los_importes_de_una_poliza_cheque()
        Inicia()
        Dim strClave As String = Poliza("91")
        Dim lst = Modifica(strClave, Sub(grd)
                                         Celda(grd, 0, 2, "GASTO CORREGIDO")
                                         Celda(grd, 0, 3, "F-1")
                                         Celda(grd, 0, 4, 150D)
                                         Celda(grd, 1, 5, 150D)
                                     End Sub)
        Assert.Equal({"Sistema de Cheques Póliza - Modificar Póliza", "150.00"}, lst)
        Assert.Equal("9100 0191|GASTO CORREGIDO|F-1|150.00|0.00; 9100 0091|BENEFICIARIO   F/00000001|00000001|0.00|150.00", Movimientos(strClave))
        Assert.Equal(1, Consulta(modstrcnnBDCnt, "SELECT * FROM CntSeg WHERE CntSeg_Tipo = 'M' AND CntSeg_Actividad = @p0",
            "Modificación: Póliza CH910091, 150.00").Rows.Count)
    End Sub

    <Fact>
    Public Sub Una_poliza_descuadrada_no_se_graba()
        Inicia()
        Dim strClave As String = Poliza("92")
        Dim strAntes As String = Movimientos(strClave)
        Dim lst = Modifica(strClave, Sub(grd) Celda(grd, 0, 4, 120D))
        Assert.Equal("La póliza está descuadrada: Debe 120.00, Haber 100.00" & vbCr & "Debe cuadrarla para registrarla. ", lst(1))
        Assert.Equal(strAntes, Movimientos(strClave))
    End Sub

End Class
