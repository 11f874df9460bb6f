' Runs a desktop form that drives a fingerprint module through the ZAZ calls. On load, and again
' from the Open button, a worker thread opens the device by trying driver USB, then driverless
' USB, then each serial port. It then reads the device information and the slot index tables into
' the list. Capture, enrolment, matching, search and BMP import each run on a Thread field that is
' replaced with a new Thread when Start throws, and the workers reach controls only through Invoke
' helpers bound to delegate fields. Shared fields (hHandle, lxflag, the form_* values, Imgarray,
' imghaveflag) carry choices from the UI handlers to the workers. Each operation disables the
' buttons with button_status(False) at its start and re-enables them at its end.
Imports System.IO.Ports
Imports System.Threading
Public Class Demo
    ''' <summary>
    ''' One Thread object per long operation. A Thread can be started only once, so every Start is
    ''' wrapped in Try and a fresh Thread is built when Start throws.
    ''' </summary>
    Dim thread_open As New Thread(AddressOf open_device)
    Dim thread1 As New Thread(AddressOf get_img)
    Dim thread2 As New Thread(AddressOf enroll_finger)
    Dim thread3 As New Thread(AddressOf compare_finger)
    Dim thread4 As New Thread(AddressOf search_finger)
    Dim thread5 As New Thread(AddressOf upload_finger)
    ''' <summary>
    ''' Delegate instances are built once and reused by every Invoke helper below, so workers can
    ''' set control properties on the UI thread.
    ''' </summary>
    Dim thread_wt_label As New label_msg(AddressOf Uplabelstring)
    Dim thread_listview As New listview_sz(AddressOf listview_compare)
    Dim thread_listview_add As New listview_sz(AddressOf listview_add)
    Dim thread_listview_findmin As New listview_sz(AddressOf listview_findmin)
    Dim thread_wt_button As New button_en(AddressOf Upstatusbutton)

    ''' <summary>
    ''' Finds a working connection. An attempt counts only when both ZAZOpenDeviceEx and ZAZVfyPwd
    ''' return 0; otherwise the handle is closed before the next attempt. bcomusb_flag records which
    ''' path succeeded: 0 driver USB, 2 driverless USB, 1 serial, &amp;HFF none.
    ''' </summary>
    Public Sub open_device()
        Dim status As Integer = &HFF
        Dim sPwd() As Char
        Dim ss_device As String
        ReDim sPwd(3)
        ' Every button is disabled while the probing runs, so no handler can use hHandle
        ' half-open.
        button_status(False)

        ' Closes any handle left from an earlier open. An exception here only re-enables the
        ' buttons, and probing still goes on.
        Try
            Call ZAZCloseDeviceEx(hHandle(0))
        Catch ex As Exception
            button_status(True)
        End Try

        ' &HFF is the "no connection" value that the result switch at open_ok falls through to.
        bcomusb_flag = &HFF

        Try
            ' The first attempt uses type 0, reported as driver USB. On success, control jumps
            ' straight to open_ok and skips the other paths.
            status = ZAZOpenDeviceEx(hHandle, 0, 0, 0, 2, 0)

            If status = 0 Then
                status = ZAZVfyPwd(hHandle(0), -1, sPwd)
                If status = 0 Then
                    bcomusb_flag = 0
                    GoTo open_ok
                Else
                    ZAZCloseDeviceEx(hHandle(0))
                End If
            End If


        Catch ex As Exception

        End Try

        ' The second attempt uses type 2, reported as driverless USB.
        status = ZAZOpenDeviceEx(hHandle, 2, 0, 0, 2, 0)
        If status = 0 Then
            status = ZAZVfyPwd(hHandle(0), -1, sPwd)
            If status = 0 Then
                bcomusb_flag = 2
                GoTo open_ok
            Else
                ZAZCloseDeviceEx(hHandle(0))
            End If
        End If

        Dim strPorts() As String
        Dim com As Integer
        ' Serial is tried last, once for each port the system reports.
        strPorts = SerialPort.GetPortNames()
        For i = 0 To strPorts.Length - 1
            ' Ports are walked from the end of the array back. The digits that end the name become
            ' the port number, e.g. "COM12" gives 12.
            com = Val(System.Text.RegularExpressions.Regex.Match(strPorts(strPorts.Length - 1 - i), "\d+$").Value)
            ' com_num keeps the port so that the baud-rate handler can reopen the same port later.
            com_num = com
            ' The fourth argument is a multiple of 9600, the same one that the baud handler passes
            ' as SBaud / 9600. This port is tried at 6, 1, 4, 2 and 12, that is 57600, 9600,
            ' 38400, 19200 and 115200 baud. Exit For stops at the first rate that verifies.
            status = ZAZOpenDeviceEx(hHandle, 1, com, 6, 2, 0)
            If status = 0 Then
                status = ZAZVfyPwd(hHandle(0), -1, sPwd)
                If status = 0 Then
                    bcomusb_flag = 1
                    Exit For
                Else
                    ZAZCloseDeviceEx(hHandle(0))
                End If
            End If
            status = ZAZOpenDeviceEx(hHandle, 1, com, 1, 2, 0)
            If status = 0 Then
                status = ZAZVfyPwd(hHandle(0), -1, sPwd)
                If status = 0 Then
                    bcomusb_flag = 1
                    Exit For
                Else
                    ZAZCloseDeviceEx(hHandle(0))
                End If
            End If
            status = ZAZOpenDeviceEx(hHandle, 1, com, 4, 2, 0)
            If status = 0 Then
                status = ZAZVfyPwd(hHandle(0), -1, sPwd)
                If status = 0 Then
                    bcomusb_flag = 1
                    Exit For
                Else
                    ZAZCloseDeviceEx(hHandle(0))
                End If
            End If
            status = ZAZOpenDeviceEx(hHandle, 1, com, 2, 2, 0)
            If status = 0 Then
                status = ZAZVfyPwd(hHandle(0), -1, sPwd)
                If status = 0 Then
                    bcomusb_flag = 1
                    Exit For
                Else
                    ZAZCloseDeviceEx(hHandle(0))
                End If
            End If
            status = ZAZOpenDeviceEx(hHandle, 1, com, 12, 2, 0)
            If status = 0 Then
                status = ZAZVfyPwd(hHandle(0), -1, sPwd)
                If status = 0 Then
                    bcomusb_flag = 1
                    Exit For
                Else
                    ZAZCloseDeviceEx(hHandle(0))
                End If
            End If
            ' A port that failed all five rates leaves the flag at &HFF, so the flag stays &HFF if
            ' no port at all succeeds.
            bcomusb_flag = &HFF
        Next i
' Chooses the status text from bcomusb_flag and language. The success texts append finger_type,
' which the caller read from the combo box before starting this thread.
open_ok:
        If bcomusb_flag = 0 Then
            If language = 0 Then
                ss_device = "打开有驱USB通信成功!" & ChrW(&H221A) & vbCrLf & "传感器类型:" & finger_type
            Else
                ss_device = "Open device DEVICE_USB Success!" & ChrW(&H221A) & vbCrLf & "Sensor Type:" & finger_type
            End If
        ElseIf bcomusb_flag = 2 Then
            If language = 0 Then
                ss_device = "打开无驱USB通信成功!" & ChrW(&H221A) & vbCrLf & "传感器类型:" & finger_type
            Else
                ss_device = "Open device DEVICE_USB Success!" & ChrW(&H221A) & vbCrLf & "Sensor Type:" & finger_type
            End If
        ElseIf bcomusb_flag = 1 Then
            If language = 0 Then
                ss_device = "打开以串口通信成功!" & ChrW(&H221A) & vbCrLf & "传感器类型:" & finger_type
            Else
                ss_device = "Open device Usart Success!" & ChrW(&H221A) & vbCrLf & "Sensor Type:" & finger_type
            End If
        Else
            If language = 0 Then
                ss_device = "打开设备失败,请检查通信端口和硬件设备及密码"
            Else
                ss_device = "Open the equipment failure, please check the communication port and hardware equipment and password"
            End If
            Label_msg_sz(ss_device)
            button_status(True)
            ' Abort on the running thread raises ThreadAbortException, so in this failure case the
            ' lines after End If are never reached.
            thread_open.Abort()
        End If
        Label_msg_sz(ss_device)
        ' These run only after a successful open. They read the device information first and then
        ' the index tables, both through hHandle(0).
        showhandinformation()
        Showlistview()
        button_status(True)
        Thread.Sleep(10)
        ' Ends the worker from inside itself. The button handlers then build a new Thread when
        ' they next call Start.
        thread_open.Abort()
    End Sub
    ''' <summary>
    ''' End stops the whole process, including any worker threads still running.
    ''' </summary>
    Private Sub ZAZDemo_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub

    ''' <summary>
    ''' Clears lxflag so that continuous loops stop asking to repeat, aborts every worker, and then
    ''' ends the process.
    ''' </summary>
    Private Sub Demo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        lxflag = False
        thread1.Abort()
        thread2.Abort()
        thread3.Abort()
        thread4.Abort()
        thread5.Abort()
        thread_open.Abort()
        End

    End Sub

    ''' <summary>
    ''' img_handle is captured here so the workers can pass the picture box handle to
    ''' ZAZShowFingerData without touching the control from their own thread.
    ''' </summary>
    Private Sub Demo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        img_handle = PictureBox1.Handle
        Demo_from_init()
        ' All buttons are disabled except Open, which stays usable while the automatic open runs.
        button_status(False)
        button_status_sz(Button_open_device, True)

        finger_type = ComboBox_finger_type.Text

        ' Starts the automatic open. If thread_open was already started, Start throws and a new
        ' Thread is created instead.
        Try
            thread_open.Start()
        Catch ex As Exception
            thread_open = New Thread(AddressOf open_device)
            thread_open.Start()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the combo box captions to match the current language value.
    ''' </summary>
    Sub Demo_from_init()
        If language = 0 Then
            ComboBox_finger_type.Text = "Normal Senso"
            ComboBox_language.Text = "中文"
        Else
            ComboBox_language.Text = "english"
        End If
    End Sub


    ''' <summary>
    ''' Rereads the sensor type and runs the same open sequence as at load, with the same
    ''' restart-on-throw pattern.
    ''' </summary>
    Private Sub Button_open_device_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_open_device.Click
        finger_type = ComboBox_finger_type.Text

        Try
            thread_open.Start()
        Catch ex As Exception
            thread_open = New Thread(AddressOf open_device)
            thread_open.Start()
        End Try
    End Sub
    ''' <summary>
    ''' Reads the information page into pBuffer and formats it for Label_handle_msg. It also records
    ''' level, SPackSize and SBaud, which the combo box handlers compare against to skip unchanged
    ''' settings.
    ''' </summary>
    Private Sub showhandinformation()
        Dim status As Integer = &HFF
        Dim pBuffer(512) As Byte
        Dim info_text As String
        Dim packet_text As String
        Dim baud_text As String
        Dim ss1 As String = ""
        Dim level_text As String = ""

        label_msg_send(Label_handle_msg, "")
        status = ZAZReadInfPage(hHandle(0), -1, pBuffer)
        If (status <> 0) Then
            ss1 = ZAZErr2Str(status)
            Label_msg_sz(ss1)
        Else
            ' Two-byte fields are read high byte first. For example, bytes 4 and 5 of 3 and 232
            ' give 3 * 256 + 232 = 1000 slots. DataBaseSize is also the slot count that
            ' search_finger passes to ZAZHighSpeedSearch.
            DataBaseSize = pBuffer(4) * 256 + pBuffer(5)
            info_text = handle_info_size & DataBaseSize & vbCrLf
            info_text += handle_info_level & (pBuffer(6) * 256 + pBuffer(7)) & vbCrLf
            ' Hex adds no leading zeros, so address bytes 1, 0, 10, 255 print as "10AFF".
            info_text += handle_info_address & Hex(pBuffer(8)) & Hex(pBuffer(9)) & Hex(pBuffer(10)) & Hex(pBuffer(11)) & vbCrLf

            Dim temp_order As Integer = pBuffer(12) * 256 + pBuffer(13)
            ' The packet size is 32 times two to the power of bytes 12–13. An order of 2 gives 4 *
            ' 32 = 128.
            info_text += "数据包大小：" & (2 ^ temp_order * 32).ToString & vbCrLf

            Dim temp_baud As Integer = pBuffer(14) * 256 + pBuffer(15)
            ' Bytes 14–15 hold the baud rate as a multiple of 9600. A value of 6 gives 57600.
            info_text += "波特率：" & (temp_baud * 9600).ToString() & vbCrLf

            ' Product (bytes 28–35), version (36–43) and sensor name (44–50) are fixed-width
            ' character fields, each byte converted with Chr.
            info_text += handle_info_product & Chr(pBuffer(28)) & Chr(pBuffer(29)) & Chr(pBuffer(30)) & Chr(pBuffer(31)) & Chr(pBuffer(32)) & Chr(pBuffer(33)) & Chr(pBuffer(34)) & Chr(pBuffer(35)) & vbCrLf
            info_text += handle_info_version & Chr(pBuffer(36)) & Chr(pBuffer(37)) & Chr(pBuffer(38)) & Chr(pBuffer(39)) & Chr(pBuffer(40)) & Chr(pBuffer(41)) & Chr(pBuffer(42)) & Chr(pBuffer(43)) & vbCrLf
            info_text += handle_info_sensor & Chr(pBuffer(44)) & Chr(pBuffer(45)) & Chr(pBuffer(46)) & Chr(pBuffer(47)) & Chr(pBuffer(48)) & Chr(pBuffer(49)) & Chr(pBuffer(50))
            label_msg_send(Label_handle_msg, info_text)

            ' The same values are rebuilt as strings. packet_text carries a "Bytes" suffix, for
            ' example "128Bytes".
            packet_text = CStr(2 ^ (pBuffer(12) * 256 + pBuffer(13)) * 32) & "Bytes"
            baud_text = CStr((pBuffer(14) * 256 + pBuffer(15)) * 9600)
            level_text = CStr(pBuffer(6) * 256 + pBuffer(7))
            Dim thread_combo As New thread_combox_my
            ' level, SPackSize and SBaud are set before the combo boxes are filled, so a change
            ' handler that runs for these same values finds them equal and returns early.
            level = Val(level_text)
            SPackSize = packet_text
            SBaud = baud_text
            ' Baud and packet size are shown only for a serial connection. Over USB those two
            ' boxes receive empty text, and only the security level is filled.
            If bcomusb_flag = 1 Then
                thread_combo.combox_msg_send(ComboBox_baud, baud_text, True)
                thread_combo.combox_msg_send(ComboBox_data, packet_text, True)
                thread_combo.combox_msg_send(ComboBox_degree, level_text, True)
            Else
                thread_combo.combox_msg_send(ComboBox_baud, "", True)
                thread_combo.combox_msg_send(ComboBox_data, "", True)
                thread_combo.combox_msg_send(ComboBox_degree, level_text, True)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds ListView1 from the device's index tables. Each set bit marks an occupied slot, and
    ''' each one is added as an item through thread_list_my.
    ''' </summary>
    Private Sub Showlistview()
        Dim Status As Integer = 2
        Dim ss As String
        Dim temp As Integer
        Dim pBuffer(31) As Byte
        Dim i As Integer
        Dim j As Byte
        Dim thread_lv As New thread_list_my
        ' The two calls with codes 1 and 2 come before any slot is added with code 3.
        thread_lv.listview_msg_send(ListView1, 0, 1)
        thread_lv.listview_msg_send(ListView1, 0, 2)

        ' Two tables of 32 bytes each, 256 bits per table, cover slots 0 to 511. A table that
        ' fails to read reports its error and is skipped, but the other table is still read.
        For i = 0 To 1
            Status = ZAZReadIndexTable(hHandle(0), -1, i, pBuffer)
            If (Status <> 0) Then
                ss = ZAZErr2Str(Status)
                Label_msg_sz(ss)
            Else
                For j = 0 To 31
                    Dim kk As Byte = 0

                    While (kk <= 7)
                        ' 2 ^ kk builds the mask 1, 2, 4 … 128, and the And keeps only that bit of
                        ' the byte.
                        temp = 2 ^ kk
                        temp = pBuffer(j) And temp
                        If (temp <> 0) Then
                            ' Slot number = table * 256 + byte * 8 + bit. For example, table 1,
                            ' byte 2 = &H05 sets bits 0 and 2, which adds slots 272 and 274.
                            ' Within each table, slots are sent in ascending order.
                            thread_lv.listview_msg_send(ListView1, i * 256 + j * 8 + kk, 3)
                        End If
                        kk = kk + 1
                    End While
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Shifts a byte left n places. Masking with 127 before each doubling drops the top bit, so the
    ''' result stays within a byte. For example, SHL(&amp;H81, 1) = (1) * 2 = 2.
    ''' </summary>
    Public Function SHL(ByVal OPR As Byte, ByVal n As Integer) As Byte
        Dim i As Integer
        SHL = OPR

        For i = 1 To n - 1
            SHL = (SHL And 127) * 2
        Next
        ' This shift runs even when the loop does not, so n of 0 or less still shifts once.
        SHL = (SHL And 127) * 2
    End Function

    ''' <summary>
    ''' Shifts a byte right n places by integer halving. For example, SHR(200, 2) gives 100 and then
    ''' 50. As with SHL, n of 0 or less still shifts once.
    ''' </summary>
    Public Function SHR(ByVal OPR As Byte, ByVal n As Integer) As Byte
        Dim i As Integer
        SHR = OPR

        For i = 1 To n - 1
            SHR = SHR \ 2
        Next
        SHR = SHR \ 2
    End Function
    ''' <summary>
    ''' Sets ListView1 to a non-editable, full-row, gridded details view with no automatic sorting.
    ''' </summary>
    Private Sub initview_handle()
        ListView1.View = View.Details
        ListView1.LabelEdit = False
        ListView1.AllowColumnReorder = True
        ListView1.CheckBoxes = False
        ListView1.FullRowSelect = True
        ListView1.GridLines = True
        ListView1.Sorting = Windows.Forms.SortOrder.None
    End Sub
    Private Sub listview_lie()
        ' Adds the single "Address" column, 150 pixels wide.
        ListView1.Columns.Add("Address", 150, HorizontalAlignment.Left)
    End Sub
    ''' <summary>
    ''' Appends one row whose text is the given string.
    ''' </summary>
    Private Sub initview_hang(ByVal item_add As String)
        Dim liview As New ListViewItem(item_add)
        ListView1.Items.AddRange(New ListViewItem() {liview})
    End Sub

    ''' <summary>
    ''' language_name receives the index directly, so the captions change before the shared language
    ''' value is updated.
    ''' </summary>
    Private Sub ComboBox_language_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox_language.SelectedIndexChanged
        language_name(ComboBox_language.SelectedIndex)
        language = ComboBox_language.SelectedIndex
    End Sub

    ''' <summary>
    ''' Stops every operation and returns the form to its "only Open enabled" state.
    ''' </summary>
    Private Sub Button_close_device_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_close_device.Click
        Label_msg_info.Text = "info"
        lxflag = False
        ' Only a started worker is aborted: Start on a thread aborted before it ran does nothing.
        If thread1.IsAlive Then thread1.Abort()
        If thread2.IsAlive Then thread2.Abort()
        thread3.Abort()
        If thread4.IsAlive Then thread4.Abort()
        thread_open.Abort()
        ' imghaveflag is set to True just before button_status(False), so the Save button follows
        ' tt and is disabled along with the rest. button_status then resets the flag.
        imghaveflag = True
        button_status(False)
        button_status_sz(Button_open_device, True)
        ' Clear removes the items and also the columns.
        ListView1.Clear()
    End Sub

    ''' <summary>
    ''' Stops the running operation but keeps the device open.
    ''' </summary>
    Private Sub Button_cancel_control_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_cancel_control.Click
        Label_msg_info.Text = "info"
        lxflag = False
        ' Only a started worker is aborted: Start on a thread aborted before it ran does nothing.
        If thread1.IsAlive Then thread1.Abort()
        If thread2.IsAlive Then thread2.Abort()
        thread3.Abort()
        If thread4.IsAlive Then thread4.Abort()
        thread_open.Abort()
        ' With imghaveflag False, button_status(True) leaves Save disabled, because no captured
        ' image is kept for saving.
        imghaveflag = False
        button_status(True)
        button_status_sz(Button_open_device, True)
    End Sub
    ''' <summary>
    ''' Single capture: lxflag is cleared before the worker starts, so get_img stops after one
    ''' image.
    ''' </summary>
    Private Sub Button_get_img_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_get_img.Click
        lxflag = False
        Try
            thread1.Start()
        Catch ex As Exception
            thread1 = New Thread(AddressOf get_img)
            thread1.Start()
        End Try
    End Sub
    ''' <summary>
    ''' Target method for thread_wt_label. It runs on the UI thread through Invoke.
    ''' </summary>
    Private Sub Uplabelstring(ByVal Target As Label, ByVal Text As String)
        Target.Text = Text
    End Sub

    ''' <summary>
    ''' Visual Basic names ignore case, so the Label_msg_sz calls elsewhere in the form resolve to
    ''' this method. Invoke waits until the text has been set on the UI thread.
    ''' </summary>
    Private Sub label_msg_sz(ByVal tt As String)
        Label_msg_info.Invoke(thread_wt_label, Label_msg_info, tt)
    End Sub
    ''' <summary>
    ''' Same as label_msg_sz, for any label. showhandinformation uses it for Label_handle_msg.
    ''' </summary>
    Private Sub label_msg_send(ByVal label_name As Label, ByVal temp As String)
        label_name.Invoke(thread_wt_label, label_name, temp)
    End Sub


    ''' <summary>
    ''' Runs on the UI thread. It asks before reusing an occupied address. Cancel re-enables the
    ''' buttons, clears form_fingeradd_cover and aborts the enrolment thread if it is running.
    ''' </summary>
    Private Sub listview_compare(ByVal Target As ListView, ByVal Text As String)
        ' The flag is set before the search, so a free address, or an answer of OK, leaves it
        ' True. Only Cancel sets it to False. Button_module_down_Click reads the flag afterwards.
        form_fingeradd_cover = True
        For i = 0 To Target.Items.Count - 1

            ' Compares numerically, so item "05" and text "5" count as the same address.
            If Val(Target.Items(i).Text) = Val(Text) Then
                Dim answer As MsgBoxResult

                answer = MsgBox(Text & "  该地址已经存有用户，是否覆盖!", MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation, Nothing)

                If answer = MsgBoxResult.Ok Then
                Else
                    button_status(True)
                    form_fingeradd_cover = False
                    If thread2.IsAlive Then thread2.Abort()
                End If
            End If
        Next i

    End Sub
    ''' <summary>
    ''' Finds the first free slot, assuming items are in ascending order as Showlistview adds them.
    ''' For items 0,1,2,5 the item at index 3 holds 5, so j=3 differs and 3 is chosen. With no gap
    ''' (0,1,2) the loop ends and the count, 3, is used. An empty list gives 0. The result goes out
    ''' only through form_fingeradd_addr; Text is not used.
    ''' </summary>
    Private Sub listview_findmin(ByVal Target As ListView, ByVal Text As String)
        Dim i As Integer
        For i = 0 To Target.Items.Count - 1
            ' If an item's value is below its index, for example after a duplicate, the range is
            ' empty and the item is passed over.
            For j As Integer = i To Val(Target.Items(i).Text)
                If j <> Val(Target.Items(i).Text) Then
                    form_fingeradd_addr = j
                    Exit Sub
                End If
            Next j
        Next i
        ' A Visual Basic For loop leaves its counter one past the upper bound, so i equals
        ' Items.Count here.
        form_fingeradd_addr = i
    End Sub
    ''' <summary>
    ''' Appends a single row. Sorting is reset to None first, so the new row stays at the end.
    ''' </summary>
    Private Sub listview_add(ByVal Target As ListView, ByVal Text As String)
        Dim liview As New ListViewItem(Text)
        Target.Sorting = Windows.Forms.SortOrder.None
        Target.Items.AddRange(New ListViewItem() {liview})
    End Sub
    ''' <summary>
    ''' Control.Invoke is synchronous, so when this returns, listview_compare has finished and any
    ''' form_fingeradd_cover change is already visible to the caller.
    ''' </summary>
    Private Sub listview_diaoyong(ByVal objet As ListView, ByVal tt As String)
        objet.Invoke(thread_listview, objet, tt)
    End Sub

    ''' <summary>
    ''' Runs listview_add on the UI thread.
    ''' </summary>
    Private Sub listview_add_diaoyong(ByVal objet As ListView, ByVal tt As String)
        objet.Invoke(thread_listview_add, objet, tt)
    End Sub

    ''' <summary>
    ''' Runs listview_findmin on the UI thread. Callers read the result from form_fingeradd_addr
    ''' afterwards.
    ''' </summary>
    Private Sub listview_findmin_diaoyong(ByVal objet As ListView, ByRef tt As String)
        objet.Invoke(thread_listview_findmin, objet, tt)
    End Sub


    ''' <summary>
    ''' Signatures for the Invoke targets: one for enabling a button, one for setting label text,
    ''' and one shared by the three list operations.
    ''' </summary>
    Private Delegate Sub button_en(ByVal Target As Button, ByVal Enable As Boolean)
    Private Delegate Sub label_msg(ByVal Target As Label, ByVal Text As String)
    Private Delegate Sub listview_sz(ByVal Target As ListView, ByVal Text As String)
    Private Sub Upstatusbutton(ByVal Target As Button, ByVal Enable As Boolean)
        Target.Enabled = Enable
    End Sub
    ''' <summary>
    ''' Enables or disables the full button set in one pass, each through Invoke. Save is the
    ''' exception: it follows tt only while imghaveflag is True; otherwise it is always disabled.
    ''' </summary>
    Private Sub button_status(ByVal tt As Boolean)
        button_status_sz(Button_open_device, tt)

        button_status_sz(Button_add_finger, tt)
        button_status_sz(Button_cancel_control, tt)
        button_status_sz(Button_close_device, tt)
        button_status_sz(Button_down_img, tt)
        button_status_sz(Button_collect_finger, tt)
        button_status_sz(Button_down_finger_data, tt)
        button_status_sz(Button_empty, tt)
        button_status_sz(Button_get_img, tt)
        button_status_sz(Button_lxadd_finger, tt)
        button_status_sz(Button_lxget_img, tt)
        button_status_sz(Button_module_down, tt)
        If imghaveflag = False Then
            button_status_sz(Button_save_img, False)
        Else
            button_status_sz(Button_save_img, tt)
        End If
        button_status_sz(Button1_lxsearch, tt)
        button_status_sz(Button_upload_finger_data, tt)
        button_status_sz(Button_upload_module, tt)

        button_status_sz(Button1_compare, tt)
        button_status_sz(Button1_del, tt)
        button_status_sz(Button1_get_random, tt)
        button_status_sz(Button1_notepad_read, tt)
        button_status_sz(Button1_notepad_write, tt)
        button_status_sz(Button1_search, tt)

        button_status_sz(Button_red, tt)
        button_status_sz(Button_green, tt)
        button_status_sz(Button_bell, tt)
        ' The flag is cleared on every call, so a later button_status call disables Save again
        ' unless something has set imghaveflag in between.
        imghaveflag = False
    End Sub
    ''' <summary>
    ''' Invoke marshals the change to the UI thread and blocks until it is done, so a worker can
    ''' call this safely.
    ''' </summary>
    Private Sub button_status_sz(ByVal button_name As Button, ByVal temp As Boolean)
        button_name.Invoke(thread_wt_button, button_name, temp)
    End Sub

    ''' <summary>
    ''' Capture worker. It repeats while init_form.lxflag is True, showing each image in the picture
    ''' box and keeping the latest image in Imgarray for Save.
    ''' </summary>
    Public Sub get_img(ByVal lxflag As Boolean)
        Dim err As Integer = 2
        Dim lngTime As Long = 0
        Dim pBuffer(73727) As Byte
        Dim ss As String

        ' Only Cancel stays enabled while capturing.
        button_status(False)
        button_status_sz(Button_cancel_control, True)

