<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Finger_DB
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
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label_folder = New System.Windows.Forms.Label()
        Me.TextBox_folder = New System.Windows.Forms.TextBox()
        Me.Button_folder = New System.Windows.Forms.Button()
        Me.Label_count = New System.Windows.Forms.Label()
        Me.TextBox_count = New System.Windows.Forms.TextBox()
        Me.Button_start = New System.Windows.Forms.Button()
        Me.Button_stop = New System.Windows.Forms.Button()
        Me.Label_msg = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(16, 16)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(256, 288)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Label_folder
        '
        Me.Label_folder.AutoSize = True
        Me.Label_folder.Location = New System.Drawing.Point(290, 20)
        Me.Label_folder.Name = "Label_folder"
        Me.Label_folder.Size = New System.Drawing.Size(60, 16)
        Me.Label_folder.TabIndex = 1
        Me.Label_folder.Text = "保存目录"
        '
        'TextBox_folder
        '
        Me.TextBox_folder.Location = New System.Drawing.Point(290, 42)
        Me.TextBox_folder.Name = "TextBox_folder"
        Me.TextBox_folder.Size = New System.Drawing.Size(200, 22)
        Me.TextBox_folder.TabIndex = 2
        '
        'Button_folder
        '
        Me.Button_folder.Location = New System.Drawing.Point(496, 40)
        Me.Button_folder.Name = "Button_folder"
        Me.Button_folder.Size = New System.Drawing.Size(36, 26)
        Me.Button_folder.TabIndex = 3
        Me.Button_folder.Text = "..."
        Me.Button_folder.UseVisualStyleBackColor = True
        '
        'Label_count
        '
        Me.Label_count.AutoSize = True
        Me.Label_count.Location = New System.Drawing.Point(290, 80)
        Me.Label_count.Name = "Label_count"
        Me.Label_count.Size = New System.Drawing.Size(60, 16)
        Me.Label_count.TabIndex = 4
        Me.Label_count.Text = "采集数量"
        '
        'TextBox_count
        '
        Me.TextBox_count.Location = New System.Drawing.Point(290, 102)
        Me.TextBox_count.Name = "TextBox_count"
        Me.TextBox_count.Size = New System.Drawing.Size(80, 22)
        Me.TextBox_count.TabIndex = 5
        Me.TextBox_count.Text = "10"
        '
        'Button_start
        '
        Me.Button_start.Location = New System.Drawing.Point(290, 140)
        Me.Button_start.Name = "Button_start"
        Me.Button_start.Size = New System.Drawing.Size(110, 30)
        Me.Button_start.TabIndex = 6
        Me.Button_start.Text = "开始采集"
        Me.Button_start.UseVisualStyleBackColor = True
        '
        'Button_stop
        '
        Me.Button_stop.Enabled = False
        Me.Button_stop.Location = New System.Drawing.Point(410, 140)
        Me.Button_stop.Name = "Button_stop"
        Me.Button_stop.Size = New System.Drawing.Size(110, 30)
        Me.Button_stop.TabIndex = 7
        Me.Button_stop.Text = "停止采集"
        Me.Button_stop.UseVisualStyleBackColor = True
        '
        'Label_msg
        '
        Me.Label_msg.Location = New System.Drawing.Point(290, 186)
        Me.Label_msg.Name = "Label_msg"
        Me.Label_msg.Size = New System.Drawing.Size(240, 110)
        Me.Label_msg.TabIndex = 8
        Me.Label_msg.Text = "Info"
        '
        'Finger_DB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(548, 320)
        Me.Controls.Add(Me.Label_msg)
        Me.Controls.Add(Me.Button_stop)
        Me.Controls.Add(Me.Button_start)
        Me.Controls.Add(Me.TextBox_count)
        Me.Controls.Add(Me.Label_count)
        Me.Controls.Add(Me.Button_folder)
        Me.Controls.Add(Me.TextBox_folder)
        Me.Controls.Add(Me.Label_folder)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Finger_DB"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "采集指纹库"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label_folder As System.Windows.Forms.Label
    Friend WithEvents TextBox_folder As System.Windows.Forms.TextBox
    Friend WithEvents Button_folder As System.Windows.Forms.Button
    Friend WithEvents Label_count As System.Windows.Forms.Label
    Friend WithEvents TextBox_count As System.Windows.Forms.TextBox
    Friend WithEvents Button_start As System.Windows.Forms.Button
    Friend WithEvents Button_stop As System.Windows.Forms.Button
    Friend WithEvents Label_msg As System.Windows.Forms.Label
End Class
