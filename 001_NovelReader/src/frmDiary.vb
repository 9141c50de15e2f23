''' <summary>
''' The diary tab (工作日志, Tag "diary") around Diary. Placeholder of the diary and money issue.
''' </summary>
Public Class frmDiary
    Inherits WeifenLuo.WinFormsUI.DockContent

    Public Sub New()
        Me.Text = "工作日志"
        Me.Tag = "diary"
    End Sub
End Class
