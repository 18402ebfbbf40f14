Imports System.ComponentModel
Imports System.Reflection

' Columna de texto de un DataGrid que no abre caja de edición en sus celdas.
Public Class DataGridTextBoxColumnNoActiveCell
    Inherits DataGridTextBoxColumn

    ' Las formas cuentan con el DataGrid de .NET: sin renglones su CurrentRowIndex vale -1 y no se mueve.
    ' El de Mono, de solo lectura, da 0, y al moverlo o al entrar en él sin renglones lanza una excepción
    ' que lo deja sin volver a mover su renglón actual. Cada vez que cambia su lista se le da el
    ' comportamiento de .NET.
    Private Shared flgCampo As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    Private Shared fldCambiando As FieldInfo = GetType(DataGrid).GetField("setting_current_cell", flgCampo)
    Private Shared fldCelda As FieldInfo = GetType(DataGrid).GetField("current_cell", flgCampo)
    Private Shared fldLigada As FieldInfo = GetType(DataGridColumnStyle).GetField("bound", flgCampo)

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
        If lst Is Nothing OrElse Not grd.ReadOnly Then Return
        AddHandler lst.ListChanged, Sub() Ajusta(grd, lst)
        Ajusta(grd, lst)
    End Sub

    Private Sub Ajusta(ByVal grd As DataGrid, ByVal lst As IBindingList)
        fldLigada.SetValue(Me, lst.Count > 0)
        If lst.Count = 0 Then
            fldCelda.SetValue(grd, New DataGridCell(-1, 0))
            fldCambiando.SetValue(grd, True)
        Else
            If grd.CurrentCell.RowNumber = -1 Then fldCelda.SetValue(grd, New DataGridCell(0, 0))
            If grd.CurrentCell.RowNumber >= lst.Count Then fldCelda.SetValue(grd, New DataGridCell(lst.Count - 1, 0))
            fldCambiando.SetValue(grd, False)
        End If
    End Sub

End Class
