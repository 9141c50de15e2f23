''' <summary>
''' Text helpers for building search addresses and reading fetched pages. The page helpers are the
''' ones the page parsers of VIPSearch use, so both parts cut pages the same way.
''' </summary>
Public Module modFunction
    ''' <summary>
    ''' Percent-encodes a search keyword in GB2312, as the Chinese search sites expect it;
    ''' for example 王菲 gives %cd%f5%b7%c6.
    ''' </summary>
    Public Function getURLEncode(ByVal str As String) As String
        Return System.Web.HttpUtility.UrlEncode(str, System.Text.Encoding.GetEncoding("gb2312"))
    End Function

    Public Function getNoHtmlText(ByVal str As String) As String
        Return VIPSearch.modFunction.getNoHtmlText(str)
    End Function

    Public Function getMidString(ByVal str As String, ByVal startTag As String, ByVal endTag As String) As String
        Return VIPSearch.modFunction.getMidString(str, startTag, endTag)
    End Function
End Module
