Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

' Alta de una cuenta en el catálogo CntCat. Niveles: rubro "1", sección "11", mayor "1101" y subcuentas
' "1101 0001", "1101 0001 0001", "1101 0001 0001 0001"; la cuenta del nivel superior debe existir.
Public Class frmChp_AltaCtaContab

    ''' <summary>
    ''' Checks that both boxes are filled and that the key has a valid shape. Derives the parent
    ''' key, then rejects a duplicate account or a missing parent before inserting into CntCat and
    ''' logging.
    ''' </summary>
    Private Sub btnGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGrabar.Click
        Dim strCta As String = txtClave.Text.Trim
        Dim strPadre As String = Nothing
        For Each txt As TextBox In New TextBox() {txtClave, txtNombre}
            If txt.Text.Trim = "" Then
                MessageBox.Show("Este campo requiere información", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txt.Focus()
                Exit Sub
            End If
        Next
        ' The parent comes from the length of the key. "1" gives "", "11" gives "1" and "1101"
        ' gives "11". For "1101 0001" (length 9), character 5 must be a space and the parent is
        ' "1101". For "1101 0001 0001" (length 14), character 10 must be a space and the parent is
        ' "1101 0001".
        Select Case Len(strCta)
            Case 1
                strPadre = ""
            Case 2, 4
                strPadre = Mid(strCta, 1, Len(strCta) \ 2)
            Case 9, 14, 19
                ' Only the last separator is checked here. Any other length, or a missing space,
                ' leaves strPadre as Nothing.
                If Mid(strCta, Len(strCta) - 4, 1) = " " Then strPadre = Mid(strCta, 1, Len(strCta) - 5)
        End Select
        ' Nothing means the shape is invalid, while "" means a top-level rubro with no parent, so
        ' the two must stay distinct.
        If strPadre Is Nothing Then
            MessageBox.Show("La cuenta se escribe en grupos de 4 dígitos separados por un espacio: xxxx xxxx xxxx xxxx", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtClave.Focus()
            Exit Sub
        End If
        Try
            Using cnnBDCnt As New SqlConnection(modstrcnnBDCnt)
                cnnBDCnt.Open()
                Dim cmdCat As New SqlCommand("SELECT COUNT(*) FROM CntCat WHERE CntCat_Clave = @Clave", cnnBDCnt)
                cmdCat.Parameters.AddWithValue("@Clave", strCta)
                If cmdCat.ExecuteScalar() > 0 Then
                    MessageBox.Show("Ya existe la cuenta " & strCta, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtClave.Focus()
                    Exit Sub
                End If
                ' The same SELECT COUNT command is reused, with only the parameter changed, to
                ' look for the parent account.
                cmdCat.Parameters("@Clave").Value = strPadre
                ' AndAlso skips the query for a one-character rubro, whose parent is "".
                If strPadre <> "" AndAlso cmdCat.ExecuteScalar() = 0 Then
                    MessageBox.Show("No existe la cuenta de nivel superior " & strPadre, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtClave.Focus()
                    Exit Sub
                End If
                cmdCat = New SqlCommand("INSERT INTO CntCat (CntCat_Clave, CntCat_Nom) VALUES (@Clave, @Nom)", cnnBDCnt)
                cmdCat.Parameters.AddWithValue("@Clave", strCta)
                cmdCat.Parameters.AddWithValue("@Nom", txtNombre.Text.Trim)
                cmdCat.ExecuteNonQuery()
            End Using
            ' Logging and closing happen only after a successful insert, once the connection has
            ' been closed.
            strTipo = "A"
            ' The account name is cut to 100 characters in the log text.
            strActividad = "Alta: Cuenta contable " & strCta & ", " & Mid(txtNombre.Text.Trim, 1, 100)
            Registra_seguridad()
            Me.Close()
        Catch exc As Exception
            MessageBox.Show(exc.Message)
        End Try
    End Sub

End Class
