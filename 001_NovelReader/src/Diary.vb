Imports System
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Windows.Forms
Imports Calendar
Imports System.Data
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' Shows the signed-in user's work-log rows from TWORK_LOG as entries in a Calendar.DayView over a
''' span of days. Load restores the span and row height from My.Settings, seeds m_Appointments
''' through iniDayview and starts Timer1, whose first tick runs the first query. Navigation, span
''' changes, search and a confirmed edit dialog all reload through getWorkLogContent, with a WHERE
''' fragment that getDayString usually builds. getWorkLogContent appends Appointment objects to
''' m_Appointments, and the ResolveAppointments handler filters that shared list for whatever range
''' the DayView paints. Each loaded title carries its WL_ID between ▓ markers, which delete reads
''' back, while the colour handlers use Tag for database writes.
''' </summary>
Public Class Diary
    Private mCancel As Boolean = False
    ''' <summary>
    ''' The only store the DayView reads, through dayView1_ResolveAppointments. It stays Nothing
    ''' until iniDayview runs, and while it is Nothing the resolve handler returns without supplying
    ''' a list.
    ''' </summary>
    Private m_Appointments As List(Of Appointment)
    Public mRight As String = "" '是否有权编辑本月他人日志 

    Public Property TabItem() As TabPage
        Get
            Return _TabItem
        End Get
        Set(ByVal value As TabPage)
            _TabItem = value
        End Set
    End Property
    Private _TabItem As TabPage
    ''' <summary>
    ''' Settings must be in place before the first query. My.Settings.HalfHour must lie within
    ''' TrackBar2's 5–80 range, or assigning TrackBar2.Value throws. No data is loaded here: Timer1
    ''' does that on its first tick.
    ''' </summary>
    Private Sub Diary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.DayView1.WorkingHourStart = 9
        ' With CelDay above 1 the span starts CelDay−2 days back. For example, CelDay 5 starts
        ' three days ago and shows that day through tomorrow. CelDay 1 gives AddDays(0), so the
        ' span is just today.
        If My.Settings.CelDay > 1 Then
            Me.DayView1.StartDate = Today.AddDays(-(My.Settings.CelDay - 2))
        Else
            Me.DayView1.StartDate = Today.AddDays(-(My.Settings.CelDay - 1))
        End If
        Me.DayView1.DaysToShow = My.Settings.CelDay
        Me.DayView1.HalfHourHeight = My.Settings.HalfHour
        Me.TrackBar2.Value = My.Settings.HalfHour
        ToolStripTextBox1.Control.MinimumSize = New Size(200, 0) ' Mono lays a ToolStripTextBox out 0 wide
        ' Runs before the timer is enabled so that m_Appointments exists when the first tick's
        ' getWorkLogContent iterates it.
        iniDayview()
        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Builds one line of text from UCnCalendar: the solar date, weekday, lunar year attribute,
    ''' month and day, then any solar term and holiday. The same text also goes back through
    ''' strToday. The date comes from GmtTime, so near midnight it can differ from the local date.
    ''' An exception leaves whatever text was built so far.
    ''' </summary>
    Private Function getTodayInfo(ByRef strToday As String) As String
        Dim strTodayInfo As String = ""
        Try
            Dim CalendSolar As New UCnCalendar
            Dim strholiday As String = ""
            Dim lunar As String = ""
            CalendSolar.SolarInitDate(My.Computer.Clock.GmtTime.Year, My.Computer.Clock.GmtTime.Month, My.Computer.Clock.GmtTime.Day)
            strTodayInfo = "今日： " & CalendSolar.SolarYear & "年" & CalendSolar.SolarMonth & "月" & CalendSolar.SolarDay & "日   "
            strTodayInfo = strTodayInfo + CalendSolar.CNWeekDayStr() + "   "
            strTodayInfo += "农历[" + CalendSolar.YearAttribute(CalendSolar.SolarYear) + "]" + CalendSolar.CNMonthStr(CalendSolar.LunarMonth) + "月" + CalendSolar.CNDayStr(CalendSolar.LunarDay) + "   "
            lunar = CalendSolar.LunarTerm
            strholiday = CalendSolar.SolarHoliday
            ' With no solar term only the holiday is appended. Otherwise the term, a line break
            ' and the holiday follow.
            If lunar = "" Then
                strTodayInfo = strTodayInfo + strholiday
            Else
                strTodayInfo = strTodayInfo + lunar + vbNewLine + strholiday
            End If
            ' Stripping CR and LF removes the break added above, so the term and holiday end up
            ' adjacent on a single line.
            strTodayInfo = Replace(strTodayInfo, vbCr, "")
            strTodayInfo = Replace(strTodayInfo, vbLf, "")
        Catch ex As Exception
        End Try
        strToday = strTodayInfo
        Return strTodayInfo
    End Function
    Private Sub DayView1_DockChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DayView1.DockChanged

    End Sub
