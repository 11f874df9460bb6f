''' <summary>
''' Reads and writes one 32-byte page (0-15) of the module's notepad.
''' </summary>
Public Class padtext
    Private Sub padtext_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Visible Then
            Exit Sub
        End If
        If language = 0 Then
            Me.Text = "记事本"
            Label_page.Text = "页码(0-15)"
            Label_text.Text = "内容"
            Button_read.Text = "读记事本"
            Button_write.Text = "写记事本"
        Else
            Me.Text = "Notepad"
            Label_page.Text = "Page(0-15)"
            Label_text.Text = "Text"
            Button_read.Text = "Read Notepad"
            Button_write.Text = "Write Notepad"
        End If
        ' Clears any result left from the last time the dialog was shown.
        Label_msg.Text = "Info"
    End Sub

    Private Sub Button_read_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_read.Click
        Dim status As Integer
        Dim pBuffer(31) As Byte

        ' The page is passed exactly as typed. A nonzero status is shown as the SDK's text, and
        ' the text box keeps its old content.
        status = ZAZReadNotepad(hHandle(0), -1, Val(TextBox_page.Text), pBuffer)
        If status <> 0 Then
            Label_msg.Text = ZAZErr2Str(status)
            Exit Sub
        End If
        ' The page holds the text's bytes, padded with zeros.
        TextBox_text.Text = System.Text.Encoding.Default.GetString(pBuffer).TrimEnd(Chr(0))
        If language = 0 Then
            Label_msg.Text = "读记事本成功！"
        Else
            Label_msg.Text = "Success to read notepad!"
        End If
    End Sub

    Private Sub Button_write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_write.Click
        Dim status As Integer
        Dim pBuffer(31) As Byte
        ' Encoding.Default is also used on the read side, so text written here reads back the same
        ' on the same machine.
        Dim text() As Byte = System.Text.Encoding.Default.GetBytes(TextBox_text.Text)

        ' pBuffer starts as zeros, so "abc" becomes 3 text bytes followed by 29 zeros, which the
        ' read side trims. Text longer than 32 bytes is cut at byte 32, which can split a
        ' multi-byte character.
        Array.Copy(text, pBuffer, Math.Min(text.Length, 32))
        status = ZAZWriteNotepad(hHandle(0), -1, Val(TextBox_page.Text), pBuffer)
        If status <> 0 Then
            Label_msg.Text = ZAZErr2Str(status)
            Exit Sub
        End If
        If language = 0 Then
            Label_msg.Text = "写记事本成功！"
        Else
            Label_msg.Text = "Success to write notepad!"
        End If
    End Sub
End Class
