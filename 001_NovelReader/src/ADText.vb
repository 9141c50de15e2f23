Imports System.Xml
''' <summary>
''' A link label that rotates text ads from the ad server and also feeds one ad into the main
''' window's status strip. getADText starts a background DatabaseBackDo request. getADDs stores the
''' returned XML and starts Timer1, which re-parses the same XML on every tick. Each parse picks two
''' ads independently, one for this label and one for G_Main's status labels. A click is logged once
''' per link per day in My.Settings.ADClick before the browser opens.
''' </summary>
Public Class ADText
    Inherits LinkLabel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Private components As System.ComponentModel.IContainer
    Private adXml As String = ""
    Private adCount As Integer = 0
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Dim _BookSearch As BookSearch

    ''' <summary>
    ''' Must be set before the first tick; getXmdate reveals AdText1 and Label2 through it.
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
        AddHandler LinkClicked, AddressOf Me.LinkLabel_Click
    End Sub
    ''' <summary>
    ''' 获取Ad的元素
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub getADText()
        Dim d As New DatabaseBackDo
        d.mType = "getADText"
        d.mObject = Me
        If G_ADOK = False Then
            d.mUrl = "http://sdkexa.pcstars.com.cn/ntr?p=AD_TEXT_ID_PLACEHOLDER*1*o*f*u"
        Else
            d.mUrl = "http://sdk.pcstars.com.cn/ntr?p=AD_TEXT_ID_PLACEHOLDER*1*o*f*u"
        End If
        d.startRunBGSearch()
    End Sub

    Public Sub getADDs(ByVal XML As String)
        Try
            adXml = XML
            ' The first tick comes 6 seconds later; the timer then keeps running every 16 seconds,
            ' so the ad can change on each tick until getADDs replaces the list.
            Timer1.Enabled = True
        Catch ex As Exception
            ShowStandardError(ex, "getADDs")
        End Try

    End Sub

    Private Sub LinkLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Each entry is the link, then the day as yyyyMMdd, then '|', so a link is stored at
            ' most once a day; the check is a plain substring search. The entry is written before
            ' the link is validated, so links that are not opened are recorded too. Before any ad
            ' loads, Tag is Nothing and the click only reports an error.
            If My.Settings.ADClick.IndexOf(Me.Tag.ToString & Format(Now, "yyyyMMdd")) = -1 Then
                My.Settings.ADClick = My.Settings.ADClick & Me.Tag.ToString & Format(Now, "yyyyMMdd") & "|"
            End If
            Dim url As String = browserUrl(Me.Tag.ToString)
            If url IsNot Nothing Then
                System.Diagnostics.Process.Start("IExplore.exe", url)
            End If
        Catch ex As Exception
            ShowStandardError(ex, "ADText")
        End Try
    End Sub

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
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 6000
        Me.ResumeLayout(False)

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            ' The timer is left running here, so parsing repeats every 16 seconds.
            If Not Timer1.Interval = 16000 Then
                Timer1.Interval = 16000
            End If
            If Not adXml = "" Then
                getXmdate(adXml)
            End If
        Catch ex As Exception
            ShowStandardError(ex, "ADText")
            Timer1.Enabled = False
        End Try
    End Sub

    Sub getXmdate(ByVal Xml As String)
        ' Every failure below, including an empty reply or a missing presult/ads node, is
        ' swallowed here, so the tick's handler never sees it.
        Try
            Dim newNode As XmlNode
            Dim childNode As XmlNode
            Dim haveFind As Boolean
            ' Drops one leading character, such as a byte-order mark, when the reply does not
            ' start with '<'.
            If Not Xml.Substring(0, 1) = "<" Then
                Xml = Xml.Substring(1, Xml.Length - 1)
            End If
            Dim xc As New XmlDocument()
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
                Dim rd As New Random()
                ' rNum picks the ad for this label and rNum1 the ad for the status strip; both may
                ' land on the same ad.
                rNum = rd.Next(0, adCount)
                Dim rNum1 As Integer
                Dim rd1 As New Random()
                rNum1 = rd1.Next(0, adCount)
                Dim rNum2 As Integer = 0
                Dim rNum3 As Integer = 0

                For Each newNode In xn.ChildNodes
                    If rNum2 = rNum Then
                        For Each childNode In newNode.ChildNodes
                            If childNode.Name.ToUpper = "content".ToUpper Then
                                Me.Text = childNode.InnerText
                                haveFind = True
                            ElseIf childNode.LocalName.ToUpper = "linkurl".ToUpper Then
                                Me.Tag = childNode.InnerText
                            ElseIf childNode.LocalName.ToUpper = "title".ToUpper Then
                                ToolTip1.SetToolTip(Me, childNode.InnerText)
                            End If
                        Next
                    End If
                    rNum2 = rNum2 + 1
                    ' The status-strip ad puts its content and title on ToolStripStatusLabel and
                    ' its link on ToolStripStatusLabel5's Tag.
                    If rNum3 = rNum1 Then
                        For Each childNode In newNode.ChildNodes
                            If childNode.Name.ToUpper = "content".ToUpper Then
                                G_Main.ToolStripStatusLabel.Text = childNode.InnerText
                                haveFind = True
                            ElseIf childNode.LocalName.ToUpper = "linkurl".ToUpper Then
                                G_Main.ToolStripStatusLabel5.Tag = childNode.InnerText
                            ElseIf childNode.LocalName.ToUpper = "title".ToUpper Then
                                G_Main.ToolStripStatusLabel.ToolTipText = childNode.InnerText
                            End If
                        Next
                    End If
                    rNum3 = rNum3 + 1
                Next
                ' haveFind is set when either pick has content; AdText1 and Label2 are revealed
                ' together, and only while AdText1 is hidden.
                If haveFind Then
                    If _BookSearch.AdText1.Visible = False Then
                        _BookSearch.AdText1.Visible = True
                        _BookSearch.Label2.Visible = True
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
