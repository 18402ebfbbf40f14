' Validates a check-payment voucher form before it is accepted and loads the payables parameters
' that it depends on. Validar_Info opens the accounting connection, then checks each grid row's
' account through Leer_CtaContab2, which runs on that already-open connection. It then checks the
' header fields in a fixed order and stops at the first failure. Leer_ParametrosCxp fills the
' module-level parameter values and calls Leer_Almacen partway through. Each of these two methods
' opens and disposes its own connection.
Imports System.Data.SqlClient
Partial Public Class frmChp_Poliza
    Inherits System.Windows.Forms.Form
#Region "Validar Información"

    ''' <summary>
    ''' Returns True only when every detail account exists and all header fields pass. Each failure
    ''' shows one message and returns False.
    ''' </summary>
    Private Function Validar_Info() As Boolean
        ' The connection must be open before the loop, because Leer_CtaContab2 uses cnnBDCnt but
        ' never opens it. Every return path inside the loop closes and disposes it.
        cnnBDCnt.ConnectionString = modstrcnnBDCnt
        cnnBDCnt.Open()
        For intI = 0 To davCdx.Count - 1
            Try
                ' Each pass reads row intI, whichever row the user left selected; the grid's
                ' current row follows at the end of the pass.
                strCtaContab = davCdx.Item(intI).Item("aCta")
                Leer_CtaContab2()
                ' Leer_CtaContab2 resets bolExisteCnt to False first, so a failed or empty query
                ' reads here as a missing account.
                If bolExisteCnt = False Then
                    MessageBox.Show("No existe la cuenta contable " & strCtaContab.Trim, "Error en datos...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    cnnBDCnt.Close()
                    cnnBDCnt.Dispose()
                    Return False
                End If
            Catch ex As Exception
                MessageBox.Show("No existe la cuenta contable " & strCtaContab.Trim, "Error en datos...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cnnBDCnt.Close()
                cnnBDCnt.Dispose()
                Return False
            End Try
            ' This moves the grid selection along with the loop, so the user sees which row is
            ' being checked.
            grdCdx.CurrentRowIndex = intI + 1
        Next
        cnnBDCnt.Close()
        cnnBDCnt.Dispose()
        Try
            strDescPol = Me.txtDescPoliza.Text.Trim
        Catch ex As Exception
            strDescPol = ""
        End Try

        ' After the loop the selection goes back to the first row, but only when rows exist, since
        ' an empty grid has no row 0.
        If davCdx.Count > 0 Then
            Me.grdCdx.CurrentRowIndex = 0
        End If
        ' The header checks run in order: description, SAT bank key, bank account, RFC,
        ' beneficiary name. Only the first failing check is reported.
        If strDescPol = "" Then
            Beep()
            MessageBox.Show("Debe asignar una descripción de la póliza.", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If Me.lblBcoSat.Text = "" Then
            Beep()
            MessageBox.Show("Debe asignar clave de banco origen Sat ", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If Me.lblCuentaBanco.Text = "" Then
            Beep()
            MessageBox.Show("Debe asignar cuenta de banco origen Sat ", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If Me.txtRfcBenef.Text = "" Then
            Beep()
            MessageBox.Show("Debe asignar Rfc del beneficiario ", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' The length is measured after trimming. For example, "ABC123456XY9" has 12 characters and
        ' passes, while 11 characters fails. A value of only spaces gets past the empty check
        ' above, then fails here with length 0.
        Select Case Len(Me.txtRfcBenef.Text.Trim())
            Case 12, 13
                'ok
            Case Else
                Beep()
                MessageBox.Show("El Rfc del beneficiario ", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
        End Select
        If Me.txtDescripcionCheque.Text = "" Then
            Beep()
            MessageBox.Show("Debe asignar Nombre del beneficiario ", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Return True
    End Function
#End Region

#Region "Leer tabla de cuentas contables"
    ''' <summary>
    ''' Relies on the caller to leave cnnBDCnt open. It sets bolExisteCnt to True only when the key
    ''' matches at least one CntCat row. Errors are shown and leave the flag False.
    ''' </summary>
    Private Sub Leer_CtaContab2()
        Try
            bolExisteCnt = False
            'Creando el comando
            strCuenta = "SELECT * FROM CntCat WHERE " & _
                        "CntCat_Clave = " & PreparaStr(strCtaContab)
            cmdCuenta = New SqlCommand(strCuenta, cnnBDCnt)
            dapCuenta.SelectCommand = New SqlCommand(strCuenta, cnnBDCnt)
            'Creando DataReader
            darCuenta = cmdCuenta.ExecuteReader
            If darCuenta.HasRows = True Then
                If darCuenta.Read = True Then
                    bolExisteCnt = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            cmdCuenta.Dispose()
            dapCuenta.Dispose()
            ' The reader must be closed before the next lookup runs on the same connection, or the
            ' next ExecuteReader would fail while a reader is still open.
            If Not darCuenta Is Nothing Then darCuenta.Close()
        End Try
    End Sub
#End Region

#Region "Leer parametros de Cxp"
    ''' <summary>
    ''' Loads the CxpPrm row for strClavePrmCxp into module fields. bolExisteRegistro becomes True
    ''' only after a row has been read.
    ''' </summary>
    Private Sub Leer_ParametrosCxp()
        Try
            bolExisteRegistro = False
            cnnBDCxp.ConnectionString = modstrcnnBDCxp
            cnnBDCxp.Open()
            'Creando el comando
            strPrm = "SELECT * FROM CxpPrm WHERE " & _
                        "CxpPrm_Cve = " & PreparaStr(strClavePrmCxp)
            cmdCxp = New SqlCommand(strPrm, cnnBDCxp)
            dapCxp.SelectCommand = New SqlCommand(strPrm, cnnBDCxp)
            'Creando DataReader
            darCxp = cmdCxp.ExecuteReader
            If darCxp.HasRows = True Then
                If darCxp.Read = True Then
                    ' Each column is read in its own Try, so a null or mistyped column only falls
                    ' back to its own default and the remaining columns still load.
                    Try
                        modVecCxp = darCxp.GetString(2)
                    Catch ex As Exception
                        ' A missing value in column 2 becomes a string of 100 "0" characters.
                        modVecCxp = StrDup(100, "0")
                    End Try
                    Try
                        modCtaiva = darCxp.GetString(13)
                    Catch ex As Exception
                        modCtaiva = ""
                    End Try
                    Try
                        modNomCtaIva = darCxp.GetString(14)
                    Catch ex As Exception
                        modNomCtaIva = ""
                    End Try
                    Try
                        modPiva = darCxp.GetDecimal(15)
                    Catch ex As Exception
                        modPiva = 0
                    End Try
                    Try
                        modAlm = darCxp.GetString(18)
                    Catch ex As Exception
                        ' A missing warehouse key defaults to "001", so Leer_Almacen always gets a
                        ' key to look up.
                        modAlm = "001"
                    End Try
                    ' The call has to follow the assignment of modAlm. It uses its own cnnBDOpe
                    ' connection, so the open darCxp reader on cnnBDCxp is not affected.
                    Leer_Almacen()
                    Try
                        modCtaIva2 = darCxp.GetString(19)
                    Catch ex As Exception
                        modCtaIva2 = ""
                    End Try
                    Try
                        modNomCtaIva2 = darCxp.GetString(20)
                    Catch ex As Exception
                        modNomCtaIva2 = ""
                    End Try

                    Try
                        ' Columns 22 through 27 are trimmed. Columns 13, 14, 19 and 20 keep their
                        ' padding.
                        modCtaCnt3 = darCxp.GetString(22).Trim
                    Catch ex As Exception
                        modCtaCnt3 = ""
                    End Try
                    Try
                        modNomCtaCnt3 = darCxp.GetString(23).Trim
                    Catch ex As Exception
                        modNomCtaCnt3 = ""
                    End Try
                    Try
                        modCtaCnt4 = darCxp.GetString(24).Trim
                    Catch ex As Exception
                        modCtaCnt4 = ""
                    End Try
                    Try
                        modNomCtaCnt4 = darCxp.GetString(25).Trim
                    Catch ex As Exception
                        modNomCtaCnt4 = ""
                    End Try
                    Try
                        modCtaCnt5 = darCxp.GetString(26).Trim
                    Catch ex As Exception
                        modCtaCnt5 = ""
                    End Try
                    Try
                        modNomCtaCnt5 = darCxp.GetString(27).Trim
                    Catch ex As Exception
                        modNomCtaCnt5 = ""
                    End Try

                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdCxp.Dispose()
            dapCxp.Dispose()
            If Not darCxp Is Nothing Then darCxp.Close()
            cnnBDCxp.Close()
            cnnBDCxp.Dispose()
        End Try
    End Sub
#End Region

#Region "Leer tabla de Almacen"
    ''' <summary>
    ''' Looks up warehouse modAlm in OpeAlm and fills its name and accounting account. bolExisteAlm
    ''' becomes True only when a row is read.
    ''' </summary>
    Private Sub Leer_Almacen()
        Try
            bolExisteAlm = False
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            'Creando el comando
            strAlm = "SELECT * FROM " & _
                     "OpeAlm WHERE " & _
                     "OpeAlm_Clave = " & PreparaStr(modAlm)
            cmdAlm = New SqlCommand(strAlm, cnnBDOpe)

            dapAlm.SelectCommand = New SqlCommand(strAlm, cnnBDOpe)
            'Creando DataReader
            darAlm = cmdAlm.ExecuteReader
            If darAlm.HasRows = True Then
                If darAlm.Read = True Then
                    Try
                        modNomAlm = darAlm.GetString(1).Trim
                    Catch ex As Exception
                        modNomAlm = ""
                    End Try
                    ' Columns 2 and 3 share one Try. If column 3 fails, both the account and its
                    ' name go blank, even when column 2 has already been read.
                    Try
                        modCtaCntAlm = darAlm.GetString(2).Trim
                        modNomCtaCntAlm = darAlm.GetString(3).Trim
                    Catch ex As Exception
                        modCtaCntAlm = ""
                        modNomCtaCntAlm = ""
                    End Try
                    bolExisteAlm = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            cmdAlm.Dispose()
            dapAlm.Dispose()
            If Not darAlm Is Nothing Then darAlm.Close()
            ' The connection is closed in Finally, so it is released even after a query error.
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
#End Region

#Region "Fecha de posfechado"
    ''' <summary>
    ''' Checking the box relabels the date caption and shows the post-date picker. Unchecking it
    ''' restores the "Fecha" caption and hides the picker.
    ''' </summary>
    Private Sub chkPostFec_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPostFec.CheckedChanged
        If chkPostFec.Checked = False Then
            Label1.Text = "Fecha"
            dtpPostFec.Visible = False
        Else
            Label1.Text = "PosFechar"
            dtpPostFec.Visible = True
        End If

    End Sub

#End Region

End Class
