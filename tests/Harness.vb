''' <summary>
''' Runs Demo as the program does: one form with its own UI thread and message loop, kept for the
''' whole run (closing it would end the process: its FormClosing calls End). Tests act on it
''' through Invoke, call its handlers as a click does, wait for what it shows and answer its
''' dialogs. The stand-in module keeps its state across tests, so each test sets what it needs.
''' </summary>
Module Harness
    Public ReadOnly Sensor As String = Path.Combine(Path.GetTempPath(), "bioauthreg_sensor")
    Public ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "bioauthreg_files")
    Private form As Demo
    Private touches As Integer

    ''' <summary>The form, started once. Each call empties the sensor and work folders.</summary>
    Function Started() As Demo
        If form Is Nothing Then
            Environment.SetEnvironmentVariable("ZAZ_LINK", "usb")
            Environment.SetEnvironmentVariable("ZAZ_SENSOR", Sensor)
            Dim ready As New ManualResetEvent(False)
            Dim ui As New Thread(Sub()
                                     form = New Demo()
                                     AddHandler form.Shown, Sub() ready.Set()
                                     Application.Run(form)
                                 End Sub)
            ui.IsBackground = True
            ui.Start()
            ready.WaitOne()
            WaitWorker("thread_open")
        Else
            ' Whatever an earlier test left running or open ends as a user would end it.
            Ui(Sub()
                   For Each dialog In Application.OpenForms.Cast(Of Form)().Where(Function(d) d IsNot form).ToList()
                       dialog.Close()
                   Next
               End Sub)
            Click("Button_cancel_control_Click")
        End If
        For Each folder In {Sensor, Work}
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
            Directory.CreateDirectory(folder)
        Next
        Return form
    End Function

    ''' <summary>Opens the device on a link (ZAZ_LINK) with the language chosen (0 中文, 1 English).</summary>
    Function Opened(link As String, Optional language As Integer = 1) As Demo
        Started()
        Environment.SetEnvironmentVariable("ZAZ_LINK", link)
        Ui(Sub() form.ComboBox_language.SelectedIndex = language)
        Click("Button_open_device_Click")
        WaitWorker("thread_open")
        Return form
    End Function

    Function Ui(Of T)(f As Func(Of T)) As T
        Return CType(form.Invoke(f), T)
    End Function
    Sub Ui(a As Action)
        form.Invoke(a)
    End Sub

    ''' <summary>A handler, run after the message label is cleared, so that a wait sees only what it shows.</summary>
    Private Function Handler(name As String) As Action
        Dim m = GetType(Demo).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return Sub()
                   form.Label_msg_info.Text = ""
                   m.Invoke(form, {form, EventArgs.Empty})
               End Sub
    End Function
    ''' <summary>Runs a handler as a click does, and returns when it returns.</summary>
    Sub Click(name As String)
        Ui(Handler(name))
    End Sub
    ''' <summary>Starts a handler that opens a dialog; the test answers it.</summary>
    Sub Press(name As String)
        form.BeginInvoke(Handler(name))
    End Sub

    Function WaitFor(condition As Func(Of Boolean), Optional seconds As Double = 15) As Boolean
        Dim deadline = Date.Now.AddSeconds(seconds)
        While Date.Now < deadline
            If Ui(condition) Then Return True
            Thread.Sleep(50)
        End While
        Return False
    End Function
    ''' <summary>Waits until the message label shows part; returns what it shows.</summary>
    Function WaitLabel(part As String, Optional seconds As Double = 15) As String
        WaitFor(Function() form.Label_msg_info.Text.Contains(part), seconds)
        Return Ui(Function() form.Label_msg_info.Text)
    End Function
    Sub WaitWorker(name As String)
        Dim worker = CType(GetType(Demo).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form), Thread)
        Assert.True(WaitFor(Function() Not worker.IsAlive), name & " still runs")
    End Sub
    Function Listed() As String()
        Return Ui(Function() form.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray())
    End Function
    Sub SelectRow(address As String)
        Ui(Sub() form.ListView1.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = address).Focused = True)
    End Sub

    Function Controls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Controls(x)))
    End Function
    ''' <summary>Waits for an open dialog of the type named, then acts on it on the UI thread.</summary>
    Sub Answer(typeName As String, act As Action(Of Form))
        Dim dialog As Form = Nothing
        Assert.True(WaitFor(Function()
                                dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.GetType().Name = typeName)
                                Return dialog IsNot Nothing
                            End Function), typeName & " did not open")
        Ui(Sub() act(dialog))
    End Sub
    Sub ClickOn(dialog As Form, text As String)
        Controls(dialog).OfType(Of Button)().First(Function(b) b.Text = text).PerformClick()
    End Sub
    ''' <summary>Answers a message box with its OK or Cancel button.</summary>
    Sub AnswerBox(button As String)
        Answer("MessageBoxForm", Sub(box) ClickOn(box, button))
    End Sub
    ''' <summary>Types a file name into the open or save dialog and confirms it.</summary>
    Sub ChooseFile(name As String)
        Answer("DialogForm", Sub(dialog)
                                 Controls(dialog).OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = name
                                 ClickOn(dialog, If(dialog.Text.StartsWith("Save"), "Save", "Open"))
                             End Sub)
    End Sub
    ''' <summary>Answers the address dialog (Form_fingeradd or useradd); returns the address it offered.</summary>
    Function AnswerAddress(address As Integer, Optional typeName As String = "Form_fingeradd") As String
        Dim offered As String = Nothing
        Answer(typeName, Sub(dialog)
                             Dim d = CType(dialog, Form_fingeradd)
                             offered = d.TextBox_addr.Text
                             d.TextBox_addr.Text = CStr(address)
                             d.Button_ok.PerformClick()
                         End Sub)
        Return offered
    End Function

    ''' <summary>Stores a touch of a finger in a slot through the SDK calls, as a test's setup.</summary>
    Sub Store(slot As Integer, finger As Integer)
        Assert.Equal(0, ZAZDownImage(hHandle(0), -1, Ridges(finger, 0, 0), 73728))
        Assert.Equal(0, ZAZGenChar(hHandle(0), -1, 1))
        Assert.Equal(0, ZAZStoreChar(hHandle(0), -1, 1, slot))
    End Sub
    ''' <summary>Whether the template in a slot matches another touch of the finger.</summary>
    Function Holds(slot As Integer, finger As Integer) As Boolean
        Dim score As Integer
        If ZAZLoadChar(hHandle(0), -1, 2, slot) <> 0 Then Return False
        ZAZDownImage(hHandle(0), -1, Ridges(finger, 1, 2), 73728)
        ZAZGenChar(hHandle(0), -1, 1)
        ZAZMatch(hHandle(0), -1, score)
        Return score > 50
    End Function
    ''' <summary>Opens the device with an empty library and then stores a finger in each slot given.</summary>
    Function WithTemplates(ParamArray slotFinger() As Integer) As Demo
        Opened("usb")
        ZAZEmpty(hHandle(0), -1)
        For i = 0 To slotFinger.Length - 1 Step 2
            Store(slotFinger(i), slotFinger(i + 1))
        Next
        Return Opened("usb")
    End Function

    ''' <summary>
    ''' A touch of a finger: concentric ridges around the finger's own centre, period and
    ''' ellipticity, moved by (dx, dy) pixels, with light noise. Finger 0 is a blank touch.
    ''' </summary>
    Function Ridges(finger As Integer, dx As Integer, dy As Integer) As Byte()
        Dim r As New Random(finger)
        Dim noise As New Random(touches)
        Dim cx = 60 + r.Next(140), cy = 60 + r.Next(170), period = 7 + 3 * r.NextDouble(), ex = 0.7 + 0.6 * r.NextDouble()
        Dim img(73727) As Byte
        For y = 0 To 287
            For x = 0 To 255
                Dim u = x - dx - cx, v = (y - dy - cy) * ex
                Dim value = If(finger = 0, 200, 128 + 90 * Math.Cos(2 * Math.PI * Math.Sqrt(u * u + v * v) / period))
                img(y * 256 + x) = Math.Max(0, Math.Min(255, value + noise.Next(-12, 13)))
            Next
        Next
        Return img
    End Function
    ''' <summary>Puts a touch on the stand-in's sensor, as a BMP that another program wrote.</summary>
    Function Touch(finger As Integer, Optional dx As Integer = 0, Optional dy As Integer = 0) As Byte()
        touches += 1
        Dim img = Ridges(finger, dx, dy)
        Dim part = Path.Combine(Sensor, touches.ToString("D6") & ".part")
        SaveBmp(img, part)
        File.Move(part, Path.ChangeExtension(part, ".bmp"))
        Return img
    End Function
    Sub SaveBmp(img() As Byte, file As String)
        Using bmp As New Bitmap(256, 288, Imaging.PixelFormat.Format24bppRgb)
            Dim data = bmp.LockBits(New Rectangle(0, 0, 256, 288), Imaging.ImageLockMode.WriteOnly, bmp.PixelFormat)
            Dim rgb(data.Stride * 288 - 1) As Byte
            For i = 0 To img.Length - 1
                Dim p = (i \ 256) * data.Stride + (i Mod 256) * 3
                rgb(p) = img(i) : rgb(p + 1) = img(i) : rgb(p + 2) = img(i)
            Next
            Runtime.InteropServices.Marshal.Copy(rgb, 0, data.Scan0, rgb.Length)
            bmp.UnlockBits(data)
            bmp.Save(file, Imaging.ImageFormat.Bmp)
        End Using
    End Sub
    ''' <summary>The gray levels of a BMP file, read by System.Drawing.</summary>
    Function LoadBmp(file As String) As Byte()
        Dim img(73727) As Byte
        Using bmp As New Bitmap(file)
            For i = 0 To img.Length - 1
                img(i) = bmp.GetPixel(i Mod 256, i \ 256).R
            Next
        End Using
        Return img
    End Function
End Module
