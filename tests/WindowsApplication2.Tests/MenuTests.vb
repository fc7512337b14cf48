Imports System.ComponentModel

Public Class MenuTests
    ''' <summary>
    ''' The pixel checks compare ToArgb values, so a built colour and a named colour with equal
    ''' channels still match, which Color's own equality would not allow.
    ''' </summary>
    Private Shared ReadOnly Background As Color = Color.FromArgb(&HE8, &HEE, &HF6)
    Private Shared ReadOnly Highlight As Color = Color.FromArgb(&HC4, &HD4, &HEA)

    ''' <summary>
    ''' Scans columns Left to Right-1 and rows Top to Bottom-1, because Right and Bottom lie just
    ''' outside a Rectangle. For example, Rectangle(44, 130, 150, 16) covers x 44 to 193 and y 130
    ''' to 145, which is 2400 pixels.
    ''' </summary>
    Private Shared Function Pixels(ByVal picture As Bitmap, ByVal area As Rectangle, ByVal colour As Color) As Integer
        Dim count As Integer = 0
        For x = area.Left To area.Right - 1
            For y = area.Top To area.Bottom - 1
                If picture.GetPixel(x, y).ToArgb() = colour.ToArgb() Then count += 1
            Next
        Next
        Return count
    End Function

    <Fact>
    Public Sub MenuLoadsTheTreeAndSearchBoxAndPaintsTheSkin()
        Run(Sub()
                Dim menu As Form1 = OpenMenu()
                ' The names are sorted first, so the check does not depend on the order in which
                ' the tree was filled.
                Assert.Equal({"Accessories", "Browser", "Editor", "Games"}, menu.TreeView1.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).OrderBy(Function(t) t))
                Assert.Equal("Start Search", menu.TextBox1.Text)
                ' Not scaled: the search box lies in the painted strip.
                Assert.Equal(New Size(386, 488), menu.Size)
                Assert.Equal(New Point(7, 465), menu.TextBox1.Location)
                Assert.Equal(Color.White.ToArgb(), menu.TreeView1.BackColor.ToArgb())
                ' The skin picture has the form's own size of 386 by 488, so painted coordinates
                ' equal client points.
                Assert.Equal(menu.Size, menu.PictureBox1.Image.Size)
                Dim picture As Bitmap = Paint(menu)
                Assert.Equal(Background.ToArgb(), picture.GetPixel(150, 250).ToArgb())
                ' The right-hand captions in txtcolor.inf's colour, the pinned names in black.
                Assert.True(Pixels(picture, New Rectangle(255, 130, 100, 16), Color.FromArgb(CInt(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "skins/default/txtcolor.inf"))))) > 0)
                Assert.True(Pixels(picture, New Rectangle(44, 130, 150, 16), Color.Black) > 0)
                ' With two pinned programs the band from y 165 has no black text. It gains some
                ' once more programs are pinned, as the eight-program check below shows.
                Assert.True(Pixels(picture, New Rectangle(44, 165, 150, 16), Color.Black) = 0)
                menu.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub HoverHighlightsAndHoldingOpensTheTreeAndTheShutdownMenu()
        Dim menu As Form1 = Nothing
        Run(Sub()
                menu = OpenMenu()
                MoveTo(menu, 100, 50)
                ' The point (100, 50) is the Internet row, the same one a click there starts.
                ' Hovering lights a band wide enough to include x 200, y 40.
                Assert.Equal(Highlight.ToArgb(), Paint(menu).GetPixel(200, 40).ToArgb())
                ' The right column lights the band that a click there opens: y 118 is the user's.
                MoveTo(menu, 370, 118)
                Dim picture As Bitmap = Paint(menu)
                Assert.Equal(Highlight.ToArgb(), picture.GetPixel(370, 95).ToArgb())
                Assert.NotEqual(Highlight.ToArgb(), picture.GetPixel(370, 125).ToArgb())
                ' Resting on the All Programs strip for the waited 2.5 seconds opens the tree and
                ' sets allprogstate to 1, without any click.
                MoveTo(menu, 100, 440)
            End Sub)
        Wait(2500)
        Run(Sub()
                Assert.True(menu.TreeView1.Visible)
                Assert.Equal(1, menu.allprogstate)
                ' Resting on the arrow beside Lock likewise opens shutdown_menu, which a click
                ' there also does.
                MoveTo(menu, 370, 475)
            End Sub)
        Wait(2500)
        Run(Sub()
                Assert.True(menu.shutdown_menu.Visible)
                menu.shutdown_menu.Close()
                menu.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub RightColumnRunsPrintersAndReachesTheFolders()
        Run(Sub()
                Dim menu As Form1 = OpenMenu()
                ' The point (300, 375) is Printers: it closes the menu and starts "control
                ' printers".
                Click(menu, 300, 375)
                Assert.True(menu.IsDisposed)
                Assert.Equal("control printers" + vbLf, Launched())
                ' Documents, Computer and Run end in Process.Start of a folder, a shell name or
                ' a link, which Mono does not open.
                menu = OpenMenu()
                ' Each of these rows throws from inside the click, so the menu is still open
                ' afterwards.
                For Each y In {135, 275, 435}
                    Assert.Throws(Of Win32Exception)(Sub() Click(menu, 300, y))
                Next
                Assert.False(menu.IsDisposed)
                ' Without userfolder.ini the row at y 100 closes the menu and starts nothing that
                ' Launched reports.
                Click(menu, 300, 100)
                Assert.True(menu.IsDisposed)
                Assert.Equal("", Launched())
            End Sub)
    End Sub

    <Fact>
    Public Sub GamePathVideosInfAndUserfolderIniSwitchTheRightColumn()
        Run(Sub()
                Dim menu As Form1 = OpenMenu()
                ' With no gamepath.ini, gamepath keeps its built-in Windows-style path, and
                ' videopath is the Videos folder under Home.
                Assert.Equal("\Documents and Settings\All Users\Start Menu\Programs\Games", Field(menu, "gamepath"))
                Assert.Equal(Home + "/Videos", Field(menu, "videopath"))
                menu.Close()
                ' A path in gamepath.ini becomes the target of the row at y 225, so clicking it
                ' starts Editor.
                File.WriteAllText(DataFile("gamepath.ini"), Programs + "/Editor.sh")
                Try
                    menu = OpenMenu()
                    Click(menu, 300, 225)
                    Assert.Equal("Editor " + vbLf, Launched())
                    ' An empty videos.inf switches the same row at y 225 to the videos target,
                    ' which throws.
                    File.WriteAllText(DataFile("videos.inf"), "")
                    menu = OpenMenu()
                    Assert.Throws(Of Win32Exception)(Sub() Click(menu, 300, 225))
                    ' userfolder.ini opens the folder above Documents; Mono's has no "\" in it.
                    File.WriteAllText(DataFile("userfolder.ini"), "")
                    Assert.Throws(Of InvalidOperationException)(Sub() Click(menu, 300, 100))
                    menu.Close()
                Finally
                    File.Delete(DataFile("gamepath.ini"))
                    File.Delete(DataFile("videos.inf"))
                    File.Delete(DataFile("userfolder.ini"))
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub InternetAndEmailStartTheRegisteredPrograms()
        Run(Sub()
                Dim menu As Form1 = OpenMenu()
                ' Rows at y 50 and y 85 start the browser and the mail program, and each closes
                ' the menu.
                Click(menu, 100, 50)
                Assert.True(menu.IsDisposed)
                Assert.Equal("browser.exe " + vbLf, Launched())
                menu = OpenMenu()
                Click(menu, 100, 85)
                Assert.True(menu.IsDisposed)
                Assert.Equal("mail.exe " + vbLf, Launched())
            End Sub)
    End Sub

    <Fact>
    Public Sub PinnedProgramStartsAndRowsPastTheCountDoNothing()
        Run(Sub()
                Dim menu As Form1 = OpenMenu()
                ' Progcount is 2, so the third pinned row at y 190 starts nothing and leaves the
                ' menu open, while the second row at y 150 starts Calculator.
                Click(menu, 100, 190)
                Assert.False(menu.IsDisposed)
                Click(menu, 100, 150)
                Assert.True(menu.IsDisposed)
                Assert.Equal("Calculator " + vbLf, Launched())
                ' Past eight pinned programs, the first eight are still drawn.
                Dim s As starter = Forms.starter
                ' Adds P3 to P9, making nine pinned programs. The band from y 342 then shows that
                ' an eighth row is drawn.
                For i = 3 To 9
                    s.pinnedprogs.Add("P" & i)
                    s.progpaths.Add(Programs + "/Editor.sh")
                Next
                Try
                    menu = OpenMenu()
                    Assert.True(Pixels(Paint(menu), New Rectangle(44, 342, 150, 16), Color.Black) > 0)
                    menu.Close()
                Finally
                    ' Each Remove(3) shifts the later items down one place, so index 3 always
                    ' holds the next added item. After seven removals only Editor and Calculator
                    ' are left.
                    For i = 3 To 9
                        s.pinnedprogs.Remove(3)
                        s.progpaths.Remove(3)
                    Next
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub AllProgramsTreeOpensExpandsStartsAndCloses()
        Run(Sub()
                Dim menu As Form1 = OpenMenu()
                ' A click on the strip opens the tree at once, setting allprogstate to 1.
                Click(menu, 100, 440)
                Assert.True(menu.TreeView1.Visible)
                Dim folder As TreeNode = menu.TreeView1.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "Accessories")
                folder.Expand()
                Dim calculator As TreeNode = folder.Nodes.Cast(Of TreeNode)().Single()
                Assert.Equal("Calculator", calculator.Text)
                menu.TreeView1.SelectedNode = calculator
                ' Enter on a leaf starts it and collapses its folder but leaves the menu open,
                ' unlike the node click further down.
                Press(menu.TreeView1, Keys.Enter)
                Assert.Equal("Calculator " + vbLf, Launched())
                Assert.False(folder.IsExpanded)
                Assert.False(menu.IsDisposed)
                ' With the tree open nothing covers (100, 440), so the next click reaches the form
                ' itself, closes the tree and resets allprogstate to 0.
                Assert.Null(menu.GetChildAtPoint(New Point(100, 440)))
                Click(menu, 100, 440)
                Assert.False(menu.TreeView1.Visible)
                Assert.Equal(0, menu.allprogstate)
                Click(menu, 100, 440)
                Dim editor As TreeNode = menu.TreeView1.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "Editor")
                ' OnNodeMouseClick is raised directly with a point inside the node's bounds;
                ' starting a program this way disposes the menu.
                Invoke(menu.TreeView1, "OnNodeMouseClick", New TreeNodeMouseClickEventArgs(editor, MouseButtons.Left, 1, editor.Bounds.X + 5, editor.Bounds.Y + 5))
                Assert.True(menu.IsDisposed)
                Assert.Equal("Editor " + vbLf, Launched())
            End Sub)
    End Sub

    <Fact>
    Public Sub StripPaintsAllProgramsBackOrSearchTheInternet()
        Run(Sub()
                Dim menu As Form1 = OpenMenu()
                ' The strip icon's colour at (18, 442) follows allprogstate. State 0 is All
                ' Programs, 1 is what shows while the tree or the mini app is open, and 2 is what
                ' shows while a search is typed.
                Dim icons As Color() = {Color.FromArgb(&H30, &H70, &HC0), Color.FromArgb(&H30, &HA0, &H50), Color.FromArgb(&HD0, &H80, &H20)}
                For state = 0 To 2
                    menu.allprogstate = state
                    Assert.Equal(icons(state).ToArgb(), Paint(menu).GetPixel(18, 442).ToArgb())
                Next
                menu.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub ShutDownLockAndTheShutdownMenuRunTheirCommands()
        Run(Sub()
                Dim menu As Form1 = OpenMenu()
                ' Along the bottom strip at y 475, x 270 is Shut down, x 330 is Lock and x 370 is
                ' the arrow that opens shutdown_menu.
                Click(menu, 270, 475)
                Assert.True(menu.IsDisposed)
                Assert.Equal("shutdown -s -t 00" + vbLf, Launched())
                menu = OpenMenu()
                Click(menu, 330, 475)
                Assert.True(menu.IsDisposed)
                Assert.Equal("rundll32.exe user32.dll, LockWorkStation" + vbLf, Launched())
                menu = OpenMenu()
                Click(menu, 370, 475)
                Assert.True(menu.shutdown_menu.Visible)
                Invoke(menu.RestartToolStripMenuItem, "OnClick", EventArgs.Empty)
                Assert.True(menu.IsDisposed)
                Assert.Equal("shutdown -r -t 00" + vbLf, Launched())
                ' Each shutdown_menu item disposes the menu, so each one is looked up by name on a
                ' freshly opened menu.
                Dim commands As New Dictionary(Of String, String) From {{"LogOffToolStripMenuItem", "shutdown -l -t 00"}, {"ShutdownToolStripMenuItem", "shutdown -s -t 00"}, {"LockToolStripMenuItem", "rundll32.exe user32.dll, LockWorkStation"}}
                For Each item In commands
                    menu = OpenMenu()
                    Invoke(menu.shutdown_menu.Items(item.Key), "OnClick", EventArgs.Empty)
                    Assert.True(menu.IsDisposed)
                    Assert.Equal(item.Value + vbLf, Launched())
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub MenuClosesWhenItLosesFocus()
        Run(Sub()
                Dim menu As Form1 = OpenMenu()
                ' Deactivate disposes the menu and also clears starter.visibility.
                Invoke(menu, "OnDeactivate", EventArgs.Empty)
                Assert.True(menu.IsDisposed)
                Assert.False(Forms.starter.visibility)
            End Sub)
    End Sub
End Class
