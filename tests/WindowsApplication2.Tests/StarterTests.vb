Imports WindowsHookLib

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StarterTests
    ''' <summary>A second starter, loaded as at a start, with its hooks removed again.</summary>
    Private Shared Function LoadedStarter() As starter
        Dim s As New starter
        ' OnLoad runs starter_Load without showing the form. Disposing gkh afterwards stops its
        ' poll timer and closes its X display, so this extra starter raises no KeyDown.
        Invoke(s, "OnLoad", EventArgs.Empty)
        s.gkh.Dispose()
        ' The form is disposed, but callers still read its pinnedprogs, progpaths and progcount.
        s.Dispose()
        Return s
    End Function

    <Fact>
    Public Sub StartCopiesAllProgramsCaptionsAndReadsPinnedPrograms()
        Run(Sub()
                Dim allProgs As String = Forms.Form1.AllProgPath
                Assert.True(File.Exists(allProgs + "/Editor.sh"))
                Assert.True(File.Exists(allProgs + "/Accessories/Calculator.sh"))
                Assert.True(File.Exists(allProgs + "/Browser.sh"))
                Assert.True(File.Exists(allProgs + "/Games/Solitaire.sh"))
                Assert.Equal("Properties", Forms.Dialog1.Text)
                Assert.Equal("Add", Forms.addprog.Button1.Text)
                Assert.Equal("Exit", Forms.starter.ExitToolStripMenuItem.Text)
                ' The fixture progs.ini pins Editor first and Calculator second.
                Assert.Equal({"Editor", "Calculator"}, Forms.starter.pinnedprogs.Cast(Of String)())
                Assert.Equal(2, Forms.starter.progcount)
                Assert.True(Forms.starter.NotifyIcon1.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub HotKeyOpensTheMenuAndClosesIt()
        Run(Sub()
                Dim s As starter = Forms.starter
                ' Control+Shift+A toggles the menu and is marked Handled. Control+A alone leaves
                ' the menu as it was.
                Dim hotKey As New LLKeyEventArgs With {.Control = True, .Shift = True, .KeyCode = Keys.A}
                Invoke(s, "gkh_KeyDown", s.gkh, hotKey)
                Dim menu As Form1 = Field(s, "f")
                Assert.True(menu.Visible)
                Assert.True(hotKey.Handled)
                Invoke(s, "gkh_KeyDown", s.gkh, New LLKeyEventArgs With {.Control = True, .KeyCode = Keys.A})
                Assert.True(menu.Visible)
                ' The second hotkey press disposes the menu and clears visibility.
                Invoke(s, "gkh_KeyDown", s.gkh, hotKey)
                Assert.True(menu.IsDisposed)
                Assert.False(s.visibility)
            End Sub)
    End Sub

    <Fact>
    Public Sub StartButtonPressTogglesTheMenuAndIsSwallowed()
        Run(Sub()
                Dim s As starter = Forms.starter
                Dim elsewhere As New LLMouseEventArgs
                ' A MouseDown from any window other than the start button's handle passes through
                ' unhandled and opens nothing.
                Invoke(s, "gmh_MouseDown", New IntPtr(12345), elsewhere)
                Assert.False(elsewhere.Handled)
                Assert.False(s.visibility)
                ' No taskbar here: FindWindowEx found no button, and its handle 0 stands for it.
                Dim press As New LLMouseEventArgs
                Invoke(s, "gmh_MouseDown", IntPtr.Zero, press)
                Dim menu As Form1 = Field(s, "f")
                Assert.True(press.Handled)
                Assert.True(menu.Visible)
                Dim release As New LLMouseEventArgs
                ' The release on the button is also marked Handled, and the next press closes the
                ' menu.
                Invoke(s, "gmh_MouseUp", IntPtr.Zero, release)
                Assert.True(release.Handled)
                Invoke(s, "gmh_MouseDown", IntPtr.Zero, New LLMouseEventArgs)
                Assert.True(menu.IsDisposed)
            End Sub)
    End Sub

    <Fact>
    Public Sub ExitFromTheMenuRemovesTheTrayIconAndClosesStarter()
        Run(Sub()
                Dim s As starter = Forms.starter
                Dim menu As Form1 = OpenMenu()
                ' Exit hides the tray icon and disposes starter. The test then shows starter again
                ' so that later facts have one.
                Invoke(menu.ExitToolStripMenuItem, "OnClick", EventArgs.Empty)
                Assert.False(s.NotifyIcon1.Visible)
                Assert.True(s.IsDisposed)
                Forms.starter.Show()
                menu.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub ProgsIniIsReadAsNameAndPathLinesEndingInCr()
        Run(Sub()
                Dim saved As String = File.ReadAllText(DataFile("progs.ini"))
                Try
                    ' The line is split on "<>", so a lone "<" stays inside the path and the space
                    ' in "B b" is kept.
                    File.WriteAllText(DataFile("progs.ini"), "A<>/x/a.exe" + vbCr + "B b<>/y/b<c.exe" + vbCr)
                    Dim s As starter = LoadedStarter()
                    Assert.Equal({"A", "B b"}, s.pinnedprogs.Cast(Of String)())
                    Assert.Equal({"/x/a.exe", "/y/b<c.exe"}, s.progpaths.Cast(Of String)())
                    Assert.Equal(2, s.progcount)
                    ' Only CR ends a line: with CRLF the next name starts with the line feed.
                    File.WriteAllText(DataFile("progs.ini"), "A<>/x/a.exe" + vbCrLf + "B<>/y/b.exe" + vbCrLf)
                    Assert.Equal({"A", vbLf + "B"}, LoadedStarter().pinnedprogs.Cast(Of String)())
                    ' A line without "<>", such as a blank one, is skipped and not counted.
                    File.WriteAllText(DataFile("progs.ini"), "A<>/x/a.exe" + vbCr + vbCr + "B<>/y/b.exe" + vbCr)
                    s = LoadedStarter()
                    Assert.Equal({"/x/a.exe", "/y/b.exe"}, s.progpaths.Cast(Of String)())
                    Assert.Equal(2, s.progcount)
                    ' With progs.ini gone, loading gives empty lists and progcount 0.
                    File.Delete(DataFile("progs.ini"))
                    s = LoadedStarter()
                    Assert.Equal(0, s.pinnedprogs.Count)
                    Assert.Equal(0, s.progcount)
                Finally
                    ' Restoring the saved text in Finally keeps the two-program fixture for later
                    ' facts.
                    File.WriteAllText(DataFile("progs.ini"), saved)
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub AllProgramsIsCopiedOnlyWhileItIsMissing()
        Run(Sub()
                Dim allProgs As String = Forms.Form1.AllProgPath
                ' Deleting a single file does not trigger a copy, because the folder still exists.
                ' Deleting the whole folder makes the next load copy the tree back, Games
                ' included.
                File.Delete(allProgs + "/Editor.sh")
                LoadedStarter()
                Assert.False(File.Exists(allProgs + "/Editor.sh"))
                Directory.Delete(allProgs, True)
                LoadedStarter()
                Assert.True(File.Exists(allProgs + "/Editor.sh"))
                Assert.True(File.Exists(allProgs + "/Games/Solitaire.sh"))
            End Sub)
    End Sub

    <Fact>
    Public Sub LanguageFileLinesCaptionTheDialogsAndLangIniPicksTheFile()
        Run(Sub()
                Assert.Equal("Pinned programs", Forms.Dialog1.TabPage1.Text)
                Assert.Equal("Add...", Forms.Dialog1.btn_addprog.Text)
                Assert.Equal("Remove", Forms.Dialog1.btn_remprog.Text)
                Assert.Equal("Path", Forms.Dialog1.ListView1.Columns(1).Text)
                Assert.Equal("Close", Forms.addprog.Cancel_Button.Text)
                Assert.Equal("Path of the program", Forms.addprog.TextBox1.Text)
                Assert.Equal("Properties", Forms.starter.PropertiesToolStripMenuItem.Text)
                Dim langs As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "langs")
                ' Index 26, the 27th line of english.lng, captions Dialog1. The copy with that
                ' line changed is named in lang.ini, so loading a starter recaptions the default
                ' Dialog1.
                Dim lines As String() = File.ReadAllLines(Path.Combine(langs, "english.lng"))
                lines(26) = "Settings"
                File.WriteAllText(Path.Combine(langs, "test.lng"), String.Join(vbCrLf, lines))
                File.WriteAllText(DataFile("lang.ini"), "test")
                Try
                    LoadedStarter()
                    Assert.Equal("Settings", Forms.Dialog1.Text)
                Finally
                    File.Delete(DataFile("lang.ini"))
                    File.Delete(Path.Combine(langs, "test.lng"))
                    ' Loading once more after the deletes captions the dialogs in English again,
                    ' which the last assertion checks.
                    LoadedStarter()
                End Try
                Assert.Equal("Properties", Forms.Dialog1.Text)
            End Sub)
    End Sub
End Class
