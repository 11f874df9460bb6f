''' <summary>Enrolment, match, search, delete, empty, count, template files and BMP import.</summary>
Public Class FingerTests
    <Fact>
    Public Sub Enrol_stores_two_touches_at_the_chosen_address()
        ' Slots 0 and 1 hold finger 3, so the first free slot is 2. That is the value
        ' AnswerAddress returns below.
        WithTemplates(0, 3, 1, 3)
        Touch(1)
        ' The second touch of finger 1 is moved by (3, -2). The device takes the touch files in
        ' the order they were written.
        Touch(1, 3, -2)
        Press("Button_add_finger_Click")
        Assert.Equal("2", AnswerAddress(5))
        Assert.Equal("Success to enroll!!", WaitLabel("enroll"))
        Assert.Equal({"0", "1", "5"}, Listed())
        ' Holds checks the stored template against a third touch, moved by (1, 2).
        Assert.True(Holds(5, 1))
    End Sub

    <Fact>
    Public Sub Continuous_enrolment_goes_on_at_the_next_address_until_cancel()
        WithTemplates()
        ' Two touches per slot: finger 1 is enrolled at slot 7, then finger 2 at the next address,
        ' slot 8.
        Touch(1) : Touch(1, 2, 2) : Touch(2) : Touch(2, -3, 1)
        Press("Button_lxadd_finger_Click")
        AnswerAddress(7)
        Assert.True(WaitFor(Function() Listed().SequenceEqual({"7", "8"})))
        ' Once both slots are enrolled, the worker prompts again, so the cancel below reaches it
        ' while it waits for a touch.
        Assert.Contains("Please put your finger", WaitLabel("Please put"))
        Click("Button_cancel_control_Click")
        WaitWorker("thread2")
        Assert.True(Holds(7, 1) AndAlso Holds(8, 2))
    End Sub

    <Fact>
    Public Sub Used_address_asks_before_overwriting_unless_overcopy()
        Dim f = WithTemplates(5, 1)
        Touch(2) : Touch(2, 1, 3)
        Press("Button_add_finger_Click")
        AnswerAddress(5)
        ' Cancel on the overwrite question ends enrolment before any touch is taken.
        AnswerBox("Cancel")
        WaitWorker("thread2")
        ' Both touch files are still in the sensor folder, which shows that none was consumed.
        Assert.Equal(2, Directory.GetFiles(Sensor).Length)
        Press("Button_add_finger_Click")
        AnswerAddress(5)
        AnswerBox("OK")
        Assert.Equal("Success to enroll!!", WaitLabel("enroll"))
        WaitWorker("thread2")
        Assert.True(Holds(5, 2))
        ' With overwrite checked, no message box is answered, and enrolment over used slot 5 still
        ' succeeds.
        Ui(Sub() f.CheckBox_cover_save.Checked = True)
        Touch(3) : Touch(3, 2, 0)
        Press("Button_add_finger_Click")
        AnswerAddress(5)
        Assert.Equal("Success to enroll!!", WaitLabel("enroll"))
        ' The box is cleared again because later tests use the same form.
        Ui(Sub() f.CheckBox_cover_save.Checked = False)
        Assert.True(Holds(5, 3))
    End Sub

    <Fact>
    Public Sub Blank_touch_gives_the_feature_error_and_enrolment_starts_again()
        WithTemplates()
        ' The blank touch gives the feature error. Enrolment then restarts and uses the next two
        ' touches, both of finger 1.
        Touch(0) : Touch(1) : Touch(1, 2, 2)
        Press("Button_add_finger_Click")
        AnswerAddress(3)
        Assert.Equal("Too few features in the image Please reenroll!", WaitLabel("reenroll"))
        Assert.Equal("Success to enroll!!", WaitLabel("enroll!!"))
        Assert.True(Holds(3, 1))
    End Sub

    <Fact>
    Public Sub Match_passes_the_same_finger_and_denies_another()
        WithTemplates(2, 1)
        ' With no row selected, the match asks for a template instead of waiting for a touch.
        Click("Button1_compare_Click")
        Assert.Equal("Please select the template", WaitLabel("select"))
        SelectRow("2")
        Touch(1, 2, 1)
        Click("Button1_compare_Click")
        Assert.StartsWith("Pass! FingerID=2", WaitLabel("Score"))
        WaitWorker("thread3")
        ' Finger 2 against the template of finger 1 in slot 2 gives Deny.
        Touch(2)
        Click("Button1_compare_Click")
        Assert.StartsWith("Deny! FingerID=2", WaitLabel("Deny"))
    End Sub

    <Fact>
    Public Sub Search_finds_the_slot_or_reports_not_found()
        WithTemplates(4, 1, 9, 2)
        ' A moved touch of finger 2 is found in slot 9, not slot 4, which holds finger 1.
        Touch(2, -2, 3)
        Click("Button1_search_Click")
        Assert.StartsWith("Find same finger！√FingerID=9", WaitLabel("Score"))
        WaitWorker("thread4")
        ' Finger 3 is in no slot, so the search reports not found.
        Touch(3)
        Click("Button1_search_Click")
        Assert.StartsWith("Not find same finger！", WaitLabel("Not find"))
    End Sub

    <Fact>
    Public Sub Continuous_search_goes_on_until_cancel()
        WithTemplates(4, 1)
        ' The continuous search takes finger 1 first, found at slot 4, then finger 3, which is not
        ' found.
        Touch(1) : Touch(3)
        Click("Button1_lxsearch_Click")
        Assert.Contains("FingerID=4", WaitLabel("FingerID=4"))
        Assert.Contains("Not find same finger", WaitLabel("Not find"))
        Click("Button_cancel_control_Click")
        WaitWorker("thread4")
    End Sub

    <Fact>
    Public Sub Delete_asks_and_removes_the_selected_template()
        WithTemplates(4, 1, 5, 2)
        Click("Button1_del_Click")
        Assert.Equal("Please select the template want to delete!", WaitLabel("select"))
        SelectRow("4")
        Press("Button1_del_Click")
        AnswerBox("OK")
        Assert.True(WaitFor(Function() Listed().SequenceEqual({"5"})))
        Assert.Contains("Delete  success!", WaitLabel("Delete"))
    End Sub

    <Fact>
    Public Sub Empty_asks_then_clears_the_library()
        WithTemplates(4, 1, 5, 2)
        Press("Button_empty_Click")
        AnswerBox("Cancel")
        ' Cancel shows nothing to wait for, so the test sleeps and then checks that both rows
        ' remain.
        Thread.Sleep(200)
        Assert.Equal(2, Listed().Length)
        Press("Button_empty_Click")
        AnswerBox("OK")
        Assert.Equal("Success to clear All Finger!", WaitLabel("clear"))
        Assert.Empty(Listed())
    End Sub

    <Fact>
    Public Sub Count_reports_the_valid_templates()
        ' Three templates, one of them in slot 299, give a count of 3.
        WithTemplates(1, 1, 20, 2, 299, 3)
        Click("Button_down_finger_data_Click")
        Assert.Equal("Valid template number::3", WaitLabel("number"))
    End Sub

    <Fact>
    Public Sub Template_uploaded_to_a_file_downloads_into_another_slot()
        WithTemplates(6, 1)
        Dim file = Path.Combine(Work, "FGChar.dat")
        SelectRow("6")
        Press("Button_upload_module_Click")
        ChooseFile(file)
        Assert.Contains("FingerID=6Fingerprint template uploaded successfully", WaitLabel("uploaded"))
        Press("Button_module_down_Click")
        ChooseFile(file)
        ' The download asks for its address through the useradd dialog; slot 11 is free.
        AnswerAddress(11, "useradd")
        Assert.Equal("Finger  template  download to success", WaitLabel("download"))
        Assert.Equal({"6", "11"}, Listed())
        Assert.True(Holds(11, 1))
        ' A file that is not a template fails with the format message and adds no row.
        IO.File.WriteAllText(file, "not a template")
        Press("Button_module_down_Click")
        ChooseFile(file)
        Assert.Equal("File missing or not in the right format", WaitLabel("File"))
        Assert.Equal({"6", "11"}, Listed())
    End Sub

    <Fact>
    Public Sub Cancelled_overwrite_of_a_downloaded_template_leaves_enrolment_working()
        Dim f = WithTemplates(0, 1)
        Dim file = Path.Combine(Work, "FGChar.dat")
        ' Loading slot 0 into buffer 1 and writing it to a file produces a template file without
        ' using the form.
        Assert.Equal(0, ZAZLoadChar(hHandle(0), -1, 1, 0))
        Assert.Equal(0, ZAZUpChar2File(hHandle(0), -1, 1, file))
        ' As in a session where no enrolment has run yet.
        GetType(Demo).GetField("thread2", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, New Thread(AddressOf f.enroll_finger))
        Press("Button_module_down_Click")
        ChooseFile(file)
        AnswerAddress(0, "useradd")
        ' Slot 0 is used, so the overwrite question appears, and it is cancelled.
        AnswerBox("Cancel")
        Touch(2) : Touch(2, 1, 3)
        Press("Button_add_finger_Click")
        AnswerAddress(4)
        Assert.Equal("Success to enroll!!", WaitLabel("enroll"))
        ' The later enrolment at slot 4 still completes, and the list shows both slots.
        Assert.Equal({"0", "4"}, Listed())
        Assert.True(Holds(4, 2))
    End Sub

    <Fact>
    Public Sub Import_stores_a_template_per_bmp_from_the_first_free_slot()
        ' Slots 0 and 2 are taken, so a.bmp goes to 1 and b.bmp to 3, skipping 2. That is checked
        ' at the end with Holds(1, 1), Holds(2, 4) and Holds(3, 2).
        WithTemplates(0, 3, 2, 4)
        Dim a = Path.Combine(Work, "a.bmp"), b = Path.Combine(Work, "b.bmp")
        SaveBmp(Ridges(1, 0, 0), a)
        SaveBmp(Ridges(2, 0, 0), b)
        Press("Button_upload_finger_data_Click")
        ' Both names are typed quoted into one box, so the open dialog returns two files.
        ChooseFile("""" & a & """ """ & b & """")
        Assert.True(WaitFor(Function() Listed().SequenceEqual({"0", "1", "2", "3"})))
        WaitWorker("thread5")
        Assert.True(Holds(1, 1) AndAlso Holds(2, 4) AndAlso Holds(3, 2))
    End Sub
End Class
