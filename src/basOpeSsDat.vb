Namespace Global.dllActualizaSsDat

    ' Seguridad: usuario, opciones autorizadas y bitácora de actividades.
    Public Module basOpeSsDat
        Public modUsuario As String
        Public modOpciones As String
        Public strTipo As String
        Public strActividad As String

        ' Registra en la bitácora de seguridad la actividad strActividad de tipo strTipo.
        Public Sub Registra_seguridad()
            Dim claRegSeg As New MiviRel.claseRegistraSeguridad
            claRegSeg.clase_Tipo = strTipo
            claRegSeg.clase_Actividad = strActividad
            claRegSeg.clase_RegistraSeguridad()
        End Sub
    End Module

End Namespace
