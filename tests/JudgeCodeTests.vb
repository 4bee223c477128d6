Public Class JudgeCodeTests

    Const Text = "文字コード判定ツールのテストです。"

    <Theory>
    <InlineData("SHIFT-JIS", "SJIS")>
    <InlineData("ISO-2022-JP", "JIS")>
    <InlineData("EUC-JP", "EUC")>
    <InlineData("UNICODE", "UNICODE")>
    <InlineData("UTF-7", "UTF7")>
    <InlineData("UTF-8", "UTF8")>
    Public Sub JudgesTextWrittenInEachEncoding(encodingName As String, expected As String)
        Assert.Equal(expected, JudgeCode(Encoding.GetEncoding(encodingName).GetBytes(Text)))
    End Sub

    ' Each marker decides before any scoring, ahead of text that would otherwise score as SJIS;
    ' an ESC ( whose third byte ends no JIS escape is no marker.
    <Theory>
    <InlineData(New Byte() {&H1B, &H28, &H42}, "JIS")>
    <InlineData(New Byte() {&H1B, &H28, &H5A, &H0A}, "SJIS")>
    <InlineData(New Byte() {&HFF, &HFE}, "UNICODE")>
    <InlineData(New Byte() {&HEF, &HBB, &HBF}, "UTF8")>
    Public Sub MarkerDecidesFirst(marker As Byte(), expected As String)
        Dim sjis = Encoding.GetEncoding("SHIFT-JIS").GetBytes(Text)
        Assert.Equal(expected, JudgeCode(marker.Concat(sjis).ToArray()))
    End Sub
End Class
