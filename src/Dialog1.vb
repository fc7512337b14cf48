Public Class Dialog1
    ''' <summary>
    ''' The pinned programs are listed again each time the dialog is shown.
    ''' </summary>
    Private Sub Dialog1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible = True Then
            ListPrograms()
        End If
    End Sub
    Private Sub ListPrograms()
        ListView1.Items.Clear()
        For i = 1 To starter.pinnedprogs.Count
            ListView1.Items.Add(New ListViewItem(New String() {starter.pinnedprogs(i), starter.progpaths(i)}))
        Next
    End Sub
    Private Sub btn_addprog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_addprog.Click
        addprog.ShowDialog(Me)
        ListPrograms()
    End Sub
    ''' <summary>
    ''' Removes the selected program from starter's pinned lists and writes progs.ini again, one
    ''' name&lt;&gt;path line ending in CR each, the form starter_Load reads.
    ''' </summary>
    Private Sub btn_remprog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_remprog.Click
        If ListView1.SelectedIndices.Count = 0 Then
            Exit Sub
        End If
        Dim index As Integer = ListView1.SelectedIndices(0) + 1
        starter.pinnedprogs.Remove(index)
        starter.progpaths.Remove(index)
        starter.progcount = starter.pinnedprogs.Count
        Dim progs As String = ""
        For i = 1 To starter.pinnedprogs.Count
            progs = progs + starter.pinnedprogs(i) + "<>" + starter.progpaths(i) + vbCr
        Next
        My.Computer.FileSystem.WriteAllText(Form1.appdata + "\progs.ini", progs, False)
        ListPrograms()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.Hide()
    End Sub
    ''' <summary>
    ''' The close box only hides the dialog: starter captions this default instance once, so the
    ''' next Show must find it again.
    ''' </summary>
    Private Sub Dialog1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub
End Class
