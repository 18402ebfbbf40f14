' Loads one document's amounts, split by tax-rate portion, into form fields, then recomputes those
' portions for a new total and rebuilds the document's totals. The document is read from DotDoc. A
' zone row in OpeZon then points to a rate row in OpeIva, and that rate ends up in strPivaPrv. All
' methods share their state through form-level fields rather than parameters and return values.
' Leer_Fac must run before Asignar_Valores, because the redistribution reads the loaded portions.
' When there is a withholding, Leer_Zon must also run first, because the rate it loads picks the
' target portion.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Data
Imports System.Windows.Forms


Partial Public Class frmChp_Poliza
    Inherits System.Windows.Forms.Form

    'Objeto para conectar con la base de datos

    'Objeto para conectar con las tablas

#Region " Leer Factura "
    ''' <summary>
    ''' Loads the DotDoc row whose key is strClave into the portion fields. It also fills a second
    ''' copy of each field, with the trailing x, which the later recalculation does not touch.
    ''' bolExisteDoc becomes True only after a row has been read, so a missing key or a failed query
    ''' leaves it False.
    ''' </summary>
    Private Sub Leer_Fac()
        Try
            intSel = 0
            bolExisteDoc = False

            ' The connection, command, adapter and reader are form fields reused on each call, so
            ' the Finally block below must release them before the next read.
            cnnBDDotDocFac.ConnectionString = modstrcnnBDDot
            cnnBDDotDocFac.Open()
            strDocFac = "SELECT * FROM DotDoc WHERE " & _
            "DotDoc_Cve = " & PreparaStr(strClave)
            cmdDocFac = New SqlCommand(strDocFac, cnnBDDotDocFac)
            dapDocFac.SelectCommand = New SqlCommand(strDocFac, cnnBDDotDocFac)
            darDocFac = cmdDocFac.ExecuteReader()
            If darDocFac.HasRows Then
                If darDocFac.Read() Then
                    Try
                        ' Each column is read by position, so the field order depends on the
                        ' DotDoc column order. Each read has its own Try, so a null or
                        ' unconvertible column zeroes only that field and the remaining columns
                        ' are still read.
                        strCveDoc = darDocFac.GetString(3).Trim()
                    Catch ex As Exception
                        strCveDoc = 0
                    End Try
                    Try
                        decVa15 = darDocFac.GetDecimal(6)
                    Catch ex As Exception
                        decVa15 = 0
                    End Try
                    ' This copy is taken right after the read, before Asignar_Valores and
                    ' Inicializar_Valores overwrite the working field. It keeps the amount as
                    ' loaded.
                    decVa15x = decVa15
                    Try
                        decIva15 = darDocFac.GetDecimal(7)
                    Catch ex As Exception
                        decIva15 = 0
                    End Try
                    decIva15x = decIva15
                    Try
                        decIvaNa15 = darDocFac.GetDecimal(8)
                    Catch ex As Exception
                        decIvaNa15 = 0
                    End Try
                    decIvaNa15x = decIvaNa15
                    Try
                        decVa10 = darDocFac.GetDecimal(9)
                    Catch ex As Exception
                        decVa10 = 0
                    End Try
                    decVa10x = decVa10
                    Try
                        decIva10 = darDocFac.GetDecimal(10)
                    Catch ex As Exception
                        decIva10 = 0
                    End Try
                    decIva10x = decIva10
                    Try
                        decIvaNa10 = darDocFac.GetDecimal(11)
                    Catch ex As Exception
                        decIvaNa10 = 0
                    End Try
                    decIvaNa10x = decIvaNa10
                    Try
                        decVa0 = darDocFac.GetDecimal(12)
                    Catch ex As Exception
                        decVa0 = 0
                    End Try
                    decVa0x = decVa0
                    Try
                        decIva0 = darDocFac.GetDecimal(13)
                    Catch ex As Exception
                        decIva0 = 0
                    End Try
                    decIva0x = decIva0
                    Try
                        decIvaNa0 = darDocFac.GetDecimal(14)
                    Catch ex As Exception
                        decIvaNa0 = 0
                    End Try
                    decIvaNa0x = decIvaNa0
                    Try
                        decVaEx = darDocFac.GetDecimal(15)
                    Catch ex As Exception
                        decVaEx = 0
                    End Try
                    decVaExx = decVaEx
                    Try
                        decIvaEx = darDocFac.GetDecimal(16)
                    Catch ex As Exception
                        decIvaEx = 0
                    End Try
                    decIvaExx = decIvaEx
                    Try
                        decIvaNaEx = darDocFac.GetDecimal(17)
                    Catch ex As Exception
                        decIvaNaEx = 0
                    End Try
                    decIvaNaExx = decIvaNaEx
                    Try
                        decVaTot = darDocFac.GetDecimal(18)
                    Catch ex As Exception
                        decVaTot = 0
                    End Try
                    decVaTotx = decVaTot

                    Try
                        decIvaTot = darDocFac.GetDecimal(19)
                    Catch ex As Exception
                        decIvaTot = 0
                    End Try
                    decIvaTotx = decIvaTot
                    Try
                        decIvaNaTot = darDocFac.GetDecimal(20)
                    Catch ex As Exception
                        decIvaNaTot = 0
                    End Try
                    decIvaNaTotx = decIvaNaTot
                    Try
                        ' The two withholdings get no x copy, so after a recalculation their
                        ' loaded values are no longer kept in any field.
                        decIvaRet = darDocFac.GetDecimal(21)
                    Catch ex As Exception
                        decIvaRet = 0
                    End Try
                    Try
                        decOtrRet = darDocFac.GetDecimal(22)
                    Catch ex As Exception
                        decOtrRet = 0
                    End Try
                    Try
                        decVaIm15 = darDocFac.GetDecimal(23)
                    Catch ex As Exception
                        decVaIm15 = 0
                    End Try
                    decVaIm15x = decVaIm15
                    Try
                        decIvaIm15 = darDocFac.GetDecimal(24)
                    Catch ex As Exception
                        decIvaIm15 = 0
                    End Try
                    decIvaIm15x = decIvaIm15
                    Try
                        decIvaNaIm15 = darDocFac.GetDecimal(25)
                    Catch ex As Exception
                        decIvaNaIm15 = 0
                    End Try
                    decIvaNaIm15x = decIvaNaIm15
                    Try
                        decVaIm10 = darDocFac.GetDecimal(26)
                    Catch ex As Exception
                        decVaIm10 = 0
                    End Try
                    decVaIm10x = decVaIm10
                    Try
                        decIvaIm10 = darDocFac.GetDecimal(27)
                    Catch ex As Exception
                        decIvaIm10 = 0
                    End Try
                    decIvaIm10x = decIvaIm10
                    Try
                        decIvaNaIm10 = darDocFac.GetDecimal(28)
                    Catch ex As Exception
                        decIvaNaIm10 = 0
                    End Try
                    decIvaNaIm10x = decIvaNaIm10
                    Try
                        decVaIm0 = darDocFac.GetDecimal(29)
                    Catch ex As Exception
                        decVaIm0 = 0
                    End Try
                    decVaIm0x = decVaIm0
                    Try
                        decIvaIm0 = darDocFac.GetDecimal(30)
                    Catch ex As Exception
                        decIvaIm0 = 0
                    End Try
                    decIvaIm0x = decIvaIm0
                    Try
                        decIvaNaIm0 = darDocFac.GetDecimal(31)
                    Catch ex As Exception
                        decIvaNaIm0 = 0
                    End Try
                    decIvaNaIM0x = decIvaNaIm0
                    Try
                        decVaImEx = darDocFac.GetDecimal(32)
                    Catch ex As Exception
                        decVaImEx = 0
                    End Try
                    decVaImExx = decVaImEx
                    Try
                        decIvaImEx = darDocFac.GetDecimal(33)
                    Catch ex As Exception
                        decIvaImEx = 0
                    End Try
                    decIvaImExx = decIvaImEx
                    Try
                        decIvaNaImEx = darDocFac.GetDecimal(34)
                    Catch ex As Exception
                        decIvaNaImEx = 0
                    End Try
                    decIvaNaImExx = decIvaNaImEx
                    Try
                        decVaImTot = darDocFac.GetDecimal(35)
                    Catch ex As Exception
                        decVaImTot = 0
                    End Try
                    decVaImTotx = decVaImTot
                    Try
                        decIvaImTot = darDocFac.GetDecimal(36)
                    Catch ex As Exception
                        decIvaImTot = 0
                    End Try
                    decIvaImTotx = decIvaImTot
                    Try
                        decIvaNaImTot = darDocFac.GetDecimal(37)
                    Catch ex As Exception
                        decIvaNaImTot = 0
                    End Try
                    decIvaNaImTotx = decIvaNaImTot

                    Try
                        decIvaDevDsc = darDocFac.GetDecimal(38)
                    Catch ex As Exception
                        decIvaDevDsc = 0
                    End Try
                    decIvaDevDscx = decIvaDevDsc

                    ' A positive national base total marks the document as national. Otherwise the
                    ' import (Im) set supplies the amounts. For example, decVaTot 100, decIvaTot
                    ' 15 and decIvaRet 10 with decOtrRet 0 give decTotDoc 105.
                    If decVaTot > 0 Then
                        decTotDoc = decVaTot + decIvaTot - decIvaRet - decOtrRet
                    Else
                        decTotDoc = decVaImTot + decIvaImTot - decIvaRet - decOtrRet
                    End If
                    bolExisteDoc = True
                End If
            End If
        Catch ex As Exception
            ' The error is only shown. The method returns normally, and bolExisteDoc stays False
            ' unless the failure came after it was set.
            MessageBox.Show(ex.Message)
        Finally
            cmdDocFac.Dispose()
            dapDocFac.Dispose()
            ' The reader is closed before its connection. Its Nothing check lets the cleanup get
            ' past a failure that came before ExecuteReader.
            If Not darDocFac Is Nothing Then darDocFac.Close()

            cnnBDDotDocFac.Close()
            cnnBDDotDocFac.Dispose()
        End Try
    End Sub
