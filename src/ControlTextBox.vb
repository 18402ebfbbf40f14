Namespace Global.ControlTextBoxDecimal

    ' Caja de texto para importes: acepta dígitos y el punto decimal.
    Public Class clase_TextBoxDecimal
        Inherits TextBox

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If Not (Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar) OrElse e.KeyChar = "."c) Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub
    End Class

End Namespace

Namespace Global.ControlTextBoxString

    ' Caja de texto para descripciones.
    Public Class clase_TextBoxString
        Inherits TextBox
    End Class

End Namespace
