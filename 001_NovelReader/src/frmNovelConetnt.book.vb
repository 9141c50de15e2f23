Imports System.Data.OleDb

Partial Public Class frmNovelConetnt
    Inherits WeifenLuo.WinFormsUI.DockContent

    ''' <summary>
    ''' BOOKID steers frmNovelConetnt_Load: an empty value means the chapter list is fetched from
    ''' URL, "opentxt" skips loading a stored list, and any other value loads one through getListDo.
    ''' saveRead also uses it as the B_ID key when saving the position.
    ''' </summary>
    Public Property BOOKID() As String
        Get
            Return _BOOK_ID
        End Get
        Set(ByVal value As String)
            _BOOK_ID = value
        End Set
    End Property
    Public Property SameLink() As String
        Get
            Return _SameLink
        End Get
        Set(ByVal value As String)
            _SameLink = value
        End Set
    End Property
    Public Property Title() As String
        Get
            Return _Title
        End Get
        Set(ByVal value As String)
            _Title = value
        End Set
    End Property
    Public Property Author() As String
        Get
            Return _Author
        End Get
        Set(ByVal value As String)
            _Author = value
        End Set
    End Property
    Public Property NewChap() As String
        Get
            Return _NewChap
        End Get
        Set(ByVal value As String)
            _NewChap = value
        End Set
    End Property
    Public Property NewTime() As String
        Get
            Return _NewTime
        End Get
        Set(ByVal value As String)
            _NewTime = value
        End Set
    End Property
    Public Property BigType() As String
        Get
            Return _BigType
        End Get
        Set(ByVal value As String)
            _BigType = value
        End Set
    End Property
    Public Property Type() As String
        Get
            Return _Type
        End Get
        Set(ByVal value As String)
            _Type = value
        End Set
    End Property
    ''' <summary>
    ''' URL is only consulted when BOOKID is empty. getNewChap also passes it to getBookChap
    ''' together with the fetched text.
    ''' </summary>
    Public Property URL() As String
        Get
            Return _URL
        End Get
        Set(ByVal value As String)
            _URL = value
        End Set
    End Property
    Public Property DoWith() As String
        Get
            Return _DoWith
        End Get
        Set(ByVal value As String)
            _DoWith = value
        End Set
    End Property


    ''' <summary>
    ''' Both timers are disabled first so that no more Tick events arrive while the position is
    ''' saved and the form closes.
    ''' </summary>
    Private Sub frmNovelConetnt_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Timer2.Enabled = False
        Timer1.Enabled = False
        saveRead()

    End Sub
    ''' <summary>
    ''' Saves the reading position as one string of the form "row|caret", for example "12|3480" for
    ''' grid row 12 with the caret at character 3480. The string goes to column B_DOWITH of the
    ''' TBOOK row whose B_ID equals _BOOK_ID through a background update, and the same string is
    ''' then handed to G_Main.updateDowith. Any exception is caught and reported with the tag
    ''' "saveRead 99212", so closing still goes ahead.
    ''' </summary>
    Private Sub saveRead()
        Try
            Dim dg As New DatabaseBackDo
            dg.mType = "ChapDownload_update"
            dg.mTable = "TBOOK"
            dg.mKey = "B_ID"
            dg.mKeyValue = _BOOK_ID
            dg.mUpdatefield = "B_DOWITH"
            ' CurrentCell is Nothing when the grid has no current cell. Reading RowIndex then
            ' throws, the catch below reports it, and nothing is written.
            dg.mUpdateValue = Me._DVList.CurrentCell.RowIndex.ToString & "|" & Me.texteditorDetail.SelectionStart.ToString
            dg.startRunBGSearch()
            ' This passes the same string that was just queued for the database.
            G_Main.updateDowith(_BOOK_ID, dg.mUpdateValue)
        Catch ex As Exception
            ShowStandardError(ex, "saveRead 99212")
        End Try

    End Sub

    ''' <summary>
    ''' Applies the saved reader settings (timer period, zoom, font, colours) before deciding where
    ''' the chapter list comes from.
    ''' </summary>
    Private Sub frmNovelConetnt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A stored AD of 0 is treated as unset and replaced by 60. This also keeps Timer2.Interval
        ' positive, which a WinForms Timer requires.
        If My.Settings.AD = 0 Then
            My.Settings.AD = 60
        End If
        ToolStripTextBox1.Text = My.Settings.AD
        ' AD is in seconds and Interval is in milliseconds, so the default 60 becomes 60000.
        Timer2.Interval = My.Settings.AD * 1000
        texteditorDetail.ZoomFactor = My.Settings.TextSize
        texteditorDetail.Font = My.Settings.DefaultFont
        texteditorDetail.BackColor = My.Settings.TextBack
        texteditorDetail.ForeColor = My.Settings.TextColor
        DVList.Columns(1).HeaderText = TabText & " - 章节列表"



        setDVWidth()
        ' There are three cases: a stored book id, the "opentxt" id, or no id at all. With no id
        ' the list has to come from _URL.
        If _BOOK_ID <> "" Then

            ' For "opentxt" no list is loaded from storage; only the picture is hidden and the
            ' panel shown.
            If _BOOK_ID = "opentxt" Then
                PictureBox2.Visible = False
            Else
                getListDo()
                PictureBox2.Visible = False
            End If
            Panel2.Visible = True
        Else
            ' With neither an id nor a URL nothing is started.
            If _URL = "" Then
            Else
                ' The background job receives the URL and this form itself through mForm, with the
                ' job type naming this form's chapter fetch.
                Dim Glo As New DatabaseBackDo
                Glo.mUrl = _URL
                Glo.mForm = Me
                Glo.mType = "frmNovelConetnt_getChap"
                Glo.startRunBGSearch()

            End If

        End If


    End Sub
    ''' <summary>
    ''' Turns fetched page text into the chapter list. Result and _URL go to getBookChap in "list"
    ''' mode. A blank outcome tells the reader that nothing was found and closes the window.
    ''' Otherwise getList fills the grid and the loading picture is hidden.
    ''' </summary>
    Public Sub getNewChap(ByVal Result As String)
        Dim tmpResult As String = ""
        Dim Get1 As New VIPSearch.BookGet
        tmpResult = Get1.getBookChap(_URL, Result, "list")
        ' Trim makes a result of only whitespace count as nothing found.
        If tmpResult.Trim = "" Then
            MsgBox("抱歉，没有找到任何内容，请查看其他搜索结果！", MsgBoxStyle.Information, "系统提示")
            ' Close raises FormClosing, so the timers are stopped and saveRead also runs on this
            ' path.
            Me.Close()
        Else
            getList(tmpResult)
            PictureBox2.Visible = False
        End If
    End Sub
    Private WithEvents pictureBox1 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Unlike the other controls this progress bar is Public, so code outside the form can reach
    ''' it.
    ''' </summary>
    Public WithEvents ToolStripProgressBar1 As BSE.Windows.Forms.ToolStripProgressBar
End Class
