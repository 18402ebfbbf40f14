Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

' Alta de un concepto en CntCon.
Public Class frmChp_AltaConc

    ''' <summary>
    ''' Validates both boxes, rejects a key already in CntCon, inserts the concept and logs the
    ''' action. Every early Exit Sub leaves the form open so the user can correct the entry.
    ''' </summary>
    Private Sub btnGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGrabar.Click
        ' A box holding only spaces counts as empty. Focus goes to the first empty one, checking
        ' the key before the description.
        For Each txt As TextBox In New TextBox() {txtClave, txtDes}
            If txt.Text.Trim = "" Then
                MessageBox.Show("Este campo requiere información", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txt.Focus()
                Exit Sub
            End If
        Next
        Try
            Using cnnBDCnt As New SqlConnection(modstrcnnBDCnt)
                cnnBDCnt.Open()
                Dim cmdCon As New SqlCommand("SELECT COUNT(*) FROM CntCon WHERE CntCon_Clave = @Clave", cnnBDCnt)
                cmdCon.Parameters.AddWithValue("@Clave", txtClave.Text.Trim)
                ' The duplicate check uses the trimmed key, the same value the INSERT stores, so "
                ' A1 " and "A1" count as the same concept.
                If cmdCon.ExecuteScalar() > 0 Then
                    MessageBox.Show("Ya existe el concepto " & txtClave.Text.Trim, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtClave.Focus()
                    Exit Sub
                End If
                cmdCon = New SqlCommand("INSERT INTO CntCon (CntCon_Clave, CntCon_Des) VALUES (@Clave, @Des)", cnnBDCnt)
                cmdCon.Parameters.AddWithValue("@Clave", txtClave.Text.Trim)
                cmdCon.Parameters.AddWithValue("@Des", txtDes.Text.Trim)
                cmdCon.ExecuteNonQuery()
            End Using
            ' The log is written only after the Using block has closed the connection, and only if
            ' the INSERT did not throw.
            strTipo = "A"
            ' Only the first 100 characters of the description go into the log, so a 130-character
            ' description logs its first 100.
            strActividad = "Alta: Concepto " & txtClave.Text.Trim & ", " & Mid(txtDes.Text.Trim, 1, 100)
            Registra_seguridad()
            Me.Close()
        Catch exc As Exception
            MessageBox.Show(exc.Message)
        End Try
    End Sub

End Class
