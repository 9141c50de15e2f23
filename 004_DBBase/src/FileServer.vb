''' <summary>
''' Wraps calls to a web service proxy that download, upload and delete files and fetch a database
''' connection string. When the ByRef WS argument is Nothing, each method stores sysParams(7) in the
''' DBBase_localhost_WebService setting and creates a proxy. It hands that proxy back through WS so
''' later calls can reuse it. Any failure is written to the log by ApplicationLog.WriteToFile, then
''' rethrown as an ACException that carries only the original message text.
''' </summary>
Public Class FileServer
	''' <summary>
	''' 从WebService下载文件，并保存为SaveAsFile
	''' </summary>
	''' <param name="SaveAsFile">保存的文件全路径名</param>
	''' <returns>保存的文件全路径名</returns>
	Public Shared Function getFileFromWS(ByVal sysParams As String(), ByVal VirtualPath As String, ByVal FileName As String, ByVal SaveAsFile As String, Optional ByRef WS As localhost.WebService = Nothing) As String
		Dim strFileName As String = SaveAsFile
		Dim outFile_Str As IO.FileStream = Nothing
		Try
			Dim fileByte As [Byte]() = Nothing
			Dim l As Long

			If WS Is Nothing Then
				' The setting is written only when a new proxy is made; a proxy passed in is used
				' as it is.
				My.Settings.DBBase_localhost_WebService = sysParams(7)
				Dim ws1 As localhost.WebService
				ws1 = New localhost.WebService()
				fileByte = ws1.GetFile(VirtualPath, FileName)
				WS = ws1
			Else
				fileByte = WS.GetFile(VirtualPath, FileName)
			End If
			' FileMode.Create replaces any existing file at SaveAsFile; a Nothing result from
			' GetFile fails when Length is read below and takes the catch path.
			outFile_Str = IO.File.Open(SaveAsFile, IO.FileMode.Create, IO.FileAccess.Write)
			l = fileByte.Length
			outFile_Str.Write(fileByte, 0, CInt(l))
		Catch ex As Exception
			Dim strError As String = "Public Shared Function getXmlContentWeb(ByVal sysParams As String(), ByVal FilePath As String, Optional ByRef WS As localhost.WebService = Nothing) As String"
			ApplicationLog.WriteToFile(sysParams, ex, strError, Nothing)
			' The new exception has no inner exception, so callers see only the message; the
			' original stack trace goes to the log.
			Throw New ACException(ex.Message)
		Finally
			' Runs on both the success and failure paths, so a partly written file is still
			' flushed and closed.
			If outFile_Str IsNot Nothing Then
				outFile_Str.Flush()
				outFile_Str.Close()
			End If
		End Try
		' Returns the path passed in; it is reached only when no exception was thrown.
		Return strFileName
	End Function



	 
	 Public Shared Function uploadFileFromWS(ByVal sysParams As String(), ByVal VirtualPath As String, ByVal FileName As String, ByVal SourceFile As String, Optional ByRef WS As localhost.WebService = Nothing) As Boolean
		Dim booResult As Boolean = False
		Dim SaveStream As IO.FileStream = Nothing
		Try
			Dim l As Long = 0
			SaveStream = IO.File.Open(SourceFile, IO.FileMode.Open, IO.FileAccess.Read)
			l = SaveStream.Length
			' An upper bound of l-1 gives exactly l bytes, and an empty file yields an empty
			' array. A file longer than Integer.MaxValue bytes makes CInt throw OverflowException,
			' which is logged and rethrown like any other failure.
			Dim byt(CInt(l - 1)) As Byte
			' The whole file is read into that buffer with a single Read call.
			SaveStream.Read(byt, 0, CInt(l))

         Dim buff As Byte() = Nothing

         If WS Is Nothing Then
            My.Settings.DBBase_localhost_WebService = sysParams(7)
            Dim ws1 As New localhost.WebService()
            booResult = ws1.UploadFile(VirtualPath, FileName, byt)
            WS = ws1
         Else
            booResult = WS.UploadFile(VirtualPath, FileName, byt)
         End If
      Catch ex As Exception
         Dim strError As String = "Public Shared Function uploadFileFromWS(ByVal sysParams As String(), ByVal VirtualPath As String, ByVal FileName As String, ByVal SourceFile As String, Optional ByRef WS As localhost.WebService = Nothing) As Boolean"
         ApplicationLog.WriteToFile(sysParams, ex, strError, Nothing)
         Throw New ACException(ex.Message)
      Finally
         If SaveStream IsNot Nothing Then
            SaveStream.Close()
         End If
      End Try

		Return booResult
	End Function


	''' <summary>
	''' Instance version of uploadFileFromWS with the same steps and error handling; calling it
	''' needs a FileServer object.
	''' </summary>
	Public Function uploadFileFromWSNew(ByVal sysParams As String(), ByVal VirtualPath As String, ByVal FileName As String, ByVal SourceFile As String, Optional ByRef WS As localhost.WebService = Nothing) As Boolean
		Dim booResult As Boolean = False
		Dim SaveStream As IO.FileStream = Nothing
		Try
			Dim l As Long = 0
			SaveStream = IO.File.Open(SourceFile, IO.FileMode.Open, IO.FileAccess.Read)
			l = SaveStream.Length
			Dim byt(CInt(l - 1)) As Byte
			SaveStream.Read(byt, 0, CInt(l))

			Dim buff As Byte() = Nothing

			If WS Is Nothing Then
				My.Settings.DBBase_localhost_WebService = sysParams(7)
				Dim ws1 As New localhost.WebService()
				booResult = ws1.UploadFile(VirtualPath, FileName, byt)
				WS = ws1
			Else
				booResult = WS.UploadFile(VirtualPath, FileName, byt)
			End If
		Catch ex As Exception
			Dim strError As String = "Public Shared Function uploadFileFromWS(ByVal sysParams As String(), ByVal VirtualPath As String, ByVal FileName As String, ByVal SourceFile As String, Optional ByRef WS As localhost.WebService = Nothing) As Boolean"
			ApplicationLog.WriteToFile(sysParams, ex, strError, Nothing)
			Throw New ACException(ex.Message)
		Finally
			If SaveStream IsNot Nothing Then
				SaveStream.Close()
			End If
		End Try

		Return booResult
	End Function

	 ''' <summary>
	 ''' 根据FilePath，删除目标文件
	 ''' </summary>
	 ''' <param name="sysParams"></param>
	 ''' <param name="VirtualPath">文件所在目录</param>
	 ''' <param name="FileName">文件名称</param>
	 ''' <param name="WS"></param>
	 ''' <returns></returns>
	 Public Shared Function deleteFileFromWS(ByVal sysParams As String(), ByVal VirtualPath As String, ByVal FileName As String, Optional ByRef WS As localhost.WebService = Nothing) As Boolean
		Dim sResult As Boolean = False
		Try
			If WS Is Nothing Then
				My.Settings.DBBase_localhost_WebService = sysParams(7)
				Dim ws1 As New localhost.WebService()
				sResult = ws1.DeleteFile(VirtualPath, FileName)
				WS = ws1
			Else
				sResult = WS.DeleteFile(VirtualPath, FileName)
			End If
		Catch ex As Exception
			Dim strError As String = " Public Function deleteFileFromWS "
			ApplicationLog.WriteToFile(sysParams, ex, strError, Nothing)
			Throw New ACException(ex.Message)
		End Try
		Return sResult
	 End Function

		 ''' <summary>
		 ''' 从webService 获取数据库连接字符串信息
		 ''' </summary>
		 ''' <param name="sysParams"></param>
		 ''' <returns></returns>
		Public Shared Function getDatabaseConnetString(ByVal sysParams As String(), Optional ByRef WS As localhost.WebService = Nothing) As String
			' Starts as the text of False; a successful call replaces it with the service's
			' result.
			Dim sResult As String = CStr(False)
			Try
				If WS Is Nothing Then
					My.Settings.DBBase_localhost_WebService = sysParams(7)
					Dim ws1 As New localhost.WebService()
					sResult = ws1.GetDatabaseConnect()
					WS = ws1
				Else
					sResult = WS.GetDatabaseConnect()
				End If
			Catch ex As Exception
				Dim strError As String = " Public Function getDatabaseConnetString "
				ApplicationLog.WriteToFile(sysParams, ex, strError, Nothing)
				Throw New ACException(ex.Message)
			End Try
			Return sResult
		End Function

	 
End Class
