Imports System.Net
Imports System.Xml
''' <summary>
''' A hand-cursor picture box that shows one image ad picked at random from the ad server's list.
''' getAD starts a background DatabaseBackDo request with this control attached. getADDs stores the
''' returned XML and arms Timer1, whose tick parses it, downloads the chosen image, puts the link in
''' Tag and the title in the tooltip, and reveals the BookSearch panel. A click opens Tag with
''' IExplore.exe.
''' </summary>
Public Class ADPicture
    Inherits PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Private components As System.ComponentModel.IContainer
    Private adXml As String = ""
    Private adCount As Integer = 0
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Dim _BookSearch As BookSearch
    ''' <summary>
    ''' Must be set before the first tick; getXmdate reads Panel1 from it, and a missing value ends
    ''' in the tick's error handler.
    ''' </summary>
    Public Property mBookSearch() As BookSearch
        Get
            Return _BookSearch
        End Get
        Set(ByVal value As BookSearch)
            _BookSearch = value
        End Set
    End Property
    Sub New()
        Me.InitializeComponent()
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        AddHandler Click, AddressOf Me.PictureBox_Click
    End Sub

    Public Sub getAD()
        Dim d As New DatabaseBackDo
        d.mType = "getADPicture"
        d.mObject = Me
        If G_ADOK = False Then
            d.mUrl = "http://sdkexa.pcstars.com.cn/ntr?p=AD_PICTURE_ID_PLACEHOLDER*2*o*f*u"
        Else
            d.mUrl = "http://sdk.pcstars.com.cn/ntr?p=AD_PICTURE_ID_PLACEHOLDER*2*o*f*u"
        End If
        d.startRunBGSearch()
    End Sub

    Public Sub getADDs(ByVal XML As String)
        Try
            adXml = XML
            ' Only arms the timer; the XML is parsed on the next tick, 6 seconds after the first
            ' call and 30 seconds after later calls, since the tick raises the interval.
            Timer1.Enabled = True
        Catch ex As Exception
            ShowStandardError(ex, "getADDs")
            Timer1.Enabled = False
        End Try

    End Sub

    Private Sub PictureBox_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Until an ad has been loaded Tag is Nothing, so ToString throws and the click only
            ' reports the error.
            Dim url As String = browserUrl(Me.Tag.ToString)
            If url IsNot Nothing Then
                System.Diagnostics.Process.Start("IExplore.exe", url)
            End If
        Catch ex As Exception
            ShowStandardError(ex, "PictureBox_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the absolute form of an http or https link, and Nothing for relative links or any
    ''' other scheme such as file or javascript.
    ''' </summary>
    Private Shared Function browserUrl(ByVal link As String) As String
        Dim parsed As Uri = Nothing
        If Uri.TryCreate(link, UriKind.Absolute, parsed) AndAlso (parsed.Scheme = Uri.UriSchemeHttp OrElse parsed.Scheme = Uri.UriSchemeHttps) Then
            Return parsed.AbsoluteUri
        End If
        Return Nothing
    End Function
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 6000
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            ' Turning the timer off first makes each getADDs call produce one display; it stays
            ' off until getADDs runs again.
            Timer1.Enabled = False
            If Not Timer1.Interval = 30000 Then
                Timer1.Interval = 30000
            End If
            If Not adXml = "" Then
                getXmdate(adXml)
            End If
        Catch ex As Exception
            ShowStandardError(ex, "picADText")
            Timer1.Enabled = False
        End Try
    End Sub

    Sub getXmdate(ByVal Xml As String)
        Dim newNode As XmlNode
        Dim childNode As XmlNode
        Dim haveFind As Boolean
        If Not Xml.Substring(0, 1) = "<" Then
            Xml = Xml.Substring(1, Xml.Length - 1)
        End If
        Dim xc As New XmlDocument()
        ' With no resolver, LoadXml does not fetch external DTDs or entities.
        xc.XmlResolver = Nothing
        xc.LoadXml(Xml)
        ' 创建一个XML的数据结构节点
        Dim xn As XmlNode
        ' 查找某节点下的节点
        xn = xc.SelectSingleNode("//presult/ads")
        haveFind = False
        adCount = xn.ChildNodes.Count
        If adCount > 0 Then
            Dim rNum As Integer
            Dim rdNums As New Random()
            rNum = rdNums.Next(0, adCount)
            Dim rNum1 As Integer = 0
            For Each newNode In xn.ChildNodes
                If rNum1 = rNum Then
                    For Each childNode In newNode.ChildNodes
                        ' Tag names are compared case-insensitively; content is matched on Name,
                        ' which includes any prefix, while linkurl and title use LocalName.
                        If childNode.Name.ToUpper = "content".ToUpper Then
                            ' getUrlImage downloads synchronously on the UI thread and returns
                            ' Nothing on any failure; haveFind is set either way, so the panel is
                            ' revealed even when no image loaded.
                            Me.Image = getUrlImage(childNode.InnerText)
                            haveFind = True
                        ElseIf childNode.LocalName.ToUpper = "linkurl".ToUpper Then
                            Me.Tag = childNode.InnerText
                        ElseIf childNode.LocalName.ToUpper = "title".ToUpper Then
                            ToolTip1.SetToolTip(Me, childNode.InnerText)
                        End If
                    Next
                End If
                rNum1 = rNum1 + 1
            Next
            If haveFind Then
                If _BookSearch.Panel1.Visible = False Then
                    _BookSearch.Panel1.Visible = True
                End If
            End If
        End If
    End Sub
    Private Function getUrlImage(ByVal ImageUrl As String) As Image
        Dim pic As Image = Nothing
        Try
            Dim request As WebRequest = WebRequest.Create(ImageUrl)
            Dim response As WebResponse = request.GetResponse()
            Dim resStream As System.IO.Stream = response.GetResponseStream
            pic = Image.FromStream(resStream)
            resStream.Close()
        Catch ex As Exception
        End Try
        Return pic
    End Function
End Class
