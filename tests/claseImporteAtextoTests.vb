''' <summary>
''' Checks that claseImporteAtexto spells an amount in Spanish words, cents written as NN/100 after
''' an opening parenthesis. Texto sets the amount and currency, calls Clase_ConvierteImporteAtexto,
''' then reads Clase_StrImporte.
''' </summary>
Public Class claseImporteAtextoTests

    ''' <summary>
    ''' A new instance per call keeps values from carrying between cases; currency defaults to "P",
    ''' which the cases expect as PESOS.
    ''' </summary>
    Private Function Texto(ByVal decImporte As Decimal, Optional ByVal strMoneda As String = "P") As String
        Dim cla As New claseImporteAtexto
        cla.Clase_DblImporte = decImporte
        cla.Clase_StrMoneda = strMoneda
        cla.Clase_ConvierteImporteAtexto()
        Return cla.Clase_StrImporte
    End Function

    ''' <summary>
    ''' Cases cover UN PESO, VEINTIUN, CIEN versus CIENTO, MILLON DE PESOS, and cents padded as 07.
    ''' </summary>
    <Theory>
    <InlineData(4525, "(CUATRO MIL QUINIENTOS VEINTICINCO PESOS 00/100")>
    <InlineData(1, "(UN PESO 00/100")>
    <InlineData(0.5, "(CERO PESOS 50/100")>
    <InlineData(15, "(QUINCE PESOS 00/100")>
    <InlineData(21, "(VEINTIUN PESOS 00/100")>
    <InlineData(31.07, "(TREINTA Y UN PESOS 07/100")>
    <InlineData(100, "(CIEN PESOS 00/100")>
    <InlineData(101, "(CIENTO UN PESOS 00/100")>
    <InlineData(1000, "(MIL PESOS 00/100")>
    <InlineData(21000, "(VEINTIUN MIL PESOS 00/100")>
    <InlineData(1000000, "(UN MILLON DE PESOS 00/100")>
    <InlineData(2345678.99, "(DOS MILLONES TRESCIENTOS CUARENTA Y CINCO MIL SEISCIENTOS SETENTA Y OCHO PESOS 99/100")>
    Public Sub Convierte_el_importe_a_letras(ByVal decImporte As Decimal, ByVal strEsperado As String)
        Assert.Equal(strEsperado, Texto(decImporte))
    End Sub

    ''' <summary>
    ''' "D" gives DOLARES, and DOLAR for exactly 1.
    ''' </summary>
    <Fact>
    Public Sub Los_dolares_se_nombran_DOLARES()
        Assert.Equal("(CIENTO VEINTE DOLARES 30/100", Texto(120.3D, "D"))
        Assert.Equal("(UN DOLAR 00/100", Texto(1, "D"))
    End Sub

End Class
