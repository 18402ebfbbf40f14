Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

' Consulta de bancos (ChpBan): deja en modClaveBan el número del banco elegido, "" si se cierra sin elegir.
Public Class frmChp_ConsultarBancos

    ''' <summary>
    ''' This is the view the grid is bound to. btnInsertar reads the chosen row through it using the
    ''' grid's row index.
    ''' </summary>
    Dim davBan As New DataView

    Private Sub frmChp_ConsultarBancos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The key is cleared first, so closing the form without choosing leaves "".
        modClaveBan = ""
        Try
            Dim dasBan As New DataSet
            ' The aliases are the column names the rest of the form uses. btnInsertar reads the
            ' bank number from aCve.
            Dim dapBan As New SqlDataAdapter("SELECT ChpBan_Num aCve, ChpBan_Nom aNom, ChpBan_Suc aSuc, ChpBan_Cta aCta " & _
                "FROM ChpBan ORDER BY ChpBan_Num", modstrcnnBDCnt)
            ' The table name must equal DataGridTableStyle1.MappingName, "grdBan".
            dapBan.Fill(dasBan, "grdBan")
            ' The grid is bound to the DataView, not the table, so that CurrentRowIndex indexes
            ' the same rows, in the same order, that davBan returns.
            davBan = dasBan.Tables("grdBan").DefaultView
            grdBan.DataSource = davBan
        Catch oExcept As Exception
            MessageBox.Show("Error al exhibir grid: " & oExcept.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The button and a double-click on the grid share this handler. An index of -1 means there is
    ''' no current row, so nothing is returned and the form stays open.
    ''' </summary>
    Private Sub btnInsertar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInsertar.Click, grdBan.DoubleClick
        If grdBan.CurrentRowIndex = -1 Then Exit Sub
        ' The bank number is returned as trimmed text.
        modClaveBan = davBan.Item(grdBan.CurrentRowIndex).Item("aCve").ToString.Trim
        Me.Close()
    End Sub

End Class
