Imports System.ComponentModel

Public Class SearchTests
    ''' <summary>A first key clears the placeholder, then the query stands in the box.</summary>
    Private Shared Sub Type(ByVal menu As Form1, ByVal query As String)
        Press(menu.TextBox1, Keys.A)
        menu.TextBox1.Text = query
    End Sub

    ''' <summary>
    ''' Returns the item captions in list order, so a whole result list can be compared as an array.
    ''' </summary>
    Private Shared Function Results(ByVal list As ListView) As String()
        Return list.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
    End Function

    <Fact>
    Public Sub SearchListsResultsAfterASecondAndStartsAClickedOne()
        Dim menu As Form1 = Nothing
        Run(Sub()
                menu = OpenMenu()
                ' The panel and "Searching..." appear at once and allprogstate becomes 2. The
                ' results come from searchtimer's tick, which is why the test waits 1.5 seconds.
                Type(menu, "Calc")
                Assert.True(menu.FlowLayoutPanel1.Visible)
                Assert.Equal("Searching...", menu.Label1.Text)
                Assert.Equal(2, menu.allprogstate)
            End Sub)
        Wait(1500)
        Run(Sub()
                Assert.Equal("Programs", menu.Label1.Text)
                Assert.Equal({"Calculator"}, Results(menu.searchresult_progs))
                Assert.Equal("Documents", menu.Label2.Text)
                ' Only Calculator's presence among the documents is checked, because that list can
                ' hold other matches.
                Assert.Contains("Calculator", Results(menu.searchresult_docs))
                ' The item is selected first, and the click at (5, 5) falls on row 0.
                menu.searchresult_progs.Items(0).Selected = True
                Click(menu.searchresult_progs, 5, 5)
                Assert.True(menu.IsDisposed)
                Assert.Equal("Calculator " + vbLf, Launched())
            End Sub)
    End Sub

    <Fact>
    Public Sub SearchKeepsTenProgramsAndEightDocumentsTakesWildcardsAndSaysNoResults()
        Dim menu As Form1 = Nothing
        Dim programs As String = Nothing
        Dim documents As String = Path.Combine(Home, "zz documents")
        Run(Sub()
                programs = Path.Combine(Forms.Form1.AllProgPath, "zz")
                Directory.CreateDirectory(programs)
                Directory.CreateDirectory(documents)
                ' Twelve matching files in each place exceed both caps, so the counts of 10 and 8
                ' show that the lists were cut off.
                For i = 1 To 12
                    File.WriteAllText(Path.Combine(programs, "zzprogram" & i & ".sh"), "")
                    File.WriteAllText(Path.Combine(documents, "zzdocument" & i & ".txt"), "")
                Next
                menu = OpenMenu()
                Type(menu, "zz")
            End Sub)
        Try
            Wait(1500)
            Run(Sub()
                    Assert.Equal(10, menu.searchresult_progs.Items.Count)
                    Assert.Equal(8, menu.searchresult_docs.Items.Count)
                    ' ? stands for one character and * for any run of characters, so C?lc*r
                    ' matches Calculator, with a for ? and "ulato" for *.
                    menu.TextBox1.Text = "C?lc*r"
                End Sub)
            Wait(1500)
            Run(Sub()
                    Assert.Equal({"Calculator"}, Results(menu.searchresult_progs))
                    menu.TextBox1.Text = "qqqq"
                End Sub)
            Wait(1500)
            Run(Sub()
                    ' With no match for qqqq, both labels read "No ... found" and Label2 stays
                    ' shown.
                    Assert.Equal("No programs found", menu.Label1.Text)
                    Assert.Equal("No documents found", menu.Label2.Text)
                    Assert.True(menu.Label2.Visible)
                    Assert.Empty(Results(menu.searchresult_progs))
                    ' A "\" can be in no file name: no results, and no error from the tick.
                    menu.TextBox1.Text = "a\b"
                    ' Calling searchtimer_Tick directly runs the search at once instead of waiting
                    ' for the timer.
                    Invoke(menu, "searchtimer_Tick", Nothing, EventArgs.Empty)
                    Assert.Equal("No programs found", menu.Label1.Text)
                    Assert.True(menu.Label2.Visible)
                    menu.Close()
                End Sub)
        Finally
            ' The zz folders are deleted recursively in Finally, so no later search sees the
            ' twelve extra files.
            Directory.Delete(programs, True)
            Directory.Delete(documents, True)
        End Try
    End Sub

    <Fact>
    Public Sub EnterStartsTheTypedTextOrSaysWhyItCannot()
        Dim menu As Form1 = Nothing
        Run(Sub()
                menu = OpenMenu()
                ' Enter on a full path starts it and disposes the menu. A name that is no file
                ' takes the error path below.
                Type(menu, Programs + "/Editor.sh")
                Press(menu.TextBox1, Keys.Enter)
                Assert.True(menu.IsDisposed)
                Assert.Equal("Editor " + vbLf, Launched())
                menu = OpenMenu()
                Type(menu, "no-such-program")
            End Sub)
        ' The error path itself leaves the menu open; the box takes the focus, and on this
        ' display the menu's Deactivate may close it then.
        Post(Sub() Press(menu.TextBox1, Keys.Enter))
        Assert.StartsWith("File not found", CloseMessageBox())
        Wait(500)
        Run(Sub()
                Assert.False(menu.FlowLayoutPanel1.Visible)
                ' Close is called only if Deactivate did not already dispose the menu, since both
                ' outcomes can happen here.
                If Not menu.IsDisposed Then menu.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub StopGlyphOrAnEmptiedBoxRestoresThePlaceholder()
        Run(Sub()
                Dim menu As Form1 = OpenMenu()
                Type(menu, "Calc")
                ' The click at (235, 470) hits the stop glyph: it restores the placeholder, hides
                ' the panel and sets allprogstate back to 0. Emptying the box does the same.
                Click(menu, 235, 470)
                Assert.Equal("Start Search", menu.TextBox1.Text)
                Assert.False(menu.FlowLayoutPanel1.Visible)
                Assert.Equal(0, menu.allprogstate)
                Type(menu, "Calc")
                menu.TextBox1.Text = ""
                Assert.Equal("Start Search", menu.TextBox1.Text)
                Assert.False(menu.FlowLayoutPanel1.Visible)
                Assert.Equal(0, menu.allprogstate)
                menu.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub WebSearchStartsTheSearchengineIniAddressWithTestReplaced()
        Run(Sub()
                ' searchengine.ini gives the address with TEST in it. TEST is replaced by the
                ' typed query, so TEST.sh becomes Calculator.sh and is started.
                File.WriteAllText(DataFile("searchengine.ini"), Programs + "/Accessories/TEST.sh")
                Try
                    Dim menu As Form1 = OpenMenu()
                    Type(menu, "Calculator")
                    ' While a query is typed, the strip at y 440 is the web search rather than All
                    ' Programs.
                    Click(menu, 100, 440)
                    Assert.True(menu.IsDisposed)
                    Assert.Equal("Calculator " + vbLf, Launched())
                    ' An empty file, as no file, leaves the built-in address, which Mono does not open.
                    File.WriteAllText(DataFile("searchengine.ini"), "")
                    menu = OpenMenu()
                    Type(menu, "x")
                    ' allprogstate is already 0 and the panel already hidden even though the start
                    ' threw, so the reset happens before the start.
                    Assert.Throws(Of Win32Exception)(Sub() Click(menu, 100, 440))
                    Assert.Equal(0, menu.allprogstate)
                    Assert.False(menu.FlowLayoutPanel1.Visible)
                    menu.Close()
                Finally
                    File.Delete(DataFile("searchengine.ini"))
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub MiniappShowsTheMiniAppAndBackHidesIt()
        Run(Sub()
                ' With miniapp.inf present, Enter on MiniApp shows WebBrowser1 instead of starting
                ' a program, sets allprogstate to 1 and restores the placeholder. The strip click
                ' then hides the browser.
                File.WriteAllText(DataFile("miniapp.inf"), "demo")
                Try
                    Dim menu As Form1 = OpenMenu()
                    Type(menu, "MiniApp")
                    Press(menu.TextBox1, Keys.Enter)
                    Assert.False(menu.IsDisposed)
                    Assert.True(menu.WebBrowser1.Visible)
                    Assert.Equal(1, menu.allprogstate)
                    Assert.Equal("Start Search", menu.TextBox1.Text)
                    Click(menu, 100, 440)
                    Assert.False(menu.WebBrowser1.Visible)
                    Assert.Equal(0, menu.allprogstate)
                    menu.Close()
                Finally
                    File.Delete(DataFile("miniapp.inf"))
                End Try
            End Sub)
    End Sub
End Class
