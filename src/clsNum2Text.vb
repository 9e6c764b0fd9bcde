''' <summary>
''' Amount in English words: the whole part, the currency word, "and", the cents in words and the
''' cents word, e.g. "one thousand two hundred thirty-four DOLLARS and fifty-six CENTS".
''' </summary>
Public Class clsNum2Text

    Private ReadOnly strUnits() As String = {"zero", "one", "two", "three", "four", "five", "six", "seven", "eight", "nine", "ten",
        "eleven", "twelve", "thirteen", "fourteen", "fifteen", "sixteen", "seventeen", "eighteen", "nineteen"}
    Private ReadOnly strTens() As String = {"", "", "twenty", "thirty", "forty", "fifty", "sixty", "seventy", "eighty", "ninety"}
    Private ReadOnly strScales() As String = {"", " thousand", " million", " billion", " trillion"}

    Public Function ReturnWordsFromNumber(ByVal Number As Double, ByVal Currency As String, ByVal Cents As String) As String
        ' Through Decimal, so that 1234.56 gives 56 cents and not 55.
        Dim decNumber As Decimal = Math.Round(CDec(Number), 2, MidpointRounding.AwayFromZero)
        Dim lngWhole As Long = Decimal.Truncate(decNumber)
        Return Words(lngWhole) & " " & Currency & " and " & Words((decNumber - lngWhole) * 100) & " " & Cents
    End Function

    Private Function Words(ByVal n As Long) As String
        For i As Integer = 4 To 1 Step -1
            Dim p As Long = CLng(1000 ^ i)
            If n >= p Then Return Words(n \ p) & strScales(i) & IIf(n Mod p = 0, "", " " & Words(n Mod p))
        Next
        If n >= 100 Then Return strUnits(n \ 100) & " hundred" & IIf(n Mod 100 = 0, "", " " & Words(n Mod 100))
        If n >= 20 Then Return strTens(n \ 10) & IIf(n Mod 10 = 0, "", "-" & strUnits(n Mod 10))
        Return strUnits(n)
    End Function

End Class
