' Defines an application exception whose text is mostly looked up by error code through
' ResourceCenter.ReadErrorMessage. Extra text can be trimmed and joined before or after that text,
' or values can be formatted into its placeholders. Every constructor records the machine name,
' and a field initializer stamps the creation time; ApplicationLog.BuildErrorMessage reads both
' back when it writes the log. The message and inner exception live in private fields, which the
' overridden Message and the shadowed InnerException return. GetObjectData and the protected
' constructor carry all five fields through serialization under matching key names.
Imports System.Runtime.Serialization
Imports System.Collections.Specialized
''' <summary>
''' 人事异常异常类
''' </summary>
<Serializable()>
Public Class ACException
   Inherits ApplicationException

   Private m_message As String

   Private m_innerException As Exception

   Private m_machineName As String

   ''' <summary>
   ''' Set by the field initializer when the instance is built; the serialization constructor
   ''' overwrites it with the stored value, so a deserialized exception keeps its original time.
   ''' </summary>
   Private m_createdDateTime As DateTime = DateTime.Now

   ''' <summary>
   ''' Starts as an empty collection; the AdditionalInformation property hands out this same
   ''' instance, so callers add entries to it directly.
   ''' </summary>
   Private m_additionalInformation As NameValueCollection = New NameValueCollection()

   ''' <summary>
   ''' 根据错误Message创建一个ACException实例
   ''' </summary>
   ''' <param name="errorMessage">错误Message</param>
   Public Sub New(ByVal errorMessage As String)
      ' The base class gets no message here; Message is overridden to return m_message, so the
      ' text is seen only through that override.
      Me.InitializeEnvironmentInformation()
      Me.m_message = errorMessage
   End Sub


   ''' <summary>
   ''' 根据错误消息代码创建一个ACException实例
   ''' </summary>
   ''' <param name="sysParams">系统参数</param>
   ''' <param name="errorCode">消息代码</param>
   Public Sub New(ByVal sysParams As String(), ByVal errorCode As String)
      Me.InitializeEnvironmentInformation()
      Me.m_message = ResourceCenter.ReadErrorMessage(sysParams, errorCode)
   End Sub

   ''' <summary>
   ''' 根据错误消息代码及附加的ErrorMessage创建一个ACException实例
   ''' </summary>
   ''' <param name="sysParams">系统参数</param>
   ''' <param name="errorCode">消息代码</param>
   ''' <param name="errorMessage">附加的错误消息</param>
   ''' <param name="isPrefix">附加的错误消息放置在最前面（true），或者最后面（false）</param>
   Public Sub New(ByVal sysParams As String(), ByVal errorCode As String, ByVal errorMessage As String, ByVal isPrefix As Boolean)
      Me.InitializeEnvironmentInformation()
      Me.m_message = ResourceCenter.ReadErrorMessage(sysParams, errorCode)
      ' A Nothing message becomes an empty string so that Trim can be called; the coded message is
      ' then used alone.
      If errorMessage Is Nothing Then
         errorMessage = String.Empty
      End If
      If isPrefix Then
         ' Trim removes spaces at both ends and no separator is inserted: errorMessage " Row 3: "
         ' with coded text "Name required" gives "Row 3:Name required".
         Me.m_message = errorMessage.Trim() & Me.m_message
      Else
         Me.m_message = Me.m_message & errorMessage.Trim()
      End If
   End Sub

   ''' <summary>
   ''' 根据错误消息代码附加的ErrorMessage创建一个ACException实例
   ''' </summary>
   ''' <param name="sysParams">系统参数</param>
   ''' <param name="errorCode">消息代码</param>
   ''' <param name="prefixErrorMessage">前缀错误消息</param>
   ''' <param name="suffixErrorMessage">后缀错误消息</param>
   Public Sub New(ByVal sysParams As String(), ByVal errorCode As String, ByVal prefixErrorMessage As String, ByVal suffixErrorMessage As String)
      Me.InitializeEnvironmentInformation()
      If prefixErrorMessage Is Nothing Then
         prefixErrorMessage = String.Empty
      End If
      If suffixErrorMessage Is Nothing Then
         suffixErrorMessage = String.Empty
      End If
      Me.m_message = ResourceCenter.ReadErrorMessage(sysParams, errorCode)
      ' Both parts are trimmed and joined without spaces; when the code is not in the XML, the
      ' fallback text from ReadErrorMessage sits between them instead.
      Me.m_message = prefixErrorMessage.Trim() & Me.m_message & suffixErrorMessage.Trim()
   End Sub

   ''' <summary>
   ''' 根据错误消息代码及一个Exception对象创建一个ACException实例
   ''' </summary>
   ''' <param name="sysParams">系统参数</param>
   ''' <param name="errorCode">消息代码</param>
   ''' <param name="innerException">异常对象</param>
   Public Sub New(ByVal sysParams As String(), ByVal errorCode As String, ByVal innerException As Exception)
      ' Passing innerException to the base fills Exception.InnerException as well as the shadowed
      ' property backed by m_innerException.
      MyBase.New(Nothing, innerException)
      Me.InitializeEnvironmentInformation()
      Me.m_message = ResourceCenter.ReadErrorMessage(sysParams, errorCode)
      Me.m_innerException = innerException
   End Sub

   ''' <summary>
   ''' 根据错误消息代码，附加的ErrorMessage及一个Exception对象创建一个ACException实例
   ''' </summary>
   ''' <param name="sysParams">系统参数</param>
   ''' <param name="errorCode">消息代码</param>
   ''' <param name="errorMessage">附加的ErrorMessage</param>
   ''' <param name="isPrefix">附加的错误消息放置在最前面（true），或者最后面（false）</param>
   ''' <param name="innerException">异常对象</param>
   Public Sub New(ByVal sysParams As String(), ByVal errorCode As String, ByVal errorMessage As String, ByVal isPrefix As Boolean, ByVal innerException As Exception)
      MyBase.New(Nothing, innerException)
      Me.InitializeEnvironmentInformation()
      Me.m_message = ResourceCenter.ReadErrorMessage(sysParams, errorCode)
      If errorMessage Is Nothing Then
         errorMessage = String.Empty
      End If
      If isPrefix Then
         Me.m_message = errorMessage.Trim() & Me.m_message
      Else
         Me.m_message = Me.m_message & errorMessage.Trim()
      End If
      Me.m_innerException = innerException
   End Sub

   ''' <summary>
   ''' 根据错误消息代码，附加的ErrorMessage及一个Exception对象创建一个ACException实例
   ''' </summary>
   ''' <param name="sysParams">系统参数</param>
   ''' <param name="errorCode">消息代码</param>
   ''' <param name="prefixErrorMessage">前缀错误消息</param>
   ''' <param name="suffixErrorMessage">后缀错误消息</param>
   ''' <param name="innerException">异常对象</param>
   Public Sub New(ByVal sysParams As String(), ByVal errorCode As String, ByVal prefixErrorMessage As String, ByVal suffixErrorMessage As String, ByVal innerException As Exception)
      MyBase.New(Nothing, innerException)
      Me.InitializeEnvironmentInformation()
      If prefixErrorMessage Is Nothing Then
         prefixErrorMessage = String.Empty
      End If
      If suffixErrorMessage Is Nothing Then
         suffixErrorMessage = String.Empty
      End If
      Me.m_message = ResourceCenter.ReadErrorMessage(sysParams, errorCode)
      Me.m_message = prefixErrorMessage.Trim() & Me.m_message & suffixErrorMessage.Trim()
      Me.m_innerException = innerException
   End Sub

   ''' <summary>
   ''' 序列化ACException实例
   ''' </summary>
   ''' <param name="info">序列化信息</param>
   ''' <param name="context">流上下文</param>
   Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      ' Reads back the keys written by GetObjectData; renaming a key on only one side makes
      ' GetString or GetValue fail during deserialization.
      MyBase.New(info, context)
      Me.m_message = info.GetString("m_message")
      Me.m_innerException = CType(info.GetValue("m_innerException", GetType(Exception)), Exception)
      Me.m_machineName = info.GetString("m_machineName")
      Me.m_createdDateTime = CDate(info.GetValue("m_createdDateTime", GetType(DateTime)))
      Me.m_additionalInformation = CType(info.GetValue("m_additionalInformation", GetType(NameValueCollection)), NameValueCollection)
   End Sub

   ''' <summary>
   ''' 根据错误消息代码创建一个ACException实例
   ''' </summary>
   ''' <param name="sysParams">系统参数</param>
   ''' <param name="errorCode">消息代码</param>
   ''' <param name="infoArray">置换错误消息代码的一组信息</param>
   ''' <remarks>传入infoArray必须严格匹配信息中置换位</remarks>
   <System.ComponentModel.Description("传入infoArray必须严格匹配信息中置换位")>
   Public Sub New(ByVal sysParams As String(), ByVal errorCode As String, ByVal ParamArray infoArray As Object())
      Me.InitializeEnvironmentInformation()
      ' The looked-up text is a composite format string, so infoArray must supply an argument for
      ' every placeholder index it uses. A missing one makes String.Format throw FormatException,
      ' and braces meant literally must be doubled in the XML text.
      Me.m_message = String.Format(ResourceCenter.ReadErrorMessage(sysParams, errorCode), infoArray)
   End Sub

   ''' <summary>
   ''' The single value fills placeholder {0}; any higher placeholder index in the text makes
   ''' String.Format throw FormatException.
   ''' </summary>
   Public Sub New(ByVal sysParams As String(), ByVal errorCode As String, ByVal info As Object)
	  Me.InitializeEnvironmentInformation()
	  Me.m_message = String.Format(ResourceCenter.ReadErrorMessage(sysParams, errorCode), info)
   End Sub

   ''' <summary>
   ''' 重写ISerializable接口的GetObjectData函数
   ''' </summary>
   ''' <param name="info">序列化信息</param>
   ''' <param name="context">流上下文</param>
   Public Overrides Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      ' Own fields are added before the base data, under the key strings the protected
      ' serialization constructor reads.
      info.AddValue("m_message", Me.m_message, GetType(String))
      info.AddValue("m_innerException", Me.m_innerException, GetType(Exception))
      info.AddValue("m_machineName", Me.m_machineName, GetType(String))
      info.AddValue("m_createdDateTime", Me.m_createdDateTime, GetType(DateTime))
      info.AddValue("m_additionalInformation", Me.m_additionalInformation, GetType(NameValueCollection))
      MyBase.GetObjectData(info, context)
   End Sub

   ''' <summary>
   ''' 获取错误消息
   ''' </summary>
   ''' <value>错误消息</value>
   Public Overrides ReadOnly Property Message() As String
      Get
         ' Returns the text built by the constructor instead of the base class message.
         Return Me.m_message
      End Get
   End Property

   ''' <summary>
   ''' 获取内部发生的异常
   ''' </summary>
   ''' <value>内部发生的异常</value>
   Public Shadows ReadOnly Property InnerException() As Exception
      Get
         ' This property shadows the base one, so code that holds the object as Exception reads
         ' the base InnerException. The constructors that take innerException set both to the same
         ' object; the others leave both Nothing.
         Return Me.m_innerException
      End Get
   End Property

   ''' <summary>
   ''' 获取创建ACException实例的机器名
   ''' </summary>
   ''' <value>创建ACException实例的机器名</value>
   Public ReadOnly Property MachineName() As String
      Get
         Return Me.m_machineName
      End Get
   End Property

   ''' <summary>
   ''' 获取创建ACException实例的的日期与时间
   ''' </summary>
   ''' <value>创建ACException实例的的日期与时间</value>
   Public ReadOnly Property CreatedDateTime() As DateTime
      Get
         Return Me.m_createdDateTime
      End Get
   End Property

   ''' <summary>
   ''' 获取附加信息
   ''' </summary>
   ''' <value>附加信息</value>
   Public ReadOnly Property AdditionalInformation() As NameValueCollection
      Get
         Return Me.m_additionalInformation
      End Get
   End Property

   ''' <summary>
   ''' 初始化环境信息（如计算机名，应用程序名等）
   ''' </summary>
   Private Sub InitializeEnvironmentInformation()
      ' Called first in every public constructor, so MachineName names the machine where the
      ' exception was created, not where it is later logged or deserialized.
      Me.m_machineName = Environment.MachineName
   End Sub

End Class
