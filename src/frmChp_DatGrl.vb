' Loads the parameter row with key "0001" from table CntPrm into a settings form, lets the user
' edit it, and writes it back with a single UPDATE. Leer_Parametros fills the controls and the
' shared module globals, and keeps a snapshot of the flag string modVecCnt in strVecSeg. On save,
' Grabar_parametros rewrites single characters of modVecCnt from the check boxes and sends the
' statement through Actualiza_datos. The toolbar handler then compares the new flags with the
' snapshot to build the audit text passed to Registra_seguridad.
Option Strict Off
Option Explicit On

Imports System.Data.Common
Imports System.Data.SqlClient


Partial Public Class frmChp_DatGrl
    Inherits System.Windows.Forms.Form
    Dim claExhibeLogo As New claseExhibeLogo

    Dim cnnBDCnt As New SqlClient.SqlConnection
    Dim dapCnt As New SqlClient.SqlDataAdapter
    Dim darCnt As SqlClient.SqlDataReader
    Dim cmdCnt As New SqlClient.SqlCommand

    Dim strPrm As String

    Dim cmdDatos As New SqlClient.SqlCommand
    Dim darDatos As SqlClient.SqlDataReader
    Dim strDatos As String

    ''' <summary>
    ''' Key of the one CntPrm row this form reads and updates; both the SELECT and the UPDATE filter
    ''' on it.
    ''' </summary>
    Dim strClave As String = "0001" 'Clave de la tabla de parametros
    'Datos de la tabla CntPrm

    Dim bolExisteRegistro As Boolean

    Dim strEmp As String
    Dim strDom As String
    Dim strCol As String
    Dim strCiu As String
    Dim strRfc As String
    Dim strImp As String

    Dim strMsg As String
    ''' <summary>
    ''' Copy of modVecCnt taken at load. Positions where the saved string differs from it are named
    ''' in the audit message, so it must not change after Leer_Parametros.
    ''' </summary>
    Dim strVecSeg As String

    ''' <summary>
    ''' Eleven slots, but Msg_Error fills only indexes 0 to 7.
    ''' </summary>
    Dim MsgErr(10) As String
    Dim bolError As Boolean
    Dim strTemporal As String
    Dim intI As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Order matters: error texts and parameters are loaded before the toolbar state is set. The
    ''' CxP catalogue button (index 4) is enabled only when the global connection status is exactly
    ''' "1".
    ''' </summary>
    Private Sub frmChp_DatGrl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call claExhibeLogo.clase_ExhibeLogo()
        PicLogo.Image = claExhibeLogo.clase_imgLogo
        Call Msg_Error()
        Call Leer_Parametros()
        If modStaCnxCxp = "1" Then
            tbaPrincipal.Buttons(4).Enabled = True
        Else
            tbaPrincipal.Buttons(4).Enabled = False
        End If
        txtLeyenda.Focus()
    End Sub

    Private Sub tbaPrincipal_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        ' Cases are toolbar button indexes, so adding or reordering buttons changes which action
        ' runs. Other indexes do nothing.
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)
            Case 2 'Grabar
                Try
                    If ValidaCampos() Then
                        ' Grabar_parametros converts the IVA boxes outside its own Try.
                        ' Non-numeric text throws to the Catch below, which shows the message and
                        ' leaves the form open.
                        Call Grabar_parametros()
                        ' The global exchange rate and legend take the text of their boxes, the same
                        ' values just written.
                        modTipCamb = txtTipCam.Text
                        modLeyenda = txtLeyenda.Text.Trim

                        ' Only flag positions 7, 4, 5 and 12 are audited, each as a name plus its
                        ' new value. If only position 7 went from "0" to "1", strMsg is ",
                        ' CnxCxp1" and the activity becomes "Modificación: Parámetros. , CnxCxp1".
                        ' Changes at positions 1, 11 and 20 are saved but not named.
                        strMsg = ""
                        If Mid(modVecCnt, 7, 1) <> Mid(strVecSeg, 7, 1) Then
                            strMsg = strMsg & ", CnxCxp" & Mid(modVecCnt, 7, 1)
                        End If

                        If Mid(modVecCnt, 4, 1) <> Mid(strVecSeg, 4, 1) Then
                            strMsg = strMsg & ", BorPol" & Mid(modVecCnt, 4, 1)
                        End If

                        If Mid(modVecCnt, 5, 1) <> Mid(strVecSeg, 5, 1) Then
                            strMsg = strMsg & ", CancPol" & Mid(modVecCnt, 5, 1)
                        End If

                        If Mid(modVecCnt, 12, 1) <> Mid(strVecSeg, 12, 1) Then
                            strMsg = strMsg & ", SiDiot" & Mid(modVecCnt, 12, 1)
                        End If

                        strTipo = "M"
                        strActividad = "Modificación: Parámetros. " & strMsg
                        ' Cuts the audit text to its first 200 characters before it is registered.
                        strActividad = Mid(strActividad, 1, 200).Trim
                        Call Registra_seguridad()
                        ' Runs even if Actualiza_datos reported a database error, because that
                        ' method shows the error and does not rethrow.
                        Me.Close()
                    End If
                Catch exc As Exception
                    MessageBox.Show(exc.Message, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Case 4 'Parámetros Catálogo CxP
                Cursor.Current = Cursors.WaitCursor
                ' Opened modally, so the wait cursor is reset only after the dialog closes.
                Dim objForma As New frmChp_ManParametrosCxp
                objForma.ShowDialog()
                Cursor.Current = Cursors.Default
        End Select
    End Sub

    Private Sub txtTipCam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTipCam.KeyDown
        ' Normalises the exchange rate only when the user leaves the box with Enter or Down. Text
        ' typed and saved without those keys is written as typed.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            With txtTipCam
                ' Empty, zero, leading-space or non-numeric input (such as "1.2.3") all become 1.
                If Len(.Text) = 0 Or Val(.Text) = 0 Or Mid(.Text, 1, 1) = " " Or Not IsNumeric(.Text) Then
                    .Text = "1"
                End If

                ' Four decimals with thousands separators: "1234.5" becomes "1,234.5000".
                .Text = Format(CDec(txtTipCam.Text), "#,##0.0000")
            End With
        End If
    End Sub

    ''' <summary>
    ''' Each value that can be missing is read in its own Try so that one bad column falls back to a
    ''' default without losing the rest. Columns are read by ordinal position, so they depend on the
    ''' column order that SELECT * returns.
    ''' </summary>
    Private Sub Leer_Parametros()
        Try
            ' Set to True only after every field below has been read.
            bolExisteRegistro = False
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()

            strPrm = "SELECT * " & _
                    "FROM CntPrm " & _
                    "WHERE CntPrm_Cve = " & PreparaStr(strClave)

            cmdCnt = New SqlClient.SqlCommand(strPrm, cnnBDCnt)

            ' The adapter's SelectCommand is assigned but never executed; the reader below does
            ' the reading.
            dapCnt.SelectCommand = New SqlClient.SqlCommand(strPrm, cnnBDCnt)

            darCnt = cmdCnt.ExecuteReader

            If darCnt.HasRows Then
                If darCnt.Read Then
                    Try
                        Try
                            ' The company name comes from the module global, not from the row.
                            strEmp = modNombreEmpresa.Trim
                        Catch exc As Exception
                            strEmp = ""
                        End Try
                        Try
                            strDom = darCnt.GetString(6).Trim
                        Catch exc As Exception
                            strDom = ""
                        End Try
                        Try
                            strCol = darCnt.GetString(7).Trim
                        Catch exc As Exception
                            strCol = ""
                        End Try
                        Try
                            strCiu = darCnt.GetString(8).Trim
                        Catch exc As Exception
                            strCiu = ""
                        End Try
                        Try
                            strRfc = darCnt.GetString(9).Trim
                        Catch exc As Exception
                            strRfc = ""
                        End Try

                        ' Columns 25 and 37 have no fallback of their own. A null or non-string
                        ' value there jumps to the inner Catch, shows the message and leaves the
                        ' later controls and bolExisteRegistro unset.
                        modExhPol = darCnt.GetString(25).Trim
                        modVecCnt = darCnt.GetString(37).Trim
                        ' Snapshot for the audit comparison on save.
                        strVecSeg = modVecCnt

                        'Si la leyenda no existe se toma como vacía
                        Try
                            modLeyenda = darCnt.GetString(36)
                        Catch exc As Exception
                            modLeyenda = ""
                        End Try
                        txtLeyenda.Text = modLeyenda.Trim

                        'Si el tipo de cambio no existe se toma como uno
                        Try
                            ' modTipCamb receives a Decimal here but the string "1" in the
                            ' fallback; CDec below accepts both.
                            modTipCamb = darCnt.GetDecimal(35)
                        Catch exc As Exception
                            modTipCamb = "1"
                        End Try
                        txtTipCam.Text = Format(CDec(modTipCamb), "#,##0.0000")

                        lblEmp.Text = strEmp

                        If modExhPol = "1" Then
                            chkPoliza.Checked = True
                        Else
                            chkPoliza.Checked = False
                        End If

                        ' Each check box mirrors one character of the flag string. Mid returns an
                        ' empty string when the string is shorter than the position, so a short
                        ' string leaves that box unchecked.
                        If Mid(modVecCnt, 1, 1) = "1" Then
                            chkPolZro.Checked = True
                        Else
                            chkPolZro.Checked = False
                        End If

                        If Mid(modVecCnt, 4, 1) = "1" Then
                            chkBorPol.Checked = True
                        Else
                            chkBorPol.Checked = False
                        End If

                        If Mid(modVecCnt, 5, 1) = "1" Then
                            chkCancPol.Checked = True
                        Else
                            chkCancPol.Checked = False
                        End If

                        If Mid(modVecCnt, 7, 1) = "1" Then
                            chkIntCxp.Checked = True
                        Else
                            chkIntCxp.Checked = False
                        End If

                        If Mid(modVecCnt, 11, 1) = "1" Then
                            chkPagMay.Checked = True
                        Else
                            chkPagMay.Checked = False
                        End If

                        If Mid(modVecCnt, 12, 1) = "1" Then
                            chkDiot.Checked = True
                        Else
                            chkDiot.Checked = False
                        End If

                        'Imprimir cheques posfechados
                        If Mid(modVecCnt, 20, 1) = "1" Then
                            chkHabChePost.Checked = True
                        Else
                            chkHabChePost.Checked = False
                        End If

                        Try
                            ' Defaults when a rate column cannot be read: 16, 11, 0 and 0.
                            mIva0 = darCnt.GetDecimal(42)
                        Catch exc As Exception
                            mIva0 = 16
                        End Try
                        txtIva0.Text = Format(mIva0, "#0.00")

                        Try
                            mIva1 = darCnt.GetDecimal(43)
                        Catch ex As Exception
                            mIva1 = 11
                        End Try
                        txtIva1.Text = Format(mIva1, "#0.00")

                        Try
                            mIva2 = darCnt.GetDecimal(44)
                        Catch ex As Exception
                            mIva2 = 0
                        End Try
                        txtIva2.Text = Format(mIva2, "#0.00")

                        Try
                            mIva3 = darCnt.GetDecimal(45)
                        Catch ex As Exception
                            mIva3 = 0
                        End Try
                        txtIva3.Text = Format(mIva3, "#0.00")

                        bolExisteRegistro = True
                    Catch exc As Exception
                        MessageBox.Show(exc.Message, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on success or failure. The reader is closed only if ExecuteReader got far
            ' enough to assign it.
            cmdCnt.Dispose()
            dapCnt.Dispose()
            If Not darCnt Is Nothing Then darCnt.Close()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

    Private Sub Actualiza_datos()
        Try
            ' The connection string is set on every call because the shared connection field is
            ' closed and disposed at the end of each use.
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            cmdDatos = New SqlClient.SqlCommand(strDatos, cnnBDCnt)
            cmdDatos.ExecuteNonQuery()
        Catch exc As Exception
            ' The error is shown and swallowed, so callers cannot tell that the update failed.
            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try

    End Sub

    Private Sub Grabar_parametros()

        ' These values update the global IVA rates even if the UPDATE below later fails.
        mIva0 = CDec(txtIva0.Text)
        mIva1 = CDec(txtIva1.Text)
        mIva2 = CDec(txtIva2.Text)
        mIva3 = CDec(txtIva3.Text)


        If chkPoliza.Checked = True Then
            modExhPol = "1"
        Else
            modExhPol = "0"
        End If

        If chkPolZro.Checked = True Then
            ' The Mid statement replaces one character in place and keeps the string's length.
            ' Writing position 20 therefore needs modVecCnt to be at least 20 characters long.
            Mid(modVecCnt, 1, 1) = "1"
        Else
            Mid(modVecCnt, 1, 1) = "0"
        End If

        If chkBorPol.Checked = True Then
            Mid(modVecCnt, 4, 1) = "1"
        Else
            Mid(modVecCnt, 4, 1) = "0"
        End If

        If chkCancPol.Checked = True Then
            Mid(modVecCnt, 5, 1) = "1"
        Else
            Mid(modVecCnt, 5, 1) = "0"
        End If

        If chkIntCxp.Checked = True Then
            Mid(modVecCnt, 7, 1) = "1"
        Else
            Mid(modVecCnt, 7, 1) = "0"
        End If

        If chkPagMay.Checked = True Then
            Mid(modVecCnt, 11, 1) = "1"
        Else
            Mid(modVecCnt, 11, 1) = "0"
        End If

        If chkDiot.Checked = True Then
            Mid(modVecCnt, 12, 1) = "1"
        Else
            Mid(modVecCnt, 12, 1) = "0"
        End If

        If chkHabChePost.Checked = True Then
            Mid(modVecCnt, 20, 1) = "1"
        Else
            Mid(modVecCnt, 20, 1) = "0"
        End If

        Try
            ' Actualizar cambios
            strPrm = "UPDATE CntPrm SET CntPrm_Emp = " & PreparaStr(lblEmp.Text.Trim) & " " & _
                        ",CntPrm_TipCam = " & PreparaStr(txtTipCam.Text.Trim) & " " & _
                        ",CntPrm_Imp = " & PreparaStr(modExhPol) & " " & _
                        ",CntPrm_Leyenda = " & PreparaStr(txtLeyenda.Text.Trim) & " " & _
                        ",CntPrm_VecCnt = " & PreparaStr(modVecCnt) & " " & _
                        ",CntPrm_Iva0 = " & PreparaStr(CStr(mIva0)) & " " & _
                        ",CntPrm_Iva1 = " & PreparaStr(CStr(mIva1)) & " " & _
                        ",CntPrm_Iva2 = " & PreparaStr(CStr(mIva2)) & " " & _
                        ",CntPrm_Iva3 = " & PreparaStr(CStr(mIva3)) & _
                        " WHERE CntPrm_Cve = " & PreparaStr(strClave)

            ' Assigned but not run. The statement is executed through strDatos and
            ' Actualiza_datos.
            dapCnt.UpdateCommand = New SqlClient.SqlCommand(strPrm, cnnBDCnt)

            strDatos = strPrm
            Call Actualiza_datos()

            Beep()
        Catch exc As Exception
            MessageBox.Show(exc.Message, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCnt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A blank value gives the bare word NULL. Otherwise single quotes are doubled and the trimmed
    ''' text is wrapped in quotes, so "O'Hara " becomes 'O''Hara'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        'Retorna un valor tipo string que puede ser utilizado en SQL
        If strValor.Trim = "" Then
            PreparaStr = "NULL"
            Exit Function
        End If
        strValor = Replace(strValor, "'", "''")
        PreparaStr = "'" & strValor.Trim & "'"
    End Function

    ''' <summary>
    ''' Returns True on every call, so saving always goes ahead.
    ''' </summary>
    Private Function ValidaCampos() As Boolean
        ValidaCampos = True

    End Function

    Private Sub Msg_Error()
        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Sólo números"
        MsgErr(3) = "Sólo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        MsgErr(6) = "No existe la clave de ciudad"
        MsgErr(7) = "No existe la tabla de iva"
    End Sub

    ''' <summary>
    ''' This handler and the next keep "delete" and "cancel" mutually exclusive, though both may be
    ''' off. Unchecking the other box raises its handler, which does nothing on False.
    ''' </summary>
    Private Sub chkBorPol_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBorPol.CheckedChanged
        If chkBorPol.Checked = True Then
            chkCancPol.Checked = False
        End If
    End Sub

    Private Sub chkCancPol_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCancPol.CheckedChanged
        If chkCancPol.Checked = True Then
            chkBorPol.Checked = False
        End If
    End Sub
End Class
