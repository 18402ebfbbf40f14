' Declares the state of a Windows Forms form: the controls it shows and the private fields its
' code works with. Every field here is an instance member, so a value set by one call stays
' visible to every later call until it is overwritten, and nothing here resets them between
' operations. Most SqlDataReader fields sit next to a String field with the same suffix, and the
' many Decimal fields start at zero. The imports bring in SQL Server access, printing types and a
' VB alias, which lets calls such as VB.Left reach the Microsoft.VisualBasic functions instead of
' the form's own Left property.
Imports System.Data.SqlClient

Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing

Partial Public Class frmChp_Poliza
    Inherits System.Windows.Forms.Form
#Region " Código generado por el Diseñador de Windows Forms "

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A single ToolTip component serves every control, and each control's text is set through
    ''' SetToolTip rather than through a property on the control itself.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    ''' <summary>
    ''' ErrorProvider shows its icon beside whichever control SetError was called for, and the icon
    ''' stays there until the error text for that control is cleared.
    ''' </summary>
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents btbaSep1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btbaSep2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btbaSep3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btbaSep4 As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' This legacy ToolBar's buttons raise no Click events of their own, so every ToolBarButton
    ''' declared here reaches code through the toolbar's ButtonClick event, where e.Button tells
    ''' which one was pressed.
    ''' </summary>
    Friend WithEvents tbaPrincipal As System.Windows.Forms.ToolBar
    ''' <summary>
    ''' A DataGrid applies this table style only when its MappingName equals the name of the table
    ''' bound to the grid; on a mismatch the grid falls back to default columns and ignores these
    ''' column styles.
    ''' </summary>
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
    ''' The picker's Value carries a time of day as well as the date, so comparisons or SQL
    ''' parameters built from it need the Date part when whole days are meant.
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
    ''' grdCdx and grdDoc are legacy DataGrid controls that show a DataSet or DataTable through
    ''' DataSource and DataMember; an edit in a cell reaches the row only when the cell is left or
    ''' the edit is ended.
    ''' </summary>
    Friend WithEvents grdCdx As System.Windows.Forms.DataGrid
    ''' <summary>
    ''' ContextMenu belongs to the older menu API: it is attached through a control's ContextMenu
    ''' property, and each of its MenuItem entries raises its own Click event.
    ''' </summary>
    Friend WithEvents cmnuTip As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuConTipPol As System.Windows.Forms.MenuItem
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
    Friend WithEvents ConConc As System.Windows.Forms.ToolBarButton
    Friend WithEvents Registrar As System.Windows.Forms.ToolBarButton
    Friend WithEvents BorrarConc As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton12 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton11 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton13 As System.Windows.Forms.ToolBarButton
    Friend WithEvents CancMov As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton14 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton15 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton16 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton17 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton18 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton19 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton20 As System.Windows.Forms.ToolBarButton
    Friend WithEvents AltaConc As System.Windows.Forms.ToolBarButton
    Friend WithEvents lblSub1 As System.Windows.Forms.Label
    Friend WithEvents lblSub2 As System.Windows.Forms.Label
    Friend WithEvents Cuenta As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Debe As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Haber As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Concepto As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Descripcion As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents PicLogoF As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so a handler can touch controls
    ''' directly, but a long handler freezes the form while it runs; Tick fires only while Enabled
    ''' is True.
    ''' </summary>
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblNomMes As System.Windows.Forms.Label
    Friend WithEvents txtRef As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Referencia As DataGridTextBoxColumnNoActiveCell
    ''' <summary>
    ''' MenuItem fields declared WithEvents can be bound with Handles clauses, and assigning a new
    ''' MenuItem to the field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents mncModPol As System.Windows.Forms.MenuItem
    Friend WithEvents mncModMes As System.Windows.Forms.MenuItem
    Friend WithEvents mncBorPol As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBarButton21 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton22 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton23 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton24 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton25 As System.Windows.Forms.ToolBarButton
    Friend WithEvents CtaAjuste As System.Windows.Forms.ToolBarButton
    Friend WithEvents mncPolPro As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mncDupPol As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGenPolVtaDia As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSucursalBanco As System.Windows.Forms.Label
    Friend WithEvents lblCuentaBanco As System.Windows.Forms.Label
    Friend WithEvents lblNombreBanco As System.Windows.Forms.Label
    Friend WithEvents txtProveedor As System.Windows.Forms.TextBox
    Friend WithEvents lblImporteLetra As System.Windows.Forms.Label
    Friend WithEvents PicLogoBanco As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents CuentaX As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DescripcionX As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents ConceptoX As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DebeX As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents HaberX As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents ReferenciaX As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents lblMoneda As System.Windows.Forms.Label
    Friend WithEvents txtBan As System.Windows.Forms.TextBox
    Friend WithEvents lblFolioCheque As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtDescPoliza As System.Windows.Forms.TextBox
    Friend WithEvents txtTipCam As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents lblTipCam As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmnConBan As System.Windows.Forms.ContextMenu
    Friend WithEvents mniConBan As System.Windows.Forms.MenuItem
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    ''' <summary>
    ''' This field is spelled lblsub2x with a lowercase s, beside lblSub1x. Visual Basic identifiers
    ''' ignore case, so code written as lblSub2x reaches this same label.
    ''' </summary>
    Friend WithEvents lblsub2x As System.Windows.Forms.Label
    Friend WithEvents lblSub1x As System.Windows.Forms.Label
    Friend WithEvents lblMayorx As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ToolBarButton26 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Cheque As System.Windows.Forms.ToolBarButton
    Friend WithEvents txtDescripcionCheque As System.Windows.Forms.TextBox
    Friend WithEvents txtImporte As System.Windows.Forms.TextBox
    Friend WithEvents chkLeyenda As System.Windows.Forms.CheckBox
    Friend WithEvents lblleyenda As System.Windows.Forms.Label
    Friend WithEvents fraCheque As System.Windows.Forms.GroupBox
    Friend WithEvents mniDatGrl As System.Windows.Forms.MenuItem
    Friend WithEvents mniModPol As System.Windows.Forms.MenuItem
    Friend WithEvents lblMaxMov As System.Windows.Forms.Label
    Friend WithEvents cmnuPrv As System.Windows.Forms.ContextMenu
    Friend WithEvents mncPrv As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAltPrv As System.Windows.Forms.MenuItem
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblSaldo As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblMsgBD As System.Windows.Forms.Label
    Friend WithEvents lblBcoSat As System.Windows.Forms.Label
    Friend WithEvents txtRfcBenef As System.Windows.Forms.TextBox
    ''' <summary>
    ''' ContextMenuStrip is the newer menu type and is attached through the ContextMenuStrip
    ''' property, which is separate from ContextMenu. A control can therefore carry one of each, and
    ''' this form declares both kinds.
    ''' </summary>
    Friend WithEvents cmsConConcMov As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ConConcMov As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsConConcPol As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ConConcPol As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' UuidCdx, RfcCdx and TcCdx use the stock DataGridTextBoxColumn, unlike the other grid columns
    ''' declared here; a column style shows data only when its MappingName matches a column of the
    ''' bound table.
    ''' </summary>
    Friend WithEvents UuidCdx As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents RfcCdx As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents TcCdx As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents chkPostFec As System.Windows.Forms.CheckBox
    Friend WithEvents dtpPostFec As System.Windows.Forms.DateTimePicker
    Friend WithEvents grdDoc As System.Windows.Forms.DataGrid


#End Region

    ''' <summary>
    ''' Every private field from here on starts at its type's default: Nothing for String,
    ''' SqlDataReader, DataRow and Object, False for Boolean, and zero for Integer and Decimal. Code
    ''' that reads a field before assigning it gets that default, not an error.
    ''' </summary>
    Private strCntDia As String
    ''' <summary>
    ''' A SqlDataReader keeps its connection busy until Close is called. Without Multiple Active
    ''' Result Sets, running another command on that connection while the reader is open throws
    ''' InvalidOperationException. Because these readers live in fields, a reader left open after
    ''' one method returns still blocks its connection for the next.
    ''' </summary>
    Private darPol As SqlDataReader
    Private strPol As String
    Private darAlm As SqlDataReader
    Private strAlm As String
    Private darDot As SqlDataReader
    Private strDot As String
    Private darDoc As SqlDataReader
    Private strDoc As String
    Private darDocFac As SqlDataReader
    Private strDocFac As String
    Private strCdx As String
    Private strPolPro As String
    Private strPolCdx As String
    Private darTipPol As SqlDataReader
    Private strTipPol As String
    Private darConPol As SqlDataReader
    Private strConPol As String
    Private darBan As SqlDataReader
    Private strBan As String
    Private darPrv As SqlDataReader
    Private strPrv As String
    Private darNivInf As SqlDataReader
    Private strNivInf As String
    Private strNomCta As String
    Private strCtaM123 As String
    Private darImporte As SqlDataReader
    Private strImporte As String
    Private strNatCta As String
    Private strNat As String
    Private darCnt As SqlDataReader
    Private darZon As SqlDataReader
    Private strZon As String
    Private darIvaPrv As SqlDataReader
    Private strIvaPrv As String
    Private darCxp As SqlDataReader
    Private strCxp As String
    Private darCuenta As SqlDataReader
    Private strCuenta As String
    Private strDatos As String
    ''' <summary>
    ''' strFolio and intFolio are separate fields with no link between them, so changing the number
    ''' does not change the text, or the reverse.
    ''' </summary>
    Private strFolio As String
    ''' <summary>
    ''' Integer arithmetic in Visual Basic is overflow-checked by default: adding 1 to 2,147,483,647
    ''' raises OverflowException instead of wrapping to a negative value.
    ''' </summary>
    Private intFolio As Integer
    Private intFolioCheque As Integer
    Private strIncFolio2 As String
    Private strFolio2 As String
    Private intFolio2 As Integer
    Private intFolioCheque2 As Integer
    ''' <summary>
    ''' dr1 to dr3 hold no row until they are assigned. A DataRow can only be created by a DataTable
    ''' through NewRow, and it must be added to that table's Rows before it becomes part of the
    ''' table.
    ''' </summary>
    Private dr1 As DataRow
    Private dr2 As DataRow
    Private dr3 As DataRow
    Private strClaveParametros As String
    ''' <summary>
    ''' intI and intJ live at form level rather than inside a method, so a method that calls another
    ''' method using the same field finds its value changed on return.
    ''' </summary>
    Private intI As Integer
    Private intJ As Integer
    Private bolNuevoCdx As Boolean
    Private bolExistePrv As Boolean
    Private bolExisteZon As Boolean
    Private bolCnxBDCntAnt As Boolean
    Private bolExisteAlm As Boolean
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
    ''' <summary>
    ''' Totals held as String need conversion before any arithmetic. CDec and Decimal.Parse read the
    ''' text using the current culture, so 1,234.50 gives 1234.5 under a culture with a period as
    ''' the decimal mark, while a culture that uses the comma as the decimal mark reads it
    ''' differently or rejects it.
    ''' </summary>
    Private strTotDebe As String
    Private strTotHaber As String
    Private strRef As String
    Private strImp As String
    Private strCtaContabPv As String
    Private strNomCtaContabPv As String
    Private bolExisteTipPol As Boolean
    Private bolExisteCnt As Boolean
    Private bolExisteNivInf As Boolean
    Private bolExisteConPol As Boolean
    Private bolExistePol As Boolean
    Private intNum As Integer
    Private intFol As Integer
    Private intPrv As Integer
    ''' <summary>
    ''' Decimal stores base-10 digits exactly, so sums of amounts do not drift: 0.1D + 0.2D equals
    ''' 0.3D, whereas the same sum in Double gives 0.30000000000000004.
    ''' </summary>
    Private decDebe As Decimal
    Private decHaber As Decimal
    Private decDif As Decimal
    Private decDeb As Decimal
    Private decHab As Decimal
    Private decImporte As Decimal
    Private decInicial As Decimal
    Private decSaldo As Decimal
    Private decImp As Decimal
    ''' <summary>
    ''' decTca and decTc are two distinct Decimal fields, so setting one leaves the other at its
    ''' previous value, which is zero until it is first assigned.
    ''' </summary>
    Private decTca As Decimal
    Private strNum As String
    Private strFechaG2 As String
    Private strDes As String
    Private strTip As String
    Private strNomPrv As String
    ''' <summary>
    ''' A String, so any arithmetic on it needs an explicit conversion. It starts as Nothing,
    ''' not as zero.
    ''' </summary>
    Private strPivaPrv As String
    Private strTabIvaPrv As String
    Private strNalExt As String
    Private intVec As Integer
    Private intMensaje As Integer
    ''' <summary>
    ''' Because this field is declared as Object, a value stored here is boxed. Any comparison or
    ''' member call on it is resolved at run time, which compiles only with Option Strict Off.
    ''' </summary>
    Private Respuesta As Object
    Private bolExisteBan As Boolean
    Private intDig As Integer
    Private strMon As String
    Private strNomMon As String
    Private StrCtaComp As String
    ''' <summary>
    ''' An Image holds unmanaged GDI+ resources. If the reference is replaced without calling
    ''' Dispose on the old image, the old image stays alive until the garbage collector finalizes
    ''' it.
    ''' </summary>
    Private imgLogo As System.Drawing.Image
    Private strTemporal As String
    Private strPF As String
    Private bolError As Boolean
    Private staCnxCxp As String
    Private strRota As String
    Private intDocs As Integer
    Private intSel As Integer
    Private intAno As Integer
    Private bolExisteDoc As Boolean
    Private bolExisteRegistro As Boolean
    Private strCveDoc As String
    Private strClavePrv As String
    Private strClaveDoc As String
    Private strFilPrv As String
    Private strFilDoc As String
    Private strFiltro As String
    Private strcnnBDCnt2 As String
    ''' <summary>
    ''' These Decimal fields begin at zero only once, when the form is created. Anything that adds
    ''' into them a second time starts from whatever the previous pass left, unless the fields are
    ''' set back to zero first.
    ''' </summary>
    Private decVa15 As Decimal
    Private decVa10 As Decimal
    Private decVa0 As Decimal
    Private decVaEx As Decimal
    Private decIva15 As Decimal
    Private decIva10 As Decimal
    Private decIva0 As Decimal
    Private decIvaEx As Decimal
    Private decIvaNa15 As Decimal
    Private decIvaNa10 As Decimal
    Private decIvaNa0 As Decimal
    Private decIvaNaEx As Decimal
    Private decIvaDevDsc As Decimal
    Private decVaTot As Decimal
    Private decIvaTot As Decimal
    Private decIvaNaTot As Decimal
    Private decTot As Decimal
    Private decDed As Decimal
    Private decIvaRet As Decimal
    Private decIvaTra As Decimal
    Private decOtrDed As Decimal
    Private decOtrRet As Decimal
    Private decVaIm15 As Decimal
    Private decVaIm10 As Decimal
    Private decVaIm0 As Decimal
    Private decVaImEx As Decimal
    Private decIvaIm15 As Decimal
    Private decIvaIm10 As Decimal
    Private decIvaIm0 As Decimal
    Private decIvaImEx As Decimal
    Private decIvaNaIm15 As Decimal
    Private decIvaNaIm10 As Decimal
    Private decIvaNaIm0 As Decimal
    Private decIvaNaImEx As Decimal
    Private decVaImTot As Decimal
    Private decIvaImTot As Decimal
    Private decIvaNaImTot As Decimal
    Private decDocTot As Decimal
    Private decPor15 As Decimal
    Private decPor10 As Decimal
    Private decPor0 As Decimal
    Private decPorEx As Decimal
    ''' <summary>
    ''' Fields ending in x repeat the names above with an added x but are separate storage, so
    ''' writing decVa15 leaves decVa15x unchanged.
    ''' </summary>
    Private decVa15x As Decimal
    Private decIva15x As Decimal
    Private decIvaNa15x As Decimal
    Private decVa10x As Decimal
    Private decIva10x As Decimal
    Private decIvaNa10x As Decimal
    Private decVa0x As Decimal
    Private decIva0x As Decimal
    Private decIvaNa0x As Decimal
    Private decVaIm15x As Decimal
    Private decIvaIm15x As Decimal
    Private decIvaNaIm15x As Decimal
    Private decVaIm10x As Decimal
    Private decIvaIm10x As Decimal
    Private decIvaNaIm10x As Decimal
    Private decVaIm0x As Decimal
    Private decIvaIm0x As Decimal
    ''' <summary>
    ''' This name is spelled IM where the neighbouring names use Im. Because Visual Basic ignores
    ''' case, references written as decIvaNaIm0x resolve to this field.
    ''' </summary>
    Private decIvaNaIM0x As Decimal
    Private decVaExx As Decimal
    Private decIvaExx As Decimal
    Private decIvaNaExx As Decimal
    Private decVaImExx As Decimal
    Private decIvaImExx As Decimal
    Private decIvaNaImExx As Decimal
    Private decVaTotx As Decimal
    Private decIvaTotx As Decimal
    Private decIvaNaTotx As Decimal
    Private decVaImTotx As Decimal
    Private decIvaImTotx As Decimal
    Private decIvaNaImTotx As Decimal
    Private decIvaDevDscx As Decimal
    Private decSubx As Decimal
    Private decSubTot As Decimal
    Private decTotDoc As Decimal
    Private decPag As Decimal
    Private decSal As Decimal
    Private decTotTot As Decimal
    Private decSubPol As Decimal
    Private decIvaPol As Decimal
    Private decIvaX As Decimal
    Private decTotIvaX As Decimal
    Private decImpX As Decimal
    Private decPivaX As Decimal
    Private decTc As Decimal
    Private strCta As String
    Private strNom As String
    Private strPrm As String
    Private strPolX As String
    Private strCon As String
    ''' <summary>
    ''' strBDCnt2 and strcnnBDCnt2 are separate String fields whose names differ only by the cnn
    ''' part, so an edit must pick the intended one; assigning one does not touch the other.
    ''' </summary>
    Private strBDCnt2 As String
    Private strDescPol As String
    Private strUuid As String
    Private strRfc As String

End Class
