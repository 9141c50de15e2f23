''' <summary>
''' Chapter picker, shown modally over a new book: DVList lists the chapters (column 0, then title,
''' link, and the two fields after them), the chosen chapters are the selected rows, and booOK tells
''' whether the user confirmed with 下载. Its two callers fill column 0 differently: the book tab puts
''' the row number there and reads the selected rows; DataMain puts True there (every chapter ticked)
''' and reads that column back. So a True column 0 selects its row when the picker opens, and on 下载
''' each such row's column 0 is set to whether the row is selected; the column always shows the row
''' number. CheckBox1 asks for the newest chapter first.
''' </summary>
Public Class frmChap
    Inherits Form

    Public booOK As Boolean = False
    Private mAll As Boolean = False
    Friend WithEvents DVList As New DataGridView
    Friend WithEvents CheckBox1 As New CheckBox
    Friend WithEvents LinkLabel1 As New LinkLabel
    Friend WithEvents LinkLabel2 As New LinkLabel
    Friend WithEvents Button1 As New Button
    Friend WithEvents Button2 As New Button

    Public Sub New()
        Me.ClientSize = New Size(640, 480)
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        With DVList
            .Dock = DockStyle.Fill
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .ReadOnly = True
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = True
            .BackgroundColor = Color.White
            .ColumnCount = 5
            .Columns(0).HeaderText = "序号"
            .Columns(0).Width = 50
            .Columns(1).HeaderText = "章节"
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(2).Visible = False
            .Columns(3).HeaderText = "更新时间"
            .Columns(4).HeaderText = "字数"
        End With
        Dim bottom As New Panel With {.Dock = DockStyle.Bottom, .Height = 36, .Width = 640}
        LinkLabel1.Text = "全选"
        LinkLabel1.SetBounds(10, 11, 40, 16)
        LinkLabel2.Text = "全不选"
        LinkLabel2.SetBounds(56, 11, 50, 16)
        CheckBox1.Text = "最新章节在前"
        CheckBox1.SetBounds(120, 8, 120, 22)
        Button1.Text = "下载"
        Button1.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Button1.SetBounds(470, 6, 75, 24)
        Button2.Text = "取消"
        Button2.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Button2.SetBounds(552, 6, 75, 24)
        bottom.Controls.AddRange(New Control() {LinkLabel1, LinkLabel2, CheckBox1, Button1, Button2})
        Me.Controls.Add(DVList)
        Me.Controls.Add(bottom)
        Me.AcceptButton = Button1
        Me.CancelButton = Button2
    End Sub

    ''' <summary>
    ''' The grid picks its own first cell when it is shown, so the chosen rows are selected here: all
    ''' of them after 全选, else those whose column 0 came as True (DataMain's ticks).
    ''' </summary>
    Private Sub frmChap_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        DVList.ClearSelection()
        For Each r As DataGridViewRow In DVList.Rows
            r.Selected = mAll OrElse (TypeOf r.Cells(0).Value Is Boolean AndAlso CBool(r.Cells(0).Value))
        Next
    End Sub

    Private Sub DVList_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles DVList.CellFormatting
        If e.ColumnIndex = 0 AndAlso e.RowIndex >= 0 Then
            e.Value = (e.RowIndex + 1).ToString
            e.FormattingApplied = True
        End If
    End Sub

    ''' <summary>Selects every chapter.</summary>
    Public Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        mAll = True
        DVList.SelectAll()
    End Sub


    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        DVList.ClearSelection()
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        For Each r As DataGridViewRow In DVList.Rows
            If TypeOf r.Cells(0).Value Is Boolean Then r.Cells(0).Value = r.Selected
        Next
        booOK = True
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
