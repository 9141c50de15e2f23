' Loads one XML file of messages into a shared document on first use and looks up message text by
' language and code. ReadErrorMessage returns a fixed fallback text when a code is missing or
' empty. ReadWebErrorMessage turns a numbered run of codes into JavaScript variable declarations.
Imports System.IO
Imports System.Text
Imports System.Xml
''' <summary>
''' 资源中心，提供配置文件，多语言资源和错误消息的读取
''' </summary>
Public NotInheritable Class ResourceCenter

   ''' <summary>
   ''' 资源（可执行程序和DLL）所在的目录
   ''' </summary>
   Private Const RES_ASSEMBLY_PATH As String = "_Cfg"
   ''' <summary>
   ''' 资源（可执行程序和DLL）的命名空间
   ''' </summary>
Private Const RES_NAME_SPACE As String = "TipMessage"

   ''' <summary>
   ''' 默认语言
   ''' </summary>
   Private Const DEFAULT_LANG As String = "GB"

   ''' <summary>
   '''错误消息资源的XML对象
   ''' </summary>
   Private Shared xd As XmlDocument

   ''' <summary>
   ''' Class constructor
   ''' </summary>
   Private Sub New()

   End Sub

   ''' <summary>
   ''' 刷新错误消息资源的XML对象
   ''' </summary>
   Public Shared Sub RefreshMessageXml(ByVal sysParams As String())
      ' The path is sysParams(3), then _Cfg, then TipMessage.xml.
      Dim xmlFile As String = sysParams(3) & "\" & RES_ASSEMBLY_PATH & "\" & RES_NAME_SPACE & ".xml"
      If (Not File.Exists(xmlFile)) Then
         Throw New Exception("The TipMessage file is not found!")
      End If
      xd = New XmlDocument()
      ' With no resolver, Load does not fetch external DTDs or entities that the file refers to.
      xd.XmlResolver = Nothing
      xd.Load(xmlFile)
   End Sub

   ''' <summary>
   ''' 读取错误消息代码对应的消息
   ''' </summary>
   ''' <param name="sysParams">系统参数</param>
   ''' <param name="errorCode">错误消息代码</param>
   ''' <returns>错误消息代码对应的消息</returns>
   Public Shared Function ReadErrorMessage(ByVal sysParams As String(), ByVal errorCode As String) As String
      Dim errorMessage As String= String.Empty

      If (xd Is Nothing) Then
         RefreshMessageXml(sysParams)
      End If
      ' Searches /TipMessage/<sysParams(4)>/Msg_<code>, so code 01.001.00008 needs an element
      ' named Msg_01.001.00008 under the language element.
      Dim xn As XmlNode = xd.SelectSingleNode("/" & RES_NAME_SPACE & "/" & sysParams(4) & "/Msg_" & errorCode)
      
      If (Not xn Is Nothing) Then
         errorMessage = xn.InnerText
      End If
      If (errorMessage Is Nothing Or errorMessage = "") Then
         Return "The TipMessage code is not fount!"
      End If
      Return errorMessage

   End Function

''' <summary>
''' 读取 多语 的前台对照表
''' </summary>
''' <param name="sysParams"></param>
''' <returns></returns>
'''
Public Shared Function ReadWebErrorMessage(ByVal sysParams As String()) As String
 
 If (xd Is Nothing) Then
	 RefreshMessageXml(sysParams)
 End If
 Dim errorMessage As String = String.Empty
 Dim errorMessageNo As String = String.Empty

 Dim strWebErrorMessage As New StringBuilder
 Dim strFirstNo As String = "02.001."
 Dim xn As XmlNode
 For j As Integer = 1 To 99
	 ' j=7 gives 000007, making code 02.001.000007; the loop stops at the first missing code, so a
	 ' gap hides every later entry.
	 errorMessageNo = CStr(j).PadLeft(6, "0"c)
	 errorMessageNo = strFirstNo & errorMessageNo
	 xn = xd.SelectSingleNode("/" & RES_NAME_SPACE & "/" & sysParams(4) & "/Msg_" & errorMessageNo)
	 If xn Is Nothing Then
		 Exit For
	 End If
	 errorMessage = xn.InnerText
	 If (errorMessage Is Nothing Or errorMessage = "") Then
		 errorMessage = "The TipMessage code is not fount!"
	 End If
	 ' Backslashes are escaped first so that the backslashes added for quotes and line breaks are
	 ' not doubled; a result line looks like var _ERROR_02_001_000007 = "...";.
	 strWebErrorMessage.Append("var _ERROR_" & errorMessageNo.Replace(".", "_") & " = """ & errorMessage.Replace("\", "\\").Replace("""", "\""").Replace(vbCr, "\r").Replace(vbLf, "\n") & """;" & vbCrLf)
 Next
 Return strWebErrorMessage.ToString()

End Function
End Class
