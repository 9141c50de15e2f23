<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocument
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.DocumentText = New System.Windows.Forms.RichTextBox()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Visible = False
        '
        'DocumentText
        '
        Me.DocumentText.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DocumentText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DocumentText.Name = "DocumentText"
        Me.DocumentText.TabIndex = 0
        '
        'frmDocument
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(448, 300)
        Me.Controls.Add(Me.DocumentText)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frmDocument"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents DocumentText As System.Windows.Forms.RichTextBox
End Class
