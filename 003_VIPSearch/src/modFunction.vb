''' <summary>
''' Text helpers that BookGet calls unqualified in almost every parser. They are public so that
''' NovelReader's own modFunction can hand its calls on to them.
''' </summary>
Public Module modFunction
    ''' <summary>
    ''' Returns the page text without its markup: every complete "&lt;…&gt;" tag is removed, and
    ''' "&amp;nbsp;" becomes a space and other character references are decoded. br and p tags become a line break first, so a chapter whose
    ''' lines the parser turned into "&lt;br&gt;" keeps them for getNoSpaceRow. Fragments such
    ''' as "&gt;text&lt;/" hold no complete tag and come back as they are. Nothing is trimmed.
    ''' </summary>
    Public Function getNoHtmlText(ByVal html As String) As String
        Dim strText As String = System.Text.RegularExpressions.Regex.Replace(html, "<(br|p)\b[^>]*>", vbCrLf, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        strText = System.Text.RegularExpressions.Regex.Replace(strText, "<[^>]*>", "")
        Return System.Net.WebUtility.HtmlDecode(strText.Replace("&nbsp;", " "))
    End Function
    ''' <summary>
    ''' Returns the text between the first startMark and the first endMark after it, both left
    ''' out, or "" when either mark is not there. The search is ordinal and case-sensitive.
    ''' </summary>
    Public Function getMidString(ByVal source As String, ByVal startMark As String, ByVal endMark As String) As String
        Dim iStart As Integer = source.IndexOf(startMark, StringComparison.Ordinal)
        If iStart < 0 Then Return ""
        iStart = iStart + startMark.Length
        Dim iEnd As Integer = source.IndexOf(endMark, iStart, StringComparison.Ordinal)
        If iEnd < 0 Then Return ""
        Return source.Substring(iStart, iEnd - iStart)
    End Function
End Module
