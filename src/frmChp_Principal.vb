' Ventana principal: abre cada pantalla del sistema de cheques póliza.
Public Class frmChp_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each item is declared WithEvents so the Handles clauses below can bind their Click handlers.
    ''' The items appear on the menu bar only once the constructor adds them.
    ''' </summary>
    Friend WithEvents mnuPrincipal As New MainMenu
    Friend WithEvents mnuSistema As New MenuItem("&Cheques")
    Friend WithEvents mniPoliza As New MenuItem("&Póliza cheque")
    Friend WithEvents mniAltDep As New MenuItem("&Depósitos")
    Friend WithEvents mniConsultaPol As New MenuItem("Consultar pólizas &cheque")
    Friend WithEvents mniConsultarCheques As New MenuItem("Consultar cheques &emitidos")
    Friend WithEvents mniAudCnt As New MenuItem("Auditoría a c&ontabilidad")
    Friend WithEvents mniAudCxp As New MenuItem("Auditoría a cuentas por &pagar")

    ''' <summary>
    ''' The constructor builds the menu by hand. The six entries go under one top-level menu in the
    ''' order listed. The title shows modUsuario as it is at this moment, so a later change of user
    ''' does not update it.
    ''' </summary>
    Public Sub New()
        mnuSistema.MenuItems.AddRange(New MenuItem() {mniPoliza, mniAltDep, mniConsultaPol, _
            mniConsultarCheques, mniAudCnt, mniAudCxp})
        mnuPrincipal.MenuItems.Add(mnuSistema)
        Me.Menu = mnuPrincipal
        Me.Text = "Sistema de Cheques Póliza - " & modUsuario
        Me.Size = New Size(640, 200)
    End Sub

    ''' <summary>
    ''' Each handler creates a new form and shows it modally. The main window is blocked until that
    ''' screen closes, and each opening starts from a new instance that keeps nothing from the last
    ''' one.
    ''' </summary>
    Private Sub mniPoliza_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mniPoliza.Click
        Dim frmPoliza As New frmChp_Poliza
        frmPoliza.ShowDialog()
    End Sub

    Private Sub mniAltDep_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mniAltDep.Click
        Dim frmAltDep As New frmChp_AltDep
        frmAltDep.ShowDialog()
    End Sub

    Private Sub mniConsultaPol_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mniConsultaPol.Click
        Dim frmConsultaPol As New frmChp_ConsultaPol
        frmConsultaPol.ShowDialog()
    End Sub

    Private Sub mniConsultarCheques_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mniConsultarCheques.Click
        Dim frmConsultarCheques As New frmChp_ConsultarCheques
        frmConsultarCheques.ShowDialog()
    End Sub

    Private Sub mniAudCnt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mniAudCnt.Click
        Dim frmAudCnt As New frmChp_ConsultarAudCnt
        frmAudCnt.ShowDialog()
    End Sub

    Private Sub mniAudCxp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mniAudCxp.Click
        Dim frmAudCxp As New frmChp_ConsultarAudCxp
        frmAudCxp.ShowDialog()
    End Sub

End Class
