<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDiary
    Inherits WeifenLuo.WinFormsUI.DockContent

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Diary1 = New NovelReader.Diary()
        Me.SuspendLayout()
        '
        'Diary1
        '
        Me.Diary1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Diary1.Location = New System.Drawing.Point(0, 0)
        Me.Diary1.Name = "Diary1"
        Me.Diary1.Size = New System.Drawing.Size(834, 634)
        Me.Diary1.TabIndex = 0
        '
        'frmDiary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(834, 634)
        Me.Controls.Add(Me.Diary1)
        Me.DockableAreas = WeifenLuo.WinFormsUI.DockAreas.Document
        Me.Name = "frmDiary"
        Me.TabText = "工作日志"
        Me.Tag = "diary"
        Me.Text = "工作日志"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Diary1 As NovelReader.Diary
End Class
