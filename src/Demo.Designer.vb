<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Demo
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Demo))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox_device_open = New System.Windows.Forms.GroupBox()
        Me.Label_device = New System.Windows.Forms.Label()
        Me.Button_open_device = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboBox_finger_type = New System.Windows.Forms.ComboBox()
        Me.ComboBox_language = New System.Windows.Forms.ComboBox()
        Me.Label_language = New System.Windows.Forms.Label()
        Me.Label_finger_type = New System.Windows.Forms.Label()
        Me.GroupBox_device_sz = New System.Windows.Forms.GroupBox()
        Me.ComboBox_degree = New System.Windows.Forms.ComboBox()
        Me.ComboBox_data = New System.Windows.Forms.ComboBox()
        Me.ComboBox_baud = New System.Windows.Forms.ComboBox()
        Me.Label_degree = New System.Windows.Forms.Label()
        Me.Label_data = New System.Windows.Forms.Label()
        Me.Label_baud = New System.Windows.Forms.Label()
        Me.GroupBox_msg_info = New System.Windows.Forms.GroupBox()
        Me.Button_exit = New System.Windows.Forms.Button()
        Me.Button_cancel_control = New System.Windows.Forms.Button()
        Me.Button_close_device = New System.Windows.Forms.Button()
        Me.Label_msg_info = New System.Windows.Forms.Label()
        Me.GroupBox_img_control = New System.Windows.Forms.GroupBox()
        Me.Button_down_img = New System.Windows.Forms.Button()
        Me.Button_save_img = New System.Windows.Forms.Button()
        Me.Button_lxget_img = New System.Windows.Forms.Button()
        Me.Button_get_img = New System.Windows.Forms.Button()
        Me.GroupBox_finger_deal = New System.Windows.Forms.GroupBox()
        Me.Button_lxadd_finger = New System.Windows.Forms.Button()
        Me.CheckBox_cover_save = New System.Windows.Forms.CheckBox()
        Me.CheckBox_display_img = New System.Windows.Forms.CheckBox()
        Me.Button_add_finger = New System.Windows.Forms.Button()
        Me.GroupBox_finger_data = New System.Windows.Forms.GroupBox()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.Button1_del = New System.Windows.Forms.Button()
        Me.Button1_search = New System.Windows.Forms.Button()
        Me.Button1_compare = New System.Windows.Forms.Button()
        Me.Button1_lxsearch = New System.Windows.Forms.Button()
        Me.Button_empty = New System.Windows.Forms.Button()
        Me.GroupBox_assist = New System.Windows.Forms.GroupBox()
        Me.Button_bell = New System.Windows.Forms.Button()
        Me.Button_green = New System.Windows.Forms.Button()
        Me.Button_red = New System.Windows.Forms.Button()
        Me.Button_upload_module = New System.Windows.Forms.Button()
        Me.Button_upload_finger_data = New System.Windows.Forms.Button()
        Me.Button_down_finger_data = New System.Windows.Forms.Button()
        Me.Button_module_down = New System.Windows.Forms.Button()
        Me.Button_collect_finger = New System.Windows.Forms.Button()
        Me.Button1_get_random = New System.Windows.Forms.Button()
        Me.Button1_notepad_write = New System.Windows.Forms.Button()
        Me.Button1_notepad_read = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label_handle_msg = New System.Windows.Forms.Label()
        Me.GroupBox_handle_info = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_device_open.SuspendLayout()
        Me.GroupBox_device_sz.SuspendLayout()
        Me.GroupBox_msg_info.SuspendLayout()
        Me.GroupBox_img_control.SuspendLayout()
        Me.GroupBox_finger_deal.SuspendLayout()
        Me.GroupBox_finger_data.SuspendLayout()
        Me.GroupBox_assist.SuspendLayout()
        Me.GroupBox_handle_info.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 16)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(396, 412)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(29, 20)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(341, 384)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'GroupBox_device_open
        '
        Me.GroupBox_device_open.Controls.Add(Me.Label_device)
        Me.GroupBox_device_open.Controls.Add(Me.Button_open_device)
        Me.GroupBox_device_open.Controls.Add(Me.Label4)
        Me.GroupBox_device_open.Controls.Add(Me.ComboBox_finger_type)
        Me.GroupBox_device_open.Controls.Add(Me.ComboBox_language)
        Me.GroupBox_device_open.Controls.Add(Me.Label_language)
        Me.GroupBox_device_open.Controls.Add(Me.Label_finger_type)
        Me.GroupBox_device_open.Location = New System.Drawing.Point(16, 641)
        Me.GroupBox_device_open.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_device_open.Name = "GroupBox_device_open"
        Me.GroupBox_device_open.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox_device_open.Size = New System.Drawing.Size(396, 97)
        Me.GroupBox_device_open.TabIndex = 4
        Me.GroupBox_device_open.TabStop = False
        Me.GroupBox_device_open.Text = "打开设备"
        Me.GroupBox_device_open.Visible = False
        '
        'Label_device
        '
        Me.Label_device.AutoSize = True
        Me.Label_device.ForeColor = System.Drawing.Color.Coral
        Me.Label_device.Location = New System.Drawing.Point(135, 57)
        Me.Label_device.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_device.Name = "Label_device"
        Me.Label_device.Size = New System.Drawing.Size(106, 16)
        Me.Label_device.TabIndex = 7
        Me.Label_device.Text = "正在与？通讯..."
        '
        'Button_open_device
        '
        Me.Button_open_device.Location = New System.Drawing.Point(9, 49)
        Me.Button_open_device.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_open_device.Name = "Button_open_device"
        Me.Button_open_device.Size = New System.Drawing.Size(121, 33)
        Me.Button_open_device.TabIndex = 1
        Me.Button_open_device.Text = "opendevice"
        Me.Button_open_device.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(0, 45)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(0, 16)
        Me.Label4.TabIndex = 5
        '
        'ComboBox_finger_type
        '
        Me.ComboBox_finger_type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_finger_type.FormattingEnabled = True
        Me.ComboBox_finger_type.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ComboBox_finger_type.Items.AddRange(New Object() {"Normal Senso", "AES1711"})
        Me.ComboBox_finger_type.Location = New System.Drawing.Point(107, 17)
        Me.ComboBox_finger_type.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox_finger_type.Name = "ComboBox_finger_type"
        Me.ComboBox_finger_type.Size = New System.Drawing.Size(95, 24)
        Me.ComboBox_finger_type.TabIndex = 4
        '
        'ComboBox_language
        '
        Me.ComboBox_language.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_language.FormattingEnabled = True
        Me.ComboBox_language.Items.AddRange(New Object() {"中文", "English"})
        Me.ComboBox_language.Location = New System.Drawing.Point(293, 19)
        Me.ComboBox_language.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox_language.Name = "ComboBox_language"
        Me.ComboBox_language.Size = New System.Drawing.Size(84, 24)
        Me.ComboBox_language.TabIndex = 3
        '
        'Label_language
        '
        Me.Label_language.AutoSize = True
        Me.Label_language.Location = New System.Drawing.Point(223, 23)
        Me.Label_language.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_language.Name = "Label_language"
        Me.Label_language.Size = New System.Drawing.Size(37, 16)
        Me.Label_language.TabIndex = 2
        Me.Label_language.Text = "语言"
        '
        'Label_finger_type
        '
        Me.Label_finger_type.AutoSize = True
        Me.Label_finger_type.Location = New System.Drawing.Point(12, 23)
        Me.Label_finger_type.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_finger_type.Name = "Label_finger_type"
        Me.Label_finger_type.Size = New System.Drawing.Size(78, 16)
        Me.Label_finger_type.TabIndex = 0
        Me.Label_finger_type.Text = "传感器类型"
        '
        'GroupBox_device_sz
        '
        Me.GroupBox_device_sz.Controls.Add(Me.ComboBox_degree)
        Me.GroupBox_device_sz.Controls.Add(Me.ComboBox_data)
        Me.GroupBox_device_sz.Controls.Add(Me.ComboBox_baud)
        Me.GroupBox_device_sz.Controls.Add(Me.Label_degree)
        Me.GroupBox_device_sz.Controls.Add(Me.Label_data)
        Me.GroupBox_device_sz.Controls.Add(Me.Label_baud)
        Me.GroupBox_device_sz.Location = New System.Drawing.Point(19, 747)
        Me.GroupBox_device_sz.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_device_sz.Name = "GroupBox_device_sz"
        Me.GroupBox_device_sz.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox_device_sz.Size = New System.Drawing.Size(393, 75)
        Me.GroupBox_device_sz.TabIndex = 5
        Me.GroupBox_device_sz.TabStop = False
        Me.GroupBox_device_sz.Text = "设备设置"
        Me.GroupBox_device_sz.Visible = False
        '
        'ComboBox_degree
        '
        Me.ComboBox_degree.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_degree.Enabled = False
        Me.ComboBox_degree.FormattingEnabled = True
        Me.ComboBox_degree.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.ComboBox_degree.Location = New System.Drawing.Point(287, 43)
        Me.ComboBox_degree.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox_degree.Name = "ComboBox_degree"
        Me.ComboBox_degree.Size = New System.Drawing.Size(92, 24)
        Me.ComboBox_degree.TabIndex = 5
        '
        'ComboBox_data
        '
        Me.ComboBox_data.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_data.Enabled = False
        Me.ComboBox_data.FormattingEnabled = True
        Me.ComboBox_data.Items.AddRange(New Object() {"32Bytes", "64Bytes", "128Bytes", "256Bytes"})
        Me.ComboBox_data.Location = New System.Drawing.Point(135, 43)
        Me.ComboBox_data.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox_data.Name = "ComboBox_data"
        Me.ComboBox_data.Size = New System.Drawing.Size(99, 24)
        Me.ComboBox_data.TabIndex = 4
        '
        'ComboBox_baud
        '
        Me.ComboBox_baud.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_baud.Enabled = False
        Me.ComboBox_baud.FormattingEnabled = True
        Me.ComboBox_baud.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ComboBox_baud.Items.AddRange(New Object() {"9600", "19200", "38400", "57600", "115200"})
        Me.ComboBox_baud.Location = New System.Drawing.Point(8, 43)
        Me.ComboBox_baud.Margin = New System.Windows.Forms.Padding(4)
        Me.ComboBox_baud.Name = "ComboBox_baud"
        Me.ComboBox_baud.Size = New System.Drawing.Size(83, 24)
        Me.ComboBox_baud.TabIndex = 3
        '
        'Label_degree
        '
        Me.Label_degree.AutoSize = True
        Me.Label_degree.Location = New System.Drawing.Point(284, 23)
        Me.Label_degree.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_degree.Name = "Label_degree"
        Me.Label_degree.Size = New System.Drawing.Size(67, 16)
        Me.Label_degree.TabIndex = 2
        Me.Label_degree.Text = "安全等级"
        '
        'Label_data
        '
        Me.Label_data.AutoSize = True
        Me.Label_data.Location = New System.Drawing.Point(132, 23)
        Me.Label_data.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_data.Name = "Label_data"
        Me.Label_data.Size = New System.Drawing.Size(82, 16)
        Me.Label_data.TabIndex = 1
        Me.Label_data.Text = "数据包大小"
        '
        'Label_baud
        '
        Me.Label_baud.AutoSize = True
        Me.Label_baud.Location = New System.Drawing.Point(9, 23)
        Me.Label_baud.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_baud.Name = "Label_baud"
        Me.Label_baud.Size = New System.Drawing.Size(52, 16)
        Me.Label_baud.TabIndex = 0
        Me.Label_baud.Text = "波特率"
        '
        'GroupBox_msg_info
        '
        Me.GroupBox_msg_info.Controls.Add(Me.Button_exit)
        Me.GroupBox_msg_info.Controls.Add(Me.Button_cancel_control)
        Me.GroupBox_msg_info.Controls.Add(Me.Button_close_device)
        Me.GroupBox_msg_info.Controls.Add(Me.Label_msg_info)
        Me.GroupBox_msg_info.Location = New System.Drawing.Point(435, 16)
        Me.GroupBox_msg_info.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_msg_info.Name = "GroupBox_msg_info"
        Me.GroupBox_msg_info.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox_msg_info.Size = New System.Drawing.Size(553, 147)
        Me.GroupBox_msg_info.TabIndex = 6
        Me.GroupBox_msg_info.TabStop = False
        Me.GroupBox_msg_info.Text = "信息提示"
        '
        'Button_exit
        '
        Me.Button_exit.Location = New System.Drawing.Point(405, 96)
        Me.Button_exit.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_exit.Name = "Button_exit"
        Me.Button_exit.Size = New System.Drawing.Size(129, 37)
        Me.Button_exit.TabIndex = 3
        Me.Button_exit.Text = "quit"
        Me.Button_exit.UseVisualStyleBackColor = True
        '
        'Button_cancel_control
        '
        Me.Button_cancel_control.Enabled = False
        Me.Button_cancel_control.Location = New System.Drawing.Point(257, 96)
        Me.Button_cancel_control.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_cancel_control.Name = "Button_cancel_control"
        Me.Button_cancel_control.Size = New System.Drawing.Size(129, 37)
        Me.Button_cancel_control.TabIndex = 2
        Me.Button_cancel_control.Text = "canle"
        Me.Button_cancel_control.UseVisualStyleBackColor = True
        '
        'Button_close_device
        '
        Me.Button_close_device.Enabled = False
        Me.Button_close_device.Location = New System.Drawing.Point(109, 96)
        Me.Button_close_device.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_close_device.Name = "Button_close_device"
        Me.Button_close_device.Size = New System.Drawing.Size(129, 37)
        Me.Button_close_device.TabIndex = 1
        Me.Button_close_device.Text = "close"
        Me.Button_close_device.UseVisualStyleBackColor = True
        '
        'Label_msg_info
        '
        Me.Label_msg_info.AutoSize = True
        Me.Label_msg_info.Font = New System.Drawing.Font("SimSun", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label_msg_info.ForeColor = System.Drawing.Color.Blue
        Me.Label_msg_info.Location = New System.Drawing.Point(23, 27)
        Me.Label_msg_info.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_msg_info.Name = "Label_msg_info"
        Me.Label_msg_info.Size = New System.Drawing.Size(53, 20)
        Me.Label_msg_info.TabIndex = 0
        Me.Label_msg_info.Text = "Info"
        '
        'GroupBox_img_control
        '
        Me.GroupBox_img_control.Controls.Add(Me.Button_down_img)
        Me.GroupBox_img_control.Controls.Add(Me.Button_save_img)
        Me.GroupBox_img_control.Controls.Add(Me.Button_lxget_img)
        Me.GroupBox_img_control.Controls.Add(Me.Button_get_img)
        Me.GroupBox_img_control.Location = New System.Drawing.Point(435, 171)
        Me.GroupBox_img_control.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_img_control.Name = "GroupBox_img_control"
        Me.GroupBox_img_control.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox_img_control.Size = New System.Drawing.Size(553, 77)
        Me.GroupBox_img_control.TabIndex = 7
        Me.GroupBox_img_control.TabStop = False
        Me.GroupBox_img_control.Text = "img manage"
        '
        'Button_down_img
        '
        Me.Button_down_img.Enabled = False
        Me.Button_down_img.Location = New System.Drawing.Point(408, 29)
        Me.Button_down_img.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_down_img.Name = "Button_down_img"
        Me.Button_down_img.Size = New System.Drawing.Size(100, 31)
        Me.Button_down_img.TabIndex = 3
        Me.Button_down_img.Text = "down img"
        Me.Button_down_img.UseVisualStyleBackColor = True
        '
        'Button_save_img
        '
        Me.Button_save_img.Enabled = False
        Me.Button_save_img.Location = New System.Drawing.Point(287, 29)
        Me.Button_save_img.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_save_img.Name = "Button_save_img"
        Me.Button_save_img.Size = New System.Drawing.Size(100, 31)
        Me.Button_save_img.TabIndex = 2
        Me.Button_save_img.Text = "save img"
        Me.Button_save_img.UseVisualStyleBackColor = True
        '
        'Button_lxget_img
        '
        Me.Button_lxget_img.Enabled = False
        Me.Button_lxget_img.Location = New System.Drawing.Point(147, 29)
        Me.Button_lxget_img.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_lxget_img.Name = "Button_lxget_img"
        Me.Button_lxget_img.Size = New System.Drawing.Size(119, 31)
        Me.Button_lxget_img.TabIndex = 1
        Me.Button_lxget_img.Text = "con_getimg"
        Me.Button_lxget_img.UseVisualStyleBackColor = True
        '
        'Button_get_img
        '
        Me.Button_get_img.Enabled = False
        Me.Button_get_img.Location = New System.Drawing.Point(25, 29)
        Me.Button_get_img.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_get_img.Name = "Button_get_img"
        Me.Button_get_img.Size = New System.Drawing.Size(100, 31)
        Me.Button_get_img.TabIndex = 0
        Me.Button_get_img.Text = "getimg"
        Me.Button_get_img.UseVisualStyleBackColor = True
        '
        'GroupBox_finger_deal
        '
        Me.GroupBox_finger_deal.Controls.Add(Me.Button_lxadd_finger)
        Me.GroupBox_finger_deal.Controls.Add(Me.CheckBox_cover_save)
        Me.GroupBox_finger_deal.Controls.Add(Me.CheckBox_display_img)
        Me.GroupBox_finger_deal.Controls.Add(Me.Button_add_finger)
        Me.GroupBox_finger_deal.Location = New System.Drawing.Point(435, 256)
        Me.GroupBox_finger_deal.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_finger_deal.Name = "GroupBox_finger_deal"
        Me.GroupBox_finger_deal.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox_finger_deal.Size = New System.Drawing.Size(553, 76)
        Me.GroupBox_finger_deal.TabIndex = 8
        Me.GroupBox_finger_deal.TabStop = False
        Me.GroupBox_finger_deal.Text = "finger manage"
        '
        'Button_lxadd_finger
        '
        Me.Button_lxadd_finger.Enabled = False
        Me.Button_lxadd_finger.Location = New System.Drawing.Point(155, 28)
        Me.Button_lxadd_finger.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_lxadd_finger.Name = "Button_lxadd_finger"
        Me.Button_lxadd_finger.Size = New System.Drawing.Size(100, 31)
        Me.Button_lxadd_finger.TabIndex = 4
        Me.Button_lxadd_finger.Text = "con_eroll"
        Me.Button_lxadd_finger.UseVisualStyleBackColor = True
        '
        'CheckBox_cover_save
        '
        Me.CheckBox_cover_save.AutoSize = True
        Me.CheckBox_cover_save.Location = New System.Drawing.Point(409, 33)
        Me.CheckBox_cover_save.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox_cover_save.Name = "CheckBox_cover_save"
        Me.CheckBox_cover_save.Size = New System.Drawing.Size(86, 20)
        Me.CheckBox_cover_save.TabIndex = 3
        Me.CheckBox_cover_save.Text = "overcopy"
        Me.CheckBox_cover_save.UseVisualStyleBackColor = True
        '
        'CheckBox_display_img
        '
        Me.CheckBox_display_img.AutoSize = True
        Me.CheckBox_display_img.Checked = True
        Me.CheckBox_display_img.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_display_img.Location = New System.Drawing.Point(284, 33)
        Me.CheckBox_display_img.Margin = New System.Windows.Forms.Padding(4)
        Me.CheckBox_display_img.Name = "CheckBox_display_img"
        Me.CheckBox_display_img.Size = New System.Drawing.Size(85, 20)
        Me.CheckBox_display_img.TabIndex = 2
        Me.CheckBox_display_img.Text = "show img"
        Me.CheckBox_display_img.UseVisualStyleBackColor = True
        '
        'Button_add_finger
        '
        Me.Button_add_finger.Enabled = False
        Me.Button_add_finger.Location = New System.Drawing.Point(25, 28)
        Me.Button_add_finger.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_add_finger.Name = "Button_add_finger"
        Me.Button_add_finger.Size = New System.Drawing.Size(100, 31)
        Me.Button_add_finger.TabIndex = 0
        Me.Button_add_finger.Text = "eroll"
        Me.Button_add_finger.UseVisualStyleBackColor = True
        '
        'GroupBox_finger_data
        '
        Me.GroupBox_finger_data.Controls.Add(Me.ListView1)
        Me.GroupBox_finger_data.Controls.Add(Me.Button1_del)
        Me.GroupBox_finger_data.Controls.Add(Me.Button1_search)
        Me.GroupBox_finger_data.Controls.Add(Me.Button1_compare)
        Me.GroupBox_finger_data.Controls.Add(Me.Button1_lxsearch)
        Me.GroupBox_finger_data.Controls.Add(Me.Button_empty)
        Me.GroupBox_finger_data.Location = New System.Drawing.Point(435, 343)
        Me.GroupBox_finger_data.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_finger_data.Name = "GroupBox_finger_data"
        Me.GroupBox_finger_data.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox_finger_data.Size = New System.Drawing.Size(553, 256)
        Me.GroupBox_finger_data.TabIndex = 9
        Me.GroupBox_finger_data.TabStop = False
        Me.GroupBox_finger_data.Text = "finger control"
        '
        'ListView1
        '
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(20, 19)
        Me.ListView1.Margin = New System.Windows.Forms.Padding(4)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(227, 228)
        Me.ListView1.TabIndex = 15
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'Button1_del
        '
        Me.Button1_del.Enabled = False
        Me.Button1_del.Location = New System.Drawing.Point(405, 40)
        Me.Button1_del.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1_del.Name = "Button1_del"
        Me.Button1_del.Size = New System.Drawing.Size(100, 31)
        Me.Button1_del.TabIndex = 11
        Me.Button1_del.Text = "delete"
        Me.Button1_del.UseVisualStyleBackColor = True
        '
        'Button1_search
        '
        Me.Button1_search.Enabled = False
        Me.Button1_search.Location = New System.Drawing.Point(273, 119)
        Me.Button1_search.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1_search.Name = "Button1_search"
        Me.Button1_search.Size = New System.Drawing.Size(100, 31)
        Me.Button1_search.TabIndex = 12
        Me.Button1_search.Text = "search"
        Me.Button1_search.UseVisualStyleBackColor = True
        '
        'Button1_compare
        '
        Me.Button1_compare.Enabled = False
        Me.Button1_compare.Location = New System.Drawing.Point(273, 40)
        Me.Button1_compare.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1_compare.Name = "Button1_compare"
        Me.Button1_compare.Size = New System.Drawing.Size(100, 31)
        Me.Button1_compare.TabIndex = 10
        Me.Button1_compare.Text = "match"
        Me.Button1_compare.UseVisualStyleBackColor = True
        '
        'Button1_lxsearch
        '
        Me.Button1_lxsearch.Enabled = False
        Me.Button1_lxsearch.Location = New System.Drawing.Point(273, 193)
        Me.Button1_lxsearch.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1_lxsearch.Name = "Button1_lxsearch"
        Me.Button1_lxsearch.Size = New System.Drawing.Size(100, 31)
        Me.Button1_lxsearch.TabIndex = 13
        Me.Button1_lxsearch.Text = "con_search"
        Me.Button1_lxsearch.UseVisualStyleBackColor = True
        '
        'Button_empty
        '
        Me.Button_empty.Enabled = False
        Me.Button_empty.Location = New System.Drawing.Point(405, 193)
        Me.Button_empty.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_empty.Name = "Button_empty"
        Me.Button_empty.Size = New System.Drawing.Size(100, 31)
        Me.Button_empty.TabIndex = 14
        Me.Button_empty.Text = "emqty"
        Me.Button_empty.UseVisualStyleBackColor = True
        '
        'GroupBox_assist
        '
        Me.GroupBox_assist.Controls.Add(Me.Button_bell)
        Me.GroupBox_assist.Controls.Add(Me.Button_green)
        Me.GroupBox_assist.Controls.Add(Me.Button_red)
        Me.GroupBox_assist.Controls.Add(Me.Button_upload_module)
        Me.GroupBox_assist.Controls.Add(Me.Button_upload_finger_data)
        Me.GroupBox_assist.Controls.Add(Me.Button_down_finger_data)
        Me.GroupBox_assist.Controls.Add(Me.Button_module_down)
        Me.GroupBox_assist.Controls.Add(Me.Button_collect_finger)
        Me.GroupBox_assist.Controls.Add(Me.Button1_get_random)
        Me.GroupBox_assist.Controls.Add(Me.Button1_notepad_write)
        Me.GroupBox_assist.Controls.Add(Me.Button1_notepad_read)
        Me.GroupBox_assist.Location = New System.Drawing.Point(435, 607)
        Me.GroupBox_assist.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_assist.Name = "GroupBox_assist"
        Me.GroupBox_assist.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox_assist.Size = New System.Drawing.Size(553, 215)
        Me.GroupBox_assist.TabIndex = 10
        Me.GroupBox_assist.TabStop = False
        Me.GroupBox_assist.Text = "other"
        Me.GroupBox_assist.Visible = False
        '
        'Button_bell
        '
        Me.Button_bell.Location = New System.Drawing.Point(273, 163)
        Me.Button_bell.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_bell.Name = "Button_bell"
        Me.Button_bell.Size = New System.Drawing.Size(100, 31)
        Me.Button_bell.TabIndex = 10
        Me.Button_bell.Text = "开蜂鸣"
        Me.Button_bell.UseVisualStyleBackColor = True
        '
        'Button_green
        '
        Me.Button_green.Location = New System.Drawing.Point(148, 163)
        Me.Button_green.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_green.Name = "Button_green"
        Me.Button_green.Size = New System.Drawing.Size(100, 31)
        Me.Button_green.TabIndex = 9
        Me.Button_green.Text = "亮绿灯"
        Me.Button_green.UseVisualStyleBackColor = True
        '
        'Button_red
        '
        Me.Button_red.Location = New System.Drawing.Point(20, 163)
        Me.Button_red.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_red.Name = "Button_red"
        Me.Button_red.Size = New System.Drawing.Size(100, 31)
        Me.Button_red.TabIndex = 8
        Me.Button_red.Text = "亮红灯"
        Me.Button_red.UseVisualStyleBackColor = True
        '
        'Button_upload_module
        '
        Me.Button_upload_module.Enabled = False
        Me.Button_upload_module.Location = New System.Drawing.Point(387, 103)
        Me.Button_upload_module.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_upload_module.Name = "Button_upload_module"
        Me.Button_upload_module.Size = New System.Drawing.Size(123, 31)
        Me.Button_upload_module.TabIndex = 7
        Me.Button_upload_module.Text = "上传指定模块"
        Me.Button_upload_module.UseVisualStyleBackColor = True
        '
        'Button_upload_finger_data
        '
        Me.Button_upload_finger_data.Enabled = False
        Me.Button_upload_finger_data.Location = New System.Drawing.Point(271, 103)
        Me.Button_upload_finger_data.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_upload_finger_data.Name = "Button_upload_finger_data"
        Me.Button_upload_finger_data.Size = New System.Drawing.Size(100, 31)
        Me.Button_upload_finger_data.TabIndex = 6
        Me.Button_upload_finger_data.Text = "上传指纹图"
        Me.Button_upload_finger_data.UseVisualStyleBackColor = True
        '
        'Button_down_finger_data
        '
        Me.Button_down_finger_data.Enabled = False
        Me.Button_down_finger_data.Location = New System.Drawing.Point(155, 103)
        Me.Button_down_finger_data.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_down_finger_data.Name = "Button_down_finger_data"
        Me.Button_down_finger_data.Size = New System.Drawing.Size(100, 31)
        Me.Button_down_finger_data.TabIndex = 5
        Me.Button_down_finger_data.Text = "有效模板数"
        Me.Button_down_finger_data.UseVisualStyleBackColor = True
        '
        'Button_module_down
        '
        Me.Button_module_down.Enabled = False
        Me.Button_module_down.Location = New System.Drawing.Point(20, 103)
        Me.Button_module_down.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_module_down.Name = "Button_module_down"
        Me.Button_module_down.Size = New System.Drawing.Size(119, 31)
        Me.Button_module_down.TabIndex = 4
        Me.Button_module_down.Text = "下载模块"
        Me.Button_module_down.UseVisualStyleBackColor = True
        '
        'Button_collect_finger
        '
        Me.Button_collect_finger.Enabled = False
        Me.Button_collect_finger.Location = New System.Drawing.Point(409, 40)
        Me.Button_collect_finger.Margin = New System.Windows.Forms.Padding(4)
        Me.Button_collect_finger.Name = "Button_collect_finger"
        Me.Button_collect_finger.Size = New System.Drawing.Size(100, 31)
        Me.Button_collect_finger.TabIndex = 3
        Me.Button_collect_finger.Text = "fingerdb"
        Me.Button_collect_finger.UseVisualStyleBackColor = True
        '
        'Button1_get_random
        '
        Me.Button1_get_random.Enabled = False
        Me.Button1_get_random.Location = New System.Drawing.Point(271, 40)
        Me.Button1_get_random.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1_get_random.Name = "Button1_get_random"
        Me.Button1_get_random.Size = New System.Drawing.Size(100, 31)
        Me.Button1_get_random.TabIndex = 2
        Me.Button1_get_random.Text = "rodom"
        Me.Button1_get_random.UseVisualStyleBackColor = True
        '
        'Button1_notepad_write
        '
        Me.Button1_notepad_write.Enabled = False
        Me.Button1_notepad_write.Location = New System.Drawing.Point(155, 40)
        Me.Button1_notepad_write.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1_notepad_write.Name = "Button1_notepad_write"
        Me.Button1_notepad_write.Size = New System.Drawing.Size(100, 31)
        Me.Button1_notepad_write.TabIndex = 1
        Me.Button1_notepad_write.Text = "writenote"
        Me.Button1_notepad_write.UseVisualStyleBackColor = True
        '
        'Button1_notepad_read
        '
        Me.Button1_notepad_read.Enabled = False
        Me.Button1_notepad_read.Location = New System.Drawing.Point(20, 40)
        Me.Button1_notepad_read.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1_notepad_read.Name = "Button1_notepad_read"
        Me.Button1_notepad_read.Size = New System.Drawing.Size(100, 31)
        Me.Button1_notepad_read.TabIndex = 0
        Me.Button1_notepad_read.Text = "readnote"
        Me.Button1_notepad_read.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Label_handle_msg
        '
        Me.Label_handle_msg.AutoSize = True
        Me.Label_handle_msg.Location = New System.Drawing.Point(8, 23)
        Me.Label_handle_msg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label_handle_msg.Name = "Label_handle_msg"
        Me.Label_handle_msg.Size = New System.Drawing.Size(140, 16)
        Me.Label_handle_msg.TabIndex = 0
        Me.Label_handle_msg.Text = "Fingerprint测试程序。"
        '
        'GroupBox_handle_info
        '
        Me.GroupBox_handle_info.Controls.Add(Me.Label_handle_msg)
        Me.GroupBox_handle_info.Location = New System.Drawing.Point(16, 436)
        Me.GroupBox_handle_info.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox_handle_info.Name = "GroupBox_handle_info"
        Me.GroupBox_handle_info.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox_handle_info.Size = New System.Drawing.Size(396, 197)
        Me.GroupBox_handle_info.TabIndex = 3
        Me.GroupBox_handle_info.TabStop = False
        Me.GroupBox_handle_info.Text = "硬件信息"
        Me.GroupBox_handle_info.Visible = False
        '
        'Demo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1004, 845)
        Me.Controls.Add(Me.GroupBox_assist)
        Me.Controls.Add(Me.GroupBox_finger_data)
        Me.Controls.Add(Me.GroupBox_finger_deal)
        Me.Controls.Add(Me.GroupBox_img_control)
        Me.Controls.Add(Me.GroupBox_msg_info)
        Me.Controls.Add(Me.GroupBox_device_sz)
        Me.Controls.Add(Me.GroupBox_device_open)
        Me.Controls.Add(Me.GroupBox_handle_info)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "Demo"
        Me.Text = "BioAuthReg"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_device_open.ResumeLayout(False)
        Me.GroupBox_device_open.PerformLayout()
        Me.GroupBox_device_sz.ResumeLayout(False)
        Me.GroupBox_device_sz.PerformLayout()
        Me.GroupBox_msg_info.ResumeLayout(False)
        Me.GroupBox_msg_info.PerformLayout()
        Me.GroupBox_img_control.ResumeLayout(False)
        Me.GroupBox_finger_deal.ResumeLayout(False)
        Me.GroupBox_finger_deal.PerformLayout()
        Me.GroupBox_finger_data.ResumeLayout(False)
        Me.GroupBox_assist.ResumeLayout(False)
        Me.GroupBox_handle_info.ResumeLayout(False)
        Me.GroupBox_handle_info.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox_device_open As System.Windows.Forms.GroupBox
    Friend WithEvents Label_language As System.Windows.Forms.Label
    Friend WithEvents Label_finger_type As System.Windows.Forms.Label
    Friend WithEvents ComboBox_finger_type As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_language As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label_device As System.Windows.Forms.Label
    Friend WithEvents Button_open_device As System.Windows.Forms.Button
    Friend WithEvents GroupBox_device_sz As System.Windows.Forms.GroupBox
    Friend WithEvents Label_baud As System.Windows.Forms.Label
    Friend WithEvents ComboBox_degree As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_data As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_baud As System.Windows.Forms.ComboBox
    Friend WithEvents Label_degree As System.Windows.Forms.Label
    Friend WithEvents Label_data As System.Windows.Forms.Label
    Friend WithEvents GroupBox_msg_info As System.Windows.Forms.GroupBox
    Friend WithEvents Button_exit As System.Windows.Forms.Button
    Friend WithEvents Button_cancel_control As System.Windows.Forms.Button
    Friend WithEvents Button_close_device As System.Windows.Forms.Button
    Friend WithEvents Label_msg_info As System.Windows.Forms.Label
    Friend WithEvents GroupBox_img_control As System.Windows.Forms.GroupBox
    Friend WithEvents Button_down_img As System.Windows.Forms.Button
    Friend WithEvents Button_save_img As System.Windows.Forms.Button
    Friend WithEvents Button_get_img As System.Windows.Forms.Button
    Friend WithEvents GroupBox_finger_deal As System.Windows.Forms.GroupBox
    Friend WithEvents Button_add_finger As System.Windows.Forms.Button
    Friend WithEvents CheckBox_cover_save As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_display_img As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox_finger_data As System.Windows.Forms.GroupBox
    Friend WithEvents Button_empty As System.Windows.Forms.Button
    Friend WithEvents Button1_compare As System.Windows.Forms.Button
    Friend WithEvents Button1_del As System.Windows.Forms.Button
    Friend WithEvents Button1_search As System.Windows.Forms.Button
    Friend WithEvents Button1_lxsearch As System.Windows.Forms.Button
    Friend WithEvents Button_lxget_img As System.Windows.Forms.Button
    Friend WithEvents Button_lxadd_finger As System.Windows.Forms.Button
    Friend WithEvents GroupBox_assist As System.Windows.Forms.GroupBox
    Friend WithEvents Button_upload_module As System.Windows.Forms.Button
    Friend WithEvents Button_upload_finger_data As System.Windows.Forms.Button
    Friend WithEvents Button_down_finger_data As System.Windows.Forms.Button
    Friend WithEvents Button_module_down As System.Windows.Forms.Button
    Friend WithEvents Button_collect_finger As System.Windows.Forms.Button
    Friend WithEvents Button1_get_random As System.Windows.Forms.Button
    Friend WithEvents Button1_notepad_write As System.Windows.Forms.Button
    Friend WithEvents Button1_notepad_read As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Button_bell As System.Windows.Forms.Button
    Friend WithEvents Button_green As System.Windows.Forms.Button
    Friend WithEvents Button_red As System.Windows.Forms.Button
    Friend WithEvents Label_handle_msg As System.Windows.Forms.Label
    Friend WithEvents GroupBox_handle_info As System.Windows.Forms.GroupBox
End Class
