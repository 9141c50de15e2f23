' Appends formatted error reports to a text log file and never lets a logging failure reach the
' caller. WriteToFile creates the log folder if needed, opens or creates the file, and writes the
' text built by BuildErrorMessage. That text takes the machine name and time from an ACException
' when it gets one.
Imports System.IO
Imports System.Text
Imports System.Collections.Specialized
''' <summary>
''' 应用程序日志类，提供把错误写入文本文件的功能
''' </summary>
Public NotInheritable Class ApplicationLog

    ''' <summary>
    '''记录错误信息的日志文件的路径
    ''' </summary>
    Private Shared m_logFileName As String = AppDomain.CurrentDomain.BaseDirectory & "\log\error.txt"

    ''' <summary>
    ''' Class constructor
    ''' </summary>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' 获取或设置记录错误的日志文件的路径
    ''' </summary>
    ''' <value>记录错误的日志文件的路径</value>
    Public Shared Property LogFileName() As String
        Get
            Return m_logFileName
        End Get
        Set(ByVal Value As String)
            m_logFileName = Value
        End Set
    End Property

    ''' <summary>
    ''' 将错误信息写入文本文件
    ''' </summary>
    ''' <param name="sysParams">系统参数</param> 
    ''' <param name="ex">异常对象</param>
    ''' <param name="methodDesc">方法描述</param>
    ''' <param name="additionalInformation">附加信息</param>
    ''' <remarks></remarks>
    Public Shared Sub WriteToFile(ByVal sysParams As String(), ByVal ex As Exception, ByVal methodDesc As String, ByVal additionalInformation As NameValueCollection)
        Try
            '如果日志路径log不存，则应用程序在运行目录下放建文件夹
            If Not Directory.Exists(AppDomain.CurrentDomain.BaseDirectory & "\log") Then
                Directory.CreateDirectory(AppDomain.CurrentDomain.BaseDirectory & "\log")
            End If
            '如果日志文件不存在，则创建文件；若存在，则打开文件
            Dim message As String
            Dim sw As StreamWriter
            ' A new file is made with File.CreateText; an existing one is opened in Append mode so
            ' that earlier reports are kept.
            If Not File.Exists(m_logFileName) Then
                sw = File.CreateText(m_logFileName)
            Else
                Dim fs As New FileStream(m_logFileName, FileMode.Append, FileAccess.Write)
                sw = New StreamWriter(fs)
            End If
            '把日志信息写入文件
			 message = BuildErrorMessage(ex, methodDesc, additionalInformation)
			 sw.Write(message)
            '关闭打开的stream，并把缓冲区的内容
            'flush(刷新)到文件
            sw.Close()
        Catch
            ' 如果出现异常，只能悄悄地失败。因为这是最后的错误处理，没有其他可以报告错误的地方
          Finally
               'finalization 块可以为空
        End Try
    End Sub

    ''' <summary>
    ''' 创建出错信息内容
    ''' </summary>
    ''' <param name="ex">异常对象</param>
    ''' <param name="methodDesc">方法描述</param>
    ''' <param name="additionalInformation">附加信息</param>
    ''' <returns>出错信息内容</returns>
    Private Shared Function BuildErrorMessage(ByVal ex As Exception, ByVal methodDesc As String, ByVal additionalInformation As NameValueCollection) As String
        Dim errorMessage As New StringBuilder

        '如果抛出的是ACException类型的异常，则取其中记录的机器名和创建时间
        Dim machineName As String = Environment.MachineName
        Dim createdDateTime As DateTime = DateTime.Now

        ' For an ACException the values recorded at construction are used, so the log shows when
        ' and where the error arose, not when it was written. Other exceptions get the current
        ' machine and time.
        If TypeOf ex Is ACException Then
            machineName = CType(ex, ACException).MachineName
            createdDateTime = CType(ex, ACException).CreatedDateTime
        End If


        ' Index 1 is CRLF and 6 is a tab. A report therefore starts with a dashed line, then the
        ' time, machine and method description on one line, then the exception message on its own
        ' tab-indented line.
        errorMessage.AppendFormat("{0}{1}{2}在机器{3}上调用{4}方法时发生错误：{1}{6}{5}{1}", "------------------------------------------------------", ControlChars.CrLf, createdDateTime, machineName, methodDesc, ex.Message, ControlChars.Tab)


        'add the additional information into the error message
        If additionalInformation IsNot Nothing Then
            errorMessage.AppendFormat("附加信息：{0}", ControlChars.CrLf)
            ' Each entry becomes a tab, key=value and CRLF, in the collection's order; reading by
            ' position returns all values stored under a key, joined by commas.
            For i As Integer = 0 To additionalInformation.Count - 1
                errorMessage.AppendFormat("{3}{0}={1}{2}", additionalInformation.Keys(i), additionalInformation(i), ControlChars.CrLf, ControlChars.Tab)
            Next
        End If

        ' The stack trace comes last, framed by CRLFs, and is empty for an exception that was
        ' never thrown.
        errorMessage.AppendFormat("调用堆栈：{0}{1}{0}", ControlChars.CrLf, ex.StackTrace)

       

        Return errorMessage.ToString()
    End Function
End Class
