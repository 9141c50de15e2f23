''' <summary>
''' Editor of one TWORK_LOG entry of mUser on mDateValue; mWLContent is "title CRLF ▓WL_ID▓" of an
''' existing entry, mBooOK tells whether it was saved. Placeholder of the diary and money issue.
''' </summary>
Public Class frmWLContent
    Inherits Form

    Public mWLContent As String = ""
    Public mDateValue As Date
    Public mUser As String = ""
    Public mBooOK As Boolean = False
End Class
