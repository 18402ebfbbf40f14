Imports System.ComponentModel
Imports System.Reflection

' Columna de texto de un DataGrid que no abre caja de edición en sus celdas.
Public Class DataGridTextBoxColumnNoActiveCell
    Inherits DataGridTextBoxColumn

    ' Bajo Mono, fijar CurrentRowIndex en un DataGrid de solo lectura sin renglones lanza una excepción
    ' que deja al DataGrid sin volver a mover su renglón actual; se libera cada vez que cambia su lista.
    Private Shared fldCambiando As FieldInfo = GetType(DataGrid).GetField("setting_current_cell", BindingFlags.NonPublic Or BindingFlags.Instance)

    Protected Overloads Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, _
        ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal displayText As String, ByVal cellIsVisible As Boolean)
    End Sub

    Protected Overrides Sub SetDataGridInColumn(ByVal value As DataGrid)
        MyBase.SetDataGridInColumn(value)
        If value IsNot Nothing AndAlso fldCambiando IsNot Nothing Then AddHandler value.DataSourceChanged, AddressOf grd_DataSourceChanged
    End Sub

    Private Sub grd_DataSourceChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim grd As DataGrid = sender
        Dim lst As IBindingList = TryCast(grd.DataSource, IBindingList)
        If lst IsNot Nothing Then AddHandler lst.ListChanged, Sub() fldCambiando.SetValue(grd, False)
    End Sub

End Class