#End Region

#Region " Asignar Valores "
    ''' <summary>
    ''' This splits decTot across the tax-rate portions. When there is no withholding, the split
    ''' follows the document's current proportions. Otherwise all of decTot goes to the single
    ''' portion chosen by strPivaPrv, and withholdings are applied to it.
    ''' </summary>
    Private Sub Asignar_Valores()
        ' With no withholding, each portion's share of the current document total is measured
        ' first. Inicializar_Valores then zeroes the portions, and each share is reapplied to
        ' decTot. The order matters, because the shares read the very fields that
        ' Inicializar_Valores clears.
        If decIvaRet = 0 Then
            If decVaTot > 0 Then
                decDocTot = decVaTot + decIvaTot
                ' Worked example: decVa15 100, decIva15 15 and decVa0 85 give decDocTot 200.
                ' decPor15 becomes 115 / 200 = 0.575 and decPor0 becomes 85 / 200 = 0.425.
                decPor15 = (decVa15 + decIva15) / decDocTot
                decPor10 = (decVa10 + decIva10) / decDocTot
                decPor0 = decVa0 / decDocTot
                decPorEx = decVaEx / decDocTot
            Else
                decDocTot = decVaImTot + decIvaImTot
                decPor15 = (decVaIm15 + decIvaIm15) / decDocTot
                decPor10 = (decVaIm10 + decIvaIm10) / decDocTot
                decPor0 = decVaIm0 / decDocTot
                decPorEx = decVaImEx / decDocTot
            End If
            ' Inicializar_Valores leaves decVaTot and decVaImTot alone, so the test on the next
            ' line still sees the document as national or import. It also zeroes decIvaRet and
            ' decDed, so Calcular_Totales later takes its no-withholding branch with a deduction
            ' of 0.
            Inicializar_Valores()
            If decVaTot > 0 Then
                ' Each taxed share is gross, so the base is taken out by dividing by 1 plus the
                ' rate. Continuing the example with decTot 400 and mIva0 at 15: decVa15 = 230 /
                ' 1.15 = 200, decIva15 = 30 and decVa0 = 170. Together these add back up to 400.
                decVa15 = (decTot * decPor15) / (1 + (mIva0 / 100))
                decIva15 = (decVa15 * mIva0) / 100
                decVa10 = (decTot * decPor10) / (1 + (mIva1 / 100))
                decIva10 = (decVa10 * mIva1) / 100
                ' The zero-rate and exempt shares carry no tax, so the whole share is base and its
                ' tax is set to 0.
                decVa0 = (decTot * decPor0) / 1
                decIva0 = 0
                decVaEx = (decTot * decPorEx) / 1
                decIvaEx = 0
            Else
                decVaIm15 = (decTot * decPor15) / (1 + (mIva0 / 100))
                decIvaIm15 = (decVaIm15 * mIva0) / 100
                decVaIm10 = (decTot * decPor10) / (1 + (mIva1 / 100))
                decIvaIm10 = (decVaIm10 * mIva1) / 100
                decVaIm0 = (decTot * decPor0) / 1
                decIvaIm0 = 0
                decVaImEx = (decTot * decPorEx) / 1
                decIvaImEx = 0
            End If
            Calcular_Totales()
        Else
            ' strPivaPrv is a String field holding the rate as read ("10.0000"), so it is compared
            ' as a number: a String test would turn each Case into text ("10") and match nothing. A
            ' non-numeric value throws InvalidCastException. If neither case matches,
            ' Inicializar_Valores is not called, so the earlier rate portions and withholdings remain.
            Select Case CDec(strPivaPrv)
                Case 10
                    Inicializar_Valores()
                    ' decTot is treated as the net left after 10% of the base is withheld, so the
                    ' base is grossed up by 0.9. For example, decTot 90 gives decVa10 100, with
                    ' decIvaRet 10 and decOtrRet 10.
                    decVa10 = decTot / 0.9
                    decIva10 = (decVa10 * mIva1) / 100
                    decIvaRet = decVa10 * 0.1
                    decOtrRet = decVa10 * 0.1
                    ' An import document (decVaTot not positive) keeps the portion in the Im set,
                    ' the one Calcular_Totales sums for it.
                    If decVaTot <= 0 Then decVaIm10 = decVa10 : decIvaIm10 = decIva10 : decVa10 = 0 : decIva10 = 0
                Case 15
                    Inicializar_Valores()
                    ' Here decTot is grossed up by 0.95, so decTot 95 gives decVa15 100. Both
                    ' withholdings are then taken at the mIva1 rate on that base.
                    decVa15 = decTot / 0.95
                    decIva15 = (decVa15 * mIva0) / 100
                    decIvaRet = (decVa15 * mIva1) / 100
                    decOtrRet = (decVa15 * mIva1) / 100
                    If decVaTot <= 0 Then decVaIm15 = decVa15 : decIvaIm15 = decIva15 : decVa15 = 0 : decIva15 = 0
            End Select
            ' These clear only the national zero-rate and exempt portions. When no Case matched,
            ' the import zero-rate and exempt portions keep their earlier values.
            decVa0 = 0
            decIva0 = 0
            decVaEx = 0
            decIvaEx = 0
            Calcular_Totales()
        End If
    End Sub
#End Region

#Region " Calcular Totales "
    ''' <summary>
    ''' Rebuilds the base, tax and non-creditable totals from the portions of the document's set,
    ''' then computes the net. decTotTot is base plus transferred tax minus both withholdings. In
    ''' the 10% case above, that is 100 + decIva10 − 10 − 10.
    ''' </summary>
    Private Sub Calcular_Totales()
        If decVaTot > 0 Then
            If decIvaRet = 0 Then
                ' decVaTot is rewritten from the portions. If every national portion comes out 0,
                ' a later call takes the import branch.
                decVaTot = decVa15 + decVa10 + decVa0 + decVaEx
                decIvaTot = decIva15 + decIva10 + decIva0 + decIvaEx
                decIvaNaTot = decIvaNa15 + decIvaNa10 + decIvaNa0 + decIvaNaEx
                decIvaTra = decIvaTot
                ' A zero withholding is replaced by decDed before the net is taken, so decDed acts
                ' as the withholding amount on this path. After Inicializar_Valores it is 0.
                decIvaRet = decDed
                decTotTot = decVaTot + decIvaTra - decIvaRet - decOtrRet
            Else
                decVaTot = decVa15 + decVa10 + decVa0 + decVaEx
                decIvaTot = decIva15 + decIva10 + decIva0 + decIvaEx
                decIvaNaTot = decIvaNa15 + decIvaNa10 + decIvaNa0 + decIvaNaEx
                decIvaTra = decIvaTot
                decTotTot = decVaTot + decIvaTra - decIvaRet - decOtrRet
            End If
        Else
            If decIvaRet = 0 Then
                ' This is the same computation as the national branch, applied to the Im fields of
                ' an import document.
                decVaImTot = decVaIm15 + decVaIm10 + decVaIm0 + decVaImEx
                decIvaImTot = decIvaIm15 + decIvaIm10 + decIvaIm0 + decIvaImEx
                decIvaNaImTot = decIvaNaIm15 + decIvaNaIm10 + decIvaNaIm0 + decIvaNaImEx
                decIvaTra = decIvaImTot
                decIvaRet = decDed
                decTotTot = decVaImTot + decIvaTra - decIvaRet - decOtrRet
            Else
                decVaImTot = decVaIm15 + decVaIm10 + decVaIm0 + decVaImEx
                decIvaImTot = decIvaIm15 + decIvaIm10 + decIvaIm0 + decIvaImEx
                decIvaNaImTot = decIvaNaIm15 + decIvaNaIm10 + decIvaNaIm0 + decIvaNaImEx
                decIvaTra = decIvaImTot
                decTotTot = decVaImTot + decIvaTra - decIvaRet - decOtrRet
            End If
        End If
    End Sub