#Region "工作日志内容"
    ''' <summary>
    ''' An entry created in the view is only appended to m_Appointments, so the next resolve shows
    ''' it. Nothing is written to the database here.
    ''' </summary>
    Private Sub dayView1_NewAppointment(ByVal sender As Object, _
    ByVal args As NewAppointmentEventArgs) Handles DayView1.NewAppointment
        Dim appointment As New Appointment()
        appointment.StartDate = args.StartDate
        appointment.EndDate = args.EndDate
        appointment.Title = args.Title
        m_Appointments.Add(appointment)
    End Sub
    ''' <summary>
    ''' Brings the context menu into line with the selected entry. The lock and unlock checks mirror
    ''' Locked, and one score item is checked and bolded according to the background colour. Both
    ''' lock items end up enabled whatever mRight and the border colour are. Any exception is
    ''' swallowed.
    ''' </summary>
    Private Sub dayView1_SelectionChanged(ByVal sender As Object, _
    ByVal e As EventArgs) Handles DayView1.SelectionChanged
        Try
            If DayView1.SelectedAppointment IsNot Nothing Then
                If Not mRight = "" Then
                    Select Case DayView1.SelectedAppointment.BorderColor.ToString
                        Case "Color [LightGreen]"
                            Me.LockToolStripMenuItem.Enabled = True
                            Me.UnlockToolStripMenuItem.Enabled = True
                        Case Else
                            Me.LockToolStripMenuItem.Enabled = True
                            Me.UnlockToolStripMenuItem.Enabled = True
                    End Select
                Else
                    Select Case DayView1.SelectedAppointment.BorderColor.ToString
                        Case "Color [LightGreen]"
                            Me.LockToolStripMenuItem.Enabled = True
                            Me.UnlockToolStripMenuItem.Enabled = True
                        Case Else
                            Me.LockToolStripMenuItem.Enabled = True
                            Me.UnlockToolStripMenuItem.Enabled = True
                    End Select
                End If
                LockToolStripMenuItem.Checked = DayView1.SelectedAppointment.Locked
                UnlockToolStripMenuItem.Checked = Not DayView1.SelectedAppointment.Locked
                ' The cases compare Color.ToString text. Named colours print as "Color [White]",
                ' and FromArgb colours print their channels. For example, ToolStripMenuItem7_Click
                ' sets FromArgb(255,144,128), which prints "Color [A=255, R=255, G=144, B=128]"
                ' and selects the first ARGB case. A colour loaded from the database matches only
                ' if get_Color rebuilds it into the same kind, named or ARGB.
                Dim strColor As String = DayView1.SelectedAppointment.Color.ToString
                Select Case strColor
                    ' White and every unrecognised colour both fall back to item 9 and the text
                    ' ending in 3.
                    Case "Color [White]"
                        ToolStripMenuItem7.Checked = False
                        ToolStripMenuItem8.Checked = False
                        ToolStripMenuItem9.Checked = True
                        ToolStripMenuItem10.Checked = False
                        ToolStripMenuItem11.Checked = False
                        ToolStripMenuItem7.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        ToolStripMenuItem8.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        ToolStripMenuItem9.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Bold)
                        ToolStripMenuItem10.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        ToolStripMenuItem11.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        CheckToolStripMenuItem.Text = "考核评分：3"
                    Case "Color [A=255, R=255, G=144, B=128]"
                        ToolStripMenuItem7.Checked = True
                        ToolStripMenuItem8.Checked = False
                        ToolStripMenuItem9.Checked = False
                        ToolStripMenuItem10.Checked = False
                        ToolStripMenuItem11.Checked = False
                        ToolStripMenuItem7.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Bold)
                        ToolStripMenuItem8.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        ToolStripMenuItem9.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        ToolStripMenuItem10.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        ToolStripMenuItem11.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        CheckToolStripMenuItem.Text = "考核评分：1"
                    Case "Color [A=255, R=128, G=232, B=240]"
                        ToolStripMenuItem7.Checked = False
                        ToolStripMenuItem8.Checked = True
                        ToolStripMenuItem9.Checked = False
                        ToolStripMenuItem10.Checked = False
                        ToolStripMenuItem11.Checked = False
                        ToolStripMenuItem7.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        ToolStripMenuItem8.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Bold)
                        ToolStripMenuItem9.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        ToolStripMenuItem10.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        ToolStripMenuItem11.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        CheckToolStripMenuItem.Text = "考核评分：2"
                    Case "Color [A=255, R=192, G=160, B=240]"
                        ToolStripMenuItem7.Checked = False
                        ToolStripMenuItem8.Checked = False
                        ToolStripMenuItem9.Checked = True
                        ToolStripMenuItem10.Checked = False
                        ToolStripMenuItem11.Checked = False
                        ToolStripMenuItem7.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        ToolStripMenuItem8.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        ToolStripMenuItem9.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Bold)
                        ToolStripMenuItem10.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        ToolStripMenuItem11.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        CheckToolStripMenuItem.Text = "考核评分：3"
                    Case "Color [A=255, R=208, G=200, B=128]"
                        ToolStripMenuItem7.Checked = False
                        ToolStripMenuItem8.Checked = False
                        ToolStripMenuItem9.Checked = False
                        ToolStripMenuItem10.Checked = True
                        ToolStripMenuItem11.Checked = False
                        ToolStripMenuItem7.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        ToolStripMenuItem8.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        ToolStripMenuItem9.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        ToolStripMenuItem10.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Bold)
                        ToolStripMenuItem11.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        CheckToolStripMenuItem.Text = "考核评分：4"
                    Case "Color [A=255, R=224, G=224, B=208]"
                        ToolStripMenuItem7.Checked = False
                        ToolStripMenuItem8.Checked = False
                        ToolStripMenuItem9.Checked = False
                        ToolStripMenuItem10.Checked = False
                        ToolStripMenuItem11.Checked = True
                        ToolStripMenuItem7.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        ToolStripMenuItem8.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        ToolStripMenuItem9.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        ToolStripMenuItem10.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        ToolStripMenuItem11.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Bold)
                        CheckToolStripMenuItem.Text = "考核评分：5"
                    Case Else
                        ToolStripMenuItem7.Checked = False
                        ToolStripMenuItem8.Checked = False
                        ToolStripMenuItem9.Checked = True
                        ToolStripMenuItem10.Checked = False
                        ToolStripMenuItem11.Checked = False
                        ToolStripMenuItem7.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        ToolStripMenuItem8.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        ToolStripMenuItem9.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Bold)
                        ToolStripMenuItem10.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        ToolStripMenuItem11.Font = New Font(Me.ToolStripMenuItem7.Font, FontStyle.Regular)
                        CheckToolStripMenuItem.Text = "考核评分：3"
                End Select
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' An entry is kept when its StartDate lies within the requested range, both ends inclusive.
    ''' EndDate is ignored, so an entry that starts before the range is left out even if it ends
    ''' inside it. Blanked entries are returned too.
    ''' </summary>
    Private Sub dayView1_ResolveAppointments(ByVal sender As Object, _
    ByVal args As ResolveAppointmentsEventArgs) Handles DayView1.ResolveAppointments
        If m_Appointments Is Nothing Then Exit Sub
        Dim resolved As New List(Of Appointment)()
        For Each apt As Appointment In m_Appointments
            If apt.StartDate >= args.StartDate AndAlso _
                apt.StartDate <= args.EndDate Then
                resolved.Add(apt)
            End If
        Next

        args.Appointments = resolved
    End Sub
#End Region
#Region "Methods"
    ''' <summary>
    ''' Applies the new half-hour height at once, stores it in My.Settings for the next Load, and
    ''' shows the value as the track bar's tooltip.
    ''' </summary>
    Private Sub TrackBar2_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar2.Scroll
        Me.DayView1.HalfHourHeight = Me.TrackBar2.Value
        My.Settings.HalfHour = Me.TrackBar2.Value
        ToolTip1.SetToolTip(Me.TrackBar2, Me.TrackBar2.Value.ToString)
    End Sub

    ''' <summary>
    ''' Replaces m_Appointments with a list holding one blank, zero-length entry near 10:00 today.
    ''' The time is shifted, not rounded: at 14:37:25, AddHours(10−14) gives 10:37:25 and
    ''' AddMinutes(−37) gives 10:00:25, so seconds and milliseconds remain. Errors are reported
    ''' under the label "Sub New".
    ''' </summary>
    Private Sub iniDayview()
        Try
            m_Appointments = New List(Of Appointment)()
            Dim appoitment As Appointment
            Dim tempDate As DateTime = DateTime.Now
            tempDate = tempDate.AddHours(10 - tempDate.Hour)
            tempDate = tempDate.AddMinutes(-tempDate.Minute)
            appoitment = New Appointment()
            appoitment.StartDate = tempDate
            appoitment.EndDate = appoitment.StartDate
            appoitment.Title = ""
            m_Appointments.Add(appoitment)
        Catch ex As Exception
            ShowStandardError(ex, "Sub New")
        End Try
    End Sub
    ''' <summary>
    ''' strQuery must be a fragment that starts with " and", because it follows "where 1=1". The
    ''' public mQuery is appended after it on every call. Entries are never removed here: each
    ''' existing one is collapsed to zero length with an empty title, and the fresh rows are
    ''' appended after them. The caller's fragment is kept in mSqlDays.
    ''' </summary>
    Public Sub getWorkLogContent(ByVal strQuery As String, Optional ByVal booQuery As Boolean = False)
        Try
            Me.DayView1.Tag = ""
            Me.mSqlDays = strQuery
            Dim sqlCommand As String = "select * from TWORK_LOG where 1=1 " + strQuery + Me.mQuery
            Dim ds As DataSet = DBBase.AppDB.getDataSet(sysParams, sqlCommand)
            Dim AppitemList As New List(Of Appointment)()
            For Each item As Appointment In m_Appointments
                item.EndDate = item.StartDate
                item.Title = ""
            Next
            ' The thirty CRLFs place the ▓WL_ID▓ marker thirty lines below the title text.
            ' ToolStripMenuItem4_Click and DayView1_Click later recover WL_ID from between the
            ' first and last ▓.
            Dim strTemp As String = ""
            For j As Integer = 0 To 29
                strTemp += vbCrLf
            Next
            Dim strStartDate As String = ""
            Dim booHas As Boolean = False
            Dim apt As New Appointment
            ' When no rows come back, no Invalidate is issued here, so the entries blanked above
            ' look empty only once the view next repaints.
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow
                row = ds.Tables(0).Rows(0)
                For Each row In ds.Tables(0).Rows
                    ' Remembers the first row's WL_START_DATE in the order the query returns rows.
                    ' A search uses it to move the view to the first hit.
                    If strStartDate = "" Then
                        strStartDate = row("WL_START_DATE").ToString
                    End If
                    apt = New Appointment
                    ' Dates and colours are parsed from their ToString text. CDate follows the
                    ' current culture, and the colour columns hold Color.ToString text that
                    ' get_Color turns back into a Color.
                    apt.StartDate = CDate(row("WL_START_DATE").ToString)
                    apt.EndDate = CDate(row("WL_END_DATE").ToString)
                    apt.BorderColor = get_Color(row("WL_BORDER_COLOR").ToString)
                    apt.Color = get_Color(row("WL_COLOR").ToString)
                    apt.TextColor = get_Color(row("WL_TEXT_COLOR").ToString)
                    apt.Title = (row("WL_TITLE").ToString + vbCrLf + vbCrLf + strTemp + "▓" + row("WL_ID").ToString + "▓")
                    ' Tag keeps WL_ID on its own, and the colour handlers use it as the key for
                    ' update_Table.
                    apt.Tag = row("WL_ID").ToString
                    m_Appointments.Add(apt)
                    ' Set after Add, but on the same object already in the list, so the value
                    ' applies to the stored entry.
                    apt.Locked = False
                Next
                Try
                    ' Only the search path passes True. The view then jumps to the first hit's
                    ' start date, and a date that fails to parse is ignored.
                    If booQuery = True Then
                        Me.DayView1.StartDate = CDate(strStartDate)
                    End If
                Catch ex As Exception
                End Try
                Me.DayView1.Invalidate()
            End If
        Catch ex As Exception
            ShowStandardError(ex, "")
        End Try
    End Sub
    ''' <summary>
    ''' With an entry selected, this looks up the user's row for that entry's date. If a row exists,
    ''' the dialog receives its title followed by the ▓WL_ID▓ marker and opens it for editing;
    ''' otherwise it receives only the date and user. The span is reloaded only when the dialog
    ''' reports mBooOK. With nothing selected, it falls through to the "new log" handler with
    ''' Nothing arguments.
    ''' </summary>
    Private Sub DayView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DayView1.DoubleClick
        '修改,新增工作日志
        Try
            If Not DayView1.SelectedAppointment Is Nothing Then
                ' Single quotes in the user name are doubled to fit inside the SQL literal. The
                ' yyyy-MM-dd date format matches the one getDayString uses for WL_DATE.
                Dim strSql As String = "SELECT WL_ID, WL_TITLE FROM TWORK_LOG WHERE (WL_CREATE_USER = '" + Replace(sysParams(1), "'", "''") + "') AND (WL_DATE='" + Format(DayView1.SelectedAppointment.StartDate, "yyyy-MM-dd") + "')"
                Dim ds As DataSet = DBBase.AppDB.getDataSet(sysParams, strSql)
                Dim fmrWLContent As New frmWLContent
                If ds.Tables(0).Rows.Count > 0 Then
                    fmrWLContent.mWLContent = ds.Tables(0).Rows(0).Item("WL_TITLE").ToString + vbCrLf + "▓" + ds.Tables(0).Rows(0).Item("WL_ID").ToString + "▓"
                    fmrWLContent.mDateValue = Me.DayView1.SelectedAppointment.StartDate
                    fmrWLContent.mUser = sysParams(1)
                    fmrWLContent.ShowDialog()
                Else
                    fmrWLContent.mDateValue = Me.DayView1.SelectedAppointment.StartDate
                    fmrWLContent.mUser = sysParams(1)
                    fmrWLContent.ShowDialog()
                End If
                If fmrWLContent.mBooOK Then
                    getWorkLogContent(getDayString(Me.DayView1.StartDate, My.Settings.CelDay))
                End If
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' here after its mBooOK result has been read.
                fmrWLContent.Dispose()
            Else
                ToolStripMenuItem3_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            ShowStandardError(ex, "DayView1_DoubleClick")
        End Try

    End Sub
    ''' <summary>
    ''' Turns Color.ToString text back into a Color. The ARGB form "Color [A=255, R=255, G=144,
    ''' B=128]" loses its brackets and splits on "=" into "Color A", "255, R", "255, G", "144, B"
    ''' and "128". Every cut length comes from str(2): "255, G" has length 6 and its comma at 4, so
    ''' each Left keeps 6−4+1=3 characters, giving 255, 255, 144 and then 128. Named text such as
    ''' "Color [White]" goes to Color.FromName. "Empty" returns Nothing, which for the Color
    ''' structure is its default value. Any exception yields White.
    ''' </summary>
    Private Function get_Color(ByVal strColor As String) As Color
        Try
            Dim a As Integer = 0
            Dim r As Integer = 0
            Dim g As Integer = 0
            Dim b As Integer = 0
            If Not InStr(strColor, "=") = 0 Then
                strColor = Replace(strColor, "]", "")
                strColor = Replace(strColor, "[", "")
                Dim str() As String = strColor.Split("="c)
                a = Strings.Left(str(1).ToString, str(2).ToString.Length - InStr(str(2).ToString, ",") + 1)
                r = Strings.Left(str(2).ToString, str(2).ToString.Length - InStr(str(2).ToString, ",") + 1)
                g = Strings.Left(str(3).ToString, str(2).ToString.Length - InStr(str(2).ToString, ",") + 1)
                b = str(4).ToString
                Return Color.FromArgb(a, r, g, b)
            Else
                strColor = Replace(strColor, "Color [", "")
                strColor = Replace(strColor, "]", "")
                If strColor = "Empty" Then
                    Return Nothing
                Else
                    Return Color.FromName(strColor)
                End If
            End If

        Catch ex As Exception
            Return (Color.White)
        End Try
    End Function
    ''' <summary>
    ''' The dialog opens on the current border colour. On OK the entry is repainted and
    ''' Color.ToString text is written to WL_BORDER_COLOR for the row whose WL_ID is in Tag, in the
    ''' same format get_Color reads back.
    ''' </summary>
    Private Sub BordercolorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BordercolorToolStripMenuItem.Click
        If Not DayView1.SelectedAppointment Is Nothing Then
            colorDialog1.Color = DayView1.SelectedAppointment.BorderColor
            If colorDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                DayView1.SelectedAppointment.BorderColor = colorDialog1.Color
                DayView1.Invalidate()
                Dim WLID As String = DayView1.SelectedAppointment.Tag
                Database.update_Table("TWORK_LOG", "WL_ID", WLID, "WL_BORDER_COLOR", colorDialog1.Color.ToString)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Like the border handler, but this one writes the background colour to WL_COLOR.
    ''' </summary>
    Private Sub ColorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColorToolStripMenuItem.Click
        If Not DayView1.SelectedAppointment Is Nothing Then
            colorDialog1.Color = DayView1.SelectedAppointment.Color
            If colorDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                DayView1.SelectedAppointment.Color = colorDialog1.Color
                DayView1.Invalidate()
                Dim WLID As String = DayView1.SelectedAppointment.Tag
                Database.update_Table("TWORK_LOG", "WL_ID", WLID, "WL_COLOR", colorDialog1.Color.ToString)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies the whole Title, including the thirty line breaks and the ▓WL_ID▓ marker. With
    ''' nothing selected, or with an empty title that Clipboard.SetText rejects, the exception is
    ''' swallowed and nothing is copied.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Try
            Clipboard.SetText(DayView1.SelectedAppointment.Title)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Items 7 to 11 only change the in-memory background, with no database write, and each colour
    ''' is one that dayView1_SelectionChanged maps back to its own item. Here FromArgb(255,144,128)
    ''' yields the "A=255, R=255, G=144, B=128" text that checks item 7.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        If Not DayView1.SelectedAppointment Is Nothing Then
            DayView1.SelectedAppointment.Color = Color.FromArgb(255, 144, 128)
            DayView1.Invalidate()
        End If
    End Sub

    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        If Not DayView1.SelectedAppointment Is Nothing Then
            DayView1.SelectedAppointment.Color = Color.FromArgb(128, 232, 240)
            DayView1.Invalidate()
        End If
    End Sub

    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        If Not DayView1.SelectedAppointment Is Nothing Then
            DayView1.SelectedAppointment.Color = Color.FromArgb(192, 160, 240)
            DayView1.Invalidate()
        End If
    End Sub

    Private Sub ToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem10.Click
        If Not DayView1.SelectedAppointment Is Nothing Then
            DayView1.SelectedAppointment.Color = Color.FromArgb(208, 200, 128)
            DayView1.Invalidate()
        End If
    End Sub

    Private Sub ToolStripMenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem11.Click
        If Not DayView1.SelectedAppointment Is Nothing Then
            DayView1.SelectedAppointment.Color = Color.FromArgb(224, 224, 208)
            DayView1.Invalidate()
        End If
    End Sub
    ''' <summary>
    ''' The last fragment passed to getWorkLogContent.
    ''' </summary>
    Dim mSqlDays As String = ""
    ''' <summary>
    ''' An extra WHERE fragment that getWorkLogContent appends to every query. It stays empty unless
    ''' a caller sets it, and when set it must begin with " and".
    ''' </summary>
    Public mQuery As String = ""
    ''' <summary>
    ''' Builds the fragment that getWorkLogContent expects. For start day D and count 3 it yields "
    ''' and WL_DATE in ('D','D+1','D+2') and WL_CREATE_USER ='user' ", with each day written as
    ''' yyyy-MM-dd. A count of 0 or less leaves out the date clause, so only the user filter
    ''' remains.
    ''' </summary>
    Private Function getDayString(ByVal StartDate As DateTime, ByVal intDayCount As Integer) As String
        Dim strDays As String = ""
        For i As Integer = 0 To intDayCount - 1
            strDays += "'" + Format(StartDate.AddDays(i), "yyyy-MM-dd") + "',"
        Next
        If strDays.Length > 0 Then
            strDays = " and WL_DATE in (" + Strings.Left(strDays, strDays.Length - 1) + ")"
        End If
        strDays = strDays + " and WL_CREATE_USER ='" + Replace(sysParams(1), "'", "''") + "' "
        Return strDays
    End Function
    ''' <summary>
    ''' The two branches differ only in which date the lookup uses: the selected entry's StartDate,
    ''' or SelectionStart when nothing is selected. If the user already has a row for that date, the
    ''' dialog receives it for editing. In both branches the dialog's date is SelectionStart.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Dim strSql As String = ""
        If Not DayView1.SelectedAppointment Is Nothing Then
            strSql = "SELECT WL_ID, WL_TITLE FROM TWORK_LOG WHERE (WL_CREATE_USER = '" + Replace(sysParams(1), "'", "''") + "') AND WL_DATE='" + Format(DayView1.SelectedAppointment.StartDate, "yyyy-MM-dd") + "'"
            Dim ds As DataSet = DBBase.AppDB.getDataSet(sysParams, strSql)
            Dim fmrWLContent As New frmWLContent
            If ds.Tables(0).Rows.Count > 0 Then
                fmrWLContent.mWLContent = ds.Tables(0).Rows(0).Item("WL_TITLE").ToString + vbCrLf + "▓" + ds.Tables(0).Rows(0).Item("WL_ID").ToString + "▓"
                fmrWLContent.mDateValue = Me.DayView1.SelectionStart
                fmrWLContent.mUser = sysParams(1)
                fmrWLContent.ShowDialog()
            Else
                fmrWLContent.mDateValue = Me.DayView1.SelectionStart
                fmrWLContent.mUser = sysParams(1)
                fmrWLContent.ShowDialog()
            End If
            If fmrWLContent.mBooOK Then
                getWorkLogContent(getDayString(Me.DayView1.StartDate, My.Settings.CelDay))
            End If
            fmrWLContent.Dispose()
        Else
            strSql = "SELECT WL_ID, WL_TITLE FROM TWORK_LOG WHERE (WL_CREATE_USER = '" + Replace(sysParams(1), "'", "''") + "') AND WL_DATE='" + Format(DayView1.SelectionStart, "yyyy-MM-dd") + "'"
            Dim ds As DataSet = DBBase.AppDB.getDataSet(sysParams, strSql)
            Dim fmrWLContent As New frmWLContent
            If ds.Tables(0).Rows.Count > 0 Then
                fmrWLContent.mWLContent = ds.Tables(0).Rows(0).Item("WL_TITLE").ToString + vbCrLf + "▓" + ds.Tables(0).Rows(0).Item("WL_ID").ToString + "▓"
                fmrWLContent.mDateValue = Me.DayView1.SelectionStart
                fmrWLContent.mUser = sysParams(1)
                fmrWLContent.ShowDialog()
            Else
                fmrWLContent.mDateValue = Me.DayView1.SelectionStart
                fmrWLContent.mUser = sysParams(1)
                fmrWLContent.ShowDialog()
            End If
            If fmrWLContent.mBooOK Then
                getWorkLogContent(getDayString(Me.DayView1.StartDate, My.Settings.CelDay))
            End If
            fmrWLContent.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' WL_ID is cut from the title. For "...▓42▓", IndexOf gives the zero-based position p of the
    ''' first ▓, Mid's one-based start p+1 lands on that ▓, and the length from LastIndexOf runs to
    ''' the end. Replace then strips the markers, leaving "42". A title with no marker, such as the
    ''' blank placeholder, makes Mid start at 0; that raises ArgumentException, which the Catch
    ''' reports. After the row is deleted, the entry is collapsed and blanked, as a reload would
    ''' leave it.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Try
            If Not DayView1.SelectedAppointment Is Nothing Then
                '删除
                If MsgBox("您确定要删除数据吗？", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "系统提示") = MsgBoxResult.Yes Then
                    Dim strId As String = Mid(DayView1.SelectedAppointment.Title, DayView1.SelectedAppointment.Title.IndexOf("▓") + 1, DayView1.SelectedAppointment.Title.LastIndexOf("▓")).Replace("▓", "")
                    DBBase.AppDB.DelData(sysParams, "TWORK_LOG", "WL_ID", strId, False, "")
                    DayView1.SelectedAppointment.EndDate = DayView1.SelectedAppointment.StartDate
                    DayView1.SelectedAppointment.Title = ""
                    DayView1.Invalidate()
                End If
            End If
        Catch ex As Exception
            ShowStandardError(ex, "")
        End Try

    End Sub
    ''' <summary>
    ''' Opening an entry from the menu takes exactly the double-click path.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        DayView1_DoubleClick(sender, e)
    End Sub
