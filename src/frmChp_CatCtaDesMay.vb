Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

' Catálogo de cuentas (CntCat) con la descripción de su cuenta de mayor: deja en modClaveCnt la clave elegida
' tal como está guardada ("1102", "1102 0001" ... "1102 0001 0001 0001"), "" si se cierra sin elegir.
Public Class frmChp_CatCtaDesMay

    Dim davCat As New DataView

    Private Sub frmChp_CatCtaDesMay_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modClaveCnt = ""
        Try
            Dim dasCat As New DataSet
            Dim dapCat As New SqlDataAdapter("SELECT c.CntCat_Clave aCta, c.CntCat_Nom aNom, ISNULL(m.CntCat_Nom, '') aMay " & _
                "FROM CntCat c LEFT JOIN CntCat m ON m.CntCat_Clave = LEFT(c.CntCat_Clave, 4) ORDER BY c.CntCat_Clave", modstrcnnBDCnt)
            ' The table name must equal DataGridTableStyle1.MappingName, "grdCat".
            dapCat.Fill(dasCat, "grdCat")
            davCat = dasCat.Tables("grdCat").DefaultView
            grdCat.DataSource = davCat
        Catch oExcept As Exception
            MessageBox.Show("Error al exhibir grid: " & oExcept.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnInsertar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInsertar.Click, grdCat.DoubleClick
        If grdCat.CurrentRowIndex = -1 Then Exit Sub
        modClaveCnt = davCat.Item(grdCat.CurrentRowIndex).Item("aCta").ToString.Trim
        Me.Close()
    End Sub

End Class
