' Convierte un importe a letras para el cheque, p. ej. 4525.00 en pesos:
' "(CUATRO MIL QUINIENTOS VEINTICINCO PESOS 00/100". Quien llama agrega " M.N.)" o " DLLS)".
Public Class claseImporteAtexto

    Public Clase_DblImporte As Double
    Public Clase_StrImporte As String
    ' "P" pesos, "D" dólares
    Public Clase_StrMoneda As String

    ''' <summary>
    ''' The table covers 0 to 29 because Spanish writes 21 to 29 as single words. Index 0 is empty,
    ''' so round tens and hundreds add nothing.
    ''' </summary>
    Private strUnidades() As String = {"", "UN", "DOS", "TRES", "CUATRO", "CINCO", "SEIS", "SIETE", "OCHO", _
        "NUEVE", "DIEZ", "ONCE", "DOCE", "TRECE", "CATORCE", "QUINCE", "DIECISEIS", "DIECISIETE", _
        "DIECIOCHO", "DIECINUEVE", "VEINTE", "VEINTIUN", "VEINTIDOS", "VEINTITRES", "VEINTICUATRO", _
        "VEINTICINCO", "VEINTISEIS", "VEINTISIETE", "VEINTIOCHO", "VEINTINUEVE"}
    ''' <summary>
    ''' Indices 0 to 2 are empty, since values under 30 come from strUnidades.
    ''' </summary>
    Private strDecenas() As String = {"", "", "", "TREINTA", "CUARENTA", "CINCUENTA", "SESENTA", "SETENTA", _
        "OCHENTA", "NOVENTA"}
    Private strCentenas() As String = {"", "CIENTO", "DOSCIENTOS", "TRESCIENTOS", "CUATROCIENTOS", _
        "QUINIENTOS", "SEISCIENTOS", "SETECIENTOS", "OCHOCIENTOS", "NOVECIENTOS"}

    Public Sub Clase_ConvierteImporteAtexto()
        ' The amount is rounded to cents first. Math.Round on a Decimal rounds halves to even, so
        ' 10.125 becomes 10.12.
        Dim decImporte As Decimal = Math.Round(CDec(Clase_DblImporte), 2)
        Dim lngEnteros As Long = Fix(decImporte)
        ' After rounding, the fraction times 100 is whole, so 0.25 gives 25.
        Dim intCentavos As Integer = (decImporte - lngEnteros) * 100
        Dim strTexto As String

        If lngEnteros = 0 Then
            strTexto = "CERO "
        ElseIf lngEnteros = 1 Then
            strTexto = "UN "
        Else
            strTexto = Convierte_Enteros(lngEnteros) & " "
            ' Los millones cerrados llevan "DE": UN MILLON DE PESOS.
            If lngEnteros Mod 1000000 = 0 Then strTexto = strTexto & "DE "
        End If
        If Clase_StrMoneda = "D" Then
            strTexto = strTexto & If(lngEnteros = 1, "DOLAR", "DOLARES")
        Else
            strTexto = strTexto & If(lngEnteros = 1, "PESO", "PESOS")
        End If
        Clase_StrImporte = "(" & strTexto & " " & Format(intCentavos, "00") & "/100"
    End Sub

    ''' <summary>
    ''' For 1525000, millions 1 gives "UN MILLON" and thousands 525 gives "QUINIENTOS VEINTICINCO
    ''' MIL". The remainder 0 adds only a space, which Trim removes. Millions above 1 recurse, so
    ''' 2000000 gives "DOS MILLONES".
    ''' </summary>
    Private Function Convierte_Enteros(ByVal lngImporte As Long) As String
        Dim lngMillones As Long = lngImporte \ 1000000
        Dim intMiles As Integer = (lngImporte \ 1000) Mod 1000
        Dim strTexto As String = ""

        If lngMillones = 1 Then
            strTexto = "UN MILLON"
        ElseIf lngMillones > 1 Then
            strTexto = Convierte_Enteros(lngMillones) & " MILLONES"
        End If
        ' A thousands group of exactly 1 gives "MIL", not "UN MIL".
        If intMiles = 1 Then
            strTexto = strTexto & " MIL"
        ElseIf intMiles > 1 Then
            strTexto = strTexto & " " & Convierte_Centenas(intMiles) & " MIL"
        End If
        Return (strTexto & " " & Convierte_Centenas(lngImporte Mod 1000)).Trim
    End Function

    ' De 0 a 999.
    Private Function Convierte_Centenas(ByVal intImporte As Integer) As String
        Dim intDecenas As Integer = intImporte Mod 100
        Dim strTexto As String

        ' Only exactly 100 is "CIEN". From 101 to 199 the word is "CIENTO", so 101 gives "CIENTO
        ' UN".
        If intImporte = 100 Then Return "CIEN"
        strTexto = strCentenas(intImporte \ 100)
        If intDecenas < 30 Then
            strTexto = strTexto & " " & strUnidades(intDecenas)
        Else
            strTexto = strTexto & " " & strDecenas(intDecenas \ 10)
            ' For example, 45 gives "CUARENTA Y CINCO", while 40 gives just "CUARENTA".
            If intDecenas Mod 10 > 0 Then strTexto = strTexto & " Y " & strUnidades(intDecenas Mod 10)
        End If
        Return strTexto.Trim
    End Function

End Class