#End Region

#Region " Iniciar Valores "
    ''' <summary>
    ''' Zeroes every portion, both withholdings, decDed and the net. It leaves the four base and tax
    ''' totals, the x copies, decTotDoc and the shares untouched, so the branch tests on decVaTot
    ''' still work after the reset.
    ''' </summary>
    Private Sub Inicializar_Valores()
        decDed = 0
        decVa15 = 0
        decIva15 = 0
        decIvaNa15 = 0
        decVa10 = 0
        decIva10 = 0
        decIvaNa10 = 0
        decVa0 = 0
        decIva0 = 0
        decIvaNa0 = 0
        decVaEx = 0
        decIvaEx = 0
        decIvaNaEx = 0
        decIvaNaTot = 0
        decIvaRet = 0
        decIvaTra = 0
        decTotTot = 0
        decOtrRet = 0

        decVaIm15 = 0
        decIvaIm15 = 0
        decIvaNaIm15 = 0
        decVaIm10 = 0
        decIvaIm10 = 0
        decIvaNaIm10 = 0
        decVaIm0 = 0
        decIvaIm0 = 0
        decIvaNaIm0 = 0
        decVaImEx = 0
        decIvaImEx = 0
        decIvaNaImEx = 0
        ' decIvaDevDsc is zeroed here, and nothing else in this code sets it again.
        decIvaDevDsc = 0
        decIvaNaImTot = 0
    End Sub
#End Region

#Region " Leer Zon "
    ''' <summary>
    ''' This reads the zone keyed by strZonPrv, then loads that zone's rate into strPivaPrv.
    ''' </summary>
    Private Sub Leer_Zon()
        bolExisteZon = False
        Try
            cnnBDOpeZon.ConnectionString = modstrcnnBDOpe
            cnnBDOpeZon.Open()
            strZon = "SELECT * FROM OpeZon WHERE " & _
            "OpeZon_Cve = " & PreparaStr(strZonPrv)
            cmdZon = New SqlCommand(strZon, cnnBDOpeZon)
            dapZon.SelectCommand = New SqlCommand(strZon, cnnBDOpeZon)
            darZon = cmdZon.ExecuteReader()
            If darZon.HasRows Then
                If darZon.Read() Then
                    Try
                        ' The zone's column 4 holds the key of its rate row. A null or non-text
                        ' value leaves the key blank, and Leer_IvaPrv then looks up that blank
                        ' key.
                        strTabIvaPrv = darZon.GetString(4).Trim()
                    Catch ex As Exception
                        strTabIvaPrv = ""
                    End Try
                    ' This runs while the zone reader is still open. Leer_IvaPrv uses its own
                    ' connection, because a SqlConnection with an open reader cannot normally run
                    ' a second command.
                    Leer_IvaPrv()
                    ' This is set even when Leer_IvaPrv found no rate, because that method handles
                    ' its own errors. A found zone therefore does not mean strPivaPrv holds a
                    ' rate.
                    bolExisteZon = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' This cleanup mirrors Leer_Fac: the shared objects are released, and the reader is
            ' closed only if it was created.
            cmdZon.Dispose()
            dapZon.Dispose()
            If Not darZon Is Nothing Then darZon.Close()

            cnnBDOpeZon.Close()
            cnnBDOpeZon.Dispose()
        End Try
    End Sub
