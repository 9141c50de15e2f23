''' <summary>
''' Builds a stack of DataList entries inside the scrolling innerPanel from one delimited string.
''' addNew splits the string into records and parses each one into link text, a label, the excerpt
''' and a link target. The G_DataList counter is shared across calls, so control names stay unique.
''' It returns how many entries were added.
''' </summary>
Public Class NoteList
    ''' <summary>
    ''' 增加新内容
    ''' </summary>
    ''' <param name="Value">内容</param>
    ''' <param name="FromWeb">作者_书名</param>
    ''' <param name="FromWebLink">来源</param>
    Function addNew(ByVal Value As String, ByVal FromWeb As String, ByVal FromWebLink As String) As Integer
        Dim dataList As DataList
        Dim FilePath() As String
        Dim NameFrom() As String
        Dim V_Get As String
        Dim iCount As Integer = 0
        Dim values() As String
        Dim item As String
        Try
            values = Value.Split("▓"c)
            For Each item In values
                If item <> "" Then
                    dataList = New DataList()
                    dataList.Dock = DockStyle.Top
                    dataList.Name = "DataList" & G_DataList.ToString()
                    dataList.Height = 90
                    dataList.TabIndex = 0
                    dataList.PanelName = "DataList" & G_DataList.ToString()
                    dataList.PanelForm = Me
                    V_Get = item
                    ' A record needs three '◆' fields, and its first field needs four '|' parts; a
                    ' shorter record throws, which ends the loop at the catch while earlier
                    ' entries stay in the panel.
                    NameFrom = V_Get.Split("◆"c)
                    FilePath = NameFrom(0).Split("|"c)
                    ' For a header "a|b|c|d", the link reads "ab]" and Label1 reads "[cd".
                    dataList.LinkLabel1.Text = FilePath(0) & FilePath(1) & "]"
                    dataList.LinkLabel1.Tag = FromWebLink & NameFrom(1)
                    dataList.Label3.Text = NameFrom(2)

                    dataList.Label1.Text = "[" & FilePath(2) & FilePath(3)

                    dataList.LinkLabel2.Tag = FromWebLink
                    ' The test reads only FromWebLink, so every entry from one call gets the same
                    ' colour.
                    If FromWebLink.IndexOf("pashu") > -1 Or FromWebLink.IndexOf("bingdi") > -1 Then
                        dataList.Label1.ForeColor = Color.Red
                    End If
                    innerPanel.Controls.Add(dataList)
                    G_DataList = G_DataList + 1
                    iCount = iCount + 1

                End If
            Next
        Catch ex As Exception
            ShowStandardError(ex, "addNew")
        End Try
        Return iCount
    End Function
End Class
