''' <summary>Capture, continuous capture, save and load of images.</summary>
Public Class ImageTests
    <Fact>
    Public Sub Capture_takes_the_touch_and_enables_save()
        Dim f = Opened("usb")
        Dim img = Touch(1)
        Click("Button_get_img_Click")
        Assert.Contains("Success! Get image used", WaitLabel("Get image used"))
        ' The captured buffer must equal the touched image byte for byte, so capture passes the
        ' image on without changing it.
        Assert.Equal(img, Imgarray)
        Assert.True(Ui(Function() f.Button_save_img.Enabled))
    End Sub

    <Fact>
    Public Sub Continuous_capture_takes_each_touch_until_cancel()
        Opened("usb")
        Touch(1)
        ' Two touches are queued, and the wait below looks for the second image rather than any
        ' image, so the capture loop has to keep going past the first touch.
        Dim second = Touch(2, 3, 3)
        Click("Button_lxget_img_Click")
        Assert.True(WaitFor(Function() Imgarray IsNot Nothing AndAlso Imgarray.SequenceEqual(second)))
        ' Lets the loop keep running for a while after the second image, so the cancel below stops
        ' a worker that is still active.
        Thread.Sleep(300)
        Click("Button_cancel_control_Click")
        WaitWorker("thread1")
        ' Once the worker has ended, the sensor folder must be empty, which shows that each queued
        ' touch was taken.
        Assert.Empty(Directory.GetFiles(Sensor))
    End Sub

    <Fact>
    Public Sub Save_writes_the_last_image_as_bmp()
        Opened("usb")
        Dim img = Touch(4)
        Click("Button_get_img_Click")
        WaitLabel("Get image used")
        Dim file = Path.Combine(Work, "saved.bmp")
        ' Press is used where the handler opens a file dialog, and ChooseFile answers that dialog.
        Press("Button_save_img_Click")
        ChooseFile(file)
        Assert.Equal("Success to save image!", WaitLabel("save"))
        Assert.Equal(img, LoadBmp(file))
    End Sub

    <Fact>
    Public Sub Load_sends_a_bmp_to_the_module_and_shows_it()
        Dim f = Opened("usb")
        Dim img = Ridges(5, 0, 0)
        Dim file = Path.Combine(Work, "load.bmp")
        SaveBmp(img, file)
        Press("Button_down_img_Click")
        ChooseFile(file)
        Assert.Equal("Success to download!", WaitLabel("download"))
        ' An upper bound of 73727 gives 73728 bytes, which is 256 × 288, the same size the picture
        ' box is checked against below.
        Dim module_img(73727) As Byte
        ' Reads the image back from the module through the first handle, so the test checks that
        ' the download reached the module and not only the display.
        ZAZUpImage(hHandle(0), -1, module_img, 0)
        Assert.Equal(img, module_img)
        Assert.Equal(New Size(256, 288), Ui(Function() f.PictureBox1.Image.Size))
    End Sub

    <Fact>
    Public Sub Load_of_a_broken_bmp_reports_the_module_error()
        Opened("usb")
        Dim file = Path.Combine(Work, "broken.bmp")
        ' The text begins with the "BM" bitmap marker but is not an image, so the load has to fail
        ' with the format message.
        IO.File.WriteAllText(file, "BM not an image")
        Press("Button_down_img_Click")
        ChooseFile(file)
        Assert.Equal("File missing or not in the right format", WaitLabel("File"))
    End Sub
End Class
