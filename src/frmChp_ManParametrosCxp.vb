Imports System.Data.SqlClient

' Parámetros de la interfase a Cuentas por Pagar: el renglón '0001' de CxpPrm que lee frmChp_Poliza
' (Leer_ParametrosCxp) al abrirse.
Partial Public Class frmChp_ManParametrosCxp
    Inherits System.Windows.Forms.Form

    Dim strClave As String = "0001" 'Clave de la tabla de parametros
    Dim strVecCxp As String

    ' Las cajas de texto y, en el mismo orden, la columna de CxpPrm de cada una (la que lee frmChp_Poliza);
    ' el parámetro SQL de cada caja es su nombre sin "txt".
    Dim intColumnas() As Integer = {13, 14, 18, 19, 20, 22, 23, 24, 25, 26, 27}
    Private Function Campos() As TextBox()
        Return New TextBox() {txtCtaIva, txtNomIva, txtAlm, txtCtaIva2, txtNomIva2, txtCta3, txtNom3, txtCta4, txtNom4, txtCta5, txtNom5}
    End Function

    Private Sub frmChp_ManParametrosCxp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        strVecCxp = StrDup(100, "0")
        Try
            Using cnnBDCxp As New SqlConnection(modstrcnnBDCxp)
                Dim cmdPrm As New SqlCommand("SELECT * FROM CxpPrm WHERE CxpPrm_Cve = @Cve", cnnBDCxp)
                cmdPrm.Parameters.AddWithValue("@Cve", strClave)
                cnnBDCxp.Open()
                Dim darPrm As SqlDataReader = cmdPrm.ExecuteReader()
                If darPrm.Read() Then
                    If Not darPrm.IsDBNull(2) Then strVecCxp = darPrm.GetString(2)
                    For intI As Integer = 0 To intColumnas.Length - 1
                        Campos()(intI).Text = darPrm(intColumnas(intI)).ToString.Trim
                    Next
                    txtPiva.Text = Format(Val(darPrm(15).ToString), "#0.00")
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Posición 8: registrar el IVA de los documentos pagados; 13: un IVA por documento.
        chkIva.Checked = Mid(strVecCxp, 8, 1) = "1"
        chkIvaDoc.Checked = Mid(strVecCxp, 13, 1) = "1"
    End Sub

    Private Sub btnGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrabar.Click
        Mid(strVecCxp, 8, 1) = IIf(chkIva.Checked, "1", "0")
        Mid(strVecCxp, 13, 1) = IIf(chkIvaDoc.Checked, "1", "0")
        Try
            Using cnnBDCxp As New SqlConnection(modstrcnnBDCxp)
                Dim cmdPrm As New SqlCommand("UPDATE CxpPrm SET CxpPrm_VecCxp = @VecCxp, CxpPrm_CtaIva = @CtaIva, " & _
                    "CxpPrm_NomIva = @NomIva, CxpPrm_Piva = @Piva, CxpPrm_Alm = @Alm, CxpPrm_CtaIva2 = @CtaIva2, " & _
                    "CxpPrm_NomIva2 = @NomIva2, CxpPrm_Cta3 = @Cta3, CxpPrm_Nom3 = @Nom3, CxpPrm_Cta4 = @Cta4, " & _
                    "CxpPrm_Nom4 = @Nom4, CxpPrm_Cta5 = @Cta5, CxpPrm_Nom5 = @Nom5 WHERE CxpPrm_Cve = @Cve", cnnBDCxp)
                cmdPrm.Parameters.AddWithValue("@VecCxp", strVecCxp)
                cmdPrm.Parameters.AddWithValue("@Piva", CDec(Val(txtPiva.Text)))
                cmdPrm.Parameters.AddWithValue("@Cve", strClave)
                For Each txtCampo As TextBox In Campos()
                    cmdPrm.Parameters.AddWithValue("@" & Mid(txtCampo.Name, 4), txtCampo.Text.Trim)
                Next
                cnnBDCxp.Open()
                cmdPrm.ExecuteNonQuery()
            End Using
            strTipo = "M"
            strActividad = "Modificación: Parámetros de Cuentas por Pagar."
            Registra_seguridad()
            Me.Close()
        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
