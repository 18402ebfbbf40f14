Imports System.Configuration
Imports System.Reflection

Public Class ArranqueTests

    <Fact>
    Public Sub El_arranque_llena_los_globales_y_abre_la_ventana_principal()
        ' Carga_Globales is called directly rather than through Inicia, so any MIVIREL_SVRSQL
        ' override is not applied and the connection strings can be checked against modSvrSql as
        ' loaded.
        Carga_Globales()
        Dim strAno As String = Today.Year.ToString
        Assert.Equal("000001", modClaveLicencia)
        Assert.Equal(Format(Today.Month, "00"), modMesOpe)
        Assert.Equal(strAno, modAno)
        Assert.Contains("Initial Catalog=BDCnt_000001_" & strAno & ";", modstrcnnBDCnt)
        Assert.Contains("Initial Catalog=BDCxp_000001_" & strAno & ";", modstrcnnBDCxp)
        Assert.Contains("Initial Catalog=BDOpe_000001;", modstrcnnBDOpe)
        Assert.Contains("Initial Catalog=BDDot_000001_" & strAno & ";", modstrcnnBDDot)
        ' All four connection strings are built from the same server and sa password; only the
        ' BDCnt one is checked here for that prefix.
        Assert.StartsWith("Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql, modstrcnnBDCnt)
        Assert.Equal("ADMIN", modUsuario)

        Using frm As New frmChp_Principal
            frm.Show()
            ' Show must run before the count so the form's load has finished building the Sistema
            ' menu.
            Assert.Equal(6, frm.mnuSistema.MenuItems.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Cada_entrada_del_menu_abre_su_pantalla()
        Inicia()
        Using frm As New frmChp_Principal
            frm.Show()
            For Each mni As MenuItem In frm.mnuSistema.MenuItems
                Dim lstVentanas As New List(Of String)
                ' Con_Dialogos returns the text of each modal form that opened, and the handler
                ' records the form's type name and closes it. Index 0 is the first modal the menu
                ' item opened, so an item that opens nothing fails with an index error.
                Dim lstTextos As List(Of String) = Con_Dialogos(Sub() mni.PerformClick(), Sub(f)
                                                                                              lstVentanas.Add(f.GetType().Name)
                                                                                              f.Close()
                                                                                          End Sub)
                Assert.StartsWith("frmChp_", lstVentanas(0))
                Assert.StartsWith("Sistema de Cheques Póliza", lstTextos(0))
            Next
        End Using
    End Sub

    ' Con el servidor fuera de alcance el arranque muestra el error y termina sin abrir la ventana principal.
    <Fact>
    Public Sub Sin_servidor_el_arranque_muestra_el_error_y_termina()
        ' La configuración que Mono lee una vez del archivo (ClientConfigurationSystem.cfg) apunta a un puerto cerrado.
        Dim flg As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance
        ' The read forces the settings to be loaded before the private configSystem and cfg fields
        ' are reached through reflection.
        ConfigurationManager.AppSettings.Get("SvrSql")
        Dim objSistema As Object = GetType(ConfigurationManager).GetField("configSystem", flg).GetValue(Nothing)
        Dim kvSvr As KeyValueConfigurationElement = objSistema.GetType().GetField("cfg", flg).GetValue(objSistema) _
            .GetSection("appSettings").Settings("SvrSql")
        Dim strSvr As String = kvSvr.Value
        Dim bolPrincipal As Boolean = False
        ' If the main window does open, the timer records that and closes it, so Main can return
        ' and the test can end.
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 For Each frm As frmChp_Principal In Application.OpenForms.OfType(Of frmChp_Principal).ToList()
                                     bolPrincipal = True
                                     frm.Close()
                                 Next
                             End Sub
        ' Port 1 on the local machine is expected to refuse the connection, so the startup error
        ' appears without a long wait.
        kvSvr.Value = "127.0.0.1,1"
        Try
            tmr.Start()
            ' Exactly one modal must appear: the error message. A second dialog, or none at all,
            ' fails the test.
            Assert.Single(Con_Dialogos(Sub() Main()))
            Assert.False(bolPrincipal)
        Finally
            tmr.Dispose()
            ' The server value is restored and Inicia reloads the globals, so later tests run
            ' against the real server again.
            kvSvr.Value = strSvr
            Inicia()
        End Try
    End Sub

End Class
