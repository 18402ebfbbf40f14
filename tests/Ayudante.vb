Imports System.Data.SqlClient
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Lo que comparten las pruebas: el arranque, la base de datos y las ventanas modales.
Public Module Ayudante

    ' Llena los globales como el arranque; MIVIREL_SVRSQL apunta a otro servidor de prueba.
    Public Sub Inicia()
        Carga_Globales()
        Dim strSvr As String = Environment.GetEnvironmentVariable("MIVIREL_SVRSQL")
        If strSvr <> "" Then
            modstrcnnBDCnt = modstrcnnBDCnt.Replace(modSvrSql, strSvr)
            modstrcnnBDCxp = modstrcnnBDCxp.Replace(modSvrSql, strSvr)
            modstrcnnBDOpe = modstrcnnBDOpe.Replace(modSvrSql, strSvr)
            modstrcnnBDDot = modstrcnnBDDot.Replace(modSvrSql, strSvr)
            modSvrSql = strSvr
        End If
        Carga_Parametros()
    End Sub

    ' La misma cadena de conexión hacia un puerto cerrado, con un plazo corto.
    Public Function Sin_Servidor(ByVal strCnn As String) As String
        Return strCnn.Replace(modSvrSql, "127.0.0.1,1") & ";Connect Timeout=1"
    End Function

    Public Function Consulta(ByVal strCnn As String, ByVal strSql As String, ByVal ParamArray objValores() As Object) As DataTable
        Dim datTabla As New DataTable
        Using cnn As New SqlConnection(strCnn)
            Dim dap As New SqlDataAdapter(Prepara(strSql, cnn, objValores))
            dap.Fill(datTabla)
        End Using
        Return datTabla
    End Function

    Public Function Ejecuta(ByVal strCnn As String, ByVal strSql As String, ByVal ParamArray objValores() As Object) As Integer
        Using cnn As New SqlConnection(strCnn)
            cnn.Open()
            Return Prepara(strSql, cnn, objValores).ExecuteNonQuery()
        End Using
    End Function

    ' Los valores van como @p0, @p1...
    Private Function Prepara(ByVal strSql As String, ByVal cnn As SqlConnection, ByVal objValores() As Object) As SqlCommand
        Dim cmd As New SqlCommand(strSql, cnn)
        For intI As Integer = 0 To objValores.Length - 1
            cmd.Parameters.AddWithValue("@p" & intI, If(objValores(intI), DBNull.Value))
        Next
        Return cmd
    End Function

    ' Corre accion; cada ventana modal que se abra mientras tanto pasa a atiende (que debe cerrarla)
    ' o se cierra. Devuelve el texto de cada una (el mensaje en un MessageBox).
    Public Function Con_Dialogos(ByVal accion As Action, Optional ByVal atiende As Action(Of Form) = Nothing) As List(Of String)
        Dim lstTextos As New List(Of String)
        Dim lstVistas As New List(Of Form)
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                     If frm.Modal AndAlso frm.Visible AndAlso Not lstVistas.Contains(frm) Then
                                         lstVistas.Add(frm)
                                         lstTextos.Add(Texto(frm))
                                         If atiende Is Nothing Then frm.Close() Else atiende(frm)
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        Try
            accion()
        Finally
            tmr.Stop()
            tmr.Dispose()
        End Try
        Return lstTextos
    End Function

    ' frmChp_Poliza abierta como desde el menú; cualquier mensaje de su carga se cierra.
    Public Function Abre_Poliza() As frmChp_Poliza
        Dim frm As New frmChp_Poliza
        Con_Dialogos(Sub() frm.Show())
        Return frm
    End Function

    ' Una tecla en un control, como la oprime el usuario: KeyDown, KeyPress (si es un carácter) y KeyUp.
    Public Sub Tecla(ByVal ctl As Control, ByVal k As Keys)
        Dim tipo As Type = GetType(Control)
        Dim flg As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        tipo.GetMethod("OnKeyDown", flg).Invoke(ctl, New Object() {New KeyEventArgs(k)})
        If k = Keys.Enter OrElse k = Keys.Escape Then
            tipo.GetMethod("OnKeyPress", flg).Invoke(ctl, New Object() {New KeyPressEventArgs(ChrW(k))})
        End If
        tipo.GetMethod("OnKeyUp", flg).Invoke(ctl, New Object() {New KeyEventArgs(k)})
    End Sub

    ' Un clic en el control, como lo recibe del ratón.
    Public Sub Clic(ByVal ctl As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {EventArgs.Empty})
    End Sub

    ' Escribe el texto en la caja y oprime Enter.
    Public Sub Captura(ByVal txt As Control, ByVal strTexto As String)
        txt.Text = strTexto
        Tecla(txt, Keys.Enter)
    End Sub

    ' Oprime el botón de la barra de herramientas que está en la posición intBoton.
    Public Sub Boton(ByVal tba As ToolBar, ByVal intBoton As Integer)
        GetType(ToolBar).GetMethod("OnButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(tba, New Object() {New ToolBarButtonClickEventArgs(tba.Buttons(intBoton))})
    End Sub

    ' El mensaje de un MessageBox de Mono está en un campo privado de su forma.
    Public Function Texto(ByVal frm As Form) As String
        Dim fld As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If fld IsNot Nothing Then Return CStr(fld.GetValue(frm))
        Return frm.Text
    End Function

End Module
