Imports MyEnumTools

Namespace MyExtensionsTools
    Public Module ExtenDate
        '--年/月/日 轉西元日期；民國年（三位數以內）加 1911；不是日期時傳回 ""
        Public Function ToMyWesternDate(ByVal strDate As String, ByVal symbol As EnumDate.DateSplitSymbol) As String
            ' Needs one to four year digits and a one- or two-digit month and day, so dashes or
            ' spaces fail.
            Dim m As Match = Regex.Match(strDate, "^([0-9]{1,4})/([0-9]{1,2}/[0-9]{1,2})$")
            Dim dt As Date
            If Not m.Success Then Return ""
            ' Three digits or fewer are read as a ROC year: 115/2/1 becomes 2026/2/1.
            Dim intYear As Integer = CInt(m.Groups(1).Value) + If(m.Groups(1).Length <= 3, 1911, 0)
            ' Impossible dates such as 2026/13/01 or 2026/02/30 pass the pattern but fail here and
            ' give "".
            If Not Date.TryParseExact(intYear.ToString("0000") & "/" & m.Groups(2).Value, "yyyy/M/d", CultureInfo.InvariantCulture, DateTimeStyles.None, dt) Then Return ""
            Return dt.ToString(If(symbol = EnumDate.DateSplitSymbol.Slash, "yyyy\/MM\/dd", "yyyyMMdd"))
        End Function
    End Module
End Namespace
