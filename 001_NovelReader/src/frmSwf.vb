Imports System.Windows.Forms
Imports System.Text
Imports System.Xml
Imports System.ComponentModel
Imports System.IO
Imports Downloader.Core
Imports System.Drawing.Drawing2D
Imports BSE.Windows

Public Class frmSwf : Inherits WeifenLuo.WinFormsUI.DockContent

    ''' <summary>
    ''' Holds the current Flash player. iniSwf disposes it and creates a fresh one each time, so
    ''' only one player lives in Panel1 at a time.
    ''' </summary>
    Dim myAxShockwaveFlash1 As AxShockwaveFlashObjects.AxShockwaveFlash = Nothing
    ''' <summary>
    ''' Names the per-page subfolder under swf\ in the application folder, which holds
    ''' monoslideshow.swf, the images folder and the XML files. It must be set before Load runs,
    ''' because Load reads value.xml from it.
    ''' </summary>
    Public mDaQiPageID As String = ""


    ''' <summary> 
    ''' 线程是否暂停 
    ''' </summary> 
    Private _IsPaused As Boolean = True

    ''' <summary> 
    ''' 是否发生错误 
    ''' </summary> 
    Private [error] As ErrorProvider

    ''' <summary>
    ''' 是否在做图片下载
    ''' </summary>
    ''' <remarks></remarks>
    Public mImage As String = ""
    ''' <summary>
    ''' Index into the "|"-separated mImage list of the next picture to handle. It is advanced
    ''' before a download starts, so during a download it equals the number of pictures started;
    ''' with mImage "a|b|c" the loop ends once it reaches 3.
    ''' </summary>
    Dim iImage As Integer = 0

    ''' <summary>
    ''' 是否取消
    ''' </summary>
    ''' <remarks></remarks>
    Public mCancel As Boolean = False

    ''' <summary>
    ''' Holds the slideshow's img elements, one per picture and each ending in a line break. Load
    ''' refills it from value.xml, and iniSwf and FormClosing write it back.
    ''' </summary>
    Private strSwfXml As String = ""

    Private Sub CloseallToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CloseallToolStripMenuItem.Click
        G_Main.CloseAllForm()
    End Sub

    Private Sub CloseallotherToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CloseallotherToolStripMenuItem.Click
        ' The form's Tag is the key passed on, so the creator must set it; if Tag is Nothing,
        ' ToString throws here.
        G_Main.CloseOtherForm(Me.Tag.ToString())
    End Sub

    Private Sub CloseToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub me_DockStateChanged(sender As Object, e As EventArgs) Handles MyBase.DockStateChanged
        ' A floated window is not kept: it is hidden, closed and disposed at once, so this form
        ' only lives docked.
        If Me.IsFloat Then
            '可以浮动，浮动状态下关闭
            G_Main.Focus()
            Me.Visible = False
            Me.Close()
            Me.Dispose()
            G_Main.Focus()
        End If
    End Sub

    Sub ToolStripButton1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton1.Click
        iniSwf()
    End Sub

    ''' <summary>
    ''' Called by refresh, a mode change, Load, full-screen viewing and after the 3rd, 9th and 16th
    ''' download start, so the slideshow grows as pictures arrive.
    ''' </summary>
    Sub iniSwf()
        If myAxShockwaveFlash1 IsNot Nothing Then
            myAxShockwaveFlash1.Dispose()
        End If

        ' Declared without a type, so the member calls below bind late and need Option Strict Off.
        Dim oControlObject
        oControlObject = New AxShockwaveFlashObjects.AxShockwaveFlash
        Panel1.Controls.Add(oControlObject)
        With oControlObject
            .Dock = DockStyle.Fill
            .Enabled = True
            ' Dock Fill overrides this Location and Size, so the player always covers the whole
            ' panel.
            .Location = New System.Drawing.Point(0, 25)
            .Name = "AxShockwaveFlash1"
            .Size = New System.Drawing.Size(756, 390)
            .TabIndex = 2
        End With
        myAxShockwaveFlash1 = oControlObject

        Try

            ' With an empty list no XML is written, and the player loads whatever
            ' monoslideshow.xml is already in the folder.
            If strSwfXml <> "" Then
                '存储图片列表xml文件
                My.Computer.FileSystem.WriteAllText(AppDomain.CurrentDomain.BaseDirectory & "swf\" & mDaQiPageID & "\value.xml", strSwfXml, False, System.Text.Encoding.Default)

                ' The template is picked by the display mode Tag, so swf\1.xml or swf\2.xml, and
                ' its [$Value] marker is replaced by the picture list.
                Dim s As String = My.Computer.FileSystem.ReadAllText(AppDomain.CurrentDomain.BaseDirectory & "swf\" & ToolStripDropDownButton1.Tag.ToString & ".xml", System.Text.Encoding.Default)

                s = s.Replace("[$Value]", strSwfXml)
                My.Computer.FileSystem.WriteAllText(AppDomain.CurrentDomain.BaseDirectory & "swf\" & mDaQiPageID & "\monoslideshow.xml", s, False, System.Text.Encoding.Default)
            End If

            ' This line sits inside the Try, so if any file write above fails, the exception is
            ' swallowed and Movie is not set.
            myAxShockwaveFlash1.Movie = AppDomain.CurrentDomain.BaseDirectory & "swf\" & mDaQiPageID & "\monoslideshow.swf"


        Catch ex As Exception
        End Try




        ' The placeholder picture is hidden once a player exists and is never shown again here.
        If PictureBox1.Visible Then
            PictureBox1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Hands the search this form and the page ID before it is started.
    ''' </summary>
    Sub getBaiduNewss()
        Dim newsdd = New BaiduGetNews()
        newsdd.mfrmSwf = Me
        newsdd.mPageID = mDaQiPageID
        newsdd.startRunBGSearch()
    End Sub

    ''' <summary> 
    ''' 开始下载文件 
    ''' </summary> 
    Public Sub stratDownFile()
        ' Entry to the download loop. It returns at once when the flag is False or the form is
        ' cancelled.
        If Not _IsPaused Then
            Exit Sub
        End If
        If mCancel Then
            Exit Sub
        End If

        ' Only one download runs at a time. The 500 ms timer and the completion event both
        ' re-enter here, and a call made while the downloader is busy does nothing.
        If Not downloader.IsRunning Then


            If iImage < mImage.Split("|"c).Length Then
                Timer1.Enabled = True

                Dim str As String = ""
                str = mImage.Split("|"c)(iImage)
                Dim dFolder As String = AppDomain.CurrentDomain.BaseDirectory & "swf\" & mDaQiPageID & "\"

                If Not Directory.Exists(dFolder) Then
                    Directory.CreateDirectory(dFolder)
                    File.Copy(AppDomain.CurrentDomain.BaseDirectory & "swf\" & "monoslideshow.swf", dFolder & "monoslideshow.swf")

                    Directory.CreateDirectory(dFolder & "images\")
                End If
                dFolder = dFolder & "images\"
                Dim strFile As String = Strings.Right(str, str.Length - str.LastIndexOf("/") - 1)
                If strFile.Trim <> "" And strSwfXml.IndexOf(strFile) = -1 Then
                    ' The title is the 1-based position, so the first picture, with iImage 0, gets
                    ' title "1".
                    strSwfXml = strSwfXml & "<img src=""" & strFile & """ title=""" + (iImage + 1).ToString + """ description=""""/>" & vbCrLf
                    ' A picture already on disk is skipped by advancing and recursing at once, so
                    ' a fully cached list is walked in one chain of calls.
                    If Not File.Exists(dFolder & strFile) Then


                        If str.ToLower.IndexOf("http://") > -1 Then
                            downloader.FileURL = str
                            downloader.DownloadPath = dFolder & strFile
                            iImage += 1
                            downloader.TryDownload()
                        Else
                            ' An address this loader can't fetch is passed over.
                            iImage += 1
                        End If
                        ' Rebuilding the player after the 3rd, 9th and 16th start shows the early
                        ' pictures before the whole list is done. The file just started may not be
                        ' on disk yet.
                        If iImage = 3 Or iImage = 9 Or iImage = 16 Then
                            iniSwf()
                        End If
                    Else
                        iImage += 1
                        stratDownFile()
                    End If

                Else

                    ' An empty file name ends the loop by stopping the timer.
                    _IsPaused = True
                    Timer1.Enabled = False

                End If
            Else

                ' When every entry has been handled, the timer stops and the progress bar is
                ' hidden.
                _IsPaused = True
                Timer1.Enabled = False

                If ToolStripProgressBar1.Visible Then
                    ToolStripProgressBar1.Visible = False
                End If

            End If

        End If


    End Sub

    Private delegate Sub UpdateStatusInvoker(successfull As Boolean, aborted As Boolean)
    Private Delegate Sub ParamMethodInvoker(ByVal fileSize As Long, ByVal progressValue As Long, ByVal message As String)
    Private Delegate Sub BooleanMethodInvoker(ByVal value As Boolean)

    ''' <summary>
    ''' Runs on the UI thread through Invoke and shows iImage, the number of downloads started, in
    ''' the toolbar label. DoEvents keeps the window responsive while this runs.
    ''' </summary>
    Private Sub UpdateProgress(ByVal bytesRead As Long, ByVal totalBytes As Long, ByVal message As String)


        If bytesRead > 0 AndAlso totalBytes > 0 Then
            Dim sizeKb As Integer = bytesRead / 1024

            Dim totalSizeKb As Integer = totalBytes / 1024

            Dim status As Integer = (bytesRead * 100) / totalBytes
            ToolStripLabel1.Text = " " + (iImage).ToString + " "
            Application.DoEvents()
        Else
            ' A zero or unknown size resets the bar to 0.
            Me.ToolStripProgressBar1.Value = 0
        End If
    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        ' Cancelling stops the timer, so no later tick re-enters the loop.
        If mCancel Then
            Timer1.Enabled = False
            Exit Sub
        End If
        stratDownFile()
    End Sub

    Private Sub downloader_DownloadCompleted(sender As System.Object, e As Downloader.Core.DownloadCompleteEventArgs) Handles downloader.DownloadCompleted
        ' On completion the flag is reset and the next picture is started at once, without waiting
        ' for a tick.
        _IsPaused = True
        stratDownFile()

    End Sub

    Private Sub downloader_DownloadError(sender As System.Object, e As Downloader.Core.DownloadErrorEventArgs) Handles downloader.DownloadError
    End Sub

    Private Sub downloader_DownloadProgressChanged(sender As System.Object, e As Downloader.Core.DownloadProgressEventArgs) Handles downloader.DownloadProgressChanged
        Try
            ' Progress events may arrive on another thread, so the update is marshalled with
            ' Invoke. Any exception it raises, for example once the form is disposed, is ignored.
            Me.Invoke(New ParamMethodInvoker(AddressOf UpdateProgress), e.BytesRead, e.TotalBytes, e.Message)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ToolStripDropDownButton1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripDropDownButton1.Click

    End Sub

    Private Sub ToolStripDropDownButton1_DropDownItemClicked(sender As System.Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripDropDownButton1.DropDownItemClicked
        ' Tag "2" selects the black mode; any other value, including "1", falls back to the white
        ' mode.
        ToolStripDropDownButton1.Tag = e.ClickedItem.Tag.ToString
        If ToolStripDropDownButton1.Tag.ToString = "2" Then
            Panel1.BackColor = Color.Black
            Label1.ForeColor = Color.White
            Label2.ForeColor = Color.Yellow
            Label3.ForeColor = Color.White
            ToolStripMenuItem2.Checked = False
            ToolStripMenuItem3.Checked = True
        Else
            Panel1.BackColor = Color.White
            Label1.ForeColor = Color.Black
            Label2.ForeColor = Color.LimeGreen
            Label3.ForeColor = Color.Black
            ToolStripMenuItem2.Checked = True
            ToolStripMenuItem3.Checked = False

        End If
        ' The mode is saved to settings, which Load reads back. The player is then rebuilt so it
        ' uses the matching template.
        My.Settings.ImageModel = ToolStripDropDownButton1.Tag.ToString
        iniSwf()

    End Sub

    Private Sub frmSwf_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Saving the list lets a reopened page rebuild its slideshow from value.xml in Load.
            If strSwfXml <> "" Then
                '存储图片列表xml文件
                My.Computer.FileSystem.WriteAllText(AppDomain.CurrentDomain.BaseDirectory & "swf\" & mDaQiPageID & "\value.xml", strSwfXml, False, System.Text.Encoding.Default)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmSwf_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        ' Restores the saved mode. Unlike the menu handler, this also colours PictureBox1.
        ToolStripDropDownButton1.Tag = My.Settings.ImageModel
        If ToolStripDropDownButton1.Tag.ToString = "2" Then
            Panel1.BackColor = Color.Black
            Label1.ForeColor = Color.White
            Label2.ForeColor = Color.Yellow
            Label3.ForeColor = Color.White
            ToolStripMenuItem2.Checked = False
            ToolStripMenuItem3.Checked = True
            PictureBox1.BackColor = Color.Black
        Else
            Panel1.BackColor = Color.White
            Label1.ForeColor = Color.Black
            Label2.ForeColor = Color.LimeGreen
            Label3.ForeColor = Color.Black
            ToolStripMenuItem2.Checked = True
            ToolStripMenuItem3.Checked = False
            PictureBox1.BackColor = Color.White
        End If

        ' A saved list means pictures were fetched before, so the player is built straight away.
        If System.IO.File.Exists(AppDomain.CurrentDomain.BaseDirectory & "swf\" & mDaQiPageID & "\value.xml") Then
            strSwfXml = My.Computer.FileSystem.ReadAllText(AppDomain.CurrentDomain.BaseDirectory & "swf\" & mDaQiPageID & "\value.xml", System.Text.Encoding.Default)
            iniSwf()
        End If
    End Sub

    Private Sub ToolStripButton2_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton2.Click
        Try
            System.Diagnostics.Process.Start("explorer.exe", AppDomain.CurrentDomain.BaseDirectory & "swf\" & mDaQiPageID & "\images\")
        Catch ex As Exception
            ' Any failure to start Explorer is reported through ShowStandardError instead of being
            ' ignored.
            ShowStandardError(ex, "")

        End Try
    End Sub

    Private Sub ToolStripButton3_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton3.Click
        ' The player field is Nothing until iniSwf has run, and then there is nothing to move.
        If myAxShockwaveFlash1 IsNot Nothing Then myAxShockwaveFlash1.Forward()
    End Sub

    Private Sub ToolStripButton4_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton4.Click
        ' Rebuilds the player first so the XML files are current before the modal full-screen
        ' dialog loads the same swf; the dialog is disposed after it closes.
        iniSwf()
        Dim fd = New frmSwfAll()
        fd.mImagePath = AppDomain.CurrentDomain.BaseDirectory & "swf\" & mDaQiPageID & "\monoslideshow.swf"
        fd.ShowDialog()
        fd.Dispose()
    End Sub

    Private Sub ToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem2.Click

    End Sub

End Class
