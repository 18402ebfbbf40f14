Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

' Consulta de proveedores (OpePrv): deja en modClavePrv la clave del proveedor elegido, "" si se cierra sin elegir.
Public Class frmChp_ConsultarProveedores

    ''' <summary>
    ''' This is the view the grid is bound to. btnInsertar reads the chosen row through it by the
    ''' grid's row index.
    ''' </summary>
    Dim davPrv As New DataView

    Private Sub frmChp_ConsultarProveedores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The key is cleared first, so closing the form without a choice leaves "".
        modClavePrv = ""
        Try
            Dim dasPrv As New DataSet
            ' Suppliers come from the operations database, sorted by name rather than key. aCve is
            ' the column returned to the caller.
            Dim dapPrv As New SqlDataAdapter("SELECT OpePrv_Cve aCve, OpePrv_Rfc aRfc, OpePrv_Nom aNom FROM OpePrv ORDER BY OpePrv_Nom", modstrcnnBDOpe)
            ' The table name must equal DataGridTableStyle1.MappingName, "grdPrv".
            dapPrv.Fill(dasPrv, "grdPrv")
            ' CurrentRowIndex is an index into this view, so the row read matches the row the user
            ' sees.
            davPrv = dasPrv.Tables("grdPrv").DefaultView
            grdPrv.DataSource = davPrv
        Catch oExcept As Exception
            MessageBox.Show("Error al exhibir grid: " & oExcept.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The button and a grid double-click share this handler. With no current row (-1), the form
    ''' stays open.
    ''' </summary>
    Private Sub btnInsertar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInsertar.Click, grdPrv.DoubleClick
        If grdPrv.CurrentRowIndex = -1 Then Exit Sub
        ' The supplier key is returned trimmed, as stored in OpePrv.
        modClavePrv = davPrv.Item(grdPrv.CurrentRowIndex).Item("aCve").ToString.Trim
        Me.Close()
    End Sub

End Class
