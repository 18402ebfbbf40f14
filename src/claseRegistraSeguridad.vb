Imports System.Data.SqlClient

' Escribe un renglón en la bitácora de seguridad (CntSeg): fecha y hora, usuario, tipo y actividad.
Public Class claseRegistraSeguridad

    ' "A" alta, "M" modificación, "R" reporte
    Public clase_Tipo As String
    Public clase_Actividad As String

    Public Sub clase_RegistraSeguridad()
        Using cnnBDCnt As New SqlConnection(modstrcnnBDCnt)
            Dim cmdSeg As New SqlCommand("INSERT INTO CntSeg (CntSeg_Fecha, CntSeg_Usuario, CntSeg_Tipo, CntSeg_Actividad) " & _
                "VALUES (@Fecha, @Usuario, @Tipo, @Actividad)", cnnBDCnt)
            cmdSeg.Parameters.AddWithValue("@Fecha", Now)
            cmdSeg.Parameters.AddWithValue("@Usuario", If(modUsuario, ""))
            cmdSeg.Parameters.AddWithValue("@Tipo", If(clase_Tipo, ""))
            cmdSeg.Parameters.AddWithValue("@Actividad", Mid(If(clase_Actividad, ""), 1, 200))
            cnnBDCnt.Open()
            cmdSeg.ExecuteNonQuery()
        End Using
    End Sub

End Class
