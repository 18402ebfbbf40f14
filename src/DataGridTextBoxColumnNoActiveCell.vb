' Columna de texto de un DataGrid que no abre caja de edición en sus celdas.
Public Class DataGridTextBoxColumnNoActiveCell
    Inherits DataGridTextBoxColumn

    Protected Overloads Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, _
        ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal displayText As String, ByVal cellIsVisible As Boolean)
    End Sub

End Class
