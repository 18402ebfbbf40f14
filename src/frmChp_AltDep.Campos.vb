' Declares the form's shared state: many separate SQL Server connections, with matching adapters,
' commands, data sets, views and tables, plus counters and limits, all created as fields so they
' live as long as the form. The constructor builds the designer controls, and Dispose releases the
' designer container before the base form cleans up.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class frmChp_AltDep
    Inherits System.Windows.Forms.Form
    Dim claExhibeLogo As New claseExhibeLogo
    Dim claImpTxt As New claseImporteAtexto
    ''' <summary>
    ''' Each connection is created without a connection string and unopened, so it must be given one
    ''' and opened before any command or adapter uses it.
    ''' </summary>
    Dim cnnBDCnt As New SqlConnection
    Dim cnnBDOpe As New SqlConnection
    Dim cnnBDCntDia As New SqlConnection
    Dim cnnBDCnt2 As New SqlConnection
    Dim cnnBDOpePrv2 As New SqlConnection
    Dim cnnBDCntPol As New SqlConnection
    Dim cnnBDCntPolCdx As New SqlConnection
    Dim cnnBDCntPolPro As New SqlConnection
    Dim cnnBDCntCdx As New SqlConnection
    Dim cnnBDCntNomCta As New SqlConnection
    Dim cnnBDCntImporte As New SqlConnection
    Dim cnnBDCntNatCta As New SqlConnection
    Dim cnnBDCntfolio As New SqlConnection
    Dim cnnBDCntfolio2 As New SqlConnection
    Dim dapCntDia As New SqlDataAdapter
    Dim dapPol As New SqlDataAdapter
    Dim cmdPol As New SqlCommand
    Dim dapCdx As New SqlDataAdapter
    Dim dasCdx As New DataSet
    Dim davCdx As New DataView
    Dim datCdx As New DataTable
    Dim dapPolPro As New SqlDataAdapter
    Dim dasPolPro As New DataSet
    Dim davPolPro As New DataView
    Dim datPolPro As New DataTable
    Dim dapPolCdx As New SqlDataAdapter
    Dim dasPolCdx As New DataSet
    Dim davPolCdx As New DataView
    Dim datPolCdx As New DataTable
    Dim dapTipPol As New SqlDataAdapter
    Dim cmdTipPol As New SqlCommand
    Dim dapConPol As New SqlDataAdapter
    Dim cmdConPol As New SqlCommand
    Dim dapBan As New SqlDataAdapter
    Dim cmdBan As New SqlCommand
    Dim dasBan As New DataSet
    Dim dapPrv As New SqlDataAdapter
    Dim cmdPrv As New SqlCommand
    Dim dasPrv As New DataSet
    Dim dapNivInf As New SqlDataAdapter
    Dim cmdNivInf As New SqlCommand
    Dim cmdNomCta As New SqlCommand
    Dim cmdImporte As New SqlCommand
    Dim dapImporte As New SqlDataAdapter
    Dim dasImporte As New DataSet
    Dim davImporte As New DataView
    Dim datImporte As New DataTable
    Dim cmdNatCta As New SqlCommand
    Dim dapCuenta As New SqlDataAdapter
    Dim cmdCuenta As New SqlCommand
    Dim cmdDatos As New SqlCommand
    ''' <summary>
    ''' The text ends in a space so arguments can be appended straight after the procedure name.
    ''' </summary>
    Dim strIncFolio As String = "EXEC dbo.FolioCnt "
    Dim cmdFolio As New SqlCommand
    Dim cmdFolio2 As New SqlCommand
    ''' <summary>
    ''' A VB array bound is the upper index, so this holds 11 messages, indexes 0 to 10.
    ''' </summary>
    Dim MsgErr(10) As String
    Dim intMaxOpc As Integer = 4
    ''' <summary>
    ''' Five slots, indexes 0 to 4, so every index from 0 up to intMaxOpc (4) fits.
    ''' </summary>
    Dim ctrlMenu(4) As System.Windows.Forms.MenuItem
    Dim strClaveInt As String = "01"
    Dim intMaxDigFol As Integer = 8
    Dim intIr As Integer = 1
    Dim intJr As Integer = 1
    Dim intSegundos As Integer = 30
    Dim claRegSeg As New claseRegistraSeguridad

    ''' <summary>
    ''' MyBase.New must run first so the form exists before InitializeComponent creates and adds its
    ''' controls.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' components is released only on an explicit Dispose (disposing True) and only if the designer
    ''' created it; the base form is disposed on every path.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
