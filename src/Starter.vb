' Runs as a hidden form that finds the taskbar's start button, installs global mouse and keyboard
' hooks and shows or closes a Form1 menu when that button is clicked or Ctrl+Shift+A is pressed.
' On load it builds a merged program folder from the per-user and all-users start menus, applies
' the chosen language's strings to this form, Dialog1 and addprog, and reads the pinned programs
' from progs.ini. Timer1 copies f.Visible into visibility, and both hook handlers read that flag
' to decide whether to open a new Form1 or close the current one. The hooks must be disposed on
' closing.
Imports WindowsHookLib
Public Class starter

    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpClassName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpWindowName As String) As Integer
    Private Declare Function FindWindowEx Lib "user32" Alias "FindWindowExA" (ByVal hWnd1 As Integer, ByVal hWnd2 As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal lpsz1 As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpsz2 As String) As Integer
    Public WithEvents gmh As New LLMouseHook
    Public WithEvents gkh As New LLKeyboardHook
    ''' <summary>
    ''' tWnd and bWnd hold the taskbar window and its first BUTTON child, found in starter_Load
    ''' before the hooks are installed; the mouse handlers compare against bWnd.
    ''' </summary>
    Dim tWnd As IntPtr = 0, bWnd As IntPtr = 0, menuform As New Form1
    Public langtext As String, lang() As String, miniapp_errormsg As String, miniapp_name As String, visibility As Boolean = False
    Public proglist As New Collection, progpaths As New Collection, pinnedprogs As New Collection, txtcolor As Integer, progcount As Integer
    ''' <summary>
    ''' f starts as a Form1 that has never been shown, so Timer1 can read f.Visible before the first
    ''' toggle. appdata drops the "\&lt;version&gt;" segment from the per-user application data
    ''' path, so every version reads the same folder.
    ''' </summary>
    Private allup As String, appdata As String = Replace(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData, "\" + My.Application.Info.Version.ToString, ""), keycombo As String, buttons() As String, f As New Form1

    'Utility function that GETs ALL USERS startmenu directory.
    Public Function GetAllUsersProgs() As String
        Return My.Computer.FileSystem.SpecialDirectories.Programs.Replace(My.User.Name.Replace(My.Computer.Name & "\", ""), "All Users")
    End Function

    Private Sub starter_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The hooks are disposed and the tray icon hidden on closing, so neither outlives the
        ' process.
        gmh.Dispose()
        gkh.Dispose()
        NotifyIcon1.Visible = False
    End Sub

    Private Sub starter_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' The form stays invisible and transparent; it only hosts the tray icon, the timer and the
        ' hooks.
        Visible = False
        Hide()
        Opacity = 0
        TopMost = False
        Timer1.Start()
        If My.Computer.FileSystem.FileExists(appdata & "\videos.inf") Then
            Form1.games = True
        Else
            Form1.games = False
        End If
        ' The merged copy is built only once, while AllProgPath does not exist. Per-user entries
        ' are copied first and all-users entries second, both with overwrite set, so on a name
        ' clash the all-users item replaces the per-user one.
        If My.Computer.FileSystem.DirectoryExists(Form1.AllProgPath) = False Then
            'Copying the user's start menu to allprogs...
            Dim pureDirname As String
            Dim pureFileName As String

            For Each subDir In My.Computer.FileSystem.GetDirectories(My.Computer.FileSystem.SpecialDirectories.Programs, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly)
                pureDirname = My.Computer.FileSystem.GetDirectoryInfo(subDir).Name
                My.Computer.FileSystem.CopyDirectory(subDir, Form1.AllProgPath & "\" & pureDirname, True)
            Next subDir
            For Each fil In My.Computer.FileSystem.GetFiles(My.Computer.FileSystem.SpecialDirectories.Programs)
                Console.Write(fil)
                pureFileName = My.Computer.FileSystem.GetFileInfo(fil).Name
                My.Computer.FileSystem.CopyFile(fil, Form1.AllProgPath & "\" & pureFileName, True)
            Next fil
            'Cpying the allusers progs to allprogs
            For Each subDir In My.Computer.FileSystem.GetDirectories(GetAllUsersProgs(), Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly)
                pureDirname = My.Computer.FileSystem.GetDirectoryInfo(subDir).Name
                My.Computer.FileSystem.CopyDirectory(subDir, Form1.AllProgPath & "\" & pureDirname, True)
            Next
            For Each fil In My.Computer.FileSystem.GetFiles(GetAllUsersProgs(), Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly)
                pureFileName = My.Computer.FileSystem.GetFileInfo(fil).Name
                My.Computer.FileSystem.CopyFile(fil, Form1.AllProgPath & "\" & pureFileName, True)
            Next
        End If
        Dim lng As String
        ' lang.ini holds only a language name such as "english", which selects langs\<name>.lng
        ' beside the executable.
        If My.Computer.FileSystem.FileExists(Form1.appdata & "\lang.ini") Then
            lng = My.Application.Info.DirectoryPath & "\langs\" & My.Computer.FileSystem.ReadAllText(Form1.appdata & "\lang.ini") & ".lng"
        Else
            lng = My.Application.Info.DirectoryPath & "\langs\english.lng"
        End If
        langtext = My.Computer.FileSystem.ReadAllText(lng, System.Text.Encoding.UTF8)
        ' The file is split by CRLF and read by fixed zero-based line numbers below, so every .lng
        ' file needs the same line order and at least 78 lines, or indexing throws.
        lang = Split(langtext, vbCrLf)
        Dialog1.Text = lang(26)
        Dialog1.TabPage1.Text = lang(30)
        Dialog1.btn_addprog.Text = lang(31)
        Dialog1.btn_remprog.Text = lang(32)
        Dialog1.ListView1.Columns(0).Text = lang(33)
        Dialog1.ListView1.Columns(1).Text = lang(34)
        Dialog1.TabPage4.Text = lang(35)
        Dialog1.Label18.Text = lang(36)
        Dialog1.Label15.Text = lang(37)
        Dialog1.TabPage3.Text = lang(41)
        Dialog1.Label8.Text = lang(43)
        Dialog1.Label9.Text = lang(44)
        Dialog1.CheckBox1.Text = lang(45)
        Dialog1.TabPage2.Text = lang(46)
        Dialog1.Cancel_Button.Text = lang(47)
        Dialog1.Label10.Text = lang(48)
        Dialog1.Label21.Text = lang(49)
        Dialog1.Button3.Text = lang(50)
        Dialog1.Label25.Text = lang(51)
        Dialog1.Button4.Text = lang(57)
        Dialog1.TabPage5.Text = lang(62)
        Dialog1.Button5.Text = lang(63)
        Dialog1.Button6.Text = lang(64)
        Dialog1.ListView2.Columns(0).Text = lang(66)
        Dialog1.ListView2.Columns(1).Text = lang(67)
        Dialog1.ListView2.Columns(2).Text = lang(68)
        Dialog1.user.Text = lang(52)
        Dialog1.CheckBox2.Text = lang(77)
        miniapp_errormsg = lang(69)
        miniapp_name = lang(65)
        addprog.Cancel_Button.Text = lang(47)
        addprog.Button1.Text = lang(59)
        addprog.TextBox1.Text = lang(60)
        ExitToolStripMenuItem.Text = lang(25)
        PropertiesToolStripMenuItem.Text = lang(22)
        ' FindWindowEx with bWnd still 0 as the child-after argument returns the first BUTTON
        ' child of Shell_TrayWnd.
        tWnd = FindWindow("Shell_TrayWnd", vbNullString)
        bWnd = FindWindowEx(tWnd, bWnd, "BUTTON", vbNullString)
        proglist.Clear()
        If My.Computer.FileSystem.FileExists(Form1.appdata & "\progs.ini") Then
            Dim progtxt As String = My.Computer.FileSystem.ReadAllText(Form1.appdata & "\progs.ini")
            ' Lines are split on CR alone, so each line after the first keeps the LF of its CRLF
            ' at its start.
            Dim progs() As String = progtxt.Split(vbCr)
            Dim prog As String
            Dim progname As String
            Dim progsplit As Integer
            For Each prog In progs
                proglist.Add(prog)
            Next prog
            For i = 1 To proglist.Count() - 1
                Dim progline As String = proglist(i)
                ' InStr is 1-based. For "Notepad<>C:\x" it returns 8, so the name is Substring(0,
                ' 7) = "Notepad" and the path is Substring(9) = "C:\x". A line without "<>", such
                ' as a blank one, gives 0 and is skipped.
                progsplit = InStr(progline, "<>")
                If progsplit = 0 Then Continue For
                progname = progline.Substring(0, progsplit - 1)
                pinnedprogs.Add(progname)
                progpaths.Add(progline.Substring(progsplit + 1))
            Next i
        End If
        ' Matches the number of programs the loop reads, as Dialog1 and addprog keep it.
        progcount = pinnedprogs.Count
        ' Hooks go in only after bWnd is set, so the first mouse event already compares against
        ' the real button handle.
        gmh.InstallHook(True)
        gkh.InstallHook(True)
        If My.Computer.FileSystem.FileExists(Form1.appdata & "\keycombo.inf") Then
            keycombo = My.Computer.FileSystem.ReadAllText(Form1.appdata & "\keycombo.inf")
            ' buttons receives the CR-separated lines of keycombo.inf; gkh_KeyDown tests a fixed
            ' Ctrl+Shift+A.
            buttons = keycombo.Split(vbCr)
        End If
    End Sub

    Private Sub gmh_MouseDown(sender As System.IntPtr, e As WindowsHookLib.LLMouseEventArgs) Handles gmh.MouseDown
        ' Only events whose sender equals the start button handle are taken over and marked
        ' handled; all other mouse input is left alone.
        If sender = bWnd Then
            e.Handled = True
            ' visibility comes from Timer1, so it can lag f.Visible until the next tick. A closed
            ' menu is replaced by a new Form1 rather than reshown.
            If visibility = False Then
                f = New Form1
                f.Show()
            Else
                f.Close()
            End If
        End If
    End Sub

    Private Sub gmh_MouseUp(sender As System.IntPtr, e As WindowsHookLib.LLMouseEventArgs) Handles gmh.MouseUp
        If sender = bWnd Then
            ' MouseUp on the button is marked handled too, matching MouseDown.
            e.Handled = True
        End If
    End Sub

    Private Sub gkh_KeyDown(sender As Object, e As WindowsHookLib.LLKeyEventArgs) Handles gkh.KeyDown
        ' Ctrl+Shift+A toggles the menu the same way as a click on the start button.
        If e.Control = True And e.Shift = True And e.KeyCode = Keys.A Then
            e.Handled = True
            If visibility = False Then
                f = New Form1
                f.Show()
            Else
                f.Close()
            End If
        End If
    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        ' visibility mirrors f.Visible on each tick, and both toggles read it.
        If f.Visible = True Then
            visibility = True
        Else
            visibility = False
        End If
    End Sub

    Private Sub PropertiesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PropertiesToolStripMenuItem.Click
        ' Any exception from Dialog1.Show is discarded, so the tray menu click never raises one.
        Try
            Dialog1.Show()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        ' Closing this form raises FormClosing, which disposes the hooks.
        Me.Close()
    End Sub
End Class
