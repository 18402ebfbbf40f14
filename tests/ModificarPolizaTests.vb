''' <summary>
''' Tests editing a saved cheque policy through the "Modificar Póliza" dialog, which is opened from
''' frmChp_Poliza. Poliza saves a fresh cheque with PolizaTests' helpers and returns its key.
''' Modifica opens the dialog and selects that key in grdPol. It then applies the caller's cell
''' edits to grdCdx, presses Grabar, and returns the dialog texts plus the Debe shown for the
''' policy. Movimientos reads the stored lines back in CntCdx_Con order, so the states before and
''' after an edit compare as one string.
''' </summary>
Public Class ModificarPolizaTests

    ' Una póliza cheque grabada por frmChp_Poliza en el banco strBan: PAPELERIA 1,000, LUZ 500 y el banco 1,500.
    Private Function Poliza(ByVal strBan As String) As String
        ' Banco inserts a bank's rows only the first time its number is used, so each test passes
        ' its own number to get a separate bank.
        PolizaTests.Banco(strBan)
        Using frm As frmChp_Poliza = Abre_Poliza()
            ' Read before Graba_Cheque because saving moves lblFolio to the next folio; for
            ' example, folio "000005" gives "CH" & modMesOpe & "000005".
            Dim strClave As String = "CH" & modMesOpe & frm.lblFolio.Text
            Assert.Empty(PolizaTests.Graba_Cheque(frm, strBan))
            ' Returning inside the Using block still disposes the form.
            Return strClave
        End Using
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
                    ' Any other window, such as the unbalanced-policy message, is closed at once
                    ' so the click sequence can go on.
                    Dim frmM = TryCast(dlg, frmChp_ManModPol)
                    If frmM Is Nothing Then dlg.Close() : Return
                    ' The work is posted with BeginInvoke so it runs from the dialog's own message
                    ' loop after this handler returns, rather than inside it.
                    frmM.BeginInvoke(Sub()
                                         Dim dav As DataView = frmM.grdPol.DataSource
                                         For i = 0 To dav.Count - 1
                                             ' Selecting the row that holds strClave makes grdCdx
                                             ' show that policy's lines before cambia edits them.
                                             If dav(i)("aCve") = strClave Then frmM.grdPol.CurrentRowIndex = i
                                         Next
                                         cambia(frmM.grdCdx)
                                         frmM.btnGrabar.PerformClick()
                                         ' Column 2 of grdPol holds the policy's Debe; it is read
                                         ' after Grabar so it reflects the edit, e.g. 1200 + 500 =
                                         ' 1700.00.
                                         objDebe = frmM.grdPol(frmM.grdPol.CurrentRowIndex, 2)
                                         frmM.Close()
                                     End Sub)
                End Sub)
        End Using
        ' If the modify dialog never opened, objDebe is still Nothing and ToString throws here,
        ' failing the test.
        lst.Add(objDebe.ToString)
        Return lst
    End Function

    ' El usuario va a la celda y escribe el valor.
    Private Sub Celda(ByVal grd As DataGrid, ByVal intRen As Integer, ByVal intCol As Integer, ByVal objValor As Object)
        ' Setting CurrentCell first moves editing to the cell, as a user's click would, before the
        ' value is written through the grid indexer.
        grd.CurrentCell = New DataGridCell(intRen, intCol)
        grd(intRen, intCol) = objValor
    End Sub

    Private Function Movimientos(ByVal strClave As String) As String
        ' Each row becomes "cuenta|concepto|referencia|debe|haber", and rows are joined with "; "
        ' in entry order.
        Return String.Join("; ", Consulta(modstrcnnBDCnt, "SELECT CntCdx_Cta, CntCdx_Des, CntCdx_Ref, CntCdx_Deb, CntCdx_Hab FROM CntCdx " &
            "WHERE CntCdx_Clave = @p0 ORDER BY CntCdx_Con", strClave).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)))
    End Function

    <Fact>
    Public Sub Modifica_el_concepto_y_los_importes_de_una_poliza_cheque()
        Dim strClave As String = Poliza("14")
        ' Column 2 is the concept, 3 the reference, 4 the Debe and 5 the Haber; row 2 is the bank
        ' line, raised to 1200 + 500 = 1700 so the policy stays balanced.
        Dim lst = Modifica(strClave, Sub(grd)
                                         Celda(grd, 0, 2, "GASTO CORREGIDO")
                                         Celda(grd, 0, 3, "F-1")
                                         Celda(grd, 0, 4, 1200D)
                                         Celda(grd, 2, 5, 1700D)
                                     End Sub)
        ' Only the dialog's title appears besides the Debe, so no message was shown while saving.
        Assert.Equal({"Sistema de Cheques Póliza - Modificar Póliza", "1700.00"}, lst)
        Assert.Equal("6000 0001 0001|GASTO CORREGIDO|F-1|1200.00|0.00; 6000 0001 0002|LUZ|00000101|500.00|0.00; " & _
            "1102 0001 0014|JUAN PEREZ   F/00000101|00000101|0.00|1700.00", Movimientos(strClave))
        ' Right(strClave, 6) is the six-digit folio; the log entry carries the new total with a
        ' thousands separator.
        Assert.Equal(1, Consulta(modstrcnnBDCnt, "SELECT * FROM CntSeg WHERE CntSeg_Tipo = 'M' AND CntSeg_Actividad = @p0",
            "Modificación: Póliza CH" & Right(strClave, 6) & ", 1,700.00").Rows.Count)
    End Sub

    <Fact>
    Public Sub Una_poliza_descuadrada_no_se_graba()
        Dim strClave As String = Poliza("15")
        Dim strAntes As String = Movimientos(strClave)
        ' Only the first expense changes, giving Debe 1200 + 500 = 1700 against Haber 1500, so
        ' saving is refused.
        Dim lst = Modifica(strClave, Sub(grd) Celda(grd, 0, 4, 1200D))
        Assert.Equal("La póliza está descuadrada: Debe 1,700.00, Haber 1,500.00" & vbCr & "Debe cuadrarla para registrarla. ", lst(1))
        ' The stored lines are the same as before the refused edit.
        Assert.Equal(strAntes, Movimientos(strClave))
    End Sub

End Class