' Each round of continuous capture comes back to this label.
get_img_lx:
        err = 2

        If language = 0 Then
            ss = "请将手指平放在传感器上...!"
        Else
            ss = "Please put your finger to sensor!"
        End If

        Label_msg_sz(ss)

        ' ZAZGetImage returns 2 while it keeps polling, with a 10 ms pause between polls. Any
        ' other value ends the wait, and only 0 continues to the upload.
        While err = 2
            ' Only the last poll is timed, using the millisecond field of the clock.
            lngTime = Date.Now.Millisecond
            err = ZAZGetImage(hHandle(0), -1)
            lngTime = Date.Now.Millisecond - lngTime

            ' Corrects one wrap of the millisecond field. For example, a start at 950 and an end
            ' at 30 gives -920, which becomes 80 ms.
            If (lngTime < 0) Then
                lngTime += 1000
            End If

            Thread.Sleep(10)
        End While

        ' On a failed capture, the error text is shown, the buttons are re-enabled and the thread
        ' ends itself.
        If err <> 0 Then
            ss = ZAZErr2Str(err)
            button_status(True)
            Label_msg_sz(ss)
            thread1.Abort()
            Exit Sub
        End If
        If language = 0 Then
            ss = "图像正在上传...!"
        Else
            ss = "Finger Data transfering...!"
        End If

        Label_msg_sz(ss)
        Dim Nsize As Integer
        ' Reads the image from the device into pBuffer (73728 bytes). Nsize receives the length.
        err = ZAZUpImage(hHandle(0), -1, pBuffer, Nsize)
        If err <> 0 Then
            ss = ZAZErr2Str(err)
            Label_msg_sz(ss)
            button_status(True)
            thread1.Abort()
            Exit Sub
        End If
        ' Draws the image into the picture box through the handle stored at load.
        err = ZAZShowFingerData(img_handle, pBuffer)
        If err <> 0 Then
            ss = ZAZErr2Str(err)
            Label_msg_sz(ss)
            button_status(True)
            thread1.Abort()
            Exit Sub
        End If
        If language = 0 Then

            ss = "获取图象耗时" & lngTime & "毫秒,图像录入成功!...!"
        Else
            ss = "Success! Get image used " & lngTime & "mS ...!"
        End If
        Label_msg_sz(ss)
        ' Imgarray refers to this call's buffer, which Button_save_img_Click later writes out as a
        ' BMP.
        Imgarray = pBuffer
        ' Marks that an image exists and enables Save directly, since button_status would
        ' otherwise keep it disabled.
        imghaveflag = True
        button_status_sz(Button_save_img, True)
        ' The repeat decision reads init_form.lxflag. Cancel, Close and form closing clear lxflag,
        ' which ends the loop after the current image.
        If init_form.lxflag = False Then


            button_status(True)
            thread1.Abort()
            Exit Sub
        End If
        ' Pauses briefly before the next continuous capture.
        Thread.Sleep(100)

        GoTo get_img_lx

    End Sub
    ''' <summary>
    ''' Sets every group, label and button caption for language 0 or for the other language. The
    ''' handle_info_* prefixes set here are the ones showhandinformation uses.
    ''' </summary>
    Public Sub language_name(ByVal language As Integer)
        If language = 0 Then
            handle_info_size = "指纹库大小："
            handle_info_level = "安全等级："
            handle_info_address = "设备地址："
            handle_info_product = "产品型号："
            handle_info_version = "软件版本："
            handle_info_sensor = "传感器名称："
            GroupBox_handle_info.Text = "硬件信息"
            GroupBox_device_open.Text = "打开设备"
            GroupBox_device_sz.Text = "设备设置"
            GroupBox_msg_info.Text = "信息提示"
            GroupBox_img_control.Text = "图像管理"
            GroupBox_finger_deal.Text = "指纹处理"
            GroupBox_finger_data.Text = "指纹库"
            GroupBox_assist.Text = "辅助功能区"
            Label_handle_msg.Text = "欢迎使用Fingerprint测试程序。"
            Label_finger_type.Text = "传感器类型"
            Label_language.Text = "语言"
            Label_device.Text = "正在与？通讯..."
            Label_baud.Text = "波特率"
            Label_data.Text = "数据包大小"
            Label_degree.Text = "安全等级"
            Label_msg_info.Text = "Info"

            Button_open_device.Text = "打开设备"
            Button_close_device.Text = "关闭设备"
            Button_cancel_control.Text = "取消操作"
            Button_exit.Text = "退出程序"
            Button_get_img.Text = "获取图像"
            Button_lxget_img.Text = "连续获取图像"
            Button_save_img.Text = "保存图像"
            Button_down_img.Text = "下载图像"
            Button_add_finger.Text = "录入指纹"
            Button_lxadd_finger.Text = "连续录入"
            CheckBox_display_img.Text = "显示图像"
            CheckBox_cover_save.Text = "保持覆盖"
            Button1_compare.Text = "单一对比"
            Button1_del.Text = "单一删除"
            Button1_search.Text = "搜索"
            Button1_lxsearch.Text = "连续搜索"
            Button_empty.Text = "清空指纹库"
            Button1_notepad_read.Text = "读记事本"
            Button1_notepad_write.Text = "写记事本"
            Button1_get_random.Text = "获取随即数"
            Button_collect_finger.Text = "采集指纹库"
            Button_module_down.Text = "下载模块"
            Button_down_finger_data.Text = "有效模板数"
            Button_upload_finger_data.Text = "上传指纹库"
            Button_upload_module.Text = "上传指定模块"

        Else
            handle_info_size = "DataBaseSize："
            handle_info_level = "SecureLevel："
            handle_info_address = "Address："
            handle_info_product = "ProductSN："
            handle_info_version = "SoftwareVersion："
            handle_info_sensor = "SensorName："

            GroupBox_handle_info.Text = "Hardware infomation"
            GroupBox_device_open.Text = "Open device"
            GroupBox_device_sz.Text = "Device Manage"
            GroupBox_msg_info.Text = "information"
            GroupBox_img_control.Text = "image Manage"
            GroupBox_finger_deal.Text = "Finger Manage"
            GroupBox_finger_data.Text = "Finger info"
            GroupBox_assist.Text = "Assistant function"

            Label_handle_msg.Text = "Welcome to use  Fingerprint demo.please open device first..."
            Label_finger_type.Text = "SensorType"
            Label_language.Text = "Language"
            Label_device.Text = ">Connecting to ?..."
            Label_baud.Text = "Baudrate"
            Label_data.Text = "Package Size"
            Label_degree.Text = "Secure Level"
            Label_msg_info.Text = "Info"

            Button_open_device.Text = "Open Device"
            Button_close_device.Text = "Close Device"
            Button_cancel_control.Text = "Cancel operate"
            Button_exit.Text = "Exit Demo"
            Button_get_img.Text = "Capture"
            Button_lxget_img.Text = "Con Capture"
            Button_save_img.Text = "Save image"
            Button_down_img.Text = "Load image"
            Button_add_finger.Text = "Enroll"
            Button_lxadd_finger.Text = "Con Enroll"
            CheckBox_display_img.Text = "Show image"
            CheckBox_cover_save.Text = "ReplaceMB"
            Button1_compare.Text = "Match"
            Button1_del.Text = "Delete One"
            Button1_search.Text = "Search"
            Button1_lxsearch.Text = "Con Search"
            Button_empty.Text = "Empty"
            Button1_notepad_read.Text = "Read Notepad"
            Button1_notepad_write.Text = "Write Notepad"
            Button1_get_random.Text = "Random"
            Button_collect_finger.Text = "CaptureimgDB"
            Button_module_down.Text = "Down Template"
            Button_down_finger_data.Text = "Template Count"
            Button_upload_finger_data.Text = "UpFingerIM"
            Button_upload_module.Text = "UpOneFinger"

        End If
    End Sub
    ''' <summary>
    ''' Counts ticks. Once the count exceeds 2, timeover becomes True and the timer stops itself;
    ''' before that, each tick sets timeover to False.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        timeover_count = timeover_count + 1

        If timeover_count > 2 Then
            timeover = True
            Timer1.Enabled = False
        Else
            timeover = False
        End If
    End Sub

    ''' <summary>
    ''' Continuous capture: lxflag is set before the start, so get_img keeps repeating until it is
    ''' cleared.
    ''' </summary>
    Private Sub Button_lxget_img_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_lxget_img.Click
        lxflag = True
        Try
            thread1.Start()
        Catch ex As Exception
            thread1 = New Thread(AddressOf get_img)
            thread1.Start()
        End Try
        ' The buttons are re-enabled right after the start, while the worker runs on.
        button_status(True)
    End Sub

    ''' <summary>
    ''' Writes the last captured image to a BMP file chosen by the user. The Save button is enabled
    ''' only once an image has been captured.
    ''' </summary>
    Private Sub Button_save_img_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_save_img.Click
        Dim status As Integer = 2
        Dim filename As String
        Dim ss As String

        button_status(False)
        button_status_sz(Button_cancel_control, True)

        Dim bmpdlg1 As New SaveFileDialog
        bmpdlg1.Filter = "bitmap file(*.bmp)|*.bmp|All files(*.*)|*.*"
        bmpdlg1.InitialDirectory = Application.StartupPath
        If (bmpdlg1.ShowDialog() = DialogResult.OK) Then
            filename = bmpdlg1.FileName
            ' The file is written from Imgarray, the buffer kept by the last get_img round.
            status = ZAZImgData2BMP(Imgarray, filename)
            If status <> 0 Then
                ss = ZAZErr2Str(status)
                Label_msg_sz(ss)
            Else
                If language = 0 Then
                    ss = "保存图像成功！...!"
                Else
                    ss = "Success to save image!"
                End If
                Label_msg_sz(ss)
                button_status(True)
            End If
        Else
            If language = 0 Then
                ss = "你已取消操作...!"
            Else
                ss = "you has stop to save image!"
            End If
            Label_msg_sz(ss)

            ' If the dialog is cancelled during continuous capture, the buttons are left as the
            ' worker set them; otherwise they are re-enabled.
            If lxflag = True Then
                Exit Sub
            Else
                button_status(True)
                Exit Sub
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads a BMP, sends its image data to the device, and shows the file in the picture box.
    ''' </summary>
    Private Sub Button_down_img_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_down_img.Click
        Dim status As Integer = 2
        Dim filename As String
        Dim pBuffer(73727) As Byte
        Dim ss As String
        Dim Nsize As Integer

        button_status(False)
        button_status_sz(Button_cancel_control, True)

        Dim bmpdlg1 As New OpenFileDialog
        bmpdlg1.Filter = "bitmap file(*.bmp)|*.bmp|All files(*.*)|*.*"
        bmpdlg1.InitialDirectory = Application.StartupPath
        If (bmpdlg1.ShowDialog() = DialogResult.OK) Then
            filename = bmpdlg1.FileName
            ' Converts the BMP into device image data in pBuffer. Nsize receives the byte count
            ' that ZAZDownImage needs.
            status = ZAZGetImgDataFromBMP(hHandle(0), filename, pBuffer, Nsize)
            If status <> 0 Then
                ss = ZAZErr2Str(status)
                Label_msg_sz(ss)
                Exit Sub
            End If

            ' Each failure returns right away with its error text, before the picture box is
            ' changed.
            status = ZAZDownImage(hHandle(0), -1, pBuffer, Nsize)
            If status <> 0 Then
                ss = ZAZErr2Str(status)
                Label_msg_sz(ss)
                Exit Sub
            End If
            ' Image.FromFile keeps the file open while the picture box shows the image. The image it
            ' replaces is disposed, which closes that file.
            If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
            PictureBox1.Image = Image.FromFile(filename)
            If language = 0 Then

                ss = "下载图像成功！...!"
            Else
                ss = "Success to download!"

            End If
            Label_msg_sz(ss)
            button_status(True)


        Else
            If language = 0 Then
                ss = "你已取消操作...!"
            Else
                ss = "you has stop to download image!"
            End If
            Label_msg_sz(ss)
            button_status(True)
            Exit Sub
        End If


    End Sub
    ''' <summary>
    ''' Single enrolment. The first free slot is computed first, so the address dialog can start
    ''' from it.
    ''' </summary>
    Private Sub Button_add_finger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_add_finger.Click
        listview_findmin_diaoyong(ListView1, "0")

        ' Form_fingeradd is expected to set form_fingeradd_flag and form_fingeradd_addr. Enrolment
        ' starts only when the flag is True.
        Form_fingeradd.ShowDialog()
        If form_fingeradd_flag = False Then
            Exit Sub
        End If
        lxflag = False

        ' The check box states are copied into fields that enroll_finger reads instead of the
        ' controls.
        form_display_img = CheckBox_display_img.Checked
        form_cover_save = CheckBox_cover_save.Checked

        ' Same restart-on-throw pattern as the other workers.
        Try
            thread2.Start()
        Catch ex As Exception
            thread2 = New Thread(AddressOf enroll_finger)
            thread2.Start()
        End Try

    End Sub

    ''' <summary>
    ''' Continuous enrolment. It differs from the single case only in setting lxflag to True, so
    ''' enroll_finger moves on to the next address after each success.
    ''' </summary>
    Private Sub Button_lxadd_finger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_lxadd_finger.Click
        listview_findmin_diaoyong(ListView1, "0")
        Form_fingeradd.ShowDialog()
        If form_fingeradd_flag = False Then
            Exit Sub

        End If
        lxflag = True

        form_display_img = CheckBox_display_img.Checked
        form_cover_save = CheckBox_cover_save.Checked

        Try
            thread2.Start()
        Catch ex As Exception
            thread2 = New Thread(AddressOf enroll_finger)
            thread2.Start()
        End Try

    End Sub


    ''' <summary>
    ''' Enrolment worker. Several captures are turned into features in buffers 1 and 2, merged with
    ''' ZAZRegModule, and the result in buffer 1 is stored at form_fingeradd_addr. With continuous
    ''' mode on, the address then advances by one.
    ''' </summary>
    Public Sub enroll_finger(ByVal lxflag As Boolean)
        Dim status As Integer = 2
        Dim pBuffer(73727) As Byte
        Dim ss As String
        ' The first capture goes to feature buffer 1, and later captures go to buffer 2.
        Dim iRAM As Integer = 1
        Dim Nsize As Integer
        Dim iTimes As Integer
        button_status(False)
        button_status_sz(Button_cancel_control, True)

' Unless "keep cover" is checked, the address is checked against the list on the UI thread. If the
' user cancels the overwrite, listview_compare aborts this thread.
Again:
        If form_cover_save = False Then
            listview_diaoyong(ListView1, CStr(form_fingeradd_addr))
        End If
' Each capture of the same enrolment starts here.
enroll_lx:
        '阶段1 录入图像并且生成指纹特征
        status = 2
        If language = 0 Then
            ss = "请将手指平放在传感器上...!"
        Else
            ss = "Please put your finger to sensor!"
        End If
        Label_msg_sz(ss)

        ' Waits for a finger, polling every 100 ms while ZAZGetImage returns 2.
        While status = 2
            status = ZAZGetImage(hHandle(0), -1)
            Thread.Sleep(100)
        End While

        If status <> 0 Then
            GoTo enroll_err
        End If

        If language = 0 Then
            ss = "请拿开手指...!"
        Else
            ss = "Please take off finger!"
        End If
        Label_msg_sz(ss)
        Thread.Sleep(1)

        ' The image is uploaded and shown only when "show image" was checked. This costs a full
        ' 73728-byte transfer per capture.
        If form_display_img = True Then

            status = ZAZUpImage(hHandle(0), -1, pBuffer, Nsize)
            If status <> 0 Then

                GoTo enroll_err

            End If

            If language = 0 Then
                ss = "图像录入成功！正在上传...!"
            Else
                ss = "Success,Image transfering...!"
            End If
            Label_msg_sz(ss)
            status = ZAZShowFingerData(img_handle, pBuffer)

            If status <> 0 Then

                GoTo enroll_err

            End If
            Thread.Sleep(1)
        End If

        If language = 0 Then
            ss = "图像录入成功！..!"
        Else
            ss = "Success to get image...!"
        End If

        ' Extracts features from the image into buffer iRAM.
        status = ZAZGenChar(hHandle(0), -1, iRAM)
        If status <> 0 Then
            ' A failed extraction is reported, and after a one-second pause the count restarts
            ' from the beginning with buffer 1.
            If language = 0 Then
                ss = ZAZErr2Str(status) & " 请重新录入"
            Else
                ss = ZAZErr2Str(status) & " Please reenroll!"
            End If
            Label_msg_sz(ss)
            Thread.Sleep(1000)
            iRAM = 1
            iTimes = 0
        Else
            ' Counts successful captures up to g_nEN_NUM and switches to buffer 2 after the first
            ' one.
            If iTimes < g_nEN_NUM Then
                iRAM = 2
                iTimes += 1
            End If
            status = 0
            If language = 0 Then
                ss = "请将拿开手指...!"
            Else
                ss = "Please leave your finger !"
            End If
            Label_msg_sz(ss)
            ' Waits for the finger to be lifted. The loop polls while ZAZGetImage returns 0 and
            ' stops on any other status.
            While status = 0
                status = ZAZGetImage(hHandle(0), -1)
                Thread.Sleep(100)
            End While
            Thread.Sleep(10)
        End If

        ' With finger type 0, both limits are 2, so the first press fills buffer 1, the second
        ' fills buffer 2, and then the merge runs. With type 1, the limits are 4, so presses 2 to
        ' 4 all go to buffer 2 before the merge.
        If iTimes >= g_nMaxTry Then
            '合并指纹特征值
            status = ZAZRegModule(hHandle(0), -1)
            If status <> 0 Then
                iRAM = 1
                iTimes = 0
                GoTo enroll_err
            End If
            iTimes = 0
            iRAM = 1

            ' Stores the merged template from buffer 1 at the chosen address.
            status = ZAZStoreChar(hHandle(0), -1, 1, form_fingeradd_addr)
            If (status <> 0) Then
                GoTo enroll_err
            End If

            ' Refreshes the list so the new slot appears before any following address check.
            Showlistview()

            If language = 0 Then
                ss = "用户添加成功...!"
            Else

                ss = "Success to enroll!!"
            End If

            Label_msg_sz(ss)
            ' Success signal. The arguments differ from the ones used on the error paths.
            status = ZAZSetledsound(hHandle(0), -1, &H0, &HFE, &HFE, &H80, &H8)
            Thread.Sleep(400)
            ' Like get_img, this reads init_form.lxflag, so a single enrolment ends here.
            If init_form.lxflag = False Then
                button_status(True)
                thread2.Abort()
                Exit Sub
            End If

            Thread.Sleep(200)
            ' Continuous mode takes the next address in sequence, which is checked again at Again.
            form_fingeradd_addr = form_fingeradd_addr + 1
            iTimes = 0
            GoTo Again

        End If

        GoTo enroll_lx

' All failures come here. The status text is shown, the error signal is sent, the buttons are
' re-enabled and the thread ends itself.
enroll_err:
        ss = ZAZErr2Str(status)
        Label_msg_sz(ss)
        status = ZAZSetledsound(hHandle(0), -1, &HAA, &H0, &HAA, &H80, &H8)
        button_status(True)
        thread2.Abort()

    End Sub

    ''' <summary>
    ''' One-to-one match against the selected list item. The check boxes are copied for the worker
    ''' first.
    ''' </summary>
    Private Sub Button1_compare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1_compare.Click
        Dim ss As String
        lxflag = False

        form_display_img = CheckBox_display_img.Checked
        form_cover_save = CheckBox_cover_save.Checked
        Try
            ' With no focused item, FocusedItem is Nothing and this line throws, so the Catch
            ' shows the "select a template" message instead of starting a match.
            form_list_select = ListView1.FocusedItem.Text

            If language = 0 Then
                ss = "请将手指平放在传感器上！"
            Else
                ss = "Please put your finger to sensor！"

            End If
            Label_msg_sz(ss)

            ' A new Thread is always created here, so no restart pattern is needed.
            thread3 = New Thread(AddressOf compare_finger)
            thread3.Start()
        Catch ex As Exception

            If language = 0 Then
                ss = "先请选定要比对的模板！"
            Else
                ss = "Please select the template"
            End If

            Label_msg_sz(ss)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the selected template, captures a finger, extracts its features into buffer 1, loads
    ''' the template into buffer 2 again, and matches the two.
    ''' </summary>
    Public Sub compare_finger()
        Dim status As Integer = 2
        Dim pBuffer(73727) As Byte
        Dim ss As String
        Dim lngTime As Long = 0
        Dim NSize As Integer
        Dim NMatchScore As Integer = 0

        button_status(False)
        button_status_sz(Button_cancel_control, True)
compare_lx:
        ' A slot that cannot be loaded fails before any capture is attempted.
        status = ZAZLoadChar(hHandle(0), -1, 2, form_list_select)

        If status <> 0 Then

            GoTo compare_err

        End If
        status = 2
        If language = 0 Then
            ss = "请将手指平放在传感器上...!"
        Else
            ss = "Please put your finger to sensor!"
        End If
        Label_msg_sz(ss)

        ' Polls every 100 ms while ZAZGetImage returns 2, timing only the last poll as in get_img.
        While status = 2
            lngTime = Date.Now.Millisecond
            status = ZAZGetImage(hHandle(0), -1)
            lngTime = Date.Now.Millisecond - lngTime

            If (lngTime < 0) Then
                lngTime += 1000
            End If

            Thread.Sleep(100)
        End While

        If form_display_img = True Then
            status = ZAZUpImage(hHandle(0), -1, pBuffer, NSize)

            If status <> 0 Then
                GoTo compare_err
            End If
            If language = 0 Then
                ss = "图像录入成功！" & vbCrLf & "正在上传...!"
            Else
                ss = "Success！" & vbCrLf & "Image transfering...!"
            End If
            Label_msg_sz(ss)
            status = ZAZShowFingerData(img_handle, pBuffer)

            If status <> 0 Then
                GoTo compare_err
            End If
            Thread.Sleep(100)
        End If

        ' The live finger goes to buffer 1.
        status = ZAZGenChar(hHandle(0), -1, 1)
        If status <> 0 Then
            GoTo compare_err
        End If

        ' The template is loaded into buffer 2 again just before the match, so the buffer holds
        ' the selected slot at match time.
        status = ZAZLoadChar(hHandle(0), -1, 2, form_list_select)
        If status <> 0 Then
            GoTo compare_err
        End If

        lngTime = Date.Now.Millisecond
        ' Only ZAZMatch itself is timed. lngTime gets the same wrap correction as for capture.
        status = ZAZMatch(hHandle(0), -1, NMatchScore)
        lngTime = Date.Now.Millisecond - lngTime

        If (lngTime < 0) Then
            lngTime += 1000
        End If

        If status = 0 Then
            ' A pass needs status 0 and a score above 50. A score of 51 passes; a score of 50 is
            ' reported as Deny, with its score.
            If NMatchScore > 50 Then
                If language = 0 Then
                    ss = "比对通过! FingerID=" & form_list_select & vbCrLf & "用时: " & lngTime & "毫秒" & vbCrLf & "得分:" & NMatchScore
                Else
                    ss = "Pass! FingerID=" & form_list_select & vbCrLf & "Time used:" & lngTime & "ms" & vbCrLf & "Score:" & NMatchScore
                End If
                Label_msg_sz(ss)
                GoTo Match_OK
            End If
        End If
        If language = 0 Then
            ss = "比对失败! FingerID=" & form_list_select & vbCrLf & "用时: " & lngTime & "毫秒" & vbCrLf & "得分:" & NMatchScore
        Else
            ss = "Deny! FingerID=" & form_list_select & vbCrLf & "Time used:" & lngTime & "ms" & vbCrLf & "Score:" & NMatchScore
        End If
        Label_msg_sz(ss)
' The pass and deny paths both end here: the buttons are re-enabled and the thread ends itself.
Match_OK:
        button_status(True)
        thread3.Abort()

        GoTo compare_lx
' Errors from loading, capture, upload, display or extraction come here, with the same signal as
' the other error paths.
compare_err:
        ss = ZAZErr2Str(status)
        Label_msg_sz(ss)
        status = ZAZSetledsound(hHandle(0), -1, &HAA, &H0, &HAA, &H80, &H8)
        button_status(True)
        thread3.Abort()

    End Sub

    ''' <summary>
    ''' Deletes the focused slot after confirmation. With no focused item, the Catch asks for a
    ''' selection.
    ''' </summary>
    Private Sub Button1_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1_del.Click
        Dim status As Integer = 2
        Dim s1 As String
        lxflag = False

        Try

            form_list_select = ListView1.FocusedItem.Text
            If language = 0 Then
                s1 = "你确实要删除指定的用户吗?"
            Else
                s1 = "Do you really want to delete the user?"
            End If

            ' Anything other than OK leaves the device unchanged.
            Dim answer As MsgBoxResult = MsgBox(s1, MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, Nothing)
            If answer = MsgBoxResult.Ok Then

            Else
                Exit Sub
            End If
            ' Deletes starting at form_list_select with the last argument 1.
            status = ZAZDelChar(hHandle(0), -1, form_list_select, 1)
            If status <> 0 Then
                s1 = ZAZErr2Str(status)
                Label_msg_sz(s1)
                Exit Sub
            End If
            If language = 0 Then

                s1 = "FingerID=" & form_list_select & vbCrLf & "删除成功！"
            Else
                s1 = "FingerID=" & form_list_select & vbCrLf & "Delete  success!"
            End If
            Label_msg_sz(s1)
            ' Reloads the list from the device so the deleted slot disappears.
            Showlistview()
        Catch ex As Exception
            If language = 0 Then
                s1 = "先请选定要删除的对象！！"
            Else
                s1 = "Please select the template want to delete!"
            End If
            Label_msg_sz(s1)
        End Try


    End Sub

    ''' <summary>
    ''' Single search. Clearing lxflag makes search_finger stop after one result.
    ''' </summary>
    Private Sub Button1_search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1_search.Click
        lxflag = False

        form_display_img = CheckBox_display_img.Checked
        form_cover_save = CheckBox_cover_save.Checked
        Try
            thread4.Start()
        Catch ex As Exception

            thread4 = New Thread(AddressOf search_finger)
            thread4.Start()
        End Try

    End Sub
    ''' <summary>
    ''' One-to-many search of the database. Matches and misses both report time and show a signal.
    ''' The loop repeats every 500 ms while lxflag is True.
    ''' </summary>
    Public Sub search_finger()
        Dim status As Integer = 2
        Dim pBuffer(73727) As Byte
        Dim ss As String
        Dim lngTime As Long = 0
        Dim FingerID As Integer = 0
        Dim NSize As Integer
        Dim NMatchScore As Integer

