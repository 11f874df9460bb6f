''' <summary>
''' Collects a fingerprint image library: takes the given number of touches from the module on a
''' worker thread, shows each in the dialog's picture box and saves it as a numbered BMP file in
''' the chosen folder.
''' </summary>
Public Class Finger_DB
    Dim thread_collect As System.Threading.Thread
    Dim folder As String
    Dim count As Integer
    Dim pic_handle As IntPtr

    Private Delegate Sub label_text(ByVal Target As Label, ByVal Text As String)
    Private Delegate Sub button_en(ByVal running As Boolean)

    Private Sub Finger_DB_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Visible Then
            Exit Sub
        End If
        If language = 0 Then
            Me.Text = "采集指纹库"
            Label_folder.Text = "保存目录"
            Label_count.Text = "采集数量"
            Button_start.Text = "开始采集"
            Button_stop.Text = "停止采集"
        Else
            Me.Text = "Capture image DB"
            Label_folder.Text = "Folder"
            Label_count.Text = "Images"
            Button_start.Text = "Start"
            Button_stop.Text = "Stop"
        End If
    End Sub

    Private Sub Button_folder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_folder.Click
        Dim dlg As New FolderBrowserDialog
        If dlg.ShowDialog() = DialogResult.OK Then
            TextBox_folder.Text = dlg.SelectedPath
        End If
    End Sub

    Private Sub Button_start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_start.Click
        ' The worker reads no controls: what it needs is copied here on the UI thread.
        folder = TextBox_folder.Text
        ' Val reads only the leading number of the text, so "12 images" gives 12 and a text with
        ' no leading digits gives 0. With 0, the loop in collect_img runs no times and the "Done"
        ' message reports 0 images.
        count = Val(TextBox_count.Text)
        ' The handle is read here on the UI thread, so the worker only passes it on to
        ' ZAZShowFingerData and never touches PictureBox1.
        pic_handle = PictureBox1.Handle
        ' Start is disabled before the worker exists. A second click therefore cannot start a
        ' second thread that shares folder, count and the device.
        Uprunning(True)
        thread_collect = New System.Threading.Thread(AddressOf collect_img)
        thread_collect.Start()
    End Sub

    Private Sub Button_stop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_stop.Click
        thread_collect.Abort()
        Uprunning(False)
        If language = 0 Then
            Label_msg.Text = "已停止采集"
        Else
            Label_msg.Text = "Collection stopped"
        End If
    End Sub

    Private Sub Finger_DB_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If thread_collect IsNot Nothing Then
            thread_collect.Abort()
        End If
        Uprunning(False)
    End Sub

    Private Sub Uplabelstring(ByVal Target As Label, ByVal Text As String)
        Target.Text = Text
    End Sub
    Private Sub Uprunning(ByVal running As Boolean)
        Button_start.Enabled = Not running
        Button_stop.Enabled = running
    End Sub
    Private Sub msg_send(ByVal tt As String)
        ' Invoke blocks the worker until the UI thread has set the label, so the prompts appear in
        ' the order they are sent.
        Label_msg.Invoke(New label_text(AddressOf Uplabelstring), Label_msg, tt)
    End Sub

    Public Sub collect_img()
        Dim err As Integer
        Dim Nsize As Integer
        Dim pBuffer(73727) As Byte
        Dim ss As String

        ' Numbering starts at 1 on every run, so the files of a run are 1.bmp up to count.bmp in
        ' the chosen folder.
        For i As Integer = 1 To count
            If language = 0 Then
                msg_send("请将手指平放在传感器上...! (" & i & "/" & count & ")")
            Else
                msg_send("Please put your finger to sensor! (" & i & "/" & count & ")")
            End If
            ' err is seeded with 2 so that ZAZGetImage runs at least once. The loop keeps polling
            ' every 10 ms for as long as the call returns 2, and any other code ends the wait.
            err = 2
            While err = 2
                err = ZAZGetImage(hHandle(0), -1)
                System.Threading.Thread.Sleep(10)
            End While
            ' Each stage runs only if the one before returned 0. The first nonzero code skips the
            ' remaining stages and reaches the error branch below.
            If err = 0 Then
                ' The same 73728-byte buffer is reused for every touch. The SDK fills it in place
                ' because a ByVal array passes a pointer to its elements.
                err = ZAZUpImage(hHandle(0), -1, pBuffer, Nsize)
            End If
            If err = 0 Then
                err = ZAZShowFingerData(pic_handle, pBuffer)
            End If
            If err = 0 Then
                ' For example, the third touch with folder C:\db is saved as C:\db\3.bmp.
                err = ZAZImgData2BMP(pBuffer, IO.Path.Combine(folder, i & ".bmp"))
            End If
            ' On the first failure, the touches still to come are abandoned. The SDK's text for
            ' the code is shown, and the buttons are reset through Invoke because the worker
            ' cannot set them directly.
            If err <> 0 Then
                msg_send(ZAZErr2Str(err))
                Me.Invoke(New button_en(AddressOf Uprunning), False)
                Exit Sub
            End If
        Next
        If language = 0 Then
            ss = "采集完成,共保存" & count & "幅图像"
        Else
            ss = "Done: " & count & " images saved"
        End If
        msg_send(ss)
        Me.Invoke(New button_en(AddressOf Uprunning), False)
    End Sub
End Class
