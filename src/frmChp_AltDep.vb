' Declares the control fields and the working state of a Windows Forms form, as one part of a
' partial class that inherits Form. The WithEvents fields hold the toolbar and its buttons, a data
' grid with a table style and typed columns, text boxes, labels, check boxes, context menus, a
' tooltip and an error provider. The private fields after the region hold SqlDataReader
' references, strings, counters, flags and Decimal amounts. Every part of the partial class shares
' these fields for the life of the form instance. The Imports bring the members of the listed
' modules into scope, so code in the class can call them without qualification.
Imports ControlTextBoxEntero.TextBoxEntero
Imports ControlTextBoxString.TextBoxString
Imports ControlTextBoxStringNup.TextBoxStringNup
Imports ControlTextBoxDecimal.TextBoxDecimal
Imports dllActualizaBDCnt.basOpeComun
Imports dllActualizaBDCnt.basOpeCnt
Imports dllActualizaBDOpe.basOpeOpe
Imports dllActualizaBDDiot.basOpeDiot
Imports dllActualizaSsDat.basOpeSsDat
Imports dllActualizaSsKey.basOpeSsKey
Imports dllInstServSierra.basOpeSis
Imports System.text
Partial Public Class frmChp_AltDep
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets a Handles clause in any part of the class bind to this control's events;
    ''' assigning a new instance to the field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' ErrorProvider shows an icon beside a control once SetError is given a non-empty message;
    ''' passing an empty message removes the icon for that control.
    ''' </summary>
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents btbaSep1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btbaSep2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btbaSep3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btbaSep4 As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' ToolBarButton objects raise no Click of their own: each press arrives through the toolbar's
    ''' ButtonClick event, and a handler tells the buttons apart by e.Button.
    ''' </summary>
    Friend WithEvents tbaPrincipal As System.Windows.Forms.ToolBar
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Cantidad As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unitario As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents ClaveConcepto As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DescripcionConcepto As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Extension As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents btnBorrar As System.Windows.Forms.Button
    Friend WithEvents Imprimir As System.Windows.Forms.ToolBarButton
    Friend WithEvents Cancelar As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton7 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnModificar As System.Windows.Forms.Button
    ''' <summary>
    ''' The picker's Value is a DateTime that includes a time part, so a comparison by day needs its
    ''' Date property.
    ''' </summary>
    Friend WithEvents dtpFecha As System.Windows.Forms.DateTimePicker
    Friend WithEvents ToolBarButton9 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton10 As System.Windows.Forms.ToolBarButton
    Friend WithEvents lblMes As System.Windows.Forms.Label
    Friend WithEvents txtTip As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents fraCta As System.Windows.Forms.GroupBox
    Friend WithEvents txtCc1 As System.Windows.Forms.TextBox
    Friend WithEvents txtCc4 As System.Windows.Forms.TextBox
    Friend WithEvents txtCc3 As System.Windows.Forms.TextBox
    Friend WithEvents txtCc2 As System.Windows.Forms.TextBox
    Friend WithEvents chkPoliza As System.Windows.Forms.CheckBox
    Friend WithEvents txtDebe As System.Windows.Forms.TextBox
    Friend WithEvents txtHaber As System.Windows.Forms.TextBox
    Friend WithEvents lblHaber As System.Windows.Forms.Label
    Friend WithEvents lblDebe As System.Windows.Forms.Label
    Friend WithEvents lblFolio As System.Windows.Forms.Label
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents txtConc As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The legacy DataGrid shows columns through a DataGridTableStyle whose MappingName must match
    ''' the bound table's name; a mismatch makes the grid fall back to default columns.
    ''' </summary>
    Friend WithEvents grdCdx As System.Windows.Forms.DataGrid
    ''' <summary>
    ''' A ContextMenu appears when it is assigned to a control's ContextMenu property, and each
    ''' MenuItem reports its choice through its own Click event.
    ''' </summary>
    Friend WithEvents cmnuTip As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuConTipPol As System.Windows.Forms.MenuItem
    Friend WithEvents lblDescPol As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmnuCatCta As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConCatCta As System.Windows.Forms.MenuItem
    Friend WithEvents lblMayor As System.Windows.Forms.Label
    Friend WithEvents ConTipPol As System.Windows.Forms.ToolBarButton
    Friend WithEvents AltaTipPol As System.Windows.Forms.ToolBarButton
    Friend WithEvents ConCtas As System.Windows.Forms.ToolBarButton
    Friend WithEvents AltaCtas As System.Windows.Forms.ToolBarButton
    Friend WithEvents txtDescripcionCheque As System.Windows.Forms.TextBox
    Friend WithEvents txtImporte As System.Windows.Forms.TextBox
    Friend WithEvents chkLeyenda As System.Windows.Forms.CheckBox
    Friend WithEvents lblleyenda As System.Windows.Forms.Label
    Friend WithEvents fraCheque As System.Windows.Forms.GroupBox
    Friend WithEvents mniDatGrl As System.Windows.Forms.MenuItem
    Friend WithEvents mniModPol As System.Windows.Forms.MenuItem
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtFac As System.Windows.Forms.TextBox
    Friend WithEvents lblMaxMov As System.Windows.Forms.Label
    Friend WithEvents cmnuPrv As System.Windows.Forms.ContextMenu
    Friend WithEvents mncPrv As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAltPrv As System.Windows.Forms.MenuItem
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblSaldo As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Toolbar buttons choose their picture by ImageIndex from the ImageList assigned to the
    ''' toolbar; an index past the list's end shows no image.
    ''' </summary>
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
#End Region

    ''' <summary>
    ''' Class-level fields keep their values between event handlers and are not reset unless code
    ''' assigns them again.
    ''' </summary>
    Private strCntDia As String
    ''' <summary>
    ''' An open SqlDataReader keeps its connection busy. Without multiple active result sets,
    ''' another command on that connection fails until the reader is closed.
    ''' </summary>
    Private darPol As System.Data.SqlClient.SqlDataReader
    Private strPol As String
    Private strCdx As String
    Private strPolPro As String
    Private strPolCdx As String
    Private darTipPol As System.Data.SqlClient.SqlDataReader
    Private strTipPol As String
    Private darConPol As System.Data.SqlClient.SqlDataReader
    Private strConPol As String
    Private darBan As System.Data.SqlClient.SqlDataReader
    Private strBan As String
    Private darPrv As System.Data.SqlClient.SqlDataReader
    Private strPrv As String
    Private darNivInf As System.Data.SqlClient.SqlDataReader
    Private strNivInf As String
    Private strNomCta As String
    Private strCtaM123 As String
    Private darImporte As System.Data.SqlClient.SqlDataReader
    Private strImporte As String
    Private strNatCta As String
    Private strNat As String
    Private darCuenta As System.Data.SqlClient.SqlDataReader
    Private strCuenta As String
    Private strDatos As String
    Private strFolio As String
    ''' <summary>
    ''' Integer fields start at 0 and String fields start as Nothing until first assigned.
    ''' </summary>
    Private intFolio As Integer
    Private intFolioCheque As Integer
    Private strIncFolio2 As String
    Private strFolio2 As String
    Private intFolio2 As Integer
    Private intFolioCheque2 As Integer
    ''' <summary>
    ''' A DataRow cannot be built with New; it comes from a DataTable's NewRow or Rows collection,
    ''' so these fields only refer to rows owned by some table.
    ''' </summary>
    Private dr1 As System.Data.DataRow
    Private dr2 As System.Data.DataRow
    Private dr3 As System.Data.DataRow
    Private strClaveParametros As String
    ''' <summary>
    ''' A counter kept at class level is shared by every method of the class. A method that changes
    ''' it during another method's loop alters that loop's value too.
    ''' </summary>
    Private intI As Integer
    Private intJ As Integer
    ''' <summary>
    ''' Boolean fields start as False.
    ''' </summary>
    Private bolNuevoCdx As Boolean
    Private bolExistePrv As Boolean
    Private intReg As Integer
    Private intAut As Integer
    Private strFechaG As String
    Private strTem As String
    Private strCtaContab As String
    Private strCtaContabAnt As String
    Private strClave As String
    Private strDesc As String
    Private strConc As String
    Private strClavePol As String
    Private strPoliza As String
    Private strCtaContabCh As String
    Private strCtaCompCh As String
    Private strImpXtc As String
    Private strTotDebe As String
    Private strTotHaber As String
    Private strRef As String
    Private strImp As String
    Private bolExisteTipPol As Boolean
    Private bolExisteCnt As Boolean
    Private bolExisteNivInf As Boolean
    Private bolExisteConPol As Boolean
    Private bolExistePol As Boolean
    Private intNum As Integer
    Private intFol As Integer
    ''' <summary>
    ''' Decimal keeps base-10 fractions exact. Adding 0.10 ten times gives exactly 1.00, where
    ''' Double would give a value a little off from 1.
    ''' </summary>
    Private decDebe As Decimal
    Private decHaber As Decimal
    Private decDif As Decimal
    Private decDeb As Decimal
    Private decHab As Decimal
    Private decImporte As Decimal
    Private decInicial As Decimal
    Private decSaldo As Decimal
    Private strNum As String
    Private strDescPol As String
    Private intVec As Integer
    Private intMensaje As Integer
    ''' <summary>
    ''' Declared As Object, so an assigned value type is boxed, and member access or comparison on
    ''' it is resolved at run time.
    ''' </summary>
    Private Respuesta As Object
    Private bolExisteBan As Boolean
    Private intDig As Integer
    Private strMon As String
    Private strNomMon As String
    Private StrCtaComp As String
    ''' <summary>
    ''' An Image holds GDI+ resources that its Dispose method releases.
    ''' </summary>
    Private imgLogo As System.Drawing.Image
    Private strTemporal As String
    Private strPF As String
    Private bolError As Boolean
    Private strRota As String

End Class