search_lx:

        If language = 0 Then
            ss = "请将手指平放在传感器上！"

        Else
            ss = "Please put your finger to sensor！"

        End If
        Label_msg_sz(ss)

        ' Buttons are disabled again at the start of every round, because earlier rounds may have
        ' changed them.
        button_status(False)
        button_status_sz(Button_cancel_control, True)
        status = 2

        ' Polls every 10 ms while ZAZGetImage returns 2.
        While status = 2
            status = ZAZGetImage(hHandle(0), -1)
            Thread.Sleep(10)
        End While

        If status <> 0 Then

            GoTo search_err

        End If

        If form_display_img = True Then

            status = ZAZUpImage(hHandle(0), -1, pBuffer, NSize)

            If status <> 0 Then
                GoTo search_err
            End If
            If language = 0 Then
                ss = "图像录入成功！" & vbCrLf & "正在上传...!"
            Else
                ss = "Success！" & vbCrLf & "Image transfering...!"
            End If
            Label_msg_sz(ss)
            status = ZAZShowFingerData(img_handle, pBuffer)

            If status <> 0 Then

                GoTo search_err

            End If
            Thread.Sleep(10)
        End If
        ' The live finger's features go to buffer 1, which is the buffer that the search reads.
        status = ZAZGenChar(hHandle(0), -1, 1)

        If status <> 0 Then
            GoTo search_err
        End If

        If language = 0 Then
            ss = "图像录入成功,搜索中…… "
        Else
            ss = "Success to enroll,Searching……"

        End If
        Label_msg_sz(ss)
        Thread.Sleep(10)
        lngTime = Date.Now.Millisecond
        ' Searches buffer 1 over slots from 0 for DataBaseSize entries.
        status = ZAZHighSpeedSearch(hHandle(0), -1, 1, 0, DataBaseSize, FingerID, NMatchScore)
        lngTime = Date.Now.Millisecond - lngTime

        If (lngTime < 0) Then
            lngTime += 1000
        End If

        ' Status 0 means a slot was found. FingerID and NMatchScore are reported only in that
        ' case.
        If status = 0 Then
            If language = 0 Then
                ss = "找到相同手指！" & ChrW(&H221A) & "FingerID=" & FingerID & vbCrLf & "用时: " & lngTime & "毫秒" & vbCrLf & "得分:" & NMatchScore
            Else
                ss = "Find same finger！" & ChrW(&H221A) & "FingerID=" & FingerID & vbCrLf & "Time used:" & lngTime & "ms" & vbCrLf & "Score:" & NMatchScore
            End If
            Label_msg_sz(ss)
            status = ZAZSetledsound(hHandle(0), -1, &H0, &HFE, &HFE, &H80, &H8)
        Else
            If language = 0 Then
                ss = "没有找到相同的手指！" & vbCrLf & "用时: " & lngTime & "毫秒"
            Else
                ss = "Not find same finger！" & vbCrLf & "Time used:" & lngTime & "ms"
            End If
            Label_msg_sz(ss)
            status = ZAZSetledsound(hHandle(0), -1, &HAA, &H0, &HAA, &H80, &H8)
        End If
        ' This worker has no parameter, so this reads the shared lxflag that the Search and Con
        ' Search buttons set.
        If lxflag = False Then
            GoTo search_ok
        End If

        Thread.Sleep(500)

        GoTo search_lx