#End Region

#Region " Leer IvaPrv "
    ''' <summary>
    ''' Loads column 1 of the OpeIva row keyed by strTabIvaPrv into strPivaPrv. It is reset to 0
    ''' first, so a missing row, a null value or a failed query all leave 0. In Asignar_Valores, a 0
    ''' matches neither Case 10 nor Case 15.
    ''' </summary>
    Private Sub Leer_IvaPrv()
        Try
            strPivaPrv = 0
            cnnBDOpeIvaPrv.ConnectionString = modstrcnnBDOpe
            cnnBDOpeIvaPrv.Open()
            strIvaPrv = "SELECT * FROM OpeIva WHERE " & _
            "OpeIva_Clave = " & PreparaStr(strTabIvaPrv)
            cmdIvaPrv = New SqlCommand(strIvaPrv, cnnBDOpeIvaPrv)
            dapIvaPrv.SelectCommand = New SqlCommand(strIvaPrv, cnnBDOpeIvaPrv)
            darIvaPrv = cmdIvaPrv.ExecuteReader()
            If darIvaPrv.HasRows Then
                If darIvaPrv.Read Then
                    Try
                        ' With Option Strict Off, the Decimal is converted to text when it is
                        ' stored, which is why Asignar_Valores converts it back with CDec.
                        strPivaPrv = darIvaPrv.GetDecimal(1)
                    Catch ex As Exception
                        strPivaPrv = 0
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            cmdIvaPrv.Dispose()
            dapIvaPrv.Dispose()
            If Not darIvaPrv Is Nothing Then darIvaPrv.Close()

            cnnBDOpeIvaPrv.Close()
            cnnBDOpeIvaPrv.Dispose()
        End Try
    End Sub
#End Region

#Region " Prueba Conexion_BDCntAnt"
    ''' <summary>
    ''' Returns an empty string when cnnBDCnt opens with strcnnBDCnt2, or the exception text when it
    ''' fails. If the connection is already open, it is left as is and an empty string is returned.
    ''' The three parameters are not read.
    ''' </summary>
    Public Function PruebaConexion_BDCntAnt(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        If cnnBDCnt.State <> ConnectionState.Open Then
            Try
                cnnBDCnt.ConnectionString = strcnnBDCnt2
                cnnBDCnt.Open()
                Return ""
            Catch ex As Exception
                Return ex.Message
            Finally
                ' Finally runs after the Return value has been taken, so even a successful test
                ' leaves cnnBDCnt closed and disposed. Callers receive only the result, not an
                ' open connection.
                cnnBDCnt.Close()
                cnnBDCnt.Dispose()
            End Try

        End If
        Return ""
    End Function
#End Region

End Class
