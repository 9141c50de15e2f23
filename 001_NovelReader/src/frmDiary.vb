''' <summary>
''' The diary tab (工作日志, Tag "diary"): a document of the main window's DockPanel holding the
''' work-log view Diary, which does all the work.
''' </summary>
Public Class frmDiary
End Class