' Normal end: the buttons are re-enabled and the thread ends itself.
search_ok:
        button_status(True)
        thread4.Abort()

        Exit Sub
' A capture, upload, display or extraction failure ends even a continuous search.
search_err:
        ss = ZAZErr2Str(status)
        Label_msg_sz(ss)
        status = ZAZSetledsound(hHandle(0), -1, &HAA, &H0, &HAA, &H80, &H8)
        button_status(True)
        thread4.Abort()

    End Sub

    ''' <summary>
    ''' Empties the whole database after confirmation, then reloads the empty list. Exceptions are
    ''' shown in a message box.
    ''' </summary>
    Private Sub Button_empty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_empty.Click
        Dim status As Integer = 2
        Dim s1 As String
        lxflag = False

        Try
            If language = 0 Then
                s1 = "你确实要清空所有用户吗?"
            Else
                s1 = "Do you really want to clear all user?"
            End If

            Dim answer As MsgBoxResult = MsgBox(s1, MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation, Nothing)
            If answer = MsgBoxResult.Ok Then

            Else
                Exit Sub
            End If
            status = ZAZEmpty(hHandle(0), -1)
            If status <> 0 Then
                s1 = ZAZErr2Str(status)
                Label_msg_sz(s1)
                Exit Sub
            End If
            If language = 0 Then

                s1 = "删除全部指纹成功！"
            Else
                s1 = "Success to clear All Finger!"

            End If

            Label_msg_sz(s1)
            Showlistview()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Continuous search: sets lxflag before starting the same worker as the single search.
    ''' </summary>
    Private Sub Button1_lxsearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1_lxsearch.Click
        lxflag = True
        form_display_img = CheckBox_display_img.Checked
        form_cover_save = CheckBox_cover_save.Checked
        Try
            thread4.Start()
        Catch ex As Exception
            thread4 = New Thread(AddressOf search_finger)
            thread4.Start()
        End Try
    End Sub
    ''' <summary>
    ''' The read and write buttons both just open the padtext dialog.
    ''' </summary>
    Private Sub Button1_notepad_read_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1_notepad_read.Click
        padtext.ShowDialog()
    End Sub

    ''' <summary>
    ''' Reads four random bytes from the device and shows them.
    ''' </summary>
    Private Sub Button1_get_random_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1_get_random.Click
        Dim status As Integer = 2
        Dim pBuffer(3) As Byte
        Dim ss As String

        Try
            status = ZAZGetRandomData(hHandle(0), -1, pBuffer)
            If status <> 0 Then
                GoTo get_random_err
            End If
            If language = 0 Then
                ' The bytes are joined as decimal numbers with no separator, so 12, 0, 255, 7
                ' shows as "1202557".
                ss = "获取到的随机数为：" & pBuffer(0) & pBuffer(1) & pBuffer(2) & pBuffer(3)
            Else
                ss = "The random data is:" & pBuffer(0) & pBuffer(1) & pBuffer(2) & pBuffer(3)
            End If

            Label_msg_sz(ss)
            Exit Sub
        Catch ex As Exception
            ' After the exception text is shown, control still reaches the generic failure
            ' message.
            MsgBox(ex.Message)
            GoTo get_random_err
        End Try
get_random_err:
        If language = 0 Then
            ss = "获取随机数失败！"
        Else
            ss = "Fail to get random data！"
        End If
        Label_msg_sz(ss)
        Exit Sub
    End Sub

    Private Sub Button1_notepad_write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1_notepad_write.Click
        padtext.ShowDialog()
    End Sub

    ''' <summary>
    ''' Loads a template file into buffer 2, asks for a target address, checks it for an overwrite,
    ''' and then stores buffer 2 there.
    ''' </summary>
    Private Sub Button_module_down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_module_down.Click
        Dim status As Integer = 2
        Dim strDatPath As String
        Dim ss As String
        lxflag = False

        Try
            Dim dlg As New OpenFileDialog
            If language = 0 Then
                dlg.Filter = "特征文件(*.dat)|*.dat|所有文件(*.*)|*.*||"
            Else
                dlg.Filter = "Character(*.dat)|*.dat|All file(*.*)|*.*||"
            End If
            ' The default file name offered is "FGChar".
            dlg.FileName = "FGChar"
            dlg.InitialDirectory = Application.StartupPath
            If dlg.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If

            strDatPath = dlg.FileName
            status = ZAZDownCharFromFile(hHandle(0), -1, 2, strDatPath)
            If status <> 0 Then
                ss = ZAZErr2Str(status)
                Label_msg_sz(ss)
                Exit Sub
            End If
            ' Computes the first free slot so the address dialog can start from it.
            listview_findmin_diaoyong(ListView1, "0")
            ' The flag is reset before the dialog, so closing it without confirming counts as a
            ' cancel.
            form_fingeradd_flag = False
            useradd.ShowDialog()
            If form_fingeradd_flag = False Then
                Exit Sub
            End If
            ' Runs listview_compare synchronously on the UI thread. Its result is left in
            ' form_fingeradd_cover.
            listview_diaoyong(ListView1, CStr(form_fingeradd_addr))
            ' Cancelling the overwrite prompt sets the flag to False, which stops here before
            ' anything is stored.
            If form_fingeradd_cover = False Then
                Exit Sub
            End If
            ' The file's template is in buffer 2, so buffer 2 is what gets stored.
            status = ZAZStoreChar(hHandle(0), -1, 2, form_fingeradd_addr)
            If status <> 0 Then
                ss = ZAZErr2Str(status)
                Label_msg_sz(ss)
                Exit Sub
            End If
            If language = 0 Then
                ss = "指纹模板下载成功!"
            Else
                ss = "Finger  template  download to success"
            End If
            Label_msg_sz(ss)
            Showlistview()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the template of the focused slot to a .dat file.
    ''' </summary>
    Private Sub Button_upload_module_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_upload_module.Click
        Dim status As Integer = 2
        Dim strDatPath As String
        Dim ss As String

        lxflag = False

        Try
            ' With no focused item this throws, and the Catch asks for a selection.
            form_list_select = ListView1.FocusedItem.Text


            ' The list is reloaded from the device before the slot is read.
            Showlistview()
            ' Val turns the item text into a number. For example, "12" gives slot 12 to load into
            ' buffer 2.
            status = ZAZLoadChar(hHandle(0), -1, 2, CInt(Val(form_list_select)))
            If status <> 0 Then
                ss = ZAZErr2Str(status)
                Label_msg_sz(ss)
                Exit Sub
            End If

            Dim dlg As New SaveFileDialog
            If language = 0 Then
                dlg.Filter = "特征文件(*.dat)|*.dat|所有文件(*.*)|*.*||"
            Else
                dlg.Filter = "Character(*.dat)|*.dat|All file(*.*)|*.*||"
            End If

            dlg.FileName = "FGChar"
            dlg.InitialDirectory = Application.StartupPath
            If dlg.ShowDialog() = DialogResult.OK Then
            Else
                Exit Sub
            End If
            strDatPath = dlg.FileName
            ' Writes buffer 2, which was just loaded from the slot, to the chosen path.
            status = ZAZUpChar2File(hHandle(0), -1, 2, strDatPath)
            If status <> 0 Then
                ss = ZAZErr2Str(status)
                Label_msg_sz(ss)
                Exit Sub
            End If
            If language = 0 Then
                dlg.Filter = "特征文件(*.dat)|*.dat|所有文件(*.*)|*.*||"
            Else
                dlg.Filter = "Character(*.dat)|*.dat|All file(*.*)|*.*||"
            End If

            If language = 0 Then
                ss = ("FingerID=" & form_list_select) & "号指纹模板上传成功！！"
            Else
                ss = ("FingerID=" & form_list_select) & "Fingerprint template uploaded successfully！！"
            End If

            Label_msg_sz(ss)

        Catch ex As Exception
            If language = 0 Then
                ss = "先请选定要上传的指纹模板！！"
            Else
                ss = "First, please choose to upload the fingerprint template"
            End If
            Label_msg_sz(ss)
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick several BMP files. upload_finger then imports them one by one on thread5.
    ''' </summary>
    Private Sub Button_upload_finger_data_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_upload_finger_data.Click
        Dim bmpdlg1 = New OpenFileDialog()
        bmpdlg1.Filter = "位图文件(*.bmp)|*.bmp|所有文件(*.*)|*.*"
        bmpdlg1.InitialDirectory = Application.StartupPath
        bmpdlg1.Multiselect = True

        If bmpdlg1.ShowDialog() = DialogResult.OK Then
            ' The file list is handed to the worker through the shared form_file field.
            form_file = bmpdlg1.FileNames

            Try
                thread5.Start()
            Catch ex As Exception
                thread5 = New Thread(AddressOf upload_finger)
                thread5.Start()
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Imports each chosen BMP as a new template, each at the first free slot of the list, which is
    ''' read again after every file.
    ''' </summary>
    Public Sub upload_finger()
        Dim status As Integer = 2
        Dim ss As String
        Dim Nsize As Integer
        Dim pBuffer(73727) As Byte
        lxflag = False

        ' Sets form_fingeradd_addr to the first free slot before the first file.
        listview_findmin_diaoyong(ListView1, "0")

        button_status(False)
        For index As Integer = 0 To form_file.Length - 1
            ' Converts the file into device image data. Any failure from here on stops the
            ' remaining files, re-enables the buttons, and leaves the templates stored so far in
            ' place.
            status = ZAZGetImgDataFromBMP(hHandle(0), form_file(index), pBuffer, Nsize)
            If status <> 0 Then
                ss = ZAZErr2Str(status)
                Label_msg_sz(ss)
                button_status(True)
                Exit Sub
            End If

            ' The same image is sent and its features extracted twice, into buffers 1 and 2, so
            ' that ZAZRegModule has the two inputs it merges.
            status = ZAZDownImage(hHandle(0), -1, pBuffer, Nsize)
            If status <> 0 Then
                ss = ZAZErr2Str(status)
                Label_msg_sz(ss)
                button_status(True)
                Exit Sub
            End If

            status = ZAZGenChar(hHandle(0), -1, 1)
            If status <> 0 Then
                ss = ZAZErr2Str(status)
                Label_msg_sz(ss)
                button_status(True)
                Exit Sub

            End If

            status = ZAZDownImage(hHandle(0), -1, pBuffer, Nsize)
            If status <> 0 Then
                ss = ZAZErr2Str(status)
                Label_msg_sz(ss)
                button_status(True)
                Exit Sub
            End If
            status = ZAZGenChar(hHandle(0), -1, 2)
            If status <> 0 Then
                ss = ZAZErr2Str(status)
                Label_msg_sz(ss)
                button_status(True)
                Exit Sub
            End If
            ' Merges buffers 1 and 2. The result is stored from buffer 1, as in enrolment.
            status = ZAZRegModule(hHandle(0), -1)
            If status <> 0 Then
                ss = ZAZErr2Str(status)
                Label_msg_sz(ss)
                button_status(True)
                Exit Sub
            End If
            ' Each file is stored at the address last found free.
            status = ZAZStoreChar(hHandle(0), -1, 1, form_fingeradd_addr)
            If status <> 0 Then
                ss = ZAZErr2Str(status)
                Label_msg_sz(ss)
                button_status(True)
                Exit Sub
            End If

            ' Shows the imported image in the picture box.
            status = ZAZShowFingerData(img_handle, pBuffer)
            If status <> 0 Then
                ss = ZAZErr2Str(status)
                Label_msg_sz(ss)
                button_status(True)
                Exit Sub
            End If

            If language = 0 Then
                ss = "成功上传图像:" & vbCrLf & "存放位置:" & form_fingeradd_addr
            Else
                ss = "Successful uploading images" & vbCrLf & form_fingeradd_addr
            End If

            Label_msg_sz(ss)
            ' Reloads the list and finds the next free slot for the next file. For example, with
            ' slots 0, 1 and 3 taken, the first file goes to 2 and the next one to 4.
            Showlistview()
            listview_findmin_diaoyong(ListView1, "0")
            Thread.Sleep(100)
        Next

        button_status(True)
        Showlistview()
        ' After the last file, the buttons are re-enabled, the list is refreshed and the thread
        ' ends itself.
        thread5.Abort()
    End Sub
    ''' <summary>
    ''' Opens the Finger_DB dialog.
    ''' </summary>
    Private Sub Button_collect_finger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_collect_finger.Click
        Finger_DB.ShowDialog()
    End Sub

    ''' <summary>
    ''' Sends a new packet size to the device when the selection differs from SPackSize.
    ''' </summary>
    Private Sub ComboBox_data_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_data.SelectedIndexChanged
        Dim status As Integer
        Dim s1 As String
        button_status(False)
        Dim ss As String = ComboBox_data.Text

        ' The combo text is compared with the text that showhandinformation stored, so
        ' re-selecting the same size does nothing.
        If SPackSize = ss Then
            button_status(True)
            Exit Sub
        Else
            SPackSize = ss
        End If
        ' The device receives the selected index, not the text. SPackSize already holds the new
        ' text at this point, even if the call fails.
        status = ZAZSetPacketSize(hHandle(0), -1, ComboBox_data.SelectedIndex)

        If status <> 0 Then
            s1 = ZAZErr2Str(status)
            Label_msg_sz(s1)
            button_status(True)
            Exit Sub
        Else
            If language = 0 Then
                Label_msg_info.Text = "数据包大小设置成功！" & vbCrLf & "数据包大小:" & ss & ")"
            Else
                Label_msg_info.Text = "Success to set package size！" & vbCrLf & "Current package size:" & ss & ")"
            End If
            button_status(True)
            Exit Sub

        End If

    End Sub

    ''' <summary>
    ''' Changes the device baud rate and then reopens the connection at that rate.
    ''' </summary>
    Private Sub ComboBox_baud_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_baud.SelectedIndexChanged
        Dim status As Integer
        Dim s1 As String
        Dim SSBaud As Integer
        button_status(False)
        ' Val reads the leading number, so "57600" gives 57600.
        SSBaud = Val(ComboBox_baud.Text)
        If SBaud = SSBaud Then
            button_status(True)
            Exit Sub
        Else
            SBaud = SSBaud
        End If
        ' The rate is sent as a multiple of 9600. For example, 115200 / 9600 = 12. SBaud already
        ' holds the new value at this point.
        status = ZAZSetBaud(hHandle(0), -1, SBaud / 9600)
        If status <> 0 Then
            s1 = ZAZErr2Str(status)
            Label_msg_sz(s1)
            button_status(True)
            Exit Sub
        Else
            ' After the device changes rate, the handle is closed and reopened as serial (type 1)
            ' on com_num with the same multiplier, so the host side matches the device.
            ZAZCloseDeviceEx(hHandle(0))
            status = ZAZOpenDeviceEx(hHandle, 1, com_num, SBaud / 9600, 2, 0)
            If status <> 0 Then
                Label_msg_sz(ZAZErr2Str(status))
                button_status(True)
                Exit Sub
            End If

            If language = 0 Then
                Label_msg_info.Text = "波特率设置成功！" & vbCrLf & "当前波特率:" & SSBaud & ")"
            Else
                Label_msg_info.Text = "Success to set bandrate！" & vbCrLf & "Current Baud:" & SSBaud & ")"
            End If

            button_status(True)
            Exit Sub

        End If

    End Sub
    ''' <summary>
    ''' Sets the capture counts that enroll_finger uses: 4 and 4 for index 1, and 2 and 2 for index
    ''' 0 or any other index.
    ''' </summary>
    Private Sub ComboBox_finger_type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_finger_type.SelectedIndexChanged
        Select Case ComboBox_finger_type.SelectedIndex
            Case 0
                g_nEN_NUM = 2
                g_nMaxTry = 2
            Case 1
                g_nEN_NUM = 4
                g_nMaxTry = 4
            Case Else
                g_nEN_NUM = 2
                g_nMaxTry = 2
        End Select
    End Sub
    ''' <summary>
    ''' Sends a new security level when the value differs from level. level holds the new value
    ''' before the call, even if the call fails.
    ''' </summary>
    Private Sub ComboBox_degree_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_degree.SelectedIndexChanged
        Dim status As Integer
        Dim s1 As String
        Dim SSLevel As Integer
        button_status(False)
        SSLevel = Val(ComboBox_degree.Text)

        If level = SSLevel Then
            button_status(True)
            Exit Sub
        Else
            level = SSLevel
        End If
        status = ZAZSetSecurLevel(hHandle(0), -1, SSLevel)
        If status <> 0 Then
            s1 = ZAZErr2Str(status)
            Label_msg_sz(s1)
            button_status(True)
        Else
            If language = 0 Then
                Label_msg_info.Text = "设置安全等级成功!" & vbCrLf & "当前安全等级(" & SSLevel & ")"
            Else
                Label_msg_info.Text = "Set the security level of success!" & vbCrLf & "Current secure level(" & SSLevel & ")"
            End If
            button_status(True)
        End If

    End Sub
    ''' <summary>
    ''' End stops the process at once, without the aborts done by FormClosing.
    ''' </summary>
    Private Sub Button_exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_exit.Click
        End
    End Sub

    ''' <summary>
    ''' Reads the number of valid templates into itemp and shows it. Any failure shows one fixed
    ''' message rather than the status text.
    ''' </summary>
    Private Sub Button_down_finger_data_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_down_finger_data.Click
        Dim status As Integer = 2
        Dim ss As String
        Dim itemp As Integer

        status = ZAZTemplateNum(hHandle(0), -1, itemp)

        If status <> 0 Then
            GoTo Read_TemplateNum_err
        End If
        If language = 0 Then
            ss = "有效模板个数为：" & itemp
        Else
            ss = "Valid template number::" & itemp
        End If

        Label_msg_sz(ss)
        Exit Sub

Read_TemplateNum_err:

        If language = 0 Then
            ss = "读有效模板个数失败！"
        Else
            ss = "Fail to read valid template number！"
        End If

        Label_msg_sz(ss)
        Exit Sub
    End Sub


    ''' <summary>
    ''' The button caption is the only state kept for the red output. Matching the first caption
    ''' sends &amp;H0 with code &amp;H4 and switches to the second caption; anything else sends
    ''' &amp;H1 and switches back. On failure the caption stays unchanged, so the next click repeats
    ''' the same request.
    ''' </summary>
    Private Sub Button_red_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_red.Click
        Dim status As Integer
        Dim ss As String

        If Button_red.Text = "亮红灯" Then
            status = ZAZDoUserDefine(hHandle(0), -1, &H4, &H0)
            If status <> 0 Then
                ss = ZAZErr2Str(status)
                Label_msg_sz(ss)
                button_status(True)
                Exit Sub
            Else
                Button_red.Text = "灭红灯"
            End If
        Else
            status = ZAZDoUserDefine(hHandle(0), -1, &H4, &H1)
            If status <> 0 Then
                ss = ZAZErr2Str(status)
                Label_msg_sz(ss)
                button_status(True)
                Exit Sub
            Else
                Button_red.Text = "亮红灯"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same caption toggle as the red button, using code &amp;H3.
    ''' </summary>
    Private Sub Button_green_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_green.Click
        Dim status As Integer
        Dim ss As String

        If Button_green.Text = "亮绿灯" Then
            status = ZAZDoUserDefine(hHandle(0), -1, &H3, &H0)
            If status <> 0 Then

                ss = ZAZErr2Str(status)
                Label_msg_sz(ss)
                button_status(True)
                Exit Sub
            Else
                Button_green.Text = "灭绿灯"
            End If
        Else
            status = ZAZDoUserDefine(hHandle(0), -1, &H3, &H1)
            If status <> 0 Then
                ss = ZAZErr2Str(status)
                Label_msg_sz(ss)
                button_status(True)
                Exit Sub
            Else
                Button_green.Text = "亮绿灯"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same caption toggle using code &amp;H5, except that here the first caption sends &amp;H1 and
    ''' the second sends &amp;H0.
    ''' </summary>
    Private Sub Button_bell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_bell.Click
        Dim status As Integer
        Dim ss As String

        If Button_bell.Text = "开蜂鸣" Then
            status = ZAZDoUserDefine(hHandle(0), -1, &H5, &H1)
            If status <> 0 Then
                ss = ZAZErr2Str(status)
                Label_msg_sz(ss)
                button_status(True)
                Exit Sub
            Else
                Button_bell.Text = "关蜂鸣"
            End If
        Else
            status = ZAZDoUserDefine(hHandle(0), -1, &H5, &H0)
            If status <> 0 Then
                ss = ZAZErr2Str(status)
                Label_msg_sz(ss)
                button_status(True)
                Exit Sub
            Else
                Button_bell.Text = "开蜂鸣"
            End If
        End If
    End Sub

    Private Sub GroupBox_handle_info_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox_handle_info.Enter

    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

End Class
