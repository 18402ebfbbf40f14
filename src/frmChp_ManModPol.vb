Option Strict Off
Option Explicit On
Imports System.Data.SqlClient

''' <summary>
''' Lists the vouchers of the operating month in grdPol and the movements of the selected one in grdCdx,
''' where their concept, reference, debit and credit can be changed. btnGrabar saves the changed
''' movements to CntCdx when the voucher is balanced.
''' </summary>
Public Class frmChp_ManModPol

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    'Conexiones
    Private cnnBDCnt As New SqlConnection
    'Grid Pol
    Private dapPol As New SqlDataAdapter
    Private dasPol As New DataSet
    Private davPol As New DataView
    'Grid cdx
    Private dapCdx As New SqlDataAdapter
    Private dasCdx As New DataSet
    Private davCdx As New DataView
    Private strClave As String
    Private strPoliza As String
    Private intI As Integer
    '
    Private Sub frmChp_ManModPol_Load(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles MyBase.Load
        lblNomMes.Text = modNomMes
        Exhibe_grid()
    End Sub
    '
    Private Sub grdPol_Click(ByVal sender As Object, _
                ByVal e As System.EventArgs) Handles grdPol.Click, _
                grdPol.CurrentCellChanged
        'Número de renglones en el grid?
        If davPol.Count > 0 Then
            'Selecciona el renglón original
            grdPol.Select(grdPol.CurrentRowIndex)
            Asigna_campos()
            Exhibe_cdx()
        End If
    End Sub
    '
    Private Sub Asigna_campos()
        'Asigna los datos de la póliza seleccionada
        strClave = davPol.Item(grdPol.CurrentRowIndex)("aCve").ToString.Trim
        strPoliza = davPol.Item(grdPol.CurrentRowIndex)("aPol").ToString.Trim
    End Sub
    '
    Private Sub Exhibe_grid()
        Try
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            'Pólizas del mes de operación
            dapPol.SelectCommand = New SqlCommand("SELECT * FROM vwPol WHERE aMes = @Mes ORDER BY aFec, aCve", cnnBDCnt)
            dapPol.SelectCommand.Parameters.AddWithValue("@Mes", modMesOpe)
            dasPol = New DataSet
            dapPol.Fill(dasPol, "grdPol")
            davPol = dasPol.Tables("grdPol").DefaultView
            grdPol.DataSource = davPol
            If davPol.Count > 0 Then
                grdPol.Select(0)
                Asigna_campos()
                Exhibe_cdx()
            End If
        Catch eErr As Exception
            MessageBox.Show("Error al exhibir grid: " & eErr.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ' 
    Private Sub Exhibe_cdx()
        grdCdx.CaptionText = "Movimientos de la póliza  " & strPoliza
        Try
            ' The columns of vwPolCdx plus the line's key, CntCdx_Con, which the view leaves out and
            ' the UPDATE needs: a voucher may hold equal lines.
            dapCdx.SelectCommand = New SqlCommand("SELECT CntCdx_Con aCon, CntCdx_Cta aCta, CntCdx_Nom aNom, " & _
                "CntCdx_Des aDes, CntCdx_Ref aRef, CntCdx_Deb aDeb, CntCdx_Hab aHab FROM CntCdx " & _
                "WHERE CntCdx_Clave = @Cve ORDER BY CntCdx_Con", cnnBDCnt)
            dapCdx.SelectCommand.Parameters.AddWithValue("@Cve", strClave)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "grdCdx")
            davCdx = dasCdx.Tables("grdCdx").DefaultView
            'Solo se modifican los movimientos existentes
            davCdx.AllowNew = False
            davCdx.AllowDelete = False
            grdCdx.DataSource = davCdx
        Catch eErr As Exception
            MessageBox.Show("Error al exhibir grid: " & eErr.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    '
    Private Sub btnGrabar_Click(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles btnGrabar.Click
        Try
            'Termina la edición del renglón actual
            Me.BindingContext(davCdx).EndCurrentEdit()
            Dim decDeb As Decimal = davCdx.Table.Compute("SUM(aDeb)", "")
            Dim decHab As Decimal = davCdx.Table.Compute("SUM(aHab)", "")
            If decDeb <> decHab Then
                MessageBox.Show("La póliza está descuadrada: Debe " & Format(decDeb, "#,##0.00") & _
                    ", Haber " & Format(decHab, "#,##0.00") & vbCr & "Debe cuadrarla para registrarla. ", _
                    "Modificación no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            dapCdx.UpdateCommand = New SqlCommand("UPDATE CntCdx SET CntCdx_Des = @aDes, CntCdx_Ref = @aRef, " & _
                "CntCdx_Deb = @aDeb, CntCdx_Hab = @aHab WHERE CntCdx_Con = @aCon", cnnBDCnt)
            dapCdx.UpdateCommand.Parameters.Add("@aDes", SqlDbType.VarChar, 150, "aDes")
            dapCdx.UpdateCommand.Parameters.Add("@aRef", SqlDbType.VarChar, 8, "aRef")
            dapCdx.UpdateCommand.Parameters.Add("@aDeb", SqlDbType.Decimal, 9, "aDeb")
            dapCdx.UpdateCommand.Parameters.Add("@aHab", SqlDbType.Decimal, 9, "aHab")
            dapCdx.UpdateCommand.Parameters.Add("@aCon", SqlDbType.Int, 4, "aCon")
            If dapCdx.Update(davCdx.Table) > 0 Then
                'Registra seguridad
                strTipo = "M"
                strActividad = "Modificación: Póliza " & strPoliza & ", " & Format(decDeb, "#,##0.00")
                Registra_seguridad()
            End If
            'Totales nuevos, en la misma póliza
            intI = grdPol.CurrentRowIndex
            Exhibe_grid()
            grdPol.CurrentRowIndex = intI
        Catch eErr As Exception
            MessageBox.Show(eErr.Message)
        End Try
    End Sub

End Class
