Imports System.Data.SqlClient

' Documentos abiertos del proveedor modClavePrv: el usuario captura el pago de cada uno con el
' cheque de importe modDecImp. Devuelve modDavDoc, modConcepto, modDecFalta y modBanDoc (True al aceptar).
Partial Public Class frmChp_ConsultarDocs
    Inherits System.Windows.Forms.Form

    Dim dasDoc As New DataSet
    Dim davDoc As DataView

    Private Sub frmChp_ConsultarDocs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modBanDoc = False
        lblPrv.Text = modClavePrv & "   " & modNomPrv
        lblImporte.Text = Format(modDecImp, "#,##0.00")
        ' aPago se agrega antes de llenar la tabla, así cada documento empieza con pago 0.
        dasDoc.Tables.Add("tblDoc").Columns.Add("aPago", GetType(Decimal)).DefaultValue = 0D
        Try
            Dim dapDoc As New SqlDataAdapter("SELECT * FROM vwDoc WHERE aPrv = @Prv AND aSal > 0 ORDER BY aVen, aDoc", modstrcnnBDCxp)
            dapDoc.SelectCommand.Parameters.AddWithValue("@Prv", modClavePrv)
            dapDoc.Fill(dasDoc, "tblDoc")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        davDoc = dasDoc.Tables("tblDoc").DefaultView
        davDoc.AllowNew = False
        modDavDoc = davDoc
        grdDoc.DataSource = davDoc
        Calcula_Falta()
    End Sub

    Private Sub grdDoc_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdDoc.CurrentCellChanged
        If davDoc.Count > 0 Then
            txtPago.Text = Format(davDoc(grdDoc.CurrentRowIndex)("aPago"), "0.00")
        End If
    End Sub

    ' Enter asigna el pago al documento del renglón actual y pasa al siguiente; con "No permitir pagos mayores
    ' al documento" (posición 11 de modVecCnt) un pago mayor al saldo se rehúsa y queda el anterior.
    Private Sub txtPago_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPago.KeyDown
        If e.KeyCode = Keys.Enter And davDoc.Count > 0 Then
            If Mid(modVecCnt, 11, 1) = "1" And CDec(Val(txtPago.Text)) > davDoc(grdDoc.CurrentRowIndex)("aSal") Then
                MessageBox.Show("El pago es mayor al saldo del documento", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtPago.Text = Format(davDoc(grdDoc.CurrentRowIndex)("aPago"), "0.00")
                Exit Sub
            End If
            davDoc(grdDoc.CurrentRowIndex)("aPago") = CDec(Val(txtPago.Text))
            Calcula_Falta()
            ' El grid vuelve a pintar el pago: el de Mono no lo hace mientras el renglón sigue siendo el actual.
            grdDoc.Invalidate()
            If grdDoc.CurrentRowIndex < davDoc.Count - 1 Then
                grdDoc.CurrentRowIndex = grdDoc.CurrentRowIndex + 1
            Else
                txtConcepto.Focus()
            End If
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        modConcepto = txtConcepto.Text.Trim
        modBanDoc = True
        Me.Close()
    End Sub

    ' Lo que falta por aplicar: el importe del cheque menos los pagos.
    Private Sub Calcula_Falta()
        modDecFalta = modDecImp
        For Each drvDoc As DataRowView In davDoc
            modDecFalta = modDecFalta - drvDoc("aPago")
        Next
        lblFalta.Text = Format(modDecFalta, "#,##0.00")
    End Sub

End Class
