Imports System.Xml
''' <summary>
''' Fetches the Flash ad list and pops up one randomly chosen ad. getADFlash starts a background
''' DatabaseBackDo request. getADDsFlash takes the returned XML, keeps it in adXml and parses it at
''' once. getXmdateFlash then picks one child of presult/ads and opens an ADFlash form for it.
''' </summary>
Module ADGetFlash
    Private adXml As String = ""
    Private adCount As Integer = 0

    Public Sub getADFlash()
        Dim d As New DatabaseBackDo
        d.mType = "getADFlash"
        ' G_ADOK picks which of two ad-server hosts is asked; the request runs in the background,
        ' so this returns before any ad is shown.
        If G_ADOK = False Then
            d.mUrl = "http://sdkexa.pcstars.com.cn/ntr?p=AD_FLASH_ID_PLACEHOLDER*3*o*f*u"
        Else
            d.mUrl = "http://sdk.pcstars.com.cn/ntr?p=AD_FLASH_ID_PLACEHOLDER*3*o*f*u"
        End If
        d.startRunBGSearch()
    End Sub

    Public Sub getADDsFlash(ByVal XML As String)
        Try
            adXml = XML
            getXmdateFlash(adXml)
        Catch ex As Exception
            ShowStandardError(ex, "getADDs")
        End Try

    End Sub

    Private Sub getXmdateFlash(ByVal Xml As String)
        Dim newNode As XmlNode
        Dim childNode As XmlNode
        Dim haveFind As Boolean
        ' Drops one leading character, such as a byte-order mark, when the text does not start
        ' with '<'. An empty string throws here, and getADDsFlash reports it.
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
            Dim rdNums As New Random()
            ' Next excludes its upper bound, so every ad can be picked.
            rNum = rdNums.Next(0, adCount)
            Dim rNum1 As Integer = 0

            Dim vcontent As String = ""
            Dim vLinkUrl As String = ""
            Dim vTitle As String = ""
            For Each newNode In xn.ChildNodes
                If rNum1 = rNum Then
                    For Each childNode In newNode.ChildNodes
                        If childNode.Name.ToUpper = "content".ToUpper Then
                            vcontent = childNode.InnerText
                            haveFind = True
                        ElseIf childNode.LocalName.ToUpper = "linkurl".ToUpper Then
                            vLinkUrl = childNode.InnerText
                        ElseIf childNode.LocalName.ToUpper = "title".ToUpper Then
                            vTitle = childNode.InnerText
                        End If
                    Next
                End If
                rNum1 = rNum1 + 1
            Next
            ' An ad without a content element is never shown. Show comes before iniSwf so the
            ' Flash control is created on a live form.
            If haveFind Then
                Dim adFlash As New ADFlash
                adFlash.Text = vTitle
                adFlash.Show()
                adFlash.iniSwf(vcontent)
            End If
        End If
    End Sub
End Module
