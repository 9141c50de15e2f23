''' <summary>
''' 老板键设置: the boss key's modifiers and key. A key pressed in TextBox1 becomes the key; 确定
''' stores both in config.ini (set_Config) and registers the new key on the main window.
''' </summary>
Public Class frmKeyConfig
    Private mVkey As Integer

    Private Sub frmKeyConfig_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        CheckBox1.Checked = (hotfsModifiers And 2) <> 0
        CheckBox2.Checked = (hotfsModifiers And 1) <> 0
        CheckBox3.Checked = (hotfsModifiers And 4) <> 0
        mVkey = hotVkey
        TextBox1.Text = CType(mVkey, Keys).ToString
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode <> Keys.ControlKey AndAlso e.KeyCode <> Keys.Menu AndAlso e.KeyCode <> Keys.ShiftKey Then
            mVkey = e.KeyCode
            TextBox1.Text = e.KeyCode.ToString
        End If
        e.SuppressKeyPress = True
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        hotfsModifiers = If(CheckBox1.Checked, 2, 0) Or If(CheckBox2.Checked, 1, 0) Or If(CheckBox3.Checked, 4, 0)
        hotVkey = mVkey
        set_Config(AppDomain.CurrentDomain.BaseDirectory & "config.ini")
        If G_Main IsNot Nothing Then
            G_Main.hotkey_unload()
            G_Main.Hotkey_Load()
        End If
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