#End Region

    Private Sub DayView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DayView1.Click
        Try
            If Not DayView1.SelectedAppointment Is Nothing Then
                Dim strId As String = Mid(DayView1.SelectedAppointment.Title, DayView1.SelectedAppointment.Title.IndexOf("▓") + 1, DayView1.SelectedAppointment.Title.LastIndexOf("▓")).Replace("▓", "")
                Dim strNewValue As String = ""
                For j As Integer = 0 To 29
                    strNewValue += vbCrLf
                Next
            End If
        Catch ex As Exception
            ShowStandardError(ex, "DayView1_Click")
        End Try

    End Sub


    ''' <summary>
    ''' Any change to the picker, including one set in code by the day buttons, moves the span to
    ''' the picker's value and reloads it.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        Try
            Me.DayView1.StartDate = Me.DateTimePicker1.Value
            getWorkLogContent(getDayString(Me.DayView1.StartDate, My.Settings.CelDay))
        Catch ex As Exception
            ShowStandardError(ex, "MonthCalendar1")
        End Try
    End Sub
    Private Sub ContextMenuStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ContextMenuStrip1.ItemClicked

    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

    End Sub

    ''' <summary>
    ''' A one-shot timer. It disables itself first, so the initial load runs once, on the first tick
    ''' after Load has returned.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        getWorkLogContent(getDayString(Me.DayView1.StartDate, My.Settings.CelDay))
    End Sub

    Private Sub ToolStripDropDownButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripDropDownButton1.Click

    End Sub
    ''' <summary>
    ''' Each item's Tag holds its day count as text. The count is saved to CelDay, which later
    ''' reloads and the next Load read. Here a count above 1 starts n−1 days back, so 7 shows six
    ''' days ago through today. Load instead starts CelDay−2 days back, so after a restart the same
    ''' count starts one day later.
    ''' </summary>
    Private Sub ToolStripDropDownButton1_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripDropDownButton1.DropDownItemClicked
        Try
            Dim intCount As Integer = CInt(e.ClickedItem.Tag.ToString)
            Me.ToolStripDropDownButton1.Text = "显示天数 " + intCount.ToString + "天"
            Me.DayView1.DaysToShow = intCount
            My.Settings.CelDay = intCount
            If intCount > 1 Then
                Me.DayView1.StartDate = Today.AddDays(-intCount + 1)
            Else
                Me.DayView1.StartDate = Today.AddDays(intCount - 1)
            End If
            getWorkLogContent(getDayString(Me.DayView1.StartDate, My.Settings.CelDay))
        Catch ex As Exception
            ShowStandardError(ex, "ContextMenuStrip1_ItemClicked")
        End Try

    End Sub

    ''' <summary>
    ''' DoEvents first lets pending messages run. Setting the picker raises its ValueChanged
    ''' whenever the value differs, and that handler already reloads; the explicit call afterwards
    ''' loads the span again.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        Application.DoEvents()
        Me.DayView1.StartDate = Me.DayView1.StartDate.AddDays(1)
        Me.DateTimePicker1.Value = Me.DayView1.StartDate
        getWorkLogContent(getDayString(Me.DayView1.StartDate, My.Settings.CelDay))
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Application.DoEvents()
        Me.DayView1.StartDate = Me.DayView1.StartDate.AddDays(-1)
        Me.DateTimePicker1.Value = Me.DayView1.StartDate
        getWorkLogContent(getDayString(Me.DayView1.StartDate, My.Settings.CelDay))
    End Sub
    ''' <summary>
    ''' An empty box returns to the normal span query. Otherwise the fragment matches WL_TITLE with
    ''' LIKE, doubling any quotes, and carries no user filter beyond mQuery. It passes True so the
    ''' view jumps to the first hit's date.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        If Me.ToolStripTextBox1.Text.Trim = "" Then
            getWorkLogContent(getDayString(Me.DayView1.StartDate, My.Settings.CelDay))
        Else
            getWorkLogContent(" and WL_TITLE like '%" + Replace(Me.ToolStripTextBox1.Text.Trim, "'", "''") + "%'", True)
        End If

    End Sub
End Class
