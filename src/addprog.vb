Public Class addprog
    ''' <summary>
    ''' Pins the program whose path is in TextBox1. Its name is the file name without extension,
    ''' and a name&lt;&gt;path line ending in CR is appended to progs.ini, the form starter_Load
    ''' reads. A path that is no existing file is refused and nothing changes.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim path As String = TextBox1.Text
        If Not My.Computer.FileSystem.FileExists(path) Then
            MsgBox("The program " + path + " was not found.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        Dim name As String = IO.Path.GetFileNameWithoutExtension(path)
        My.Computer.FileSystem.WriteAllText(Form1.appdata + "\progs.ini", name + "<>" + path + vbCr, True)
        starter.pinnedprogs.Add(name)
        starter.progpaths.Add(path)
        starter.progcount = starter.pinnedprogs.Count
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub
End Class
