Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

' Consulta de conceptos (CntCon): deja en modClaveConc la clave del concepto elegido, "" si se cierra sin elegir.
Public Class frmChp_ConsultaConc

    Dim davCon As New DataView

    Private Sub frmChp_ConsultaConc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modClaveConc = ""
        Try
            Dim dasCon As New DataSet
            Dim dapCon As New SqlDataAdapter("SELECT CntCon_Clave aCve, CntCon_Des aDes FROM CntCon ORDER BY CntCon_Clave", modstrcnnBDCnt)
            ' The table name must equal DataGridTableStyle1.MappingName, "grdCon".
            dapCon.Fill(dasCon, "grdCon")
            davCon = dasCon.Tables("grdCon").DefaultView
            grdCon.DataSource = davCon
        Catch oExcept As Exception
            MessageBox.Show("Error al exhibir grid: " & oExcept.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnInsertar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInsertar.Click, grdCon.DoubleClick
        If grdCon.CurrentRowIndex = -1 Then Exit Sub
        modClaveConc = davCon.Item(grdCon.CurrentRowIndex).Item("aCve").ToString.Trim
        Me.Close()
    End Sub

End Class
