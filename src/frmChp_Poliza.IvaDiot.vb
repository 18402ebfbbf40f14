' Reads a tax amount from CntCdx with a fallback to a second connection, formats account keys,
' resets and authorizes form controls, probes the Cxp and Dot databases, animates the logo and
' writes DIOT rows. Grabar_Diot walks the rows of modDavDoc by moving grdDoc.CurrentRowIndex,
' keeps rows with a positive payment, and hands each one to Grabar_Diot2. Grabar_Diot2 builds a
' parameterized INSERT, which Actualiza_datosDot runs on a fresh connection. The methods share
' form-level fields such as strClave, strPrm, cmdCnt and the connection objects, so each call
' overwrites what the previous one left there. Timer2 counts ticks and starts Timer1, which turns
' the logo one degree per tick through a full turn.
Option Strict Off
Option Explicit On

Imports System.Data.sqlClient

Imports System.Drawing
Imports System.Drawing.Drawing2D


Partial Public Class frmChp_Poliza
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Leer_Iva returns its result in decIvaX, which stays 0 when no row matches, when column 6 is
    ''' not a decimal, or when the query fails, so 0 stands for all three cases and is what triggers
    ''' the second-database lookup below.
    ''' </summary>
    Private Sub Leer_Iva()
        decIvaX = 0
        Try
            ' The connection string is set on every call because the Finally block closes and
            ' disposes this shared connection each time.
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()

            strPrm = "SELECT * FROM CntCdx " & _
                     "WHERE CntCdx_Clave = @Clave AND " & _
                     "CntCdx_Cta = @Cta"
            cmdCnt = New SqlCommand(strPrm, cnnBDCnt)
            ' PreparaPrm turns a blank key into DBNull, and "= NULL" matches no row, so a blank
            ' strPolX leaves decIvaX at 0.
            cmdCnt.Parameters.Add(PreparaPrm("@Clave", strPolX))
            cmdCnt.Parameters.Add(PreparaPrm("@Cta", modCtaiva))
            dapCnt.SelectCommand = New SqlCommand(strPrm, cnnBDCnt)

            darCnt = cmdCnt.ExecuteReader()
            If darCnt.HasRows Then
                If darCnt.Read Then
                    Try
                        ' Column 6 is read by position from SELECT *, so it depends on the table's
                        ' column order; a NULL or non-decimal value throws and the inner Catch
                        ' keeps 0.
                        decIvaX = darCnt.GetDecimal(6)
                    Catch ex As Exception
                        decIvaX = 0
                    End Try
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            cmdCnt.Dispose()
            dapCnt.Dispose()
            If Not darCnt Is Nothing Then darCnt.Close()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
        ' The second database is tried only when nothing usable was found and bolCnxBDCntAnt is
        ' set.
        If decIvaX = 0 Then
            If bolCnxBDCntAnt Then
                Leer_Iva2()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Leer_Iva2 runs the same lookup against strcnnBDCnt2 and does not reset decIvaX first; it
    ''' relies on Leer_Iva having set it to 0.
    ''' </summary>
    Private Sub Leer_Iva2()
        Try
            cnnBDCnt.ConnectionString = strcnnBDCnt2
            cnnBDCnt.Open()

            strPrm = "SELECT * FROM CntCdx " & _
                     "WHERE CntCdx_Clave = @Clave AND " & _
                     "CntCdx_Cta = @Cta"
            cmdCnt = New SqlCommand(strPrm, cnnBDCnt)
            cmdCnt.Parameters.Add(PreparaPrm("@Clave", strPolX))
            cmdCnt.Parameters.Add(PreparaPrm("@Cta", modCtaiva))
            dapCnt.SelectCommand = New SqlCommand(strPrm, cnnBDCnt)

            darCnt = cmdCnt.ExecuteReader()
            If darCnt.HasRows Then
                If darCnt.Read Then
                    Try
                        decIvaX = darCnt.GetDecimal(6)
                    Catch ex As Exception
                        decIvaX = 0
                    End Try
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            cmdCnt.Dispose()
            dapCnt.Dispose()
            If Not darCnt Is Nothing Then darCnt.Close()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Leer_NatCta runs whatever SQL the caller put in strNatCta and stores the first column of the
    ''' first row in strNat; with no rows ExecuteScalar returns Nothing, so strNat becomes Nothing.
    ''' </summary>
    Private Sub Leer_NatCta()
        Try
            cnnBDCntNatCta.ConnectionString = modstrcnnBDCnt
            cnnBDCntNatCta.Open()
            cmdNatCta = New SqlCommand(strNatCta, cnnBDCntNatCta)
            strNat = cmdNatCta.ExecuteScalar()

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        Finally
            cmdNatCta.Dispose()
            cnnBDCntNatCta.Close()
            cnnBDCntNatCta.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Agregar_espacios joins the four trimmed key fields and splits them into space-separated
    ''' groups of four; for example "1101", "0001", "0002" and "" give "1101 0001 0002".
    ''' </summary>
    Private Sub Agregar_espacios()
        strClave = (txtCc1.Text.Trim & txtCc2.Text.Trim & txtCc3.Text.Trim & txtCc4.Text.Trim).Trim

        strCtaContab = ""
        ' Lengths 1, 2 and 4 are copied unchanged; any other length not listed, such as 3, 6 or
        ' 20, leaves strCtaContab empty.
        Select Case Len(strClave)
            Case 1, 2, 4
                strCtaContab = Mid(strClave, 1, 4)
            Case 8
                strCtaContab = Mid(strClave, 1, 4) & " " & Mid(strClave, 5, 4)
            Case 12
                strCtaContab = Mid(strClave, 1, 4) & " " & Mid(strClave, 5, 4) & " " & Mid(strClave, 9, 4)

            Case 16
                strCtaContab = Mid(strClave, 1, 4) & " " & Mid(strClave, 5, 4) & " " & Mid(strClave, 9, 4) & " " & Mid(strClave, 13, 4)
        End Select
    End Sub
    Private Sub Inicializar_camposTxt()
        dtpPostFec.Visible = False
        chkPostFec.Checked = False
        lblBcoSat.Text = ""
        txtRfcBenef.Text = "" : mRfcBenef = ""
        mNomBenef = ""
        mBanOri = ""
        mCtaBanOri = ""
        txtTip.Text = ""
        strCta = "" : strNom = "" : strRef = "" : strCon = ""
        decDeb = 0 : decHab = 0
        Inicializar_cuenta()
        Inicializa_Movimiento()
        txtConc.Text = ""
        lblMaxMov.Text = ""
        lblFolio.Text = ""
        txtDescPoliza.Text = ""
        ' CDate throws if dtpFecha.Text cannot be read as a date under the current culture; the
        ' result is an eight-digit year-month-day key.
        strFechaG = Format(CDate(dtpFecha.Text), "yyyyMMdd")
        lblMes.Text = modMesOpe
        lblNomMes.Text = modNomMes
    End Sub
    Private Sub Inicializar_cuenta()
        txtCc1.Text = "" : txtCc2.Text = "" : txtCc3.Text = "" : txtCc4.Text = ""
    End Sub
    ''' <summary>
    ''' Only intMensaje = 1 shows a question; any other value leaves Respuesta as it was, so callers
    ''' must check intMensaje before reading it.
    ''' </summary>
    Private Sub Exhibe_mensaje()
        Select Case intMensaje
            Case 1
                Respuesta = MessageBox.Show("Esta fecha de venta ya fué registrada." & vbCr & _
                    "Desea crear otra póliza de venta?.", "Aviso!", _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        End Select
    End Sub

    ''' <summary>
    ''' PreparaStr yields literal SQL text: a blank value becomes the unquoted word NULL, otherwise
    ''' quotes are doubled and the value wrapped, so "O'Neil " becomes 'O''Neil'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            Return "'" & strValor.Trim & "'"
        End If
    End Function

    ''' <summary>
    ''' PreparaPrm takes only strings, so callers convert numbers first; a zero amount becomes "0",
    ''' not NULL, while an empty or whitespace string becomes DBNull.
    ''' </summary>
    Private Function PreparaPrm(ByVal strNombre As String, ByVal strValor As String) As SqlParameter
        If strValor.Trim = "" Then
            Return New SqlParameter(strNombre, DBNull.Value)
        Else
            Return New SqlParameter(strNombre, strValor.Trim)
        End If
    End Function

    ''' <summary>
    ''' Fills indices 0 through 9, so MsgErr must have at least ten slots.
    ''' </summary>
    Private Sub Msg_Error() 'carga mensajes de error
        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Sólo números"
        MsgErr(3) = "Sólo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        MsgErr(6) = "No existe la clave de ciudad"
        MsgErr(7) = "No existe la tabla de iva"
        MsgErr(8) = "No existe la clave de concepto"
        MsgErr(9) = "Está al máximo de registros"
    End Sub
    ''' <summary>
    ''' Menu slots 1 to 4 are tied to positions 7, 13, 15 and 23 of modOpciones; intJ is the shared
    ''' field that Autoriza_opcion reads, and Carga_controles must have filled ctrlMenu first.
    ''' </summary>
    Private Sub Autoriza_Opciones()
        For intJ = 1 To intMaxOpc
            Select Case intJ
                Case 1
                    intAut = 7
                    Autoriza_opcion()
                Case 2
                    intAut = 13
                    Autoriza_opcion()
                Case 3
                    intAut = 15
                    Autoriza_opcion()
                Case 4
                    intAut = 23
                    Autoriza_opcion()
            End Select
        Next
    End Sub
    Private Sub Autoriza_opcion()
        ' A "1" enables the item; any other character, or a modOpciones too short to reach intAut
        ' (Mid then returns ""), disables it.
        If Mid(modOpciones, intAut, 1) = "1" Then
            ctrlMenu(intJ).Enabled = True
        Else
            ctrlMenu(intJ).Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Slot 0 is left unused so the indices match the 1-based loop in Autoriza_Opciones.
    ''' </summary>
    Private Sub Carga_controles()
        ctrlMenu(1) = mniConBan
        ctrlMenu(2) = mniDatGrl
        ctrlMenu(3) = mniModPol
        ctrlMenu(4) = mnuAltPrv
    End Sub
    Private Sub Carga_ParametrosImagenes()
        modLogoChico = modPathImag & "\Sierra1x.png"
        modLogoGrande = modPathImag & "\Sierra1.png"
        modLogoSolo = modPathImag & "\Sierra6.jpg"
        modLogoSierra = modPathImag & "\Sierra4.jpg"
        modSierraNet = modPathImag & "\SierraNet.png"
    End Sub


    ''' <summary>
    ''' Each tick draws the original logo from PicLogoF rotated by intIr degrees into PicLogo, so
    ''' every frame starts from the same source and rounding does not build up across frames.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        strRota = intIr
        intIr = intIr + 1
        Dim imgOriginal As New Bitmap(PicLogoF.Image)
        Dim imgRotated As Bitmap
        Dim g As Graphics

        Dim wid As Single = imgOriginal.Width
        Dim hgt As Single = imgOriginal.Height


        ' Make an array defining the points for the corners of the rotated image.
        Dim corners(3) As Point
        ' Point holds integers, so the Single sizes are converted here and in the centering loop,
        ' with rounding.
        corners(0) = New Point(0, 0)
        corners(1) = New Point(wid, 0)
        corners(2) = New Point(0, hgt)
        corners(3) = New Point(wid, hgt)

        ' Translate to center the bounding box at the origin.
        Dim cx As Single = wid / 2.0
        Dim cy As Single = hgt / 2.0
        Dim i As Long
        For i = 0 To 3
            corners(i).X -= cx
            corners(i).Y -= cy
        Next i

        ' Rotate.
        Dim theta As Single = CSng(Single.Parse(strRota) * Math.PI / 180.0)
        Dim sin_theta As Single = CSng(Math.Sin(theta))
        Dim cos_theta As Single = CSng(Math.Cos(theta))
        Dim X, Y As Single
        For i = 0 To 3
            X = corners(i).X
            Y = corners(i).Y
            ' At 90 degrees (sin 1, cos 0) the corner (w/2, -h/2) maps to (-h/2, -w/2), so width
            ' and height trade places in the bounding box.
            corners(i).X = CInt(X * cos_theta + Y * sin_theta)
            corners(i).Y = CInt(-X * sin_theta + Y * cos_theta)
        Next i

        ' Translate so X >= 0 and Y >= 0 for all corners.
        Dim xmin As Single = corners(0).X
        Dim ymin As Single = corners(0).Y
        For i = 1 To 3
            If xmin > corners(i).X Then xmin = corners(i).X
            If ymin > corners(i).Y Then ymin = corners(i).Y
        Next i
        For i = 0 To 3
            corners(i).X = CInt(corners(i).X - xmin)
            corners(i).Y = CInt(corners(i).Y - ymin)
        Next i

        ' Create the result Bitmap.
        imgRotated = New Bitmap(CInt(-2 * xmin), CInt(-2 * ymin))

        ' Draw into imgRotated.
        g = Graphics.FromImage(imgRotated)
        ' DrawImage with three points maps the source's upper-left, upper-right and lower-left
        ' corners there and infers the fourth, so corners(3) is dropped.
        ReDim Preserve corners(2)
        ' Draw the result onto the output image.
        g.DrawImage(imgOriginal, corners)
        ' The drawing objects and the frame it replaces are released; the first frame is the logo
        ' itself, which PicLogoF still shows.
        g.Dispose()
        imgOriginal.Dispose()
        ' And evaluates both sides, but neither comparison dereferences the image, so an empty
        ' PicLogo does not throw.
        If Not PicLogo.Image Is Nothing And Not PicLogo.Image Is PicLogoF.Image Then PicLogo.Image.Dispose()
        PicLogo.Image = imgRotated
        ' Stops after the 360-degree frame and rewinds the angle; Timer2 starts the next turn.
        If intIr > 360 Then
            Timer1.Enabled = False
            intIr = 1
        End If
    End Sub
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        intJr = intJr + 1

        ' intJr is raised before the test and restarts at 1, so with intSegundos = 5 a new turn
        ' starts every fourth tick; a value below 2 is never matched after the first restart.
        If intJr = intSegundos Then
            Timer1.Enabled = True
            intJr = 1
        End If
    End Sub
    Private Sub Autoriza_botones()
        ' Toolbar button 12 follows position 2 of modOpciones.
        If Mid(modOpciones, 2, 1) = "1" Then
            tbaPrincipal.Buttons(12).Enabled = True
        Else
            tbaPrincipal.Buttons(12).Enabled = False
        End If
    End Sub

    Private Sub Conexion_a_Cxp()

        If PruebaConexion_BDCxp() <> "" Then
            lblMsgBD.ForeColor = Color.Red
            lblMsgBD.Text = "Interfase a Cuentas por Pagar Inactivada. " & modstrBDCxp & " sin conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Cuentas por Pagar Inactivada." & vbCr & _
                                             "Sin conexión a la Base de Datos.")
            staCnxCxp = "0"
        Else
            lblMsgBD.ForeColor = Color.Blue
            lblMsgBD.Text = "Interfase a Cuentas por Pagar Activada. " & " " & modstrBDCxp & " con conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Cuentas por Pagar Activada." & vbCr & _
                                          "Con conexión a la Base de Datos.")
            staCnxCxp = "1"
        End If
        ' Position 7 of modVecCnt set to "0" overrides a successful probe, so the interface can be
        ' switched off even when the database answers.
        If Mid(modVecCnt, 7, 1) = "0" Then
            lblMsgBD.ForeColor = Color.Red
            lblMsgBD.Text = "Interfase a Cuentas por Pagar. m " & modstrBDCxp & " sin conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Cuentas por Pagar Inactivada." & vbCr & _
                                          "La conexión a la Base de Datos está " & vbCr & _
                                          "inactivada en forma manual." & vbCr & _
                                          "Opción en parámetros.")
            staCnxCxp = "0"
        End If
        modStaCnxCxp = staCnxCxp


    End Sub
    ''' <summary>
    ''' PruebaConexion_BDCxp opens and closes the connection only as a test, returning "" on success
    ''' or the error text; an already open connection is not tested and counts as success.
    ''' </summary>
    Public Function PruebaConexion_BDCxp(Optional ByVal UserName As String = "", _
    Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String

        If cnnBDCxp.State <> ConnectionState.Open Then
            Try
                cnnBDCxp.ConnectionString = modstrcnnBDCxp
                cnnBDCxp.Open()
                Return ""
            Catch expConexion As Exception
                Return expConexion.Message
            Finally
                cnnBDCxp.Close()
                cnnBDCxp.Dispose()
            End Try
        End If
        Return ""
    End Function

    Private Sub Convierte_DataView_en_Tabla()
        ' Clone copies only the schema, and ImportRow then copies the rows the view exposes, in
        ' its order and with its filter applied.
        datTabla = modDavDoc.Table.Clone
        For intI = 0 To modDavDoc.Count - 1
            datTabla.ImportRow(modDavDoc.Item(intI).Row)
        Next intI

    End Sub
    Private Sub Conexion_a_Dot()
        ' modStaCnxDot is "1" only when the probe returns an empty message.
        If PruebaConexion_BDDot() <> "" Then
            modStaCnxDot = "0"
        Else
            modStaCnxDot = "1"
        End If
    End Sub
    Public Function PruebaConexion_BDDot(Optional ByVal UserName As String = "", _
      Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String

        If cnnBDDot.State <> ConnectionState.Open Then
            Try
                cnnBDDot.ConnectionString = modstrcnnBDDot
                cnnBDDot.Open()
                Return ""
            Catch expConexion As Exception
                Return expConexion.Message
            Finally
                cnnBDDot.Close()
                cnnBDDot.Dispose()
            End Try
        End If
        Return ""
    End Function

    ''' <summary>
    ''' This uses grdDoc.CurrentRowIndex as the row cursor and moves it by one each pass. The loop
    ''' counter only limits how many rows are read. When the key fails to read, it is left empty, so
    ''' the previous row's document is not read again for this one.
    ''' </summary>
    Private Sub Grabar_Diot()
        strFechaG = Format(CDate(dtpFecha.Text), "yyyyMMdd")
        If modDavDoc.Count > 0 Then
            ' The grid cursor, not intDocs, picks the row read on each pass.
            grdDoc.CurrentRowIndex = 0
            For intDocs = 0 To modDavDoc.Count - 1
                Try
                    strClave = modDavDoc(grdDoc.CurrentRowIndex)("aCve")
                    If Len(strClave.Trim) > 2 Then
                        ' A trimmed key longer than two characters loses its last two and gains a
                        ' leading zero, so "12345" becomes "0123".
                        strClave = "0" & Mid(strClave, 1, Len(strClave.Trim) - 2)
                    End If
                Catch ex As Exception
                    strClave = ""
                End Try
                Try
                    ' When aDoc or aNum cannot be read, the empty Catch keeps the previous row's
                    ' value.
                    strDoc = modDavDoc(grdDoc.CurrentRowIndex)("aDoc")
                Catch ex As Exception
                End Try

                Try
                    strNum = modDavDoc(grdDoc.CurrentRowIndex)("aNum")
                Catch ex As Exception
                End Try

                Try
                    ' A missing or non-numeric payment counts as 0, so the row is skipped.
                    decTot = modDavDoc(grdDoc.CurrentRowIndex)("aPago")
                Catch ex As Exception
                    decTot = 0
                End Try
                If decTot > 0 Then
                    Leer_Fac()
                    If bolExisteDoc Then
                        ' CDbl of the document key acts as a Boolean: any nonzero number passes,
                        ' "0" is skipped, and a non-numeric key throws out of Grabar_Diot, since
                        ' this line is not inside a Try.
                        If CDbl(strCveDoc) Then
                            Asignar_Valores()
                            strTip = "1"
                            ' The DIOT key is rebuilt as "1" plus supplier plus document key,
                            ' replacing the shortened key computed above.
                            strClave = "1" & txtProveedor.Text.Trim & strCveDoc.Trim
                            Grabar_Diot2()
                        End If
                    End If
                End If
                grdDoc.CurrentRowIndex = intDocs + 1
            Next intDocs

        End If

    End Sub
    Private Sub Grabar_Diot2()
        Try
            ' The 41 values are written in this order into an INSERT with no column list, so they
            ' must follow DotDoc's column order; the Decimal fields are converted to strings when
            ' placed in this String array.
            Dim strValores() As String = {strClave, _
                    strTip, _
                    txtProveedor.Text.Trim, _
                    strCveDoc.Trim, _
                    strFechaG, _
                    decDed, _
                    decVa15, _
                    decIva15, _
                    decIvaNa15, _
                    decVa10, _
                    decIva10, _
                    decIvaNa10, _
                    decVa0, _
                    decIva0, _
                    decIvaNa0, _
                    decVaEx, _
                    decIvaEx, _
                    decIvaNaEx, _
                    decVaTot, _
                    decIvaTot, _
                    decIvaNaTot, _
                    decIvaRet, _
                    decOtrRet, _
                    decVaIm15, _
                    decIvaIm15, _
                    decIvaNaIm15, _
                    decVaIm10, _
                    decIvaIm10, _
                    decIvaNaIm10, _
                    decVaIm0, _
                    decIvaIm0, _
                    decIvaNaIm0, _
                    decVaImEx, _
                    decIvaImEx, _
                    decIvaNaImEx, _
                    decVaImTot, _
                    decIvaImTot, _
                    decIvaNaImTot, _
                    decIvaDevDsc, _
                    "CHP", _
                    strClavePol}
            Dim prmDot(strValores.Length - 1) As SqlParameter
            strDot = "INSERT INTO DotDoc VALUES ("
            ' Each value gets a matching placeholder, so three values would give "INSERT INTO
            ' DotDoc VALUES (@p0,@p1,@p2)".
            For intP As Integer = 0 To strValores.Length - 1
                If intP > 0 Then strDot = strDot & ","
                strDot = strDot & "@p" & intP
                prmDot(intP) = PreparaPrm("@p" & intP, strValores(intP))
            Next
            strDot = strDot & ")"


            dapDot.InsertCommand = New SqlCommand(strDot, cnnBDDot)
            ' strDatos carries the SQL text to Actualiza_datosDot, which runs it with prmDot.
            strDatos = strDot
            Actualiza_datosDot(prmDot)

        Catch expInsert As Exception
            MessageBox.Show(expInsert.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            dapDot.Dispose()
        End Try
    End Sub
    Private Sub Inicializar_SubDot()
        ' Clears slots 0 to 3 of both arrays, so each needs at least four elements.
        For intJ = 0 To 3
            decSubDot(intJ) = 0
            decIvaDot(intJ) = 0
        Next intJ
    End Sub
    ''' <summary>
    ''' Actualiza_datosDot runs the SQL in strDatos on a fresh connection built from modstrcnnBDDot;
    ''' a SqlParameter can belong to only one collection, so each call needs new parameters, which
    ''' Grabar_Diot2 builds every time.
    ''' </summary>
    Private Sub Actualiza_datosDot(Optional ByVal prmDatos As SqlParameter() = Nothing)

        Try
            cnnBDOpe.ConnectionString = modstrcnnBDDot
            cnnBDOpe.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDOpe)
            If prmDatos IsNot Nothing Then
                cmdDatos.Parameters.AddRange(prmDatos)
            End If
            cmdDatos.ExecuteNonQuery()

        Catch expEx As Exception
            ' A failure is only shown in a message and not rethrown, so Grabar_Diot moves on to
            ' the next row.
            MessageBox.Show("Error al actualizar datos:" & CStr(Err.Number) & " " & Err.Description, "Error", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            cmdDatos.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try


    End Sub

End Class
