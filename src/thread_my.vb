Partial Class Demo
    ''' <summary>
    ''' Sets a combo's text and Enabled state from a worker thread. Invoke runs the change on the
    ''' control's own thread, as Demo's label and button helpers do.
    ''' </summary>
    Class thread_combox_my
        Private Delegate Sub combox_sz(ByVal Target As ComboBox, ByVal Text As String, ByVal En As Boolean)

        Public Sub combox_msg_send(ByVal combo As ComboBox, ByVal text As String, ByVal enabled As Boolean)
            combo.Invoke(New combox_sz(AddressOf Upcombox), combo, text, enabled)
        End Sub
        Private Sub Upcombox(ByVal Target As ComboBox, ByVal Text As String, ByVal En As Boolean)
            Target.Text = Text
            Target.Enabled = En
        End Sub
    End Class

    ''' <summary>
    ''' Updates Demo's address list from a worker thread through Invoke. Mode 1 clears the list,
    ''' mode 2 sets it up again with its Address column, mode 3 adds the row for slot value.
    ''' </summary>
    Class thread_list_my
        Private Delegate Sub listview_mode(ByVal Target As ListView, ByVal value As Integer, ByVal mode As Integer)

        Public Sub listview_msg_send(ByVal listview As ListView, ByVal value As Integer, ByVal mode As Integer)
            listview.Invoke(New listview_mode(AddressOf Uplistview), listview, value, mode)
        End Sub
        Private Sub Uplistview(ByVal Target As ListView, ByVal value As Integer, ByVal mode As Integer)
            Dim form As Demo = Target.FindForm()
            Select Case mode
                Case 1
                    Target.Clear()
                Case 2
                    form.initview_handle()
                    form.listview_lie()
                Case 3
                    form.initview_hang(CStr(value))
            End Select
        End Sub
    End Class
End Class
