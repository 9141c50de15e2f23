''' <summary>
''' 关于: the program's name, version, copyright and description from its own assembly.
''' </summary>
Public Class frmAbout
    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        With New ApplicationServices.AssemblyInfo(GetType(frmAbout).Assembly)
            Me.Text = "关于 " & .Title
            Label1.Text = .ProductName
            Label2.Text = "版本 V" & .Version.ToString(3)
            Label3.Text = .Copyright
            TextBox1.Text = .Description
        End With
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
