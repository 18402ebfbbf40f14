Namespace Global.dllActualizaBDCnt

    ' Datos comunes: conexión a la contabilidad del año y período de trabajo.
    Public Module basOpeComun
        Public modstrcnnBDCnt As String
        Public modNombreEmpresa As String
        Public modAno As String
        Public modMesOpe As String
        Public modNomMes As String
        Public modDia As String
    End Module

    ' Parámetros de contabilidad (CntPrm).
    Public Module basOpeCnt
        Public modVecAud As String
        Public modVecCnt As String
        Public modExhPol As String
        Public modLeyenda As String
        Public modTipCamb As String
        Public mIva0 As Decimal
        Public mIva1 As Decimal
        Public mIva2 As Decimal
        Public mIva3 As Decimal
        Public modCtaAju As String
    End Module

End Namespace

Namespace Global.dllActualizaBDOpe

    ' Base de datos de operaciones (proveedores).
    Public Module basOpeOpe
        Public modstrcnnBDOpe As String
        Public modStaCnx As String
    End Module

End Namespace

Namespace Global.dllActualizaBDDiot

    ' Base de datos de la DIOT.
    Public Module basOpeDiot
        Public modstrcnnBDDot As String
        Public modStaCnxDot As String
    End Module

End Namespace

Namespace Global.dllActualizaSsKey

    ' Licencia: da nombre a las bases de datos.
    Public Module basOpeSsKey
        Public modClaveLicencia As String
    End Module

End Namespace

Namespace Global.dllInstServSierra

    ' Servidor SQL y rutas de la instalación.
    Public Module basOpeSis
        Public modSvrSql As String
        Public modPswSql As String
        Public modPathImag As String
        Public modPathDirZalvirio As String
        Public modPathDirLog As String
        Public modLogoChico As String
        Public modLogoGrande As String
        Public modLogoSolo As String
        Public modLogoSierra As String
        Public modSierraNet As String
    End Module

End Namespace
