<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMoneyTye
    Inherits System.Windows.Forms.Form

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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBoxIn = New System.Windows.Forms.TextBox()
        Me.TextBoxOut = New System.Windows.Forms.TextBox()
        Me.TextBoxPay = New System.Windows.Forms.TextBox()
        Me.OK = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 16)
        Me.Label1.Text = "收入类别（每行一项）"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(164, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(140, 16)
        Me.Label2.Text = "支出类别（每行一项）"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(316, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 16)
        Me.Label3.Text = "支付方式（每行一项）"
        '
        'TextBoxIn
        '
        Me.TextBoxIn.AcceptsReturn = True
        Me.TextBoxIn.Location = New System.Drawing.Point(12, 28)
        Me.TextBoxIn.Multiline = True
        Me.TextBoxIn.Name = "TextBoxIn"
        Me.TextBoxIn.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxIn.Size = New System.Drawing.Size(140, 220)
        '
        'TextBoxOut
        '
        Me.TextBoxOut.AcceptsReturn = True
        Me.TextBoxOut.Location = New System.Drawing.Point(164, 28)
        Me.TextBoxOut.Multiline = True
        Me.TextBoxOut.Name = "TextBoxOut"
        Me.TextBoxOut.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxOut.Size = New System.Drawing.Size(140, 220)
        '
        'TextBoxPay
        '
        Me.TextBoxPay.AcceptsReturn = True
        Me.TextBoxPay.Location = New System.Drawing.Point(316, 28)
        Me.TextBoxPay.Multiline = True
        Me.TextBoxPay.Name = "TextBoxPay"
        Me.TextBoxPay.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxPay.Size = New System.Drawing.Size(140, 220)
        '
        'OK
        '
        Me.OK.Location = New System.Drawing.Point(290, 258)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(80, 25)
        Me.OK.Text = "确定(&O)"
        '
        'Cancel
        '
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(376, 258)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(80, 25)
        Me.Cancel.Text = "取消(&C)"
        '
        'frmMoneyTye
        '
        Me.CancelButton = Me.Cancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(468, 293)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBoxIn)
        Me.Controls.Add(Me.TextBoxOut)
        Me.Controls.Add(Me.TextBoxPay)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMoneyTye"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "费用类别及支付方式"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBoxIn As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxOut As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxPay As System.Windows.Forms.TextBox
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
End Class
