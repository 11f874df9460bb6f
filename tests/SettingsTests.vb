''' <summary>Language, sensor type, module settings, notepad, random data, lamps and the image library.</summary>
Public Class SettingsTests
    <Fact>
    Public Sub Language_relabels_the_window_and_later_messages()
        Dim f = Opened("usb", 0)
        ' Index 0 gives Chinese texts, shown both in the open message and on the button before the
        ' switch.
        Assert.StartsWith("打开有驱USB通信成功!", Ui(Function() f.Label_msg_info.Text))
        Assert.Equal("获取图像", Ui(Function() f.Button_get_img.Text))
        ' Setting index 1 relabels the existing controls at once, and the template-number message
        ' sent afterwards is in English too.
        Ui(Sub() f.ComboBox_language.SelectedIndex = 1)
        Assert.Equal("Capture", Ui(Function() f.Button_get_img.Text))
        Click("Button_down_finger_data_Click")
        Assert.StartsWith("Valid template number::", WaitLabel("number"))
    End Sub

    <Fact>
    Public Sub AES1711_enrolment_takes_four_touches()
        Dim f = WithTemplates()
        ' The Finally block puts index 0 back, so later enrolment tests get the other sensor type
        ' whatever happens here.
        Ui(Sub() f.ComboBox_finger_type.SelectedIndex = 1)
        Try
            ' Three touches are queued before enrolment starts. The test waits until all three are
            ' taken, expects a prompt for one more finger, and then the fourth touch completes the
            ' enrolment.
            Touch(1) : Touch(1, 1, 1) : Touch(1, 2, 0)
            Press("Button_add_finger_Click")
            AnswerAddress(0)
            Assert.True(WaitFor(Function() Directory.GetFiles(Sensor).Length = 0))
            Thread.Sleep(500)
            Assert.Contains("Please put your finger", WaitLabel("Please put"))
            Touch(1, 0, 2)
            Assert.Equal("Success to enroll!!", WaitLabel("enroll"))
            WaitWorker("thread2")
        Finally
            Ui(Sub() f.ComboBox_finger_type.SelectedIndex = 0)
        End Try
    End Sub

    ''' <summary>Sets a combo on the serial link; returns the message, and the hardware information after a new open.</summary>
    Shared Function SetOnSerial(combo As Func(Of Demo, ComboBox), value As String) As String()
        ' Opens on the serial link, sets the combo text, and keeps the message that setting
        ' produces.
        Dim f = Opened("serial")
        Ui(Sub() combo(f).Text = value)
        Dim msg = Ui(Function() f.Label_msg_info.Text)
        ' Opening again refreshes the hardware information label, so it shows the value the module
        ' now holds; the return array is message, hardware text, combo text.
        Opened("serial")
        Return {msg, Ui(Function() f.Label_handle_msg.Text), Ui(Function() combo(f).Text)}
    End Function

    <Fact>
    Public Sub Baud_rate_is_set_and_the_port_reopened_at_it()
        Try
            Dim shown = SetOnSerial(Function(f) f.ComboBox_baud, "115200")
            Assert.Equal("Success to set bandrate！" & vbCrLf & "Current Baud:115200)", shown(0))
            Assert.Contains("波特率：115200", shown(1))
            Assert.Equal("115200", shown(2))
        Finally
            ' Restores 57600 whether or not the assertions passed, so later serial tests open at
            ' that rate.
            SetOnSerial(Function(f) f.ComboBox_baud, "57600")
        End Try
    End Sub

    <Fact>
    Public Sub Packet_size_is_set()
        Try
            Dim shown = SetOnSerial(Function(f) f.ComboBox_data, "256Bytes")
            Assert.Equal("Success to set package size！" & vbCrLf & "Current package size:256Bytes)", shown(0))
            Assert.Contains("数据包大小：256", shown(1))
        Finally
            ' Restores 128Bytes whether or not the assertions passed.
            SetOnSerial(Function(f) f.ComboBox_data, "128Bytes")
        End Try
    End Sub

    <Fact>
    Public Sub Security_level_is_set()
        Try
            Dim shown = SetOnSerial(Function(f) f.ComboBox_degree, "5")
            Assert.Equal("Set the security level of success!" & vbCrLf & "Current secure level(5)", shown(0))
            Assert.Contains("SecureLevel：5", shown(1))
        Finally
            ' Restores level 3 whether or not the assertions passed.
            SetOnSerial(Function(f) f.ComboBox_degree, "3")
        End Try
    End Sub

    <Fact>
    Public Sub Notepad_page_written_reads_back()
        Opened("usb")
        Dim shown As New List(Of String)
        Press("Button1_notepad_write_Click")
        Answer("padtext", Sub(dialog)
                              Dim pad = CType(dialog, padtext)
                              ' Only page 3 is written. Page 7 reads back empty, and page 16
                              ' leaves "?" and reports out of range, which matches the expected
                              ' list below.
                              For Each page In {"3", "7", "16"}
                                  pad.TextBox_page.Text = page
                                  pad.TextBox_text.Text = "hello page 3"
                                  If page = "3" Then pad.Button_write.PerformClick()
                                  ' Setting "?" before each read makes a read that writes nothing
                                  ' into the box visible.
                                  pad.TextBox_text.Text = "?"
                                  pad.Button_read.PerformClick()
                                  shown.Add(pad.TextBox_text.Text & "|" & pad.Label_msg.Text)
                              Next
                              pad.Close()
                          End Sub)
        Assert.Equal({"hello page 3|Success to read notepad!", "|Success to read notepad!", "?|Value out of range"}, shown)
    End Sub

    <Fact>
    Public Sub Random_shows_new_bytes_each_press()
        Opened("usb")
        Click("Button1_get_random_Click")
        Dim first = WaitLabel("random")
        Click("Button1_get_random_Click")
        Dim second = WaitLabel("random")
        Assert.StartsWith("The random data is:", first)
        Assert.NotEqual(first, second)
    End Sub

    <Fact>
    Public Sub Lamps_and_buzzer_toggle_or_report_the_error()
        Dim f = Opened("usb")
        ' Joins all three button texts, so one assertion covers every lamp and the buzzer.
        Dim texts = Function() Ui(Function() f.Button_red.Text & f.Button_green.Text & f.Button_bell.Text)
        For Each name In {"Button_red_Click", "Button_green_Click", "Button_bell_Click"}
            Click(name)
        Next
        ' One press of each button switches every label to its "off" text; the next pass switches
        ' them back.
        Assert.Equal("灭红灯灭绿灯关蜂鸣", texts())
        For Each name In {"Button_red_Click", "Button_green_Click", "Button_bell_Click"}
            Click(name)
        Next
        Assert.Equal("亮红灯亮绿灯开蜂鸣", texts())
        ' Opening with no module makes the red command fail. The unchanged texts below show that a
        ' failed command does not toggle the button.
        Opened("none")
        Click("Button_red_Click")
        Assert.Equal("Communication error: the module does not answer", WaitLabel("error"))
        Assert.Equal("亮红灯亮绿灯开蜂鸣", texts())
    End Sub

    <Fact>
    Public Sub Image_library_saves_the_touches_as_numbered_bmp_files()
        Opened("usb")
        Dim folder = Path.Combine(Work, "db")
        Directory.CreateDirectory(folder)
        Dim first = Touch(1)
        Touch(2)
        Press("Button_collect_finger_Click")
        Answer("Finger_DB", Sub(dialog)
                                Dim db = CType(dialog, Finger_DB)
                                db.TextBox_folder.Text = folder
                                ' A count of 2 matches the two queued touches. The files are
                                ' numbered in capture order, so 1.bmp must match the first touch.
                                db.TextBox_count.Text = "2"
                                db.Button_start.PerformClick()
                            End Sub)
        Assert.True(WaitFor(Function() Application.OpenForms.OfType(Of Finger_DB)().Single().Label_msg.Text = "Done: 2 images saved"))
        Answer("Finger_DB", Sub(dialog) dialog.Close())
        ' Sorting the names makes the check independent of the order GetFiles returns them in.
        Assert.Equal({"1.bmp", "2.bmp"}, Directory.GetFiles(folder).Select(Function(p) Path.GetFileName(p)).OrderBy(Function(p) p))
        Assert.Equal(first, LoadBmp(Path.Combine(folder, "1.bmp")))
    End Sub
End Class
