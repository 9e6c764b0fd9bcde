Imports ZenlaLix

' The amount in words of modZenlaLix.NumeroALetra.
Public Class NumeroALetraTests

    <Fact>
    Sub PesosDolaresYOtroCodigo()
        ' Code 1 gives pesos with cents as nn/100 M.N., code 2 gives dollars in English, and any
        ' other code gives an empty string.
        Assert.Equal("MIL DOSCIENTOS TREINTA Y CUATRO PESOS 56/100 M.N.", modZenlaLix.NumeroALetra(1234.56, 1))
        Assert.Equal("ONE THOUSAND TWO HUNDRED THIRTY-FOUR DOLLARS AND FIFTY-SIX CENTS", modZenlaLix.NumeroALetra(1234.56, 2))
        Assert.Equal("", modZenlaLix.NumeroALetra(1234.56, 3))
    End Sub

    ''' <summary>
    ''' The cases cover shortened forms: 1 gives UN, 21 gives VEINTIÚN, and 100 alone gives CIEN but
    ''' 101 gives CIENTO UN. A round 2000000 takes DE before PESOS, while 1000001 does not. Cents
    ''' always have two digits, so 5.05 gives 05/100.
    ''' </summary>
    <Theory>
    <InlineData(1, "UN PESO 00/100 M.N.")>
    <InlineData(5.05, "CINCO PESOS 05/100 M.N.")>
    <InlineData(16, "DIECISÉIS PESOS 00/100 M.N.")>
    <InlineData(21, "VEINTIÚN PESOS 00/100 M.N.")>
    <InlineData(31, "TREINTA Y UN PESOS 00/100 M.N.")>
    <InlineData(100, "CIEN PESOS 00/100 M.N.")>
    <InlineData(101, "CIENTO UN PESOS 00/100 M.N.")>
    <InlineData(579, "QUINIENTOS SETENTA Y NUEVE PESOS 00/100 M.N.")>
    <InlineData(1000, "MIL PESOS 00/100 M.N.")>
    <InlineData(41000, "CUARENTA Y UN MIL PESOS 00/100 M.N.")>
    <InlineData(1000001, "UN MILLÓN UN PESOS 00/100 M.N.")>
    <InlineData(2000000, "DOS MILLONES DE PESOS 00/100 M.N.")>
    Sub ReglasDelEspanol(importe As Double, letra As String)
        Assert.Equal(letra, modZenlaLix.NumeroALetra(importe, 1))
    End Sub

End Class
