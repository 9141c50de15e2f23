''' <summary>
''' Shows a Flash ad in a small fixed dialog at the bottom-right of the screen. iniSwf builds the
''' Flash ActiveX control at run time, docks it over the whole form and plays AD.swf from the
''' application folder, passing the ad content through FlashVars.
''' </summary>
Public Class ADFlash

    ''' <summary>
    ''' Call only after the form is shown, because the Flash properties set below need the ActiveX
    ''' control to exist on a live form. Load and play failures are swallowed, leaving an empty
    ''' dialog.
    ''' </summary>
    Sub iniSwf(ByVal flv As String)
        Dim Swf As Object = New AxShockwaveFlashObjects.AxShockwaveFlash
        Me.Controls.Add(Swf)
        With Swf
            .Dock = System.Windows.Forms.DockStyle.Fill
            .Enabled = True
            .Location = New System.Drawing.Point(0, 25)
            .Name = "AxShockwaveFlash1"
            .Size = New System.Drawing.Size(756, 390)
            .TabIndex = 2
            Try
                .FlashVars = "vcastr_file=" & flv
                .LoadMovie(0, AppDomain.CurrentDomain.BaseDirectory & "AD.swf")
                .Play()
                .autoplay()
            Catch ex As Exception

            End Try
        End With
    End Sub

    Private Sub ADFlash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Flush right and ten pixels above the bottom of the working area.
        Me.Left = My.Computer.Screen.WorkingArea.Width - Me.Width
        Me.Top = My.Computer.Screen.WorkingArea.Height - Me.Height - 10
    End Sub

    Private Sub AxShockwaveFlash1_Click()
        Try
            Dim url As String = browserUrl(Me.Tag.ToString)
            If url IsNot Nothing Then
                System.Diagnostics.Process.Start("IExplore.exe", url)
            End If
        Catch ex As Exception
            ShowStandardError(ex, "ADText")
        End Try
    End Sub

    Private Shared Function browserUrl(ByVal link As String) As String
        Dim parsed As Uri = Nothing
        If Uri.TryCreate(link, UriKind.Absolute, parsed) AndAlso (parsed.Scheme = Uri.UriSchemeHttp OrElse parsed.Scheme = Uri.UriSchemeHttps) Then
            Return parsed.AbsoluteUri
        End If
        Return Nothing
    End Function
End Class
