Imports System.ComponentModel
Imports System.Windows.Forms

''' <summary>
''' Runs one queued job on a BackgroundWorker and hands its result back to the caller that asked for
''' it. The caller fills the public fields first, sets mType, then calls startRunBGSearch. DoWork
''' uses mType to choose a database insert, a query, a page download, a file read or a text build,
''' and stores the value in e.Result. The completion handler then switches on the same mType and
''' casts mForm or mObject to the matching window or helper. All fields persist between runs, so a
''' reused instance keeps old values unless the caller overwrites them.
''' </summary>
Public Class DatabaseBackDo

  Private m_AsyncWorkerSearch As New BackgroundWorker
  ''' <summary>
  ''' Picks the branch in both DoWork and the completion handler, so each job name must appear in
  ''' both Select blocks to do anything end to end.
  ''' </summary>
  Public mType As String = ""
  Public mName As String = ""
  Public mTable As String = ""
  Public mKey As String = ""
  Public mKeyValue As String = ""
  Public mUpdatefield As String = ""
  Public mUpdateValue As String = ""
  ''' <summary>
  ''' Two-dimensional value array passed unchanged to AddNew for the insert jobs.
  ''' </summary>
  Public mValue(,) As String = Nothing
  Public mSql As String = ""
  Public mForm As Form=Nothing
  Public mUrl As String=""
  Public mDVlist As DataGridView = Nothing
  Public mRow As Integer = 0
  ''' <summary>
  ''' Connection parameters for the "Re_Tuser_add" and "T_OnLine_Desk" inserts, which use these
  ''' instead of the shared sysParams.
  ''' </summary>
  Public sysParamsRe() As String
  Public mObject As Object = Nothing
  Public myChapUpdate As ChapUpdate = Nothing
  Public Sub New()

    iniBackGroundSearch()
  End Sub

  '-----------线程搜索------------
  Private Sub iniBackGroundSearch()
    m_AsyncWorkerSearch.WorkerReportsProgress = True
    m_AsyncWorkerSearch.WorkerSupportsCancellation = True
    AddHandler m_AsyncWorkerSearch.RunWorkerCompleted, AddressOf bwAsyncSearch_RunWorkerCompleted
    AddHandler m_AsyncWorkerSearch.DoWork, AddressOf bwAsyncSearch_DoWork
  End Sub

  Private Sub bwAsyncSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
    Try

      ' Any exception is caught below, so the completion handler then sees no error and a Nothing
      ' result.
      Dim worker As BackgroundWorker = TryCast(sender, BackgroundWorker)
      '定制后台所要执行的工作

      Select Case mType
        Case "add", "ChapUpdate_add", "DataMain_add"
          e.Result = DBBase.AppDB.AddNew(sysParams, mTable, mKey, mValue, True)
        Case "Re_Tuser_add","T_OnLine_Desk"
          e.Result = DBBase.AppDB.AddNew(sysParamsRe, mTable, mKey, mValue, True)
        Case "ChapUpdate_select", "frmNovelConetnt_select","getQuipDS", "getZuiBang"
          e.Result = DBBase.AppDB.getDataSet(sysParams, mSql)
        Case "frmNovelConetnt_getChap", "Niubb", "SinaSearch", "shulou", "frmNovelConetnt_getChapText","frmNovelConetnt_getChapTextValue"
          ' The URL decides the fetch: "douban" is checked before "shulou", so a URL containing
          ' both is read as UTF-8.
          If mUrl.IndexOf("douban") > -1 Then
            e.Result = GetSourceUtf8(mUrl)
          ElseIf mUrl.IndexOf("shulou") > -1 Then
            e.Result = modWeb.GetHtml(mUrl)
          Else
            e.Result = modWeb.GetSourceHtml(mUrl)
          End If
        Case "shulou1"
          ' "shulou1" always uses GetSourceHtml, whatever the URL contains.
          e.Result = modWeb.GetSourceHtml(mUrl)
        Case "getADText", "getADPicture", "getADFlash"
          e.Result = GetSourceUtf8(mUrl)
        Case "ChapDownload_update"
          e.Result = Database.update_Table(mTable, mKey, mKeyValue, mUpdatefield, mUpdateValue)
        Case "saveChapContent"
          e.Result = getChapContent()
        Case "getFileContent"
          ' Decodes the file with the system's default ANSI code page, not UTF-8.
          e.Result = My.Computer.FileSystem.ReadAllText(mName, System.Text.Encoding.Default)
        Case "frmWebRead"
          ' The form's own loader runs here on the background thread, and its return value becomes
          ' the result.
          Dim frm1 As frmWebRead = mForm
          e.Result = frm1.getInidata
        Case "frmWebReadNext"
          Dim frm1 As frmWebRead = mForm
          e.Result = frm1.getNextContent
      End Select

    Catch ex As Exception
      ShowStandardError(ex, "bwAsyncSearch_DoWork AutoUpdate")
    End Try

  End Sub

  Public Sub startRunBGSearch()
    Try
      ' If a run is in progress, this call only requests cancellation and does not start a new
      ' one, so the caller must call again after completion to queue fresh work.
      If m_AsyncWorkerSearch.IsBusy Then
        m_AsyncWorkerSearch.CancelAsync()
      Else
        m_AsyncWorkerSearch.RunWorkerAsync()
      End If
    Catch ex As Exception
      ShowStandardError(ex, "startRunBGSearch")
    End Try
  End Sub

  Private Sub bwAsyncSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
    Try
      If e.Error IsNot Nothing Then
        MessageBox.Show(e.Error.Message)
      ElseIf e.Cancelled Then
      Else
        Select Case mType

          Case "add"
            ' The insert result is expected to be a DataSet whose first table's first row holds
            ' the new BC_ID, which is written into the "id" cell of row mRow.
            mDVlist.Rows(mRow).Cells("id").Value = CType(e.Result, DataSet).Tables(0).Rows(0).Item("BC_ID").ToString
          Case "DataMain_add"
            ' A DataMain save inserts many chapters at once. Each new BC_ID goes to the grid row
            ' with the same sort key, so the next save skips the rows stored here.
            For Each dr As DataRow In CType(e.Result, DataSet).Tables(0).Rows
              For Each row As DataGridViewRow In mDVlist.Rows
                If row.Cells("sort").Value.ToString = dr.Item("BC_SORT").ToString Then row.Cells("id").Value = dr.Item("BC_ID").ToString
              Next
            Next
          Case "ChapUpdate_select" '章节更新列表数据
            ' mUpdate is reset to 0 before the list is rebuilt from the query result.
            myChapUpdate.mUpdate = 0
            myChapUpdate.getList(e.Result)
          Case "frmNovelConetnt_select" 'frmNovelConetnt列数据
            Dim frms1 As frmNovelConetnt = mForm
            frms1.getDVlistData(e.Result)

          Case "frmNovelConetnt_getChap"
            Dim frms As frmNovelConetnt = mForm
            frms.getNewChap(e.Result.ToString)
          Case "frmNovelConetnt_getChapText"
            Dim m As getAllTextChap = mObject
            m.getNewChap(e.Result.ToString)
          Case "frmNovelConetnt_getChapTextValue"
            Dim m As getAllTextChap = mObject
            m.getTextContent(e.Result.ToString)
          Case "getQuipDS"
            G_Main.getQuip(e.Result)
          Case "getZuiBang"
            G_Main.mZuiAiBang = e.Result
          Case "ChapUpdate_add"
            Try
              '保存后数据追加到列表尾
              Dim frms As frmNovelConetnt = mForm
              Dim ds As DataSet = e.Result
              If ds Is Nothing Then
              ElseIf ds.Tables(0).Rows.Count > 0 Then
                ' The current cell moves to the last existing row before any new rows are
                ' appended.
                frms.DVList.CurrentCell = frms.DVList.Rows(frms.DVList.RowCount - 1).Cells(1)
                Dim bf As New Font(frms.DVList.DefaultCellStyle.Font, FontStyle.Bold)

                ' Each inserted chapter row is appended in the grid's column order, so the object
                ' array must keep the same field order as the grid's columns.
                For Each dr As DataRow In ds.Tables(0).Rows

                  '11.20增加
                  If dr.Item("BC_CONTENT").ToString = "" Then
                    ' A chapter with empty content always gets image 2. Otherwise the image index
                    ' comes from BC_FLAG, so flag "1" shows image 1.
                    frms.DVList.Rows.Add(New Object() {frms.ImageListFlag.Images(2), dr.Item("BC_TITLE").ToString, dr.Item("BC_SIZE").ToString, CType(dr.Item("BC_SCROE").ToString, Integer), dr.Item("BC_DATE").ToString, dr.Item("BC_BOLD").ToString, dr.Item("BC_SORT").ToString, dr.Item("BC_LINK").ToString, dr.Item("BC_STATUS").ToString, dr.Item("BC_CONTENT").ToString, dr.Item("BC_FLAG").ToString, dr.Item("BC_ID").ToString})
                  Else
                    frms.DVList.Rows.Add(New Object() {frms.ImageListFlag.Images(CInt(dr.Item("BC_FLAG").ToString)), dr.Item("BC_TITLE").ToString, dr.Item("BC_SIZE").ToString, CType(dr.Item("BC_SCROE").ToString, Integer), dr.Item("BC_DATE").ToString, dr.Item("BC_BOLD").ToString, dr.Item("BC_SORT").ToString, dr.Item("BC_LINK").ToString, dr.Item("BC_STATUS").ToString, dr.Item("BC_CONTENT").ToString, dr.Item("BC_FLAG").ToString, dr.Item("BC_ID").ToString})
                  End If

                  ' Any BC_BOLD other than "0" makes the whole row bold, and any BC_FLAG other
                  ' than "0" makes its text red.
                  If dr.Item("BC_BOLD").ToString <> "0" Then
                    frms.DVList.Rows(frms.DVList.RowCount - 1).DefaultCellStyle.Font = bf
                  End If
                  If dr.Item("BC_FLAG").ToString <> "0" Then
                    frms.DVList.Rows(frms.DVList.RowCount - 1).DefaultCellStyle.ForeColor = Color.Red
                  End If

                Next
                ' The header count includes old and new rows. For example, 40 rows plus 3 added
                ' shows 43.
                frms.DVList.Columns(1).HeaderText = "章节列表 共 " & frms.DVList.RowCount.ToString & " 章"
                ' Once the new rows are in the grid, a ChapDownload run starts over them with the
                ' form's book id, grid, progress bar and URL.
                Dim m As New ChapDownload
                m.BOOKID = frms.BOOKID
                m.DVList = frms.DVList
                m.UpForm = frms
                m.PBar = frms.ProgressBar1
                m.URL = frms.URL
                m.startRunBGSearch()

              End If
            Catch ex As Exception
              ShowStandardError(ex, "ChapUpdate_add")
            End Try
          Case "saveChapContent"
            Dim mText As String = e.Result.ToString
            Dim frms As frmNovelConetnt = mForm
            frms.saveBook(mText)
          Case "getFileContent"
            Dim frms As frmBookSplit = mForm
            frms.RichTextBox1.Text = e.Result.ToString
            frms.PictureBox2.Visible = False
            ' The split routine runs as soon as the text is loaded, with the loading picture
            ' already hidden.
            frms.Button1_Click(Nothing, Nothing)
          Case "Niubb"
            Dim frms As Search_Niubb = mObject
            frms.getBookInfo(e.Result.ToString)
          Case "SinaSearch"
            Dim frms As SinaSearch = mObject
            frms.getBookInfo(e.Result.ToString)
          Case "shulou", "shulou1"
            Dim frms As shulouSearch = mObject
            frms.getBookInfo(e.Result.ToString)
          Case "getADText"
            Dim frms As ADText = mObject
            frms.getADDs(e.Result.ToString)
          Case "getADPicture"
            Dim frms As ADPicture = mObject
            frms.getADDs(e.Result.ToString)
          Case "getADFlash"
            ' Flash ads go to a shared method instead of an instance in mObject.
            ADGetFlash.getADDsFlash(e.Result.ToString)
          Case "frmWebRead"
            Dim frms As frmWebRead = mForm
            frms.getStartRead()

        End Select
      End If
    Catch ex As Exception
      ShowStandardError(ex, "bwAsyncSearch_RunWorkerCompleted")
    End Try
  End Sub

  ''' <summary>
  ''' Builds the whole book as one string from mDVlist. For each row it writes "title ( word count
  ''' )", the content, a blank line and a dashed separator. A row titled "A" with 字数 "1200" begins
  ''' "A ( 1200 )".
  ''' </summary>
  Private Function getChapContent() As String
    Dim strBook As String = ""
    Try
      ' An empty grid returns an empty string.
      If mDVlist.RowCount > 0 Then
        For i = 0 To mDVlist.RowCount - 1
          strBook = strBook & mDVlist.Rows(i).Cells("标题").Value.ToString & " ( " & mDVlist.Rows(i).Cells("字数").Value.ToString & " )" & vbCrLf
          strBook = strBook & mDVlist.Rows(i).Cells("content").Value.ToString & vbCrLf & vbCrLf
          strBook = strBook & "----------------------------------------------------------------------------------------------------------------" & vbCrLf
        Next
      End If
    Catch ex As Exception
      ' If a cell fails partway through, the text built so far is still returned.
      ShowStandardError(ex, "TxtBookToolStripMenuItem_Click")
    End Try
    Return strBook
  End Function
End Class
