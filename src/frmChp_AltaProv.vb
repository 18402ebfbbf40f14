Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

' Alta de un proveedor en OpePrv con las columnas que lee la póliza (Leer_Prv): clave, RFC, nombre, cuenta
' contable y zona.
Public Class frmChp_AltaProv

    ''' <summary>
    ''' All five fields are required. Focus goes to the first empty box in the order key, RFC, name,
    ''' account, zone.
    ''' </summary>
    Private Sub btnGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGrabar.Click
        For Each txt As TextBox In New TextBox() {txtClave, txtRfc, txtNombre, txtCta, txtZona}
            If txt.Text.Trim = "" Then
                MessageBox.Show("Este campo requiere información", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txt.Focus()
                Exit Sub
            End If
        Next
        ' The key is padded to five digits as the voucher's supplier box pads it, e.g. "42" is "00042".
        txtClave.Text = StrDup(5 - Len(txtClave.Text.Trim), "0") & txtClave.Text.Trim
        Try
            Using cnnBDOpe As New SqlConnection(modstrcnnBDOpe)
                cnnBDOpe.Open()
                Dim cmdPrv As New SqlCommand("SELECT COUNT(*) FROM OpePrv WHERE OpePrv_Cve = @Cve", cnnBDOpe)
                ' The duplicate check uses the padded key, so typing "42" finds an existing
                ' "00042". txtClave.Text needs no Trim here because the padding line already
                ' stored the trimmed value.
                cmdPrv.Parameters.AddWithValue("@Cve", txtClave.Text)
                If cmdPrv.ExecuteScalar() > 0 Then
                    MessageBox.Show("Ya existe el proveedor " & txtClave.Text, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtClave.Focus()
                    Exit Sub
                End If
                ' The INSERT stores the same padded key that the check just searched for, plus the
                ' other four fields trimmed.
                cmdPrv = New SqlCommand("INSERT INTO OpePrv (OpePrv_Cve, OpePrv_Rfc, OpePrv_Nom, OpePrv_Cta, OpePrv_Zon) " & _
                    "VALUES (@Cve, @Rfc, @Nom, @Cta, @Zon)", cnnBDOpe)
                cmdPrv.Parameters.AddWithValue("@Cve", txtClave.Text)
                cmdPrv.Parameters.AddWithValue("@Rfc", txtRfc.Text.Trim)
                cmdPrv.Parameters.AddWithValue("@Nom", txtNombre.Text.Trim)
                cmdPrv.Parameters.AddWithValue("@Cta", txtCta.Text.Trim)
                cmdPrv.Parameters.AddWithValue("@Zon", txtZona.Text.Trim)
                cmdPrv.ExecuteNonQuery()
            End Using
            ' The log is written only after the insert succeeded and the connection was closed.
            strTipo = "A"
            ' The supplier name is cut to its first 100 characters in the log entry.
            strActividad = "Alta: Proveedor " & txtClave.Text & ", " & Mid(txtNombre.Text.Trim, 1, 100)
            Registra_seguridad()
            Me.Close()
        Catch exc As Exception
            ' The error is shown and the form stays open with the padded key in txtClave.
            MessageBox.Show(exc.Message)
        End Try
    End Sub

End Class
