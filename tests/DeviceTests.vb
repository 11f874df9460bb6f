''' <summary>Open, hardware information, template list, close and cancel.</summary>
Public Class DeviceTests
    <Fact>
    Public Sub Open_on_usb_reports_link_sensor_and_hardware()
        ' Opened sets ZAZ_LINK to the link named before it clicks Open, which makes the device
        ' report a USB link.
        Dim f = Opened("usb")
        Dim msg = Ui(Function() f.Label_msg_info.Text)
        Assert.Contains("Open device DEVICE_USB Success!", msg)
        ' Contains is used, so the check passes however the sensor name continues.
        Assert.Contains("Sensor Type:Normal Senso", msg)
        Dim info = Ui(Function() f.Label_handle_msg.Text)
        Assert.Contains("DataBaseSize：300", info)
        Assert.Contains("ProductSN：STAND-IN", info)
        Assert.Contains("SensorName：VIRTUAL", info)
        Assert.True(Ui(Function() f.Button_get_img.Enabled AndAlso f.ComboBox_degree.Enabled))
        ' The Address column exists only after opening has set up the list again.
        Assert.Equal("Address", Ui(Function() f.ListView1.Columns(0).Text))
    End Sub

    <Fact>
    Public Sub Open_on_serial_fills_baud_packet_and_level_from_the_module()
        Dim f = Opened("serial")
        Assert.Contains("Open device Usart Success!", Ui(Function() f.Label_msg_info.Text))
        ' The baud, packet size and level combos show the values read from the module on a serial
        ' link.
        Assert.Equal("57600", Ui(Function() f.ComboBox_baud.Text))
        Assert.Equal("128Bytes", Ui(Function() f.ComboBox_data.Text))
        Assert.Equal("3", Ui(Function() f.ComboBox_degree.Text))
        ' The test expects the Chinese baud caption in the hardware label even though English was
        ' chosen.
        Assert.Contains("波特率：57600", Ui(Function() f.Label_handle_msg.Text))
    End Sub

    <Fact>
    Public Sub Open_without_a_module_reports_the_failure()
        Dim f = Opened("none")
        Assert.Equal("Open the equipment failure, please check the communication port and hardware equipment and password", Ui(Function() f.Label_msg_info.Text))
        ' After a failed open, the Open button is enabled again so the user can retry.
        Assert.True(Ui(Function() f.Button_open_device.Enabled))
    End Sub

    <Fact>
    Public Sub Template_list_has_a_row_per_used_slot_on_both_index_pages()
        ' Arguments come in slot, finger pairs: slot 3 holds finger 1 and slot 260 holds finger 2.
        ' Slot 260 lies on the second index page.
        WithTemplates(3, 1, 260, 2)
        Assert.Equal({"3", "260"}, Listed())
    End Sub

    <Fact>
    Public Sub Close_clears_the_list_and_leaves_only_open_enabled()
        Dim f = Opened("usb")
        Click("Button_close_device_Click")
        ' Items and columns are summed, so the assertion holds only if both are cleared.
        Assert.Equal(0, Ui(Function() f.ListView1.Items.Count + f.ListView1.Columns.Count))
        Assert.True(Ui(Function() f.Button_open_device.Enabled))
        Assert.False(Ui(Function() f.Button_get_img.Enabled OrElse f.Button_cancel_control.Enabled))
    End Sub

    <Fact>
    Public Sub Cancel_stops_a_running_capture_and_enables_the_buttons()
        Dim f = Opened("usb")
        Click("Button_lxget_img_Click")
        ' Waiting for the prompt ensures the worker is already polling for a touch before Cancel
        ' arrives.
        WaitLabel("Please put your finger")
        Click("Button_cancel_control_Click")
        WaitWorker("thread1")
        ' Cancel puts the message label back to "info".
        Assert.Equal("info", Ui(Function() f.Label_msg_info.Text))
        Assert.True(Ui(Function() f.Button_get_img.Enabled AndAlso f.Button_add_finger.Enabled))
    End Sub
End Class
