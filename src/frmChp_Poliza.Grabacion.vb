Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Partial Public Class frmChp_Poliza
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks that the account in strCtaCompCh has a name, then splits it into the txtCc1..txtCc4
    ''' fields and fills a credit line for the exchange difference. Segments sit at positions 1, 6,
    ''' 11 and 16, which skips the separator after each block of four. For example, "1101-0001-0002"
    ''' has 14 characters and gives txtCc1 "1101", txtCc2 "0001" and txtCc3 "0002".
    ''' </summary>
    Private Sub Registrar_MovTxtImporte2()

        ' This first lookup uses sp_NomSub whatever the account length, and its result alone
        ' decides whether the rest runs. The Select below then repeats the lookup with the
        ' procedure that matches the account's level.
        strNomCta = "EXEC sp_NomSub " & PreparaStr(strCtaCompCh.Trim)
        Leer_NomCta()

        ' On a failed lookup, Leer_NomCta shows the error and leaves strCtaM123 as it was, so a
        ' name from an earlier lookup can still pass this test.
        If strCtaM123 <> Nothing Then
            ' Trimmed lengths other than 4, 9, 14 or 19 match no case, so the segment fields and
            ' name keep their previous values.
            Select Case Len(strCtaCompCh.Trim)
                Case 4
                    strNomCta = "EXEC sp_NomMayor " & PreparaStr(strCtaCompCh.Trim)
                    Leer_NomCta()
                    txtCc1.Text = Mid(strCtaCompCh, 1, 4)
                Case 9
                    txtCc1.Text = Mid(strCtaCompCh, 1, 4)
                    txtCc2.Text = Mid(strCtaCompCh, 6, 4)
                    strNomCta = "EXEC sp_NomSub " & PreparaStr(strCtaCompCh.Trim)
                    Leer_NomCta()
                Case 14
                    txtCc1.Text = Mid(strCtaCompCh, 1, 4)
                    txtCc2.Text = Mid(strCtaCompCh, 6, 4)
                    txtCc3.Text = Mid(strCtaCompCh, 11, 4)
                    strNomCta = "EXEC sp_NomSubSub " & PreparaStr(strCtaCompCh.Trim)
                    Leer_NomCta()
                Case 19
                    txtCc1.Text = Mid(strCtaCompCh, 1, 4)
                    txtCc2.Text = Mid(strCtaCompCh, 6, 4)
                    txtCc3.Text = Mid(strCtaCompCh, 11, 4)
                    txtCc4.Text = Mid(strCtaCompCh, 16, 4)
                    strNomCta = "EXEC sp_NomSubSubSub " & PreparaStr(strCtaCompCh.Trim)
                    Leer_NomCta()
            End Select

            ' The concept joins the cheque description and the reference, which Grabar_cheque sets
            ' to the cheque folio.
            txtConc.Text = txtDescripcionCheque.Text & "   F/" & txtRef.Text
            lblDesc.Text = strCtaM123.Trim

            decDeb = 0
            ' These defaults keep the CDec calls below from failing on empty text; a blank
            ' exchange rate counts as 1.
            If Len(lblHaber.Text) = 0 Then
                lblHaber.Text = "0"
            End If
            If Len(txtTipCam.Text) = 0 Then
                txtTipCam.Text = "1"
            End If

            ' Credits importe × rate − importe, which is the difference in local currency. For
            ' example, 100 at rate 18.50 gives 1850 − 100 = 1750; at rate 1 the credit is 0.
            decHab = (CDec(txtImporte.Text) * CDec(txtTipCam.Text)) - CDec(txtImporte.Text)
            txtDebe.Text = "0"
            ' Reformats the zero debit, so the field shows "0.00".
            txtDebe.Text = Format(CDec(txtDebe.Text), "#,##0.00")
            txtHaber.Text = Format(decHab, "#,##0.00")

            Proceso_BorraModifica()
            tbaPrincipal.Buttons(42).Enabled = False
            txtCc1.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Takes the next cheque folio for the bank in txtBan, shows it as the reference, and inserts
    ''' the cheque row into ChpChe, keyed by the voucher key. Then it logs the action.
    ''' </summary>
    Private Sub Grabar_cheque()
        Try
            strIncFolio2 = "EXEC dbo.sp_FolioChp " & PreparaStr(txtBan.Text)
            Genera_folio2()

            ' Left-pads the folio with zeros to intMaxDigFol digits, then keeps the rightmost
            ' intDig characters. For example, folio 57 with 8 and 6 gives "00000057" and then
            ' "000057". StrDup throws if the folio has more digits than intMaxDigFol.
            lblFolioCheque.Text = StrDup(intMaxDigFol - Len(intFolio2.ToString), "0") & intFolio2.ToString
            lblFolioCheque.Text = Strings.Right(lblFolioCheque.Text.Trim, intDig)

            txtRef.Enabled = True
            txtRef.Text = lblFolioCheque.Text

            strFechaG = Format(dtpFecha.Value.Date, "yyyyMMdd")

            ' Val returns 0 for empty or non-numeric text, so any such supplier becomes "0". The
            ' field is briefly enabled, then disabled again.
            If Len(txtProveedor.Text) = 0 Or Val(txtProveedor.Text) = 0 Or Mid(txtProveedor.Text, 1, 1) = "" Then
                txtProveedor.Enabled = True
                txtProveedor.Text = "0"
                txtProveedor.Enabled = False
            End If
            If Len(txtImporte.Text) = 0 Or Val(txtImporte.Text) = 0 Or Mid(txtImporte.Text, 1, 1) = "" Then
                txtImporte.Text = "0"
            End If
            ' Pads a one-digit month, so "3" becomes "03". This keeps the voucher key at a fixed
            ' width of type + two-digit month + folio.
            lblMes.Text = StrDup(2 - Len(lblMes.Text.Trim), "0") & lblMes.Text.Trim
            strClavePol = txtTip.Text + lblMes.Text + lblFolio.Text

            ' There is no column list, so the values must follow the column order of the ChpChe
            ' table exactly.
            strPol = "INSERT INTO ChpChe VALUES ("
            strPol = strPol & PreparaStr(strClavePol)
            strPol = strPol & "," & PreparaStr(txtRef.Text.Trim)
            strPol = strPol & "," & PreparaStr(strFechaG)
            strPol = strPol & "," & PreparaStr(txtBan.Text)
            strPol = strPol & "," & PreparaStr(lblNombreBanco.Text.Trim)
            strPol = strPol & "," & PreparaStr(txtProveedor.Text)
            strPol = strPol & "," & PreparaStr(txtDescripcionCheque.Text.Trim)
            strPol = strPol & "," & PreparaStr(CDec(txtImporte.Text))
            strPol = strPol & "," & PreparaStr("0")
            strPol = strPol & "," & PreparaStr(txtDescPoliza.Text)
            strPol = strPol & "," & PreparaStr(modLeyendaImp)
            strPol = strPol & "," & PreparaStr(strMon)
            strPol = strPol & ")"
            ' The row is written by Actualiza_Datos from strDatos on its own command; the
            ' adapter's InsertCommand is not run here.
            dapPol.InsertCommand = New SqlCommand(strPol, cnnBDCnt)
            strDatos = strPol
            Actualiza_Datos()

            strTipo = "A"
            ' With a two-character type, Mid(…,1,2) and Mid(…,5,6) give the type and the six-digit
            ' folio and skip the month. The description is cut to 100 characters.
            strActividad = "Alta: Cheque Póliza " & Mid(strClavePol, 1, 2) & Mid(strClavePol, 5, 6) & ", " & _
            txtRef.Text.Trim & ", " & dtpFecha.Text & ", " & txtImporte.Text.Trim & ", " & _
            Mid(txtDescripcionCheque.Text.Trim, 1, 100).Trim
            Registra_seguridad()

        Catch Expr As Exception
            MessageBox.Show(Expr.Message)
        Finally
            dapPol.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Creates the voucher header. It draws the folio for the operating month, builds the key, and
    ''' inserts the CntPol row. It then logs the action and hands over to Grabar_Cdx, which inserts
    ''' the grid lines under the same key.
    ''' </summary>
    Private Sub Grabar_poliza()
        Try
            Selecciona_strIncFolio()
            Genera_folio()
            ' Pads the folio to six digits, so 42 becomes "000042". The key and the log text are
            ' built from this label.
            lblFolio.Text = StrDup(6 - Len(intFol.ToString), "0") & intFol.ToString

            strFechaG = Format(dtpFecha.Value.Date, "yyyyMMdd")
            lblMes.Text = StrDup(2 - Len(lblMes.Text.Trim), "0") & lblMes.Text.Trim
            strClavePol = txtTip.Text + lblMes.Text + lblFolio.Text

            ' Each field falls back to a fixed value if reading it fails. A non-numeric exchange
            ' rate gives a rate of 1.
            Try
                mRfcBenef = txtRfcBenef.Text.Trim
            Catch ex As Exception
                mRfcBenef = ""
            End Try
            Try
                mNomBenef = txtDescripcionCheque.Text.Trim
            Catch ex As Exception
                mNomBenef = ""
            End Try
            Try
                mTc = CDec(txtTipCam.Text)
            Catch ex As Exception
                mTc = 1
            End Try
            mMetPag = "02"

            ' There is no column list, so the 17 values must match the column order of CntPol.
            strPol = "INSERT INTO CntPol VALUES ("
            strPol = strPol & PreparaStr(strClavePol)
            strPol = strPol & "," & PreparaStr(txtTip.Text)
            strPol = strPol & "," & PreparaStr(lblMes.Text)
            strPol = strPol & "," & PreparaStr(lblFolio.Text)
            strPol = strPol & "," & PreparaStr(strFechaG)
            strPol = strPol & "," & PreparaStr("CHP")
            strPol = strPol & "," & PreparaStr(mBanOri)
            strPol = strPol & "," & PreparaStr(mCtaBanOri)
            strPol = strPol & "," & PreparaStr("")
            strPol = strPol & "," & PreparaStr("")
            strPol = strPol & "," & PreparaStr(mRfcBenef)
            strPol = strPol & "," & PreparaStr(mNomBenef)
            strPol = strPol & "," & PreparaStr("")
            strPol = strPol & "," & PreparaStr(strDescPol)
            strPol = strPol & "," & PreparaStr(mTc)
            strPol = strPol & "," & PreparaStr(mMetPag)
            strPol = strPol & "," & PreparaStr(strNalExt)
            strPol = strPol & ")"
            dapPol.InsertCommand = New SqlCommand(strPol, cnnBDCnt)

            strDatos = strPol
            Actualiza_Datos()

            strTipo = "A"
            strActividad = "Alta: Póliza  " & txtTip.Text & lblFolio.Text & ", " & dtpFecha.Text
            Registra_seguridad()

            ' Only runs after the header insert succeeded, so the lines always follow their
            ' header.
            Grabar_Cdx()
            Beep()

        Catch Expr As Exception
            MessageBox.Show(Expr.Message)
        Finally
            dapPol.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Opens a dedicated connection and runs the procedure chosen in strIncFolio. ExecuteScalar
    ''' returns the first column of the first row as the new folio. The connection is closed in
    ''' every case.
    ''' </summary>
    Private Sub Genera_folio()
        Try
            cnnBDCntfolio.ConnectionString = modstrcnnBDCnt
            cnnBDCntfolio.Open()
            cmdFolio = New System.Data.SqlClient.SqlCommand(strIncFolio, cnnBDCntfolio)
            intFolio = cmdFolio.ExecuteScalar()
        Catch ex As Exception
            ' Grabar_poliza shows the error and saves no voucher without its folio.
            Throw
        Finally
            cmdFolio.Dispose()
            cnnBDCntfolio.Close()
            cnnBDCntfolio.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Does the same as Genera_folio, but for the cheque folio, using strIncFolio2 and its own
    ''' connection.
    ''' </summary>
    Private Sub Genera_folio2()
        Try
            cnnBDCntfolio2.ConnectionString = modstrcnnBDCnt
            cnnBDCntfolio2.Open()
            cmdFolio2 = New System.Data.SqlClient.SqlCommand(strIncFolio2, cnnBDCntfolio2)
            intFolio2 = cmdFolio2.ExecuteScalar()
        Catch ex As Exception
            ' Grabar_cheque shows the error and saves no cheque without its folio.
            Throw
        Finally
            cmdFolio2.Dispose()
            cnnBDCntfolio2.Close()
            cnnBDCntfolio2.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Picks the folio procedure for the operating month. Each month has its own counter per
    ''' voucher type. If modMesOpe is outside "01".."12", strIncFolio keeps whatever it held before.
    ''' </summary>
    Private Sub Selecciona_strIncFolio()

        Select Case modMesOpe
            Case "01"
                strIncFolio = "EXEC dbo.sp_Folio01Cnt " & PreparaStr(txtTip.Text)
            Case "02"
                strIncFolio = "EXEC dbo.sp_Folio02Cnt " & PreparaStr(txtTip.Text)
            Case "03"
                strIncFolio = "EXEC dbo.sp_Folio03Cnt " & PreparaStr(txtTip.Text)
            Case "04"
                strIncFolio = "EXEC dbo.sp_Folio04Cnt " & PreparaStr(txtTip.Text)
            Case "05"
                strIncFolio = "EXEC dbo.sp_Folio05Cnt " & PreparaStr(txtTip.Text)
            Case "06"
                strIncFolio = "EXEC dbo.sp_Folio06Cnt " & PreparaStr(txtTip.Text)
            Case "07"
                strIncFolio = "EXEC dbo.sp_Folio07Cnt " & PreparaStr(txtTip.Text)
            Case "08"
                strIncFolio = "EXEC dbo.sp_Folio08Cnt " & PreparaStr(txtTip.Text)
            Case "09"
                strIncFolio = "EXEC dbo.sp_Folio09Cnt " & PreparaStr(txtTip.Text)
            Case "10"
                strIncFolio = "EXEC dbo.sp_Folio10Cnt " & PreparaStr(txtTip.Text)
            Case "11"
                strIncFolio = "EXEC dbo.sp_Folio11Cnt " & PreparaStr(txtTip.Text)
            Case "12"
                strIncFolio = "EXEC dbo.sp_Folio12Cnt " & PreparaStr(txtTip.Text)
        End Select

    End Sub

    ''' <summary>
    ''' Inserts every grid line as a CntCdx row under strClavePol. The key is a fixed value, and
    ''' each other parameter names a source column of the "tblGrid" table. Update runs the insert
    ''' once for each row in the Added state, binding that row's values.
    ''' </summary>
    Private Sub Grabar_Cdx()
        Try

            cnnBDCntCdx.ConnectionString = modstrcnnBDCnt
            cnnBDCntCdx.Open()
            Dim cmdCdx As SqlCommand
            cmdCdx = New SqlCommand("Insert CntCdx (CntCdx_Clave,CntCdx_Cta,CntCdx_Nom,CntCdx_Des,CntCdx_Ref,CntCdx_Deb,CntCdx_Hab,CntCdx_Uuid,CntCdx_Rfc,CntCdx_Tc) values (@aClave,@aCta,@aNom,@aDes,@aRef,@aDeb,@aHab,@aUuidCdx,@aRfcCdx,@aTcCdx)")
            cmdCdx.Parameters.AddWithValue("@aClave", strClavePol)
            cmdCdx.Parameters.Add("@aCta", SqlDbType.Char, 19, "aCta")
            cmdCdx.Parameters.Add("@aNom", SqlDbType.Char, 100, "aNom")
            cmdCdx.Parameters.Add("@aDes", SqlDbType.Char, 150, "aDes")
            cmdCdx.Parameters.Add("@aRef", SqlDbType.Char, 8, "aRef")
            cmdCdx.Parameters.Add("@aDeb", SqlDbType.Decimal, 9, "aDeb")
            cmdCdx.Parameters.Add("@aHab", SqlDbType.Decimal, 9, "aHab")
            cmdCdx.Parameters.Add("@aUuidCdx", SqlDbType.Char, 36, "aUuidCdx")
            cmdCdx.Parameters.Add("@aRfcCdx", SqlDbType.Char, 20, "aRfcCdx")
            cmdCdx.Parameters.Add("@aTcCdx", SqlDbType.Decimal, 9, "aTcCdx")

            cmdCdx.Connection = cnnBDCntCdx
            dapCdx.InsertCommand = cmdCdx
            ' The date field is re-enabled and focus returns to the type field even when this
            ' update fails.
            dapCdx.Update(dasCdx, "tblGrid")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            dapCdx.Dispose()
            cnnBDCntCdx.Close()
            cnnBDCntCdx.Dispose()
        End Try
        dtpFecha.Enabled = True
        txtTip.Focus()
    End Sub

    ''' <summary>
    ''' Sets bolExistePol when a voucher with the key built from type, month and folio already
    ''' exists.
    ''' </summary>
    Private Sub Leer_poliza()

        ' Cleared first, so a failed query reports the voucher as absent.
        bolExistePol = False
        lblMes.Text = StrDup(2 - Len(lblMes.Text.Trim), "0") & lblMes.Text.Trim
        strClavePol = txtTip.Text + lblMes.Text + lblFolio.Text
        Try

            cnnBDCntPol.ConnectionString = modstrcnnBDCnt
            cnnBDCntPol.Open()
            strPol = "SELECT * FROM CntPol WHERE CntPol_Clave = @Clave"
            cmdPol = New SqlCommand(strPol, cnnBDCntPol)
            cmdPol.Parameters.AddWithValue("@Clave", strClavePol)

            dapPol.SelectCommand = New SqlCommand(strPol, cnnBDCntPol)
            dapPol.SelectCommand.Parameters.AddWithValue("@Clave", strClavePol)
            darPol = cmdPol.ExecuteReader
            ' Only the presence of rows is checked; no column is read. The reader is closed in
            ' Finally.
            If darPol.HasRows = True Then
                bolExistePol = True
            End If
        Catch Expr As Exception
            MessageBox.Show(Expr.Message)
        Finally
            cmdPol.Dispose()
            dapPol.Dispose()
            If Not darPol Is Nothing Then darPol.Close()
            cnnBDCntPol.Close()
            cnnBDCntPol.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the statement in strDatos on the shared cnnBDCnt connection. The connection string is
    ''' set before each open, and the connection is closed afterwards, whether the statement
    ''' succeeds or fails.
    ''' </summary>
    Private Sub Actualiza_Datos()
        Try
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDCnt)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            ' The caller shows the error and skips what rests on this row: its log entry and its lines.
            Throw New Exception("Error al actualizar datos: " & ex.Message, ex)
        Finally
            cmdDatos.Dispose()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

    Private Function ValidaImporte() As Boolean
        ' Rejects an empty amount or one that starts with a space. It only checks that text is
        ' present, not that it is numeric. A pass clears the field's error.
        If txtImporte.Text = "" Or Len(txtImporte.Text) = 0 Or Mid(txtImporte.Text, 1, 1) = " " Then
            Beep()
            ErrorProv.SetError(txtImporte, MsgErr(0))
            Return False
        End If
        ErrorProv.SetError(txtImporte, "")
        Return True
    End Function

    Private Function ValidaMaxMov() As Boolean
        ' Val turns empty text into 0, so if both labels are empty the check fails (0 >= 0). For
        ' example, 50 lines against a maximum of 50 also fails.
        If Val(lblReg.Text) >= Val(lblMaxMov.Text) Then
            Beep()
            ErrorProv.SetError(lblMaxMov, MsgErr(9))
            Return False
        End If
        ErrorProv.SetError(lblMaxMov, "")
        Return True
    End Function

    Private Function ValidaDescripcion() As Boolean
        If txtDescripcionCheque.Text = "" Or Len(txtDescripcionCheque.Text) = 0 Or Mid(txtDescripcionCheque.Text, 1, 1) = " " Then
            Beep()
            ErrorProv.SetError(txtDescripcionCheque, MsgErr(0))
            Return False
        End If
        ErrorProv.SetError(txtDescripcionCheque, "")
        Return True
    End Function

    Private Sub Mensaje_ErrorCuenta()
        ' A trimmed account length gives its level: 1 is rubro, 2 is section, 4 is mayor, and 9 or
        ' 14 still has subaccounts. Length 19, the deepest level, shows no message.
        Select Case Len(strCtaContab)
            Case 1
                MessageBox.Show("No se permiten movimientos a nivel rubro. " & vbCr & "La cuenta " & txtCc1.Text & " " & strDesc & vbCr & "es una cuenta de rubro. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Case 2
                MessageBox.Show("No se permiten movimientos a nivel sección. " & vbCr & "La cuenta " & txtCc1.Text & " " & strDesc & vbCr & "es una sección. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Case 4
                MessageBox.Show("No se permiten movimientos a nivel cuenta de mayor. " & vbCr & "La cuenta " & txtCc1.Text & " " & strDesc & vbCr & "es una cuenta de mayor. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Case 9, 14
                MessageBox.Show("Sólo se permiten movimientos a último nivel." & vbCr & "La cuenta " & vbCr & strCtaContab & " " & lblDesc.Text & vbCr & "tiene subcuentas. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    Private Sub Activar_CuentaContab(ByVal bolValor As Boolean)
        txtCc1.Enabled = bolValor
        txtCc2.Enabled = bolValor
        txtCc3.Enabled = bolValor
        txtCc4.Enabled = bolValor
    End Sub

    Private Sub Activar_tipo(ByVal bolValor As Boolean)
        tbaPrincipal.Buttons(2).Enabled = bolValor
        tbaPrincipal.Buttons(4).Enabled = bolValor
        txtTip.Enabled = bolValor
    End Sub

    ''' <summary>
    ''' Buttons 10 and 12 are also switched by Activar_cheque, so whichever runs last sets their
    ''' state. Autoriza_botones runs only when enabling.
    ''' </summary>
    Private Sub Activar_cuenta(ByVal bolValor As Boolean)
        tbaPrincipal.Buttons(10).Enabled = bolValor
        tbaPrincipal.Buttons(12).Enabled = bolValor

        Activar_CuentaContab(bolValor)

        If bolValor = True Then
            Autoriza_botones()
        End If
    End Sub

    Private Sub Activar_cheque(ByVal bolValor As Boolean)
        ' The supplier is editable only when modStaCnx is "1"; otherwise it stays disabled even
        ' when enabling.
        If modStaCnx = "1" Then
            txtProveedor.Enabled = bolValor
        Else
            txtProveedor.Enabled = False
        End If
        txtRfcBenef.Enabled = bolValor
        txtDescripcionCheque.Enabled = bolValor
        txtImporte.Enabled = bolValor
        txtDescPoliza.Enabled = bolValor
        tbaPrincipal.Buttons(10).Enabled = bolValor
        tbaPrincipal.Buttons(12).Enabled = bolValor

        If bolValor = True Then
            Autoriza_botones()
        End If
    End Sub

    Private Sub Activar_concepto(ByVal bolValor As Boolean)
        tbaPrincipal.Buttons(18).Enabled = bolValor
        tbaPrincipal.Buttons(20).Enabled = bolValor
        tbaPrincipal.Buttons(22).Enabled = bolValor
        tbaPrincipal.Buttons(24).Enabled = bolValor

        txtConc.Enabled = bolValor
        txtDebe.Enabled = bolValor
        txtHaber.Enabled = bolValor
        txtRef.Enabled = bolValor

    End Sub

    Private Sub Activar_imprimir(ByVal bolValor As Boolean)
        tbaPrincipal.Buttons(30).Enabled = bolValor
        tbaPrincipal.Buttons(32).Enabled = bolValor
    End Sub

    Private Sub Activar_cancelar(ByVal bolValor As Boolean)
        tbaPrincipal.Buttons(34).Enabled = bolValor
    End Sub

    ''' <summary>
    ''' Stores in strCtaM123 the scalar returned by the query in strNomCta, which the caller builds.
    ''' On error it shows the message and leaves strCtaM123 unchanged.
    ''' </summary>
    Private Sub Leer_NomCta()

        Try
            cnnBDCntNomCta.ConnectionString = modstrcnnBDCnt
            cnnBDCntNomCta.Open()
            cmdNomCta = New SqlCommand(strNomCta, cnnBDCntNomCta)
            strCtaM123 = cmdNomCta.ExecuteScalar()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            cmdNomCta.Dispose()
            cnnBDCntNomCta.Close()
            cnnBDCntNomCta.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Runs the query in strDoc against the payables database and reads only its first row.
    ''' </summary>
    Private Sub Leer_Doc()
        Try
            bolExisteDoc = False
            cnnBDCxpDoc.ConnectionString = modstrcnnBDCxp
            cnnBDCxpDoc.Open()

            cmdDoc = New SqlCommand(strDoc, cnnBDCxpDoc)
            dapDoc.SelectCommand = New SqlCommand(strDoc, cnnBDCxpDoc)
            darDoc = cmdDoc.ExecuteReader
            ' Columns are read by position: 14 as the voucher text and 7 as the amount. So strDoc
            ' must return them in that order. A null or wrong type gives "" or 0.
            If darDoc.HasRows = True Then
                If darDoc.Read Then
                    Try
                        strPolX = darDoc.GetString(14).Trim
                    Catch ex As Exception
                        strPolX = ""
                    End Try
                    Try
                        decImpX = darDoc.GetDecimal(7)
                    Catch ex As Exception
                        decImpX = 0
                    End Try
                    ' bolExisteDoc becomes true only when a row was actually read.
                    bolExisteDoc = True
                End If

            End If
        Catch Expr As Exception
            MessageBox.Show(Expr.Message)
        Finally
            cmdDoc.Dispose()
            dapDoc.Dispose()
            If Not darDoc Is Nothing Then darDoc.Close()
            cnnBDCxpDoc.Close()
            cnnBDCxpDoc.Dispose()
        End Try
    End Sub

End Class
