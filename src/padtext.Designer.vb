<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class padtext
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label_page = New System.Windows.Forms.Label()
        Me.TextBox_page = New System.Windows.Forms.TextBox()
        Me.Label_text = New System.Windows.Forms.Label()
        Me.TextBox_text = New System.Windows.Forms.TextBox()
        Me.Button_read = New System.Windows.Forms.Button()
        Me.Button_write = New System.Windows.Forms.Button()
        Me.Label_msg = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label_page
        '
        Me.Label_page.AutoSize = True
        Me.Label_page.Location = New System.Drawing.Point(16, 20)
        Me.Label_page.Name = "Label_page"
        Me.Label_page.Size = New System.Drawing.Size(90, 16)
        Me.Label_page.TabIndex = 0
        Me.Label_page.Text = "页码(0-15)"
        '
        'TextBox_page
        '
        Me.TextBox_page.Location = New System.Drawing.Point(120, 17)
        Me.TextBox_page.Name = "TextBox_page"
        Me.TextBox_page.Size = New System.Drawing.Size(60, 22)
        Me.TextBox_page.TabIndex = 1
        Me.TextBox_page.Text = "0"
        '
        'Label_text
        '
        Me.Label_text.AutoSize = True
        Me.Label_text.Location = New System.Drawing.Point(16, 52)
        Me.Label_text.Name = "Label_text"
        Me.Label_text.Size = New System.Drawing.Size(90, 16)
        Me.Label_text.TabIndex = 2
        Me.Label_text.Text = "内容"
        '
        'TextBox_text
        '
        Me.TextBox_text.Location = New System.Drawing.Point(120, 49)
        Me.TextBox_text.MaxLength = 32
        Me.TextBox_text.Name = "TextBox_text"
        Me.TextBox_text.Size = New System.Drawing.Size(280, 22)
        Me.TextBox_text.TabIndex = 3
        '
        'Button_read
        '
        Me.Button_read.Location = New System.Drawing.Point(19, 84)
        Me.Button_read.Name = "Button_read"
        Me.Button_read.Size = New System.Drawing.Size(120, 30)
        Me.Button_read.TabIndex = 4
        Me.Button_read.Text = "读记事本"
        Me.Button_read.UseVisualStyleBackColor = True
        '
        'Button_write
        '
        Me.Button_write.Location = New System.Drawing.Point(150, 84)
        Me.Button_write.Name = "Button_write"
        Me.Button_write.Size = New System.Drawing.Size(120, 30)
        Me.Button_write.TabIndex = 5
        Me.Button_write.Text = "写记事本"
        Me.Button_write.UseVisualStyleBackColor = True
        '
        'Label_msg
        '
        Me.Label_msg.AutoSize = True
        Me.Label_msg.Location = New System.Drawing.Point(16, 126)
        Me.Label_msg.Name = "Label_msg"
        Me.Label_msg.Size = New System.Drawing.Size(30, 16)
        Me.Label_msg.TabIndex = 6
        Me.Label_msg.Text = "Info"
        '
        'padtext
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 160)
        Me.Controls.Add(Me.Label_msg)
        Me.Controls.Add(Me.Button_write)
        Me.Controls.Add(Me.Button_read)
        Me.Controls.Add(Me.TextBox_text)
        Me.Controls.Add(Me.Label_text)
        Me.Controls.Add(Me.TextBox_page)
        Me.Controls.Add(Me.Label_page)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "padtext"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "记事本"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label_page As System.Windows.Forms.Label
    Friend WithEvents TextBox_page As System.Windows.Forms.TextBox
    Friend WithEvents Label_text As System.Windows.Forms.Label
    Friend WithEvents TextBox_text As System.Windows.Forms.TextBox
    Friend WithEvents Button_read As System.Windows.Forms.Button
    Friend WithEvents Button_write As System.Windows.Forms.Button
    Friend WithEvents Label_msg As System.Windows.Forms.Label
End Class
