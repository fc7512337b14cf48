''' <summary>
''' Checks Dialog1 and addprog against starter's pinned-program lists and the progs.ini file they
''' share. The first fact opens the dialog from the menu's Properties item and checks that Cancel
''' and Close only hide it, so the same default instance comes back. The second posts the Add click,
''' because ShowDialog runs a modal loop that would block the test, and waits before filling in
''' addprog's path. It then checks that the added line shows in progs.ini and in a pinned row, and
''' that Remove restores the file. The third checks that a path that is no file leaves everything as
''' it was.
''' </summary>
Public Class DialogTests
    <Fact>
    Public Sub PropertiesListsThePinnedProgramsAndClosingOnlyHides()
        Run(Sub()
                Dim menu As Form1 = OpenMenu()
                Invoke(menu.PropertiesToolStripMenuItem, "OnClick", EventArgs.Empty)
                Dim dialog As Dialog1 = Forms.Dialog1
                Assert.True(dialog.Visible)
                Assert.Equal("Properties", dialog.Text)
                ' Rows follow the 1-based collection order: column 0 is the name and SubItems(1)
                ' is the path.
                Assert.Equal({"Editor", "Calculator"}, dialog.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
                Assert.Equal(Programs + "/Editor.sh", dialog.ListView1.Items(0).SubItems(1).Text)
                Invoke(dialog.Cancel_Button, "OnClick", EventArgs.Empty)
                Assert.False(dialog.Visible)
                Invoke(Forms.starter.PropertiesToolStripMenuItem, "OnClick", EventArgs.Empty)
                ' Assert.Same shows that opening the dialog from starter's menu item reuses the
                ' hidden instance instead of getting a new form.
                Assert.Same(dialog, Forms.Dialog1)
                Assert.True(dialog.Visible)
                ' A Close call from code also arrives as CloseReason.UserClosing, so
                ' Dialog1_FormClosing cancels it and only hides the form.
                dialog.Close()
                Assert.False(dialog.IsDisposed)
                Assert.False(dialog.Visible)
                menu.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub AddprogPinsAProgramAndRemoveTakesItOutAgain()
        Dim progs As String = Nothing
        Dim program As String = Nothing
        Run(Sub()
                progs = File.ReadAllText(DataFile("progs.ini"))
                program = Forms.Form1.AllProgPath + "/Games/Solitaire.sh"
                Forms.Dialog1.Show()
            End Sub)
        ' btn_addprog_Click does not return until addprog closes, so the click is posted and the
        ' test acts on the open addprog after the wait.
        Post(Sub() Invoke(Forms.Dialog1.btn_addprog, "OnClick", EventArgs.Empty))
        Wait(500)
        Run(Sub()
                Assert.True(Forms.addprog.Visible)
                Forms.addprog.TextBox1.Text = program
                Invoke(Forms.addprog.Button1, "OnClick", EventArgs.Empty)
            End Sub)
        Wait(500)
        Run(Sub()
                Assert.False(Forms.addprog.Visible)
                Assert.Equal(progs + "Solitaire<>" + program + vbCr, File.ReadAllText(DataFile("progs.ini")))
                Assert.Equal(3, Forms.starter.progcount)
                Assert.Equal("Solitaire", Forms.Dialog1.ListView1.Items(2).Text)
                Dim menu As Form1 = OpenMenu()
                Click(menu, 100, 190)
                Assert.Equal("Solitaire " + vbLf, Launched())
                ' Remove takes the selected program only; with none selected nothing changes.
                Invoke(Forms.Dialog1.btn_remprog, "OnClick", EventArgs.Empty)
                Assert.Equal(3, Forms.starter.progcount)
                ' Row 2 becomes collection index 3 in btn_remprog_Click. That removes Solitaire
                ' from both lists and rewrites progs.ini from the two entries left, in the same
                ' name<>path CR form as the saved text.
                Forms.Dialog1.ListView1.Items(2).Selected = True
                Invoke(Forms.Dialog1.btn_remprog, "OnClick", EventArgs.Empty)
                Assert.Equal(2, Forms.starter.progcount)
                Assert.Equal({"Editor", "Calculator"}, Forms.starter.pinnedprogs.Cast(Of String)())
                Assert.Equal(2, Forms.Dialog1.ListView1.Items.Count)
                Assert.Equal(progs, File.ReadAllText(DataFile("progs.ini")))
                Forms.Dialog1.Hide()
            End Sub)
    End Sub

    <Fact>
    Public Sub AddprogRefusesAPathThatIsNoFile()
        Dim progs As String = Nothing
        Run(Sub()
                progs = File.ReadAllText(DataFile("progs.ini"))
                ' Home is a folder, so FileExists is false and Button1_Click leaves before
                ' touching the file or the lists.
                Forms.addprog.TextBox1.Text = Home
            End Sub)
        ' MsgBox blocks until it is dismissed, so the click is posted rather than run inline.
        Post(Sub() Invoke(Forms.addprog.Button1, "OnClick", EventArgs.Empty))
        CloseMessageBox()
        Run(Sub()
                Assert.Equal(progs, File.ReadAllText(DataFile("progs.ini")))
                Assert.Equal(2, Forms.starter.pinnedprogs.Count)
                Assert.Equal(2, Forms.starter.progcount)
            End Sub)
    End Sub
End Class
