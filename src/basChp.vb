Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Globalization

' Módulo del sistema de cheques: datos que pasan entre formas y el arranque del programa.
Public Module basChp

    ' Cuentas por pagar
    Public modstrcnnBDCxp As String
    ''' <summary>
    ''' Holds the database name that Carga_Globales builds from "BDCxp_", the license key, "_" and
    ''' the current year. modstrcnnBDCxp appends this same name to the shared connection template.
    ''' </summary>
    Public modstrBDCxp As String
    Public modStaCnxCxp As String
    Public modVecCxp As String
    Public modCtaiva As String
    Public modNomCtaIva As String
    Public modCtaIva2 As String
    Public modNomCtaIva2 As String
    Public modPiva As Decimal
    Public modAlm As String
    Public modNomAlm As String
    Public modCtaCntAlm As String
    Public modNomCtaCntAlm As String
    Public modCtaCnt3 As String
    Public modNomCtaCnt3 As String
    Public modCtaCnt4 As String
    Public modNomCtaCnt4 As String
    Public modCtaCnt5 As String
    Public modNomCtaCnt5 As String

    ' Consultas y catálogos
    Public modClaveBan As String
    Public modClaveCnt As String
    Public modClaveConc As String
    Public modClavePrv As String
    Public modClaveTipPol As String
    Public modClavePol As String
    Public modClavePolX As String
    Public modPolX As Integer
    Public modPolPro As String
    Public modNomTipPolPro As String
    Public modFechaPol As String
    Public modCatCta As Integer
    Public modBan As String
    Public modCtaContab As String

    ' Reportes (frmChp_ImpReportes)
    Public modRep As Integer
    Public modStaExhRep As Integer
    Public modDataView As DataView
    Public modFecImp As String
    Public modPagueseA As String
    Public modImporte As String
    Public modImporteTexto As String
    Public modLeyendaImp As String
    Public modConceptoPoliza As String
    Public modFolio As String
    Public modForCheque As String
    Public modFec1 As String
    Public modFec2 As String
    Public modTit As String
    Public modAudCxp As String
    Public modStrFiltro As String
    Public modStrSort As String

    ' Documentos por pagar con el cheque (frmChp_ConsultarDocs)
    Public modNomPrv As String
    Public modDecImp As Decimal
    Public modFecHoy As String
    Public modStaRep As Integer
    Public modBanDoc As Boolean
    Public modConcepto As String
    Public modDavDoc As DataView
    Public modDecFalta As Decimal
    Public modTipCxp As String

    ' Interfase de ventas diarias
    Public modImpIntVta(55) As Decimal
    Public modConVta As String
    ''' <summary>
    ''' It is Nullable, so it can hold Nothing while no date has been assigned.
    ''' </summary>
    Public modFecha As Nullable(Of Date)

    ''' <summary>
    ''' Carga_Globales must run first, because Carga_Parametros opens connections with the strings
    ''' it builds. Only Carga_Parametros is inside the Try. Any exception there is shown in a
    ''' message box, and Main returns without opening the main form. An exception in Carga_Globales
    ''' is not caught here.
    ''' </summary>
    Public Sub Main()
        Carga_Globales()
        Try
            Carga_Parametros()
        Catch exc As Exception
            MessageBox.Show(exc.Message, "Sistema de Cheques Póliza", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
        Application.EnableVisualStyles()
        Application.Run(New frmChp_Principal)
    End Sub

    ' Llena los datos globales con la configuración (App.config) y la fecha de hoy.
    Public Sub Carga_Globales()
        Dim strCnn As String
        ' The culture is set before MonthName is called, so month names come out in Spanish. It
        ' also governs Format and other culture-sensitive conversions on this thread for the rest
        ' of the run.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("es-MX")
        modSvrSql = ConfigurationManager.AppSettings("SvrSql")
        modPswSql = ConfigurationManager.AppSettings("PswSql")
        modClaveLicencia = ConfigurationManager.AppSettings("ClaveLicencia")
        modUsuario = ConfigurationManager.AppSettings("Usuario")
        modOpciones = ConfigurationManager.AppSettings("Opciones")

        modAno = Today.Year.ToString
        ' The month is zero-padded, so month 3 gives "03". modDia is not padded, so day 5 gives
        ' "5".
        modMesOpe = Format(Today.Month, "00")
        modNomMes = MonthName(Today.Month).ToUpper
        modDia = Today.Day.ToString
        modPathImag = IO.Path.Combine(Application.StartupPath, "Imagenes")

        ' This shared prefix ends at "Initial Catalog=", and each line below completes it with a
        ' database name. The three yearly databases carry the year suffix and the BDOpe one does
        ' not. Every string disables pooling.
        strCnn = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog="
        modstrBDCxp = "BDCxp_" & modClaveLicencia & "_" & modAno
        modstrcnnBDCnt = strCnn & "BDCnt_" & modClaveLicencia & "_" & modAno & ";POOLING=FALSE"
        modstrcnnBDCxp = strCnn & modstrBDCxp & ";POOLING=FALSE"
        modstrcnnBDOpe = strCnn & "BDOpe_" & modClaveLicencia & ";POOLING=FALSE"
        modstrcnnBDDot = strCnn & "BDDot_" & modClaveLicencia & "_" & modAno & ";POOLING=FALSE"
    End Sub

    ' Lee los parámetros de contabilidad (CntPrm '0001') y prueba la base de datos de proveedores.
    Public Sub Carga_Parametros()
        ' If no CntPrm row has key '0001', Read returns False and every parameter global keeps its
        ' earlier value. Connection or query errors propagate to the handler in Main.
        Using cnnBDCnt As New SqlConnection(modstrcnnBDCnt)
            Dim cmdPrm As New SqlCommand("SELECT CntPrm_Emp, CntPrm_VecCnt, CntPrm_Leyenda, CntPrm_TipCam, CntPrm_Imp, " & _
                "CntPrm_Iva0, CntPrm_Iva1, CntPrm_Iva2, CntPrm_Iva3, CntPrm_CtaAju, CntPrm_VecAud FROM CntPrm WHERE CntPrm_Cve = @Cve", cnnBDCnt)
            cmdPrm.Parameters.AddWithValue("@Cve", "0001")
            cnnBDCnt.Open()
            Dim darPrm As SqlDataReader = cmdPrm.ExecuteReader()
            If darPrm.Read() Then
                modNombreEmpresa = darPrm("CntPrm_Emp").ToString.Trim
                modVecCnt = darPrm("CntPrm_VecCnt").ToString.Trim
                modLeyenda = darPrm("CntPrm_Leyenda").ToString.Trim
                modTipCamb = darPrm("CntPrm_TipCam").ToString
                modExhPol = darPrm("CntPrm_Imp").ToString
                ' Val reads the leading number with '.' as the decimal separator, whatever the
                ' culture. Text that does not start with a number yields 0, and "16" gives 16.
                mIva0 = Val(darPrm("CntPrm_Iva0").ToString)
                mIva1 = Val(darPrm("CntPrm_Iva1").ToString)
                mIva2 = Val(darPrm("CntPrm_Iva2").ToString)
                mIva3 = Val(darPrm("CntPrm_Iva3").ToString)
                modCtaAju = darPrm("CntPrm_CtaAju").ToString.Trim
                modVecAud = darPrm("CntPrm_VecAud").ToString
            End If
        End Using
        ' The operations database is only probed: it is opened and closed at once. A SqlException
        ' sets modStaCnx to "0" instead of stopping start-up, while other exception types still
        ' reach Main.
        Try
            Using cnnBDOpe As New SqlConnection(modstrcnnBDOpe)
                cnnBDOpe.Open()
            End Using
            modStaCnx = "1"
        Catch exc As SqlException
            modStaCnx = "0"
        End Try
    End Sub

End Module
