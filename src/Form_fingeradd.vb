''' <summary>
''' Asks for the library address before an enrolment. It opens with form_fingeradd_addr (the first
''' free slot); OK stores the typed address there and sets form_fingeradd_flag, Cancel or closing
''' leaves the flag False.
''' </summary>
Public Class Form_fingeradd
    Private Sub Form_fingeradd_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Visible Then
            Exit Sub
        End If
        form_fingeradd_flag = False
        If language = 0 Then
            Me.Text = "指纹地址"
            Label_addr.Text = "存放地址"
            Button_ok.Text = "确定"
            Button_cancel.Text = "取消"
        Else
            Me.Text = "Finger address"
            Label_addr.Text = "Address"
            Button_ok.Text = "OK"
            Button_cancel.Text = "Cancel"
        End If
        TextBox_addr.Text = CStr(form_fingeradd_addr)
    End Sub

    Private Sub Button_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_ok.Click
        form_fingeradd_addr = Val(TextBox_addr.Text)
        form_fingeradd_flag = True
        Me.Close()
    End Sub

    Private Sub Button_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_cancel.Click
        form_fingeradd_flag = False
        Me.Close()
    End Sub
End Class
