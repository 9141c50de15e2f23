''' <summary>
''' The editor of one work-log entry (TWORK_LOG) of mUser on the day mDateValue. mWLContent is
''' "title CRLF ▓WL_ID▓" of the entry the day already has, or empty for a new one. 保存 updates
''' WL_TITLE of that entry, or adds a new entry over the working day (9:00 to 18:00) with the
''' view's plain colours; mBooOK then tells Diary to reload. A new entry with no text is not stored.
''' </summary>
Public Class frmWLContent
    Public mWLContent As String = ""
    Public mDateValue As Date
    Public mUser As String = ""
    Public mBooOK As Boolean = False
    Private mID As String = ""

    Private Sub frmWLContent_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        LabelDate.Text = Format(mDateValue, "yyyy-MM-dd dddd") & "    " & mUser
        Dim iMark As Integer = mWLContent.LastIndexOf(vbCrLf & "▓")
        If iMark >= 0 Then
            mID = mWLContent.Substring(iMark).Replace(vbCrLf, "").Replace("▓", "")
            TextBoxContent.Text = mWLContent.Substring(0, iMark)
        End If
        TextBoxContent.Select(TextBoxContent.TextLength, 0)
    End Sub

    Private Sub OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK.Click
        Try
            If mID <> "" Then
                mBooOK = Database.update_Table("TWORK_LOG", "WL_ID", mID, "WL_TITLE", TextBoxContent.Text) IsNot Nothing
            ElseIf TextBoxContent.Text.Trim <> "" Then
                Dim strTemp() As String = {"WL_TITLE〓" & TextBoxContent.Text, "WL_DATE〓" & Format(mDateValue, "yyyy-MM-dd"), "WL_CREATE_USER〓" & mUser, _
                    "WL_START_DATE〓" & Format(mDateValue.Date.AddHours(9), "yyyy-MM-dd HH:mm:ss"), "WL_END_DATE〓" & Format(mDateValue.Date.AddHours(18), "yyyy-MM-dd HH:mm:ss"), _
                    "WL_BORDER_COLOR〓" & Color.Blue.ToString, "WL_COLOR〓" & Color.White.ToString, "WL_TEXT_COLOR〓" & Color.Black.ToString}
                DBBase.AppDB.AddNew(sysParams, "TWORK_LOG", "WL_ID", strTemp)
                mBooOK = True
            End If
            Me.Close()
        Catch ex As Exception
            ShowStandardError(ex, "frmWLContent OK_Click")
        End Try
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub
End Class
