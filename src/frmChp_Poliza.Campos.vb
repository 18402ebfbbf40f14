' Declares the state of a form that reads accounting and document data from SQL Server: a set of
' separate connections, data adapters, commands, datasets, tables and views, plus a few numeric
' and text settings. All of these fields are created by their As New initializers when a form
' instance is built, which in Visual Basic happens right after MyBase.New and before the rest of
' the constructor runs. The objects declared WithEvents can have event handlers bound to them
' through Handles clauses elsewhere in the class. The constructor then builds the designer
' controls, and Dispose releases the designer's component container.
Imports System.Math
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.DataRelation
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frmChp_Poliza
    Inherits System.Windows.Forms.Form

    Dim claExhibeLogo As New claseExhibeLogo
    Dim claImpTxt As New claseImporteAtexto

    Dim datTabla As New DataTable
    Dim dasTabla As New DataSet

    '' Conexiones a la Base de Datos.
    Dim cnnBDCnt As New SqlClient.SqlConnection
    ''' <summary>
    ''' Each connection is its own SqlConnection object. Without MARS, a SqlConnection allows only
    ''' one open data reader at a time, so separate objects let several readers stay open together.
    ''' </summary>
    Dim cnnBDDot As New SqlClient.SqlConnection
    Dim cnnBDCdx As New SqlClient.SqlConnection
    Dim cnnBDCxpDoc As New SqlClient.SqlConnection
    Dim cnnBDDocFac As New SqlClient.SqlConnection
    Dim cnnBDDotDocFac As New SqlClient.SqlConnection
    Dim cnnBDDocDot As New SqlClient.SqlConnection
    Dim cnnBDDotDoc As New SqlClient.SqlConnection
    Dim cnnBDCxp As New SqlClient.SqlConnection
    Dim cnnBDOpe As New SqlClient.SqlConnection
    Dim cnnBDOpeIvaPrv As New SqlClient.SqlConnection
    Dim cnnBDOpeZon As New SqlClient.SqlConnection
    Dim cnnBDCntDia As New SqlClient.SqlConnection
    Dim cnnBDCnt2 As New SqlClient.SqlConnection
    Dim cnnBDOpePrv2 As New SqlClient.SqlConnection
    Dim cnnBDCntPol As New SqlClient.SqlConnection
    Dim cnnBDCntPolCdx As New SqlClient.SqlConnection
    Dim cnnBDCntPolPro As New SqlClient.SqlConnection
    Dim cnnBDCntCdx As New SqlClient.SqlConnection
    Dim cnnBDCntNomCta As New SqlClient.SqlConnection
    Dim cnnBDCntImporte As New SqlClient.SqlConnection
    Dim cnnBDCntNatCta As New SqlClient.SqlConnection
    Dim cnnBDCntfolio As New SqlClient.SqlConnection
    Dim cnnBDCntfolio2 As New SqlClient.SqlConnection
    '' Fin de las conexiones para la base de datos.


    ''Adaptadores para traer la información para los catalogos y las pólizas.
    Public dapCntDia As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' WithEvents lets methods in this class bind to the adapter's events with a Handles clause,
    ''' for example its RowUpdated event.
    ''' </summary>
    Friend WithEvents dapPol As New SqlClient.SqlDataAdapter
    Friend WithEvents cmdPol As New SqlClient.SqlCommand
    Dim dapAlm As New SqlClient.SqlDataAdapter
    Dim cmdAlm As New SqlClient.SqlCommand
    Dim dasAlm As New DataSet
    Friend WithEvents dapDot As New SqlClient.SqlDataAdapter
    Friend WithEvents dasDot As New DataSet
    Dim WithEvents cmdDot As New SqlClient.SqlCommand
    ''' <summary>
    ''' A DataView sorts and filters the rows of a DataTable. Any change to the rows of the
    ''' underlying table is seen through the view.
    ''' </summary>
    Friend WithEvents davDot As New DataView
    Friend WithEvents dapDoc As New SqlClient.SqlDataAdapter
    Dim cmdDoc As New SqlClient.SqlCommand
    Friend WithEvents dapDocFac As New SqlClient.SqlDataAdapter
    Friend WithEvents cmdDocFac As New SqlClient.SqlCommand
    Friend WithEvents dapCdx As New SqlClient.SqlDataAdapter
    Friend WithEvents dasCdx As New DataSet
    Friend WithEvents davCdx As New DataView
    Friend WithEvents datCdx As New System.Data.DataTable
    Friend WithEvents dapPolPro As New SqlClient.SqlDataAdapter
    Friend WithEvents dasPolPro As New DataSet
    Friend WithEvents davPolPro As New DataView
    Friend WithEvents datPolPro As New System.Data.DataTable
    Friend WithEvents dapPolCdx As New SqlClient.SqlDataAdapter
    Friend WithEvents dasPolCdx As New DataSet
    Friend WithEvents davPolCdx As New DataView
    Friend WithEvents datPolCdx As New System.Data.DataTable
    Friend WithEvents dapTipPol As New SqlClient.SqlDataAdapter
    Dim WithEvents cmdTipPol As New SqlClient.SqlCommand
    Friend WithEvents dapConPol As New SqlClient.SqlDataAdapter
    Dim WithEvents cmdConPol As New SqlClient.SqlCommand
    Friend WithEvents dapBan As New SqlClient.SqlDataAdapter
    Friend WithEvents cmdBan As New SqlClient.SqlCommand
    Dim dasBan As New DataSet
    Friend WithEvents dapPrv As New SqlClient.SqlDataAdapter
    Friend WithEvents cmdPrv As New SqlClient.SqlCommand
    Dim dasPrv As New DataSet
    Friend WithEvents dapNivInf As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' When several names share one As New clause, each name gets its own new instance, so
    ''' cmdNivInf and cmdNomCta are two separate commands, not one.
    ''' </summary>
    Friend WithEvents cmdNivInf, cmdNomCta As New SqlClient.SqlCommand
    Dim WithEvents cmdImporte As New SqlClient.SqlCommand
    Public WithEvents dapImporte As New SqlClient.SqlDataAdapter
    Dim dasImporte As New DataSet
    Friend WithEvents davImporte As New DataView
    Friend WithEvents datImporte As New System.Data.DataTable
    Dim WithEvents cmdNatCta As New SqlClient.SqlCommand
    '' Adaptadores para el grupo de abajo, las partidas de la poliza.
    Dim dapCnt As New SqlClient.SqlDataAdapter
    Dim cmdCnt As New SqlClient.SqlCommand
    '' Adaptadores para los datos generales de la tabla. (Dev, sub, iva).
    Dim dapZon As New SqlClient.SqlDataAdapter
    Dim cmdZon As New SqlClient.SqlCommand
    Dim dasZon As New DataSet
    Dim dapIvaPrv As New SqlClient.SqlDataAdapter
    Friend WithEvents cmdIvaPrv As New SqlClient.SqlCommand
    Dim dasIvaPrv As New DataSet
    Dim dapCxp As New SqlClient.SqlDataAdapter
    Friend WithEvents dasCxp As New System.Data.DataSet
    Friend WithEvents cmdCxp As New System.Data.SqlClient.SqlCommand
    Friend WithEvents davCxp As New System.Data.DataView
    '' Adaptadores para folios y cuentas.
    Dim dapCuenta As New SqlClient.SqlDataAdapter
    Dim cmdCuenta As New SqlClient.SqlCommand
    Dim cmdDatos As New SqlClient.SqlCommand


    '' Variables de cadena. (strings)
    Dim strIncFolio As String = "EXEC dbo.FolioCnt "
    ''' <summary>
    ''' Like the declaration above, this creates two independent SqlCommand objects.
    ''' </summary>
    Dim WithEvents cmdFolio, cmdFolio2 As New SqlClient.SqlCommand

    Dim strClavePrmCxp As String = "0001"

    ''Declaracion de variables globales para el manejo del datagrid, desde el
    ''Administrador de tablas se dimensiona la matriz.
    Private MsgErr(0 To 10) As String

    ''Datos para la autorización de polizas.
    Dim intMaxOpc As Integer = 4
    ''' <summary>
    ''' Visual Basic array bounds are upper indices, so ctrlMenu(4) has five slots, 0 through 4.
    ''' That upper bound equals intMaxOpc.
    ''' </summary>
    Dim ctrlMenu(4) As System.Windows.Forms.MenuItem
    Dim strClaveInt As String = "01"
    Dim intMaxDigFol As Integer = 8
    Dim intIr As Integer = 1
    Dim intJr As Integer = 1
    Dim intSegundos As Integer = 30

    ''Clase para el registro del folio
    Dim claRegSeg As New claseRegistraSeguridad

    ''' <summary>
    ''' Each array has five Decimal elements, indices 0 to 4, and every element starts at zero.
    ''' </summary>
    Dim decSubDot(4), decIvaDot(4) As Decimal

    ''' <summary>
    ''' InitializeComponent must run after MyBase.New, so that the base Form exists before the
    ''' designer controls are created and added to it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' components is released only when disposing is True, meaning Dispose was called directly
    ''' rather than from finalization. MyBase.Dispose is called in both cases so the base form can
    ''' free its own resources.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
