''' <summary>
''' Importe con letra en español: la parte entera en cardinal, la palabra de la moneda (en plural
''' si la parte entera no es uno; DE tras millones cerrados) y los centavos escritos con la máscara ("00/100 M.N." da 05/100 M.N.).
''' </summary>
Public Class clsNumALetra

    Public MascaraSalidaDecimal As String = ""
    Public SeparadorDecimalSalida As String = ""
    ' UNO se vuelve UN al final de la parte entera (UN PESO, VEINTIÚN PESOS); ante MIL y MILLONES
    ' se apocopa siempre.
    Public ApocoparUnoParteEntera As Boolean = False

    Private ReadOnly strUnidades() As String = {"", "UNO", "DOS", "TRES", "CUATRO", "CINCO", "SEIS", "SIETE", "OCHO", "NUEVE",
        "DIEZ", "ONCE", "DOCE", "TRECE", "CATORCE", "QUINCE", "DIECISÉIS", "DIECISIETE", "DIECIOCHO", "DIECINUEVE",
        "VEINTE", "VEINTIUNO", "VEINTIDÓS", "VEINTITRÉS", "VEINTICUATRO", "VEINTICINCO", "VEINTISÉIS", "VEINTISIETE", "VEINTIOCHO", "VEINTINUEVE"}
    Private ReadOnly strDecenas() As String = {"", "", "", "TREINTA", "CUARENTA", "CINCUENTA", "SESENTA", "SETENTA", "OCHENTA", "NOVENTA"}
    Private ReadOnly strCentenas() As String = {"", "CIENTO", "DOSCIENTOS", "TRESCIENTOS", "CUATROCIENTOS", "QUINIENTOS",
        "SEISCIENTOS", "SETECIENTOS", "OCHOCIENTOS", "NOVECIENTOS"}

    Public Function ToCustomCardinal(ByVal Numero As Double) As String
        ' Por Decimal, para que 1234.56 dé 56 centavos y no 55.
        Dim decNumero As Decimal = Math.Round(CDec(Numero), 2, MidpointRounding.AwayFromZero)
        Dim lngEntero As Long = Decimal.Truncate(decNumero)
        Dim intCentavos As Integer = (decNumero - lngEntero) * 100
        Dim strEntero As String = IIf(lngEntero = 0, "CERO", Letras(lngEntero))
        If ApocoparUnoParteEntera Then strEntero = Apocopa(strEntero)

        Dim strMoneda As String = SeparadorDecimalSalida
        If lngEntero <> 1 Then strMoneda &= "S"
        ' Millones cerrados llevan DE: UN MILLÓN DE PESOS.
        If strEntero.EndsWith("MILLÓN") OrElse strEntero.EndsWith("MILLONES") Then strMoneda = "DE " & strMoneda

        ' Los ceros al inicio de la máscara dan los dígitos de los centavos.
        Dim intCeros As Integer = Len(MascaraSalidaDecimal) - Len(MascaraSalidaDecimal.TrimStart("0"c))
        Return strEntero & " " & strMoneda & " " & intCentavos.ToString(New String("0"c, intCeros)) & Mid(MascaraSalidaDecimal, intCeros + 1)
    End Function

    ' Cardinal sin apócope final; 0 da "".
    Private Function Letras(ByVal n As Long) As String
        If n >= 1000000 Then
            Return Trim(IIf(n \ 1000000 = 1, "UN MILLÓN", Apocopa(Letras(n \ 1000000)) & " MILLONES") & " " & Letras(n Mod 1000000))
        ElseIf n >= 1000 Then
            Return Trim(IIf(n \ 1000 = 1, "", Apocopa(Letras(n \ 1000)) & " ") & "MIL " & Letras(n Mod 1000))
        ElseIf n >= 100 Then
            Return Trim(IIf(n = 100, "CIEN", strCentenas(n \ 100)) & " " & Letras(n Mod 100))
        ElseIf n >= 30 Then
            Return strDecenas(n \ 10) & IIf(n Mod 10 = 0, "", " Y " & strUnidades(n Mod 10))
        End If
        Return strUnidades(n)
    End Function

    Private Function Apocopa(ByVal s As String) As String
        If s.EndsWith("VEINTIUNO") Then Return Left(s, Len(s) - 3) & "ÚN"
        If s.EndsWith("UNO") Then Return Left(s, Len(s) - 1)
        Return s
    End Function

End Class
