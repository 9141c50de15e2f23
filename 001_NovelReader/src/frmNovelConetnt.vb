<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmNovelConetnt
    Inherits WeifenLuo.WinFormsUI.DockContent

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripTextBox2 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripButton10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents texteditorDetail As System.Windows.Forms.RichTextBox
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    ''' <summary>
    ''' Grid columns are held as fields so code can reach them directly rather than by index or
    ''' header text. The non-ASCII names are valid Visual Basic identifiers and have to be used
    ''' exactly as written wherever these columns are referenced.
    ''' </summary>
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents 标题 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 字数 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 评分 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 更新时间 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents bold As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sort As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents link As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents download As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents content As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents flag As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AllTextToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllTextToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel

    ''' <summary>
    ''' Dim at class level makes these fields Private to the form. Every string field starts as an
    ''' empty string rather than Nothing, so it can be compared, concatenated or tested with Length
    ''' before its first assignment without a null check.
    ''' </summary>
    Dim mShowType As String = ""
    Dim _BOOK_ID As String = ""
    ''' <summary>
    ''' The two counters start at 1 and 0, not at the Integer default, so code that reads them
    ''' before any assignment sees these starting values.
    ''' </summary>
    Dim mIMove As Integer = 1
    Dim mIC As Integer = 0
    ''' <summary>
    ''' The array is declared without a size, so it stays Nothing until an array is assigned to it.
    ''' Reading Length or an element before that throws a NullReferenceException.
    ''' </summary>
    Dim mSContent() As String
    ''' <summary>
    ''' The DataSet starts as Nothing, so any use of its tables needs a test for Nothing first.
    ''' </summary>
    Dim mDS As DataSet = Nothing
    Dim _SameLink As String = ""
    Dim _Title As String = ""
    Dim _Author As String = ""
    Dim _NewChap As String = ""
    Dim _NewTime As String = ""
    Dim _BigType As String = ""
    Dim _Type As String = ""
    Dim _URL As String = ""
    Dim _DoWith As String = ""

    ''' <summary>
    ''' The call builds the controls and assigns the WithEvents fields, so all of them are Nothing
    ''' before it. Any code added to this constructor that touches a control must come after this
    ''' call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base DockContent is always disposed, even if disposing
        ' the component container throws.
        Try
            ' When disposing is False the call comes from the finalizer, so other managed objects
            ' must not be touched. The container is also skipped when it was never created, which
            ' happens when no component on the form needed one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This is the base class's own clean-up of the window and its child controls, and it
            ' runs in both the disposing and the finalizer case.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
