<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_fingeradd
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
        Me.Label_addr = New System.Windows.Forms.Label()
        Me.TextBox_addr = New System.Windows.Forms.TextBox()
        Me.Button_ok = New System.Windows.Forms.Button()
        Me.Button_cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label_addr
        '
        Me.Label_addr.AutoSize = True
        Me.Label_addr.Location = New System.Drawing.Point(16, 20)
        Me.Label_addr.Name = "Label_addr"
        Me.Label_addr.Size = New System.Drawing.Size(60, 16)
        Me.Label_addr.TabIndex = 0
        Me.Label_addr.Text = "存放地址"
        '
        'TextBox_addr
        '
        Me.TextBox_addr.Location = New System.Drawing.Point(110, 17)
        Me.TextBox_addr.Name = "TextBox_addr"
        Me.TextBox_addr.Size = New System.Drawing.Size(100, 22)
        Me.TextBox_addr.TabIndex = 1
        '
        'Button_ok
        '
        Me.Button_ok.Location = New System.Drawing.Point(19, 56)
        Me.Button_ok.Name = "Button_ok"
        Me.Button_ok.Size = New System.Drawing.Size(90, 30)
        Me.Button_ok.TabIndex = 2
        Me.Button_ok.Text = "确定"
        Me.Button_ok.UseVisualStyleBackColor = True
        '
        'Button_cancel
        '
        Me.Button_cancel.Location = New System.Drawing.Point(120, 56)
        Me.Button_cancel.Name = "Button_cancel"
        Me.Button_cancel.Size = New System.Drawing.Size(90, 30)
        Me.Button_cancel.TabIndex = 3
        Me.Button_cancel.Text = "取消"
        Me.Button_cancel.UseVisualStyleBackColor = True
        '
        'Form_fingeradd
        '
        Me.AcceptButton = Me.Button_ok
        Me.CancelButton = Me.Button_cancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(232, 100)
        Me.Controls.Add(Me.Button_cancel)
        Me.Controls.Add(Me.Button_ok)
        Me.Controls.Add(Me.TextBox_addr)
        Me.Controls.Add(Me.Label_addr)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_fingeradd"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "指纹地址"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label_addr As System.Windows.Forms.Label
    Friend WithEvents TextBox_addr As System.Windows.Forms.TextBox
    Friend WithEvents Button_ok As System.Windows.Forms.Button
    Friend WithEvents Button_cancel As System.Windows.Forms.Button
End Class
