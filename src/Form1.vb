' Draws and drives a skinnable start-menu window that sits at the bottom-left of the working area
' and reads its images, colors and settings from files in the skin folder and the per-user
' settings folder. On load it picks the skin, captures the screen behind the window, applies
' colors and fills the All Programs tree. MouseMove sets hover flags and state numbers and calls
' Refresh, and OnPaint draws highlights, labels and buttons from those fields, so the painted
' rectangles and the ranges MouseMove and MouseClick test have to stay in step. Typing in TextBox1
' starts searchtimer, whose Tick fills two result lists by walking folders with FindFiles.
' Language strings, pinned programs and the visibility flag are shared through members of starter.
Imports System.IO
Imports Microsoft.Win32
Imports System.Text.RegularExpressions

Public Class Form1
    Dim newsize As Size
    ''' <summary>
    ''' Hover flags for the right-hand column, one per entry. MouseMove sets each from the pointer
    ''' position, OnPaint draws the matching highlight, and MouseLeave and the hover handlers of the
    ''' search panel and result lists clear them all.
    ''' </summary>
    Dim username_mo As Boolean
    Dim docs_mo As Boolean
    Dim pic_mo As Boolean
    Dim music_mo As Boolean
    Dim games_mo As Boolean
    Dim computer_mo As Boolean
    Dim network_mo As Boolean
    Dim ctrlpanel_mo As Boolean
    Dim printers_mo As Boolean
    Dim help_mo As Boolean
    Dim run_mo As Boolean
    ''' <summary>
    ''' True while the pointer is over the strip at the bottom of the left column, which OnPaint
    ''' highlights whatever face allprogstate gives it.
    ''' </summary>
    Dim allprog As Boolean
    ''' <summary>
    ''' Hover flags for the Internet row (y 33 to 67) and the E-mail row (y 68 to 98) at the top of
    ''' the left column.
    ''' </summary>
    Dim nethover As Boolean
    Dim mailhover As Boolean
    Public appdata As String = Replace(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData, "\" + My.Application.Info.Version.ToString, "")
    '===================== Ini Files =====================
    Public skinpath As String
    '===================== Fonts =========================
    Dim vseFont As Font = New Font("Segoe UI", 9, FontStyle.Regular, GraphicsUnit.Point)
    ''' <summary>
    ''' Bold titles for the Internet, E-mail, pinned-program and strip labels, while searchfont
    ''' italicizes the search prompt text.
    ''' </summary>
    Dim apFont As Font = New Font("Segoe UI", 9, FontStyle.Bold, GraphicsUnit.Point)
    Dim searchfont As Font = New Font("Segoe UI", 9, FontStyle.Italic, GraphicsUnit.Point)
    '============================== Mouse ========================
    Public allprogstate As Integer = 0
    ''' <summary>
    ''' Root folder of the All Programs tree. EnumerateDirs and EnumerateFs add a node's FullPath to
    ''' it, so root nodes have to carry names relative to this folder.
    ''' </summary>
    Public AllProgPath As String = appdata + "\All Programs"
    ''' <summary>
    ''' False while a query is active. OnPaint draws the stop button at 227,464 only then, and
    ''' TextChanged clears the flag when a search starts.
    ''' </summary>
    Dim search As Boolean
    ''' <summary>
    ''' True once the user has started typing, after the prompt text has been cleared. TextChanged
    ''' starts a search only while this is set.
    ''' </summary>
    Dim search_in_progress As Boolean
    Dim searchhover As Boolean
    ''' <summary>
    ''' Makes the reset in MouseLeave and the hover handlers run once. They set it True, and the
    ''' next MouseMove sets it False again.
    ''' </summary>
    Dim mousehovered As Boolean
    ''' <summary>
    ''' sh, lock and arrow each choose an image for their bottom button in OnPaint: 0 normal, 1
    ''' hovered, 2 pressed. MouseMove switches between 0 and 1, and MouseClick sets 2.
    ''' </summary>
    Dim sh As Integer
    Dim lock As Integer
    Dim arrow As Integer
    ''' <summary>
    ''' Skin background.png, drawn over the captured screen image on each paint.
    ''' </summary>
    Dim background As Image
    '================================== Pinned Progs ==============================
    Dim yloc As Integer = 114
    Dim y2 As Integer = 104
    ''' <summary>
    ''' Hover flags for the eight pinned-program rows. OnPaint highlights a row only when
    ''' starter.progcount reaches that row's number.
    ''' </summary>
    Dim prog1hover As Boolean
    Dim prog2hover As Boolean
    Dim prog3hover As Boolean
    Dim prog4hover As Boolean
    Dim prog5hover As Boolean
    Dim prog6hover As Boolean
    Dim prog7hover As Boolean
    Dim prog8hover As Boolean
    Dim miniapp As Boolean
    '================================= Tooltips =============================
    Dim tooltip As New ToolTip
    Dim ShowToolTip As Boolean = False
    '================================= Paths ================================
    Dim sysdrive As String
    ''' <summary>
    ''' Path of the user picture that GetUserImage loads, built in InitializeBG from sysdrive and
    ''' the user name.
    ''' </summary>
    Dim uipath As String
    Dim userimage As Image
    '=================================== Pinned Programs and start button name of all programs ============================
    Public games As Boolean
    ''' <summary>
    ''' The fifth right-column entry opens gamepath, or videopath when videos.inf exists in the
    ''' settings folder.
    ''' </summary>
    Dim gamepath As String
    Dim videopath As String
    '=================================== Colors ==========================
    Dim treeviewbackcolor As Integer
    Dim treeviewforecolor As Integer
    Dim searchlabelscolor As Integer
    Dim searchpanebackcolor As Integer
    Dim searchpanefontcolor As Integer
    Dim searchresultscolor As Integer
    ''' <summary>
    ''' Loads the per-skin and per-user resources. Form1_Load calls it before GetColors, because
    ''' GetColors and every later image load read skinpath. uipath is also set here before
    ''' GetUserImage reads it.
    ''' </summary>
    Private Sub InitializeBG()
        ' The first run writes skin.inf with "default". Afterwards its whole text is used as the
        ' folder name under skins, so the file must hold the bare name with nothing after it.
        If Not My.Computer.FileSystem.FileExists(appdata + "\skin.inf") Then
            skinpath = My.Application.Info.DirectoryPath + "/skins/default"
            My.Computer.FileSystem.WriteAllText(appdata + "\skin.inf", "default", False)
        Else
            skinpath = My.Application.Info.DirectoryPath + "/skins/" + My.Computer.FileSystem.ReadAllText(appdata + "\skin.inf")
        End If
        Dim alphaimage As Image
        alphaimage = CreateAlphaImage(Image.FromFile(skinpath + "/background.png"))
        Image.IsAlphaPixelFormat(Drawing.Imaging.PixelFormat.Alpha)
        ' The rectangle matches where Form1_Load places the form: left edge 0, bottom edge on the
        ' working area's bottom, with the form's own size. A form 400 high on a working area
        ' ending at 1040 gives y 640.
        Dim myrect As New Rectangle()
        myrect.X = 0
        myrect.Y = My.Computer.Screen.WorkingArea.Bottom - Height
        myrect.Width = Width
        myrect.Height = Height
        ' The image returned for that rectangle becomes the backdrop OnPaintBackground draws, so
        ' parts of background.png that let it through show what lay behind the menu when it
        ' loaded.
        PictureBox1.Image = ICapture.ScreenRectangle(myrect)
        PictureBox1.Image.Save(appdata + "\form.jpg")
        '========================================================= Background ======
        background = Image.FromFile(skinpath + "/background.png")
        ' txtcolor.inf holds one ARGB integer for the right-column labels. Without the file the
        ' value is 0.
        If My.Computer.FileSystem.FileExists(skinpath + "\txtcolor.inf") Then
            starter.txtcolor = CInt(My.Computer.FileSystem.ReadAllText(skinpath + "\txtcolor.inf"))
        Else
            starter.txtcolor = 0
        End If
        ' The first three characters of the System folder are the drive root. For example,
        ' "C:\Windows\system32" gives "C:\", and an empty System folder gives "".
        sysdrive = Strings.Left(Environment.GetFolderPath(Environment.SpecialFolder.System), 3)
        ' For example sysdrive "C:\" gives "C:\Documents and settings\All users\Application
        ' Data\Microsoft\User Account Pictures\" plus the user name and ".bmp".
        uipath = sysdrive + "Documents and settings\All users\Application Data\Microsoft\User Account Pictures\" + Environment.UserName + ".bmp"
        userimage = GetUserImage()
        gamepath = GetGamePath()
        videopath = GetVideosPath()
    End Sub
    ''' <summary>
    ''' Reads six colors from the skin's colors.inf, one per line, in the order of the fields below.
    ''' A file with fewer lines makes GetValue throw. A missing file shows a message and closes
    ''' starter, and Form1_Load then ends the program because treeviewbackcolor is still 0.
    ''' </summary>
    Private Sub GetColors()
        If My.Computer.FileSystem.FileExists(skinpath + "\colors.inf") Then
            Dim allcolors As String = My.Computer.FileSystem.ReadAllText(skinpath + "\colors.inf")
            Dim colors As String() = allcolors.Split(vbCrLf)
            treeviewbackcolor = CInt(colors.GetValue(0))
            treeviewforecolor = CInt(colors.GetValue(1))
            searchlabelscolor = CInt(colors.GetValue(2))
            searchpanebackcolor = CInt(colors.GetValue(3))
            searchpanefontcolor = CInt(colors.GetValue(4))
            searchresultscolor = CInt(colors.GetValue(5))
        Else
            MsgBox("The color.inf file of the skin is missing or corrupted! VSE now exits.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
            starter.Close()
        End If
    End Sub
    ''' <summary>
    ''' Draws the captured screen image in place of the normal background fill. OnPaint also calls
    ''' this before drawing the skin on top.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(PictureBox1.Image, 0, 0)
    End Sub
    ''' <summary>
    ''' Image.FromFile throws when the picture at uipath is missing or unreadable, and the catch
    ''' then loads usertitle.bmp from the skin instead.
    ''' </summary>
    Public Function GetUserImage() As Image
        Try
            Return Image.FromFile(uipath)
        Catch ex As Exception
            Return Image.FromFile(skinpath + "/usertitle.bmp")
        End Try
    End Function
    ''' <summary>
    ''' Reads the "My Video" value of the current user's Shell Folders key. The result is Nothing
    ''' when that value is absent.
    ''' </summary>
    Private Function GetVideosPath()
        Dim mypath As String
        Dim reg As RegistryKey
        reg = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", True)
        mypath = reg.GetValue("My Video")
        Return mypath
    End Function
    Private Function GetGamePath()
        ' When gamepath.ini exists, its whole text is taken as the games folder and the registry
        ' is not read.
        If Not My.Computer.FileSystem.FileExists(appdata + "\gamepath.ini") Then
            Dim reg As RegistryKey
            reg = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion")
            Dim gamesname As String = reg.GetValue("SM_GamesName")
            Dim gamespath As String
            gamespath = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData
            ' IndexOf finds the first directory separator, so Substring keeps only the drive letter
            ' and colon. For example, "C:\ProgramData" gives index 2 and "C:"; a path that starts
            ' with the separator or has none gives "". The SM_GamesName value names the games
            ' folder under the All Users Start Menu path built here.
            Dim index As Integer = Math.Max(gamespath.IndexOf(Path.DirectorySeparatorChar), 0)
            gamespath = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData.Substring(0, index) + "\Documents and Settings\All Users\Start Menu\Programs\" + gamesname
            Return gamespath

        Else
            Dim gamespath As String
            gamespath = My.Computer.FileSystem.ReadAllText(appdata + "\gamepath.ini")
            Return gamespath
        End If
    End Function
    ''' <summary>
    ''' Paints the whole menu in layers, so later calls draw on top: white, the captured screen, the
    ''' skin background, hover highlights, then icons, labels and buttons. Image files are loaded
    ''' and the browser and mail registry entries are read again on each paint, so a missing skin
    ''' image or registry entry fails here.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        '=========================================================== Background ===========
        e.Graphics.Clear(Color.White)
        OnPaintBackground(e)
        e.Graphics.DrawImage(background, 0, 0)
        '=========================================================== Program Icon ===========
        Dim defaultbrowserpath As String
        Dim defaultmailerpath As String
        '=============================================================== Start Button and System Buttons ==============
        If username_mo = False And docs_mo = False And pic_mo = False And music_mo = False And games_mo = False And computer_mo = False And network_mo = False And ctrlpanel_mo = False And printers_mo = False And help_mo = False And run_mo = False Then
            e.Graphics.DrawImage(userimage, 288, 12, 56, 56)
            e.Graphics.DrawImage(Image.FromFile(skinpath + "/userframe.png"), 284, 8, 64, 64)
        End If
        If username_mo = True Then
            DoPaintUserName(e)
        End If
        If docs_mo = True Then
            DoPaintDocuments(e)
        End If
        If pic_mo = True Then
            DoPaintPictures(e)
        End If
        If music_mo = True Then
            DoPaintMusic(e)
        End If
        If games_mo = True Then
            DoPaintGames(e)
        End If
        If computer_mo = True Then
            DoPaintComputer(e)
        End If
        If network_mo = True Then
            DoPaintNetwork(e)
        End If
        If ctrlpanel_mo = True Then
            DoPaintCtrlPanel(e)
        End If
        If printers_mo = True Then
            DoPaintPrinter(e)
        End If
        If help_mo = True Then
            DoPaintHelp(e)
        End If
        If run_mo = True Then
            DoPaintRun(e)
        End If
        If allprog = True Then
            DoPaintAllProgHover(e)
        End If
        ' allprogstate: 0 means the tree is closed and the strip reads All Programs. 1 means the
        ' tree or a mini app is open and the strip reads Back. 2 means search results are showing
        ' and the strip offers a web search. The Select Case on the strip in MouseClick moves
        ' between these states.
        If allprogstate = 0 Then
            DoPaintAllProg(e)
        End If
        If allprogstate = 1 Then
            DoPaintBack(e)
        End If
        If allprogstate = 2 Then
            DoPaintSearchTheWeb(e)
        End If
        If nethover = True Then
            DoPaintInternet(e)
        End If
        If mailhover = True Then
            DoPaintMail(e)
        End If
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/startsearch.png"), 227, 465, 18, 18)
        If search = False And searchhover = False Then
            DoPaintSearchStop(e)
        End If
        If search = False And searchhover = True Then
            DoPaintSearchHover(e)
        End If
        '========pinned progs=========
        If prog1hover = True And starter.progcount >= 1 Then
            DoPaintProg1(e)
        End If
        If prog2hover = True And starter.progcount >= 2 Then
            DoPaintProg2(e)
        End If
        If prog3hover = True And starter.progcount >= 3 Then
            DoPaintProg3(e)
        End If
        If prog4hover = True And starter.progcount >= 4 Then
            DoPaintProg4(e)
        End If
        If prog5hover = True And starter.progcount >= 5 Then
            DoPaintProg5(e)
        End If
        If prog6hover = True And starter.progcount >= 6 Then
            DoPaintProg6(e)
        End If
        If prog7hover = True And starter.progcount >= 7 Then
            DoPaintProg7(e)
        End If
        If prog8hover = True And starter.progcount >= 8 Then
            DoPaintProg8(e)
        End If
        defaultbrowserpath = GetDefaultBrowserPath()
        defaultmailerpath = GetDefaultMailerPath()
        ' The icon comes from the executable that GetDefaultBrowserPath pulls out of the registry,
        ' drawn in the row whose hover range is y 33 to 67.
        e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(defaultbrowserpath).ToBitmap, 10, 35, 32, 32)
        e.Graphics.DrawString("Internet", apFont, Brushes.Black, 44, 35)
        ' Subtitles come from starter.lang by index. The same index table also gives the
        ' right-column labels, strip texts, tooltips and menu item texts.
        e.Graphics.DrawString(starter.lang.GetValue(70), vseFont, Brushes.Gray, 44, 50)
        e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(defaultmailerpath).ToBitmap, 10, 70, 32, 32)
        e.Graphics.DrawString("E-mail", apFont, Brushes.Black, 44, 70)
        e.Graphics.DrawString(starter.lang.GetValue(71), vseFont, Brushes.Gray, 44, 85)
        Dim txtcolor As Color = Color.FromArgb(starter.txtcolor)
        Dim mybcolor As SolidBrush = New SolidBrush(txtcolor)
        ' Each label's y lies inside the 30-pixel band MouseMove tests for it. For example y 130
        ' falls in the Documents band 122 to 152. No entry sits in the bands 242 to 262 or 312 to
        ' 332.
        e.Graphics.DrawString(Environment.UserName, vseFont, mybcolor, 255, 100)
        e.Graphics.DrawString(starter.lang.GetValue(0), vseFont, mybcolor, 255, 130)
        e.Graphics.DrawString(starter.lang.GetValue(1), vseFont, mybcolor, 255, 160)
        e.Graphics.DrawString(starter.lang.GetValue(2), vseFont, mybcolor, 255, 190)
        ' videos.inf switches the fifth entry between text 3 and text 78. DoPaintGames and
        ' MouseClick test the same file, so label, icon and target change together.
        If Not My.Computer.FileSystem.FileExists(appdata + "\videos.inf") Then
            e.Graphics.DrawString(starter.lang.GetValue(3), vseFont, mybcolor, 255, 220)
        Else
            e.Graphics.DrawString(starter.lang.GetValue(78), vseFont, mybcolor, 255, 220)
        End If
        e.Graphics.DrawString(starter.lang.GetValue(4), vseFont, mybcolor, 255, 270)
        e.Graphics.DrawString(starter.lang.GetValue(5), vseFont, mybcolor, 255, 300)
        e.Graphics.DrawString(starter.lang.GetValue(6), vseFont, mybcolor, 255, 340)
        e.Graphics.DrawString(starter.lang.GetValue(7), vseFont, mybcolor, 255, 370)
        e.Graphics.DrawString(starter.lang.GetValue(8), vseFont, mybcolor, 255, 400)
        e.Graphics.DrawString(starter.lang.GetValue(9), vseFont, mybcolor, 255, 430)

        ' sh, lock and arrow each pick their button image. A value outside 0 to 2 draws no button.
        Select Case sh
            Case 0
                e.Graphics.DrawImage(Image.FromFile(skinpath + "/shutdown_def.png"), 252, 463, 54, 24)
            Case 1
                e.Graphics.DrawImage(Image.FromFile(skinpath + "/shutdown_hover.png"), 252, 463, 54, 24)
            Case 2
                e.Graphics.DrawImage(Image.FromFile(skinpath + "/shutdown_press.png"), 252, 463, 54, 24)
        End Select
        Select Case lock
            Case 0
                e.Graphics.DrawImage(Image.FromFile(skinpath + "/lockdef.png"), 306, 463, 53, 24)
            Case 1
                e.Graphics.DrawImage(Image.FromFile(skinpath + "/lockhov.png"), 306, 463, 53, 24)
            Case 2
                e.Graphics.DrawImage(Image.FromFile(skinpath + "/lockpress.png"), 306, 463, 53, 24)
        End Select
        Select Case arrow
            Case 0
                e.Graphics.DrawImage(Image.FromFile(skinpath + "/arrow_def.png"), 359, 463, 24, 24)
            Case 1
                e.Graphics.DrawImage(Image.FromFile(skinpath + "/arrow_hov.png"), 359, 463, 24, 24)
            Case 2
                e.Graphics.DrawImage(Image.FromFile(skinpath + "/arrow_press.png"), 359, 463, 24, 24)
        End Select

        ' Case k draws entries 1 through k+1, 35 px apart starting at y 105. For example, Count 3
        ' gives Case 2, with rows at 105, 140 and 175. From eight programs up the first eight are
        ' drawn, the rows the menu has; with none, no Case matches.
        Select Case starter.pinnedprogs.Count - 1
            Case 0
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(1)).ToBitmap, 10, 105, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(1), apFont, Brushes.Black, 44, 112)
            Case 1
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(1)).ToBitmap, 10, 105, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(1), apFont, Brushes.Black, 44, 112)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(2)).ToBitmap, 10, 140, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(2), apFont, Brushes.Black, 44, 130)
            Case 2
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(1)).ToBitmap, 10, 105, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(1), apFont, Brushes.Black, 44, 112)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(2)).ToBitmap, 10, 140, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(2), apFont, Brushes.Black, 44, 130)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(3)).ToBitmap, 10, 175, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(3), apFont, Brushes.Black, 44, 165)
            Case 3
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(1)).ToBitmap, 10, 105, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(1), apFont, Brushes.Black, 44, 112)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(2)).ToBitmap, 10, 140, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(2), apFont, Brushes.Black, 44, 130)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(3)).ToBitmap, 10, 175, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(3), apFont, Brushes.Black, 44, 165)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(4)).ToBitmap, 10, 210, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(4), apFont, Brushes.Black, 44, 200)
            Case 4
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(1)).ToBitmap, 10, 105, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(1), apFont, Brushes.Black, 44, 112)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(2)).ToBitmap, 10, 140, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(2), apFont, Brushes.Black, 44, 130)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(3)).ToBitmap, 10, 175, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(3), apFont, Brushes.Black, 44, 165)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(4)).ToBitmap, 10, 210, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(4), apFont, Brushes.Black, 44, 200)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(5)).ToBitmap, 10, 245, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(5), apFont, Brushes.Black, 44, 235)
            Case 5
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(1)).ToBitmap, 10, 105, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(1), apFont, Brushes.Black, 44, 112)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(2)).ToBitmap, 10, 140, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(2), apFont, Brushes.Black, 44, 130)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(3)).ToBitmap, 10, 175, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(3), apFont, Brushes.Black, 44, 165)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(4)).ToBitmap, 10, 210, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(4), apFont, Brushes.Black, 44, 200)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(5)).ToBitmap, 10, 245, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(5), apFont, Brushes.Black, 44, 235)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(6)).ToBitmap, 10, 280, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(6), apFont, Brushes.Black, 44, 275)
            Case 6
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(1)).ToBitmap, 10, 105, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(1), apFont, Brushes.Black, 44, 112)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(2)).ToBitmap, 10, 140, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(2), apFont, Brushes.Black, 44, 130)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(3)).ToBitmap, 10, 175, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(3), apFont, Brushes.Black, 44, 165)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(4)).ToBitmap, 10, 210, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(4), apFont, Brushes.Black, 44, 200)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(5)).ToBitmap, 10, 245, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(5), apFont, Brushes.Black, 44, 235)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(6)).ToBitmap, 10, 280, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(6), apFont, Brushes.Black, 44, 275)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(7)).ToBitmap, 10, 315, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(7), apFont, Brushes.Black, 44, 307)
            Case Is >= 7
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(1)).ToBitmap, 10, 105, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(1), apFont, Brushes.Black, 44, 112)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(2)).ToBitmap, 10, 140, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(2), apFont, Brushes.Black, 44, 130)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(3)).ToBitmap, 10, 175, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(3), apFont, Brushes.Black, 44, 165)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(4)).ToBitmap, 10, 210, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(4), apFont, Brushes.Black, 44, 200)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(5)).ToBitmap, 10, 245, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(5), apFont, Brushes.Black, 44, 235)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(6)).ToBitmap, 10, 280, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(6), apFont, Brushes.Black, 44, 275)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(7)).ToBitmap, 10, 315, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(7), apFont, Brushes.Black, 44, 307)
                e.Graphics.DrawImage(Icon.ExtractAssociatedIcon(starter.progpaths(8)).ToBitmap, 10, 350, 32, 32)
                e.Graphics.DrawString(starter.pinnedprogs(8), apFont, Brushes.Black, 44, 342)

        End Select
    End Sub
    ''' <summary>
    ''' The eight row highlights, each 36 high, start at y 102, 136, 170, 206, 242, 278, 312 and
    ''' 348, the lower edges of the ranges MouseMove and MouseClick test for rows 1 to 8.
    ''' </summary>
    Protected Sub DoPaintProg1(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/progbackground.png"), 5, 102, 238, 36)
    End Sub
    Protected Sub DoPaintProg2(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/progbackground.png"), 5, 136, 238, 36)
    End Sub
    Protected Sub DoPaintProg3(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/progbackground.png"), 5, 170, 238, 36)
    End Sub
    Protected Sub DoPaintProg4(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/progbackground.png"), 5, 206, 238, 36)
    End Sub
    Protected Sub DoPaintProg5(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/progbackground.png"), 5, 242, 238, 36)
    End Sub
    Protected Sub DoPaintProg6(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/progbackground.png"), 5, 278, 238, 36)
    End Sub
    Protected Sub DoPaintProg7(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/progbackground.png"), 5, 312, 238, 36)
    End Sub
    Protected Sub DoPaintProg8(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/progbackground.png"), 5, 348, 238, 36)
    End Sub
    ''' <summary>
    ''' Each right-column highlight draws proghover.png over its 30-pixel band and replaces the user
    ''' picture at the top with the entry's own picture. This one covers the band at y 92.
    ''' </summary>
    Protected Sub DoPaintUserName(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/proghover.png"), 252, 92, 126, 30)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/userfolder.png"), 295, 5, 64, 64)
    End Sub
    Protected Sub DoPaintDocuments(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/proghover.png"), 252, 122, 126, 30)

        e.Graphics.DrawImage(Image.FromFile(skinpath + "/my_documents.png"), 295, 5, 60, 60)
    End Sub
    Protected Sub DoPaintPictures(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/proghover.png"), 252, 152, 126, 30)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/my_pictures.png"), 295, 5, 60, 60)
    End Sub
    Protected Sub DoPaintMusic(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/proghover.png"), 252, 182, 126, 30)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/my_music.png"), 295, 5, 60, 60)
    End Sub
    ''' <summary>
    ''' The fifth band, at y 212, shows the games picture or the videos picture depending on
    ''' videos.inf, matching the label in OnPaint.
    ''' </summary>
    Protected Sub DoPaintGames(ByVal e As PaintEventArgs)

        e.Graphics.DrawImage(Image.FromFile(skinpath + "/proghover.png"), 252, 212, 126, 30)

        If Not My.Computer.FileSystem.FileExists(appdata + "\videos.inf") Then
            e.Graphics.DrawImage(Image.FromFile(skinpath + "/games.png"), 290, 5, 60, 60)
        Else
            e.Graphics.DrawImage(Image.FromFile(skinpath + "/my_videos.png"), 290, 5, 60, 60)
        End If
    End Sub
    Protected Sub DoPaintComputer(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/proghover.png"), 252, 262, 126, 30)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/my_computer.png"), 290, 5, 60, 60)
    End Sub
    Protected Sub DoPaintNetwork(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/proghover.png"), 252, 292, 126, 30)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/network.png"), 290, 5, 60, 60)
    End Sub
    Protected Sub DoPaintCtrlPanel(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/proghover.png"), 252, 332, 126, 30)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/controlpanel.png"), 290, 5, 60, 60)
    End Sub
    Protected Sub DoPaintPrinter(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/proghover.png"), 252, 362, 126, 30)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/printers.png"), 290, 5, 60, 60)
    End Sub
    Protected Sub DoPaintHelp(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/proghover.png"), 252, 392, 126, 30)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/help.png"), 290, 5, 60, 60)
    End Sub
    Protected Sub DoPaintRun(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/proghover.png"), 252, 422, 126, 30)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/run.png"), 290, 5, 60, 60)
    End Sub
    ''' <summary>
    ''' The three faces of the strip at y 434, which OnPaint picks from allprogstate 0, 1 and 2.
    ''' Only the text and its small icon change, and the hover highlight is separate.
    ''' </summary>
    Protected Sub DoPaintAllProg(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/allprog_arrow.png"), 10, 434, 16, 16)
        e.Graphics.DrawString(starter.lang.GetValue(16), apFont, Brushes.Black, 25, 434)
    End Sub
    Protected Sub DoPaintBack(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/back_arrow.png"), 10, 434, 16, 16)
        e.Graphics.DrawString(starter.lang.GetValue(17), apFont, Brushes.Black, 25, 434)
    End Sub
    Protected Sub DoPaintSearchTheWeb(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/searchicon.png"), 10, 434, 16, 16)
        e.Graphics.DrawString(starter.lang.GetValue(21), apFont, Brushes.Black, 25, 434)
    End Sub
    Protected Sub DoPaintAllProgHover(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/progbackground.png"), 5, 430, 238, 25)
    End Sub
    Protected Sub DoPaintInternet(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/progbackground.png"), 5, 33, 240, 34)
    End Sub
    Protected Sub DoPaintMail(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/progbackground.png"), 5, 68, 238, 34)
    End Sub
    Protected Sub DoPaintSearchStart(ByVal e As PaintEventArgs)
    End Sub
    ''' <summary>
    ''' Both stop-button images sit at 227,464 over startsearch.png. OnPaint draws one of them only
    ''' while search is False, choosing by searchhover.
    ''' </summary>
    Protected Sub DoPaintSearchStop(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/stopsearch_def.png"), 227, 464, 20, 22)
    End Sub
    Protected Sub DoPaintSearchHover(ByVal e As PaintEventArgs)
        e.Graphics.DrawImage(Image.FromFile(skinpath + "/stopsearch_hover.png"), 227, 464, 20, 22)
    End Sub
    Protected Sub DoPaintProgs(ByVal e As PaintEventArgs)

        e.Graphics.DrawImage(Image.FromFile(skinpath + "/stopsearch_hover.png"), 227, 464, 20, 22)

    End Sub
    Public Function CreateAlphaImage(ByVal fromimage As Image)
        Dim alpha As Single = 0.85

        Dim matrix As System.Drawing.Imaging.ColorMatrix
        matrix = New Drawing.Imaging.ColorMatrix()
        matrix.Matrix33 = alpha

        Dim iattr As System.Drawing.Imaging.ImageAttributes
        iattr = New Drawing.Imaging.ImageAttributes()
        iattr.SetColorMatrix(matrix)

        Dim myimage As Image = fromimage

        Dim rect As New Rectangle(Point.Empty, myimage.Size)
        Return myimage
    End Function
    ''' <summary>
    ''' Reads the default value of HKCR\http\shell\open\command and keeps the executable path. The
    ''' regex starts at the first character that is not a quote and runs greedily to the last
    ''' ".exe", in any case. For example "\"C:\B\b.exe\" -- \"%1\"" gives "C:\B\b.exe". A command
    ''' without ".exe" leaves Captures empty, and indexing it throws.
    ''' </summary>
    Public Function GetDefaultBrowserPath() As String
        Const keyPath As String = "http\shell\open\command"
        ' Find the path of the default browser
        Dim DefaultBrowserKey As RegistryKey
        DefaultBrowserKey = Registry.ClassesRoot.OpenSubKey(keyPath)

        Dim DefaultBrowserPath As String = DefaultBrowserKey.GetValue(Nothing)
        DefaultBrowserKey.Close()
        ' May start with a quote.
        Dim myMatch As Match
        Dim myRegex As New Regex("[^""].*\.exe", RegexOptions.IgnoreCase)
        myMatch = myRegex.Match(DefaultBrowserPath)
        Return myMatch.Captures(0).Value
    End Function
    ''' <summary>
    ''' Same extraction as GetDefaultBrowserPath, applied to the mailto command, so the same quote,
    ''' greediness and no-".exe" cases apply.
    ''' </summary>
    Public Function GetDefaultMailerPath() As String
        Const keyPath As String = "mailto\shell\open\command"
        ' Find the path of the default mail client
        Dim DefaultMailerKey As RegistryKey
        DefaultMailerKey = Registry.ClassesRoot.OpenSubKey(keyPath)
        Dim DefaultMailerPath As String = DefaultMailerKey.GetValue(Nothing)
        DefaultMailerKey.Close()
        ' May start with a quote.
        Dim myMatch As Match
        Dim myRegex As New Regex("[^""].*\.exe", RegexOptions.IgnoreCase)
        myMatch = myRegex.Match(DefaultMailerPath)
        Return myMatch.Captures(0).Value
    End Function
    ''' <summary>
    ''' Adds one child node per subfolder of the expanded node's folder. The folder path is
    ''' AllProgPath plus the node's FullPath, whose "\" separators join the texts down from the
    ''' root. Each folder node gets Tag "d", image 0 and one empty child so it shows an expand
    ''' button. Any error stops the loop but keeps the nodes already added.
    ''' </summary>
    Private Sub EnumerateDirs(ByVal oParent As TreeNode)
        Dim oDirectory As DirectoryInfo
        Dim dir As New DirectoryInfo(AllProgPath + "\" & oParent.FullPath & "\")
        Dim TreeNode As TreeNode
        Try
            For Each oDirectory In dir.GetDirectories
                TreeNode = New TreeNode
                TreeNode.Text = oDirectory.Name
                TreeNode.Tag = "d"
                TreeNode.ImageIndex = 0
                TreeNode.SelectedImageIndex = 0
                oParent.Nodes.Add(TreeNode)
                TreeNode.Nodes.Add("")
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Adds one node per file except desktop.ini. The file's associated icon is appended to
    ''' ImageList1, and the node uses that new last index. The Tag holds the full path that
    ''' NodeMouseClick and KeyDown start.
    ''' </summary>
    Private Sub EnumerateFs(ByVal oParent As TreeNode)
        Dim oFileInfo As FileInfo
        Dim dir As New DirectoryInfo(AllProgPath + "\" & oParent.FullPath & "\")
        Dim TreeNode As TreeNode
        Try
            For Each oFileInfo In dir.GetFiles
                If Not oFileInfo.Name = "desktop.ini" Then
                    TreeNode = New TreeNode
                    ' Replace removes every occurrence of the extension text, not only the final
                    ' one: "Calc.lnk" gives "Calc".
                    TreeNode.Text = Replace(oFileInfo.Name, oFileInfo.Extension, "")
                    ImageList1.Images.Add(Icon.ExtractAssociatedIcon(oFileInfo.FullName))
                    TreeNode.ImageIndex = ImageList1.Images.Count - 1
                    TreeNode.SelectedImageIndex = ImageList1.Images.Count - 1
                    TreeNode.Tag = oFileInfo.FullName
                    TreeNode.SelectedImageIndex = TreeNode.ImageIndex
                    oParent.Nodes.Add(TreeNode)
                    TreeNode.Nodes.Add("")
                End If
            Next
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Losing activation, for example when the user clicks another window or a launched program
    ''' takes focus, closes the menu. Closing then clears starter.visibility through FormClosing.
    ''' </summary>
    Private Sub Form1_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Me.Close()
    End Sub
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        starter.visibility = False
    End Sub
    ''' <summary>
    ''' Sets up the menu each time the form loads. InitializeBG must run before GetColors because
    ''' both read skin files. A first color value of 0, from a missing or zero colors.inf, ends the
    ''' program before anything is shown.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitializeBG()
        GetColors()
        If treeviewbackcolor = 0 Then
            MsgBox("The colors.inf file of the skin is corrupted or missing! VSE will now exit.")
            End
        End If
        TreeView1.BackColor = Color.FromArgb(treeviewbackcolor)
        TreeView1.ForeColor = Color.FromArgb(treeviewforecolor)
        FlowLayoutPanel1.BackColor = Color.FromArgb(searchpanebackcolor)
        searchresult_progs.BackColor = Color.FromArgb(searchpanebackcolor)
        searchresult_docs.BackColor = Color.FromArgb(searchpanebackcolor)
        searchresult_progs.ForeColor = Color.FromArgb(searchpanefontcolor)
        searchresult_docs.ForeColor = Color.FromArgb(searchpanefontcolor)
        Label1.BackColor = Color.FromArgb(searchpanebackcolor)
        Label2.BackColor = Color.FromArgb(searchpanebackcolor)
        Label1.ForeColor = Color.FromArgb(searchlabelscolor)
        Label2.ForeColor = Color.FromArgb(searchlabelscolor)

        Dim loc As Point
        loc.X = 0
        ' Same position formula as the capture rectangle in InitializeBG, so the captured backdrop
        ' lines up with the form.
        loc.Y = My.Computer.Screen.WorkingArea.Bottom - Me.Height
        Me.Location = loc
        allprogstate = 0
        starter.visibility = True
        '=========================================================== All Progs ===============================
        For Each found In My.Computer.FileSystem.GetFiles(AllProgPath)
            If found.Contains("desktop.ini") = False Then
                Dim treenode As New TreeNode
                ImageList1.Images.Add(Icon.ExtractAssociatedIcon(found))
                treenode.ImageIndex = ImageList1.Images.Count - 1
                treenode.SelectedImageIndex = ImageList1.Images.Count - 1
                treenode.Text = Replace(found, My.Computer.FileSystem.GetFileInfo(found).Extension, "")
                treenode.Tag = found
                TreeView1.Nodes.Add(treenode)
            End If

        Next
        ' Root folders get Tag "d", image 0 and one empty child, like the nodes EnumerateDirs
        ' adds, so BeforeExpand fills them when first opened. Their text starts as the full folder
        ' path.
        For Each founddir In My.Computer.FileSystem.GetDirectories(AllProgPath)
            Dim foldernode As New TreeNode
            foldernode.ImageIndex = 0
            foldernode.Text = founddir
            foldernode.Tag = "d"
            TreeView1.Nodes.Add(foldernode)
            foldernode.Nodes.Add("")

        Next
        ' Removes AllProgPath plus a separator from each root text, leaving names like "Calc".
        ' EnumerateDirs needs this, because a node's FullPath is appended to AllProgPath again.
        For Each nde As TreeNode In TreeView1.Nodes
            If nde.Text.Contains(AllProgPath.Replace("\", Path.DirectorySeparatorChar)) Then
                nde.Text = Replace(nde.Text, AllProgPath.Replace("\", Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar, "")
            End If
        Next
        TextBox1.Font = searchfont
        ' Entry 19 is the search prompt. TextBox1_Click, KeyDown, MouseLeave and TextChanged
        ' compare with it or restore it.
        TextBox1.Text = starter.lang.GetValue(19)
        TextBox1.Select(0, 0)
        Dim allprogcollection As New Collection
        If My.Computer.FileSystem.FileExists(appdata + "\progs.ini") Then
            Dim proglist As String = My.Computer.FileSystem.ReadAllText(appdata + "\progs.ini")
            Dim allprogs() As String = proglist.Split(vbCrLf)
            For Each prog In allprogs
                allprogcollection.Add(prog)
            Next
        End If
        ' Gives the search box focus, so typing goes straight into it when the menu opens.
        TextBox1.Select()

    End Sub
    ''' <summary>
    ''' Hit-tests a left click with the same open ranges MouseMove uses, so a point exactly on an
    ''' edge matches nothing. Most targets launch something and close the menu. The strip, stop
    ''' button and arrow change state instead.
    ''' </summary>
    Private Sub Form1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If 255 < e.X And 398 > e.X And 92 < e.Y And e.Y < 122 Then
                If My.Computer.FileSystem.FileExists(appdata + "\userfolder.ini") Then
                    Dim pos1 As Integer
                    Dim AllPath As String
                    Dim rawpath As String
                    pos1 = InStrRev(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "\")
                    AllPath = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                    rawpath = AllPath.Substring(0, pos1)
                    Diagnostics.Process.Start(rawpath)

                End If
                Me.Close()
            End If
            If 255 < e.X And 398 > e.X And 122 < e.Y And e.Y < 152 Then
                Diagnostics.Process.Start(Environment.GetFolderPath(Environment.SpecialFolder.Personal))
                Me.Close()
            End If
            If 255 < e.X And 398 > e.X And 152 < e.Y And e.Y < 182 Then
                Diagnostics.Process.Start(Environment.GetFolderPath(Environment.SpecialFolder.MyPictures))
                Me.Close()
            End If
            If 255 < e.X And 398 > e.X And 182 < e.Y And e.Y < 212 Then
                Diagnostics.Process.Start(Environment.GetFolderPath(Environment.SpecialFolder.MyMusic))
                Me.Close()
            End If
            If 255 < e.X And 398 > e.X And 212 < e.Y And e.Y < 242 Then
                If Not My.Computer.FileSystem.FileExists(appdata + "\videos.inf") Then
                    Diagnostics.Process.Start(gamepath)
                Else
                    Diagnostics.Process.Start(videopath)
                End If
                Me.Close()
            End If
            If 255 < e.X And 398 > e.X And 262 < e.Y And e.Y < 292 Then
                Diagnostics.Process.Start("::{20D04FE0-3AEA-1069-A2D8-08002B30309D}")
                Me.Close()

            End If
            If 255 < e.X And 398 > e.X And 292 < e.Y And e.Y < 312 Then
                Diagnostics.Process.Start("::{208D2C60-3AEA-1069-A2D7-08002B30309D}")
                Me.Close()

            End If
            If 255 < e.X And 398 > e.X And 332 < e.Y And e.Y < 362 Then
                Diagnostics.Process.Start(Environment.GetFolderPath(Environment.SpecialFolder.System) + "\CONTROL.EXE")
                Me.Close()
            End If
            If 255 < e.X And 398 > e.X And 362 < e.Y And e.Y < 392 Then
                Shell("control printers", AppWinStyle.NormalFocus, False)
                Me.Close()
            End If
            If 255 < e.X And 398 > e.X And 392 < e.Y And e.Y < 422 Then
                ' Replace removes "\system32" from the System folder, so "C:\Windows\system32"
                ' gives "C:\Windows" before the help path is added. It matches case exactly.
                Shell(Replace(Environment.GetFolderPath(Environment.SpecialFolder.System), "\system32", "") + "\pchealth\helpctr\binaries\helpctr.exe", AppWinStyle.NormalFocus, False)
                Me.Close()
            End If
            If 255 < e.X And 398 > e.X And 422 < e.Y And e.Y < 452 Then
                Process.Start(My.Application.Info.DirectoryPath + "\run.lnk")
                Me.Close()
            End If
            ' Stopping allprogtimer keeps the hover delay from reopening the tree right after a
            ' click. Each state moves to the next: 0 opens the tree, 1 closes the tree and any
            ' mini app, and 2 hides the results and runs a web search.
            If 10 < e.X And 250 > e.X And 430 < e.Y And e.Y < 452 Then
                allprogtimer.Stop()
                Select Case allprogstate
                    Case 0
                        TreeView1.Visible = True
                        allprogstate = 1
                    Case 1
                        TreeView1.Visible = False
                        allprogstate = 0
                        WebBrowser1.Visible = False
                    Case 2
                        FlowLayoutPanel1.Visible = False
                        allprogstate = 0
                        ' searchengine.ini holds a search address template in which every "TEST"
                        ' is replaced by the query, escaped for an address. If the file is empty,
                        ' the built-in engine is used instead.
                        If Not My.Computer.FileSystem.FileExists(appdata + "\searchengine.ini") Then
                            Diagnostics.Process.Start("http://search.live.com/results.aspx?q=" + Uri.EscapeDataString(TextBox1.Text))
                        Else
                            Dim customsearch As String
                            customsearch = My.Computer.FileSystem.ReadAllText(appdata + "\searchengine.ini")
                            If Not customsearch = Nothing Then
                                Dim res As String = Replace(customsearch, "TEST", Uri.EscapeDataString(TextBox1.Text))
                                Diagnostics.Process.Start(res)
                            Else
                                Diagnostics.Process.Start("http://search.live.com/results.aspx?q=" + Uri.EscapeDataString(TextBox1.Text))
                            End If
                            Close()
                        End If
                End Select
                Me.Refresh()
            End If
            If 10 < e.X And 250 > e.X And 33 < e.Y And e.Y < 67 Then
                Diagnostics.Process.Start(GetDefaultBrowserPath)
                Me.Close()
            End If
            If 10 < e.X And 250 > e.X And 68 < e.Y And e.Y < 98 Then
                Diagnostics.Process.Start(GetDefaultMailerPath)
                Me.Close()
            End If
            ' The stop button resets the search to its idle look. search_in_progress is cleared
            ' before the prompt is put back, so the TextChanged raised by that assignment does not
            ' start a search for the prompt text.
            If 227 < e.X And 245 > e.X And 465 < e.Y And e.Y < 483 Then
                search_in_progress = False
                search = True
                Me.Refresh()
                TextBox1.Font = searchfont
                TextBox1.Text = starter.lang.GetValue(19)
                TextBox1.Select(0, 0)
                FlowLayoutPanel1.Visible = False
                allprogstate = 0
            End If
            If 252 < e.X And 306 > e.X And 463 < e.Y And e.Y < 487 Then
                ' shutdown -s shuts down and -t 00 removes the delay. The console window stays
                ' hidden, and False means the call does not wait.
                Shell("shutdown -s -t 00", AppWinStyle.Hide, False)
                sh = 2
                Me.Close()
            End If
            If 306 < e.X And 359 > e.X And 463 < e.Y And e.Y < 487 Then
                ' MinimizedFocus starts rundll32 minimized, so no window flashes before the lock.
                Shell("rundll32.exe user32.dll, LockWorkStation", AppWinStyle.MinimizedFocus, False)
                lock = 2
                Me.Close()
            End If
            ' Clicking the arrow opens the shutdown menu at once, at the same point
            ' shmenu_timer_Tick uses after the hover delay.
            If 359 < e.X And 389 > e.X And 463 < e.Y And e.Y < 487 Then
                arrow = 2
                Me.shutdown_menu.Show(Me, 382, 487)
            End If
            ' Pinned rows use the same y ranges as the highlights. starter.progcount keeps clicks
            ' on empty rows from reaching starter.progpaths.
            If 10 < e.X And 250 > e.X And 102 < e.Y And e.Y < 136 And starter.progcount >= 1 Then
                Process.Start(starter.progpaths(1))
                Me.Close()
            End If
            If 10 < e.X And 250 > e.X And 136 < e.Y And e.Y < 170 And starter.progcount >= 2 Then
                Process.Start(starter.progpaths(2))
                Me.Close()
            End If
            If 10 < e.X And 250 > e.X And 170 < e.Y And e.Y < 206 And starter.progcount >= 3 Then
                Process.Start(starter.progpaths(3))
                Me.Close()
            End If
            If 10 < e.X And 250 > e.X And 206 < e.Y And e.Y < 242 And starter.progcount >= 4 Then
                Process.Start(starter.progpaths(4))
                Me.Close()
            End If
            If 10 < e.X And 250 > e.X And 242 < e.Y And e.Y < 278 And starter.progcount >= 5 Then
                Process.Start(starter.progpaths(5))
                Me.Close()
            End If
            If 10 < e.X And 250 > e.X And 278 < e.Y And e.Y < 312 And starter.progcount >= 6 Then
                Process.Start(starter.progpaths(6))
                Me.Close()
            End If
            If 10 < e.X And 250 > e.X And 312 < e.Y And e.Y < 348 And starter.progcount >= 7 Then
                Process.Start(starter.progpaths(7))
                Me.Close()
            End If
            If 10 < e.X And 250 > e.X And 348 < e.Y And e.Y < 384 And starter.progcount >= 8 Then
                Process.Start(starter.progpaths(8))
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' When the pointer leaves the form surface, including onto a child control, the right-column
    ''' and strip highlights and the button states go back to normal once. mousehovered then blocks
    ''' repeats until the next MouseMove.
    ''' </summary>
    Private Sub Form1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        If mousehovered = False Then
            username_mo = False
            docs_mo = False
            pic_mo = False
            music_mo = False
            games_mo = False
            computer_mo = False
            network_mo = False
            ctrlpanel_mo = False
            printers_mo = False
            help_mo = False
            run_mo = False
            allprog = False
            mousehovered = True
            sh = 0
            lock = 0
            arrow = 0
            Me.Refresh()

        End If

    End Sub
    ''' <summary>
    ''' Recomputes each hover flag from the pointer position, then repaints the whole form. Tests
    ''' use open ranges, so a pointer exactly on a band edge highlights nothing.
    ''' </summary>
    Private Sub Form1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        If 255 < e.X And 398 > e.X And 92 < e.Y And e.Y < 122 Then
            username_mo = True
        Else
            username_mo = False

        End If
        If 255 < e.X And 398 > e.X And 122 < e.Y And e.Y < 152 Then
            docs_mo = True
        Else
            docs_mo = False
        End If
        If 255 < e.X And 398 > e.X And 152 < e.Y And e.Y < 182 Then
            pic_mo = True
        Else
            pic_mo = False
        End If
        If 255 < e.X And 398 > e.X And 182 < e.Y And e.Y < 212 Then
            music_mo = True
        Else
            music_mo = False
        End If
        If 255 < e.X And 398 > e.X And 212 < e.Y And e.Y < 242 Then
            games_mo = True
        Else
            games_mo = False
        End If
        If 255 < e.X And 398 > e.X And 262 < e.Y And e.Y < 292 Then
            computer_mo = True
        Else
            computer_mo = False
        End If
        If 255 < e.X And 398 > e.X And 292 < e.Y And e.Y < 312 Then
            network_mo = True
        Else
            network_mo = False
        End If
        If 255 < e.X And 398 > e.X And 332 < e.Y And e.Y < 362 Then
            ctrlpanel_mo = True
        Else
            ctrlpanel_mo = False
        End If
        If 255 < e.X And 398 > e.X And 362 < e.Y And e.Y < 392 Then
            printers_mo = True
        Else
            printers_mo = False
        End If
        If 255 < e.X And 398 > e.X And 392 < e.Y And e.Y < 422 Then
            help_mo = True
        Else
            help_mo = False
        End If
        If 255 < e.X And 398 > e.X And 422 < e.Y And e.Y < 452 Then
            run_mo = True
        Else
            run_mo = False
        End If
        ' Over the strip in state 0, allprogtimer runs the hover delay before the tree opens.
        ' Calling Start on a timer that is already enabled leaves it running, so repeated moves do
        ' not postpone it.
        If 10 < e.X And 250 > e.X And 430 < e.Y And e.Y < 452 Then
            allprog = True
            If allprogstate = 0 Then
                allprogtimer.Start()
                If ShowToolTip = False Then
                    tooltip.Show(starter.lang.GetValue(18), Me, e.Location.X, e.Location.Y + 20)
                    ShowToolTip = True

                End If
            End If


        Else
            allprog = False
            allprogtimer.Stop()
            tooltip.Hide(Me)
            ShowToolTip = False
        End If
        If 10 < e.X And 250 > e.X And 33 < e.Y And e.Y < 67 Then
            nethover = True
        Else
            nethover = False
        End If
        If 10 < e.X And 250 > e.X And 68 < e.Y And e.Y < 98 Then
            mailhover = True
        Else
            mailhover = False
        End If
        If 227 < e.X And 245 > e.X And 465 < e.Y And e.Y < 483 Then
            searchhover = True
        Else
            searchhover = False
        End If
        ' The ElseIf resets only the hovered state 1. A pressed state 2 stays until MouseLeave,
        ' and the shared tooltip is hidden when the pointer moves off.
        If 252 < e.X And 306 > e.X And 463 < e.Y And e.Y < 487 Then
            sh = 1
            If ShowToolTip = False Then
                tooltip.Show(starter.lang.GetValue(10), Me, e.Location.X + 15, e.Location.Y)
                ShowToolTip = True
            End If
        ElseIf sh = 1 Then
            sh = 0
            ShowToolTip = False
            tooltip.Hide(Me)
        End If
        If 306 < e.X And 359 > e.X And 463 < e.Y And e.Y < 487 Then
            lock = 1
            If ShowToolTip = False Then
                tooltip.Show(starter.lang.GetValue(11), Me, e.Location.X + 15, e.Location.Y)
                ShowToolTip = True
            End If
        ElseIf lock = 1 Then
            lock = 0
            ShowToolTip = False
            tooltip.Hide(Me)
        End If
        If 359 < e.X And 389 > e.X And 463 < e.Y And e.Y < 487 Then
            ' The timer starts only when the pointer enters the arrow, so moving inside the arrow
            ' does not restart it. After 2000 ms shmenu_timer_Tick opens the shutdown menu. Leaving
            ' the arrow stops the timer.
            If Not arrow = 1 Then
                shmenu_timer.Start()
            End If
            arrow = 1
        Else
            arrow = 0
            shmenu_timer.Stop()
        End If
        If 10 < e.X And 250 > e.X And 102 < e.Y And e.Y < 136 Then
            prog1hover = True
        Else
            prog1hover = False
        End If
        If 10 < e.X And 250 > e.X And 136 < e.Y And e.Y < 170 Then
            prog2hover = True
        Else
            prog2hover = False
        End If
        If 10 < e.X And 250 > e.X And 170 < e.Y And e.Y < 206 Then
            prog3hover = True
        Else
            prog3hover = False
        End If
        If 10 < e.X And 250 > e.X And 206 < e.Y And e.Y < 242 Then
            prog4hover = True
        Else
            prog4hover = False
        End If
        If 10 < e.X And 250 > e.X And 242 < e.Y And e.Y < 278 Then
            prog5hover = True
        Else
            prog5hover = False
        End If
        If 10 < e.X And 250 > e.X And 278 < e.Y And e.Y < 312 Then
            prog6hover = True
        Else
            prog6hover = False
        End If
        If 10 < e.X And 250 > e.X And 312 < e.Y And e.Y < 348 Then
            prog7hover = True
        Else
            prog7hover = False
        End If
        If 10 < e.X And 250 > e.X And 348 < e.Y And e.Y < 384 Then
            prog8hover = True
        Else
            prog8hover = False
        End If
        ' Reopens the one-time reset in MouseLeave and the hover handlers for the next time the
        ' pointer leaves.
        mousehovered = False
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Folder nodes, tagged "d", go back to image 0 when collapsed. File nodes keep their own
    ''' icons.
    ''' </summary>
    Private Sub TreeView1_BeforeCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeCollapse
        If e.Node.Tag = "d" Then
            e.Node.ImageIndex = 0
            e.Node.SelectedImageIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Fills a node the first time it opens. A node whose only child has empty text has not been
    ''' read yet, so that child is removed and the real folders and files are added. Later
    ''' expansions skip this, so contents are read once per load.
    ''' </summary>
    Private Sub TreeView1_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeExpand
        If e.Node.ImageIndex = 1 Then
            Exit Sub
        End If
        Try
            If e.Node.GetNodeCount(False) = 1 And e.Node.Nodes.Item(0).Text = "" Then
                e.Node.Nodes.Item(0).Remove()
                EnumerateDirs(e.Node)
                EnumerateFs(e.Node)
            End If
        Catch ex As Exception
            MsgBox("Unable to expand node for " & e.Node.FullPath & ":" & ex.ToString)
        End Try
        ' An expanded folder with children shows image 1 while selected and image 0 otherwise.
        ' BeforeCollapse sets both back to 0.
        If e.Node.GetNodeCount(False) > 0 Then
            If e.Node.Tag = "d" Then
                e.Node.ImageIndex = 0
                e.Node.SelectedImageIndex = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter on a file node starts its Tag path and collapses the tree but leaves the menu open.
    ''' Folder nodes, tagged "d", do nothing here.
    ''' </summary>
    Private Sub TreeView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TreeView1.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim Node As TreeNode = TreeView1.SelectedNode
            TreeView1.SelectedNode = Node
            If Node.Tag <> "d" Then
                Process.Start(Node.Tag)
                TreeView1.CollapseAll()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A left click on a file node starts its Tag and closes the menu. A left click on a folder
    ''' node expands it, which runs BeforeExpand.
    ''' </summary>
    Private Sub TreeView1_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        Dim Node As TreeNode = TreeView1.GetNodeAt(e.Location)
        TreeView1.SelectedNode = Node

        If e.Button = Windows.Forms.MouseButtons.Left Then
            If Node.Tag <> "d" Then
                Process.Start(Node.Tag)
                Me.Close()
            Else
                TreeView1.SelectedNode.Expand()
            End If
        End If

    End Sub
    ''' <summary>
    ''' A click while the prompt is showing clears it and switches to the regular font, marking the
    ''' search as started.
    ''' </summary>
    Private Sub TextBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Click
        If TextBox1.Text = starter.lang.GetValue(19) Then
            TextBox1.Font = vseFont
            TextBox1.Text = Nothing
            search_in_progress = True
        End If
    End Sub
    ''' <summary>
    ''' The first key press clears the prompt before the key's character is added, so the typed
    ''' character stays. Later presses stop searchtimer, and TextChanged starts it again, so the
    ''' search runs only after typing pauses.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If search_in_progress = False Then
            TextBox1.Text = Nothing
            TextBox1.Font = vseFont
            search_in_progress = True
        Else
            searchtimer.Stop()
        End If
        If e.KeyCode = Keys.Enter Then
            ' Any text other than "miniapp", in any case, goes to Process.Start, so a path,
            ' address or command such as "notepad" launches and the menu closes. A failure shows
            ' the exception message instead.
            If Not TextBox1.Text.ToLower = "miniapp" Then
                Try
                    System.Diagnostics.Process.Start(TextBox1.Text)
                    Me.Close()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.OkOnly, "File not found - VSE")
                End Try
            Else
                ' "miniapp" resets the search box and shows WebBrowser1 on
                ' miniapps\<name>\index.html under the program folder, with the name taken from
                ' miniapp.inf. allprogstate 1 makes the strip read Back, which hides the browser
                ' again.
                allprogstate = 1
                Me.Refresh()
                search_in_progress = False
                search = True
                TextBox1.Font = searchfont
                TextBox1.Text = starter.lang.GetValue(19)
                TextBox1.Select(0, 0)
                Me.Refresh()
                WebBrowser1.Visible = True
                Dim appname As String = My.Computer.FileSystem.ReadAllText(appdata + "\miniapp.inf")
                Dim startpage As String = My.Application.Info.DirectoryPath + "\miniapps\" + appname + "\index.html"
                WebBrowser1.Navigate(startpage)
                search_in_progress = False
                search = True
            End If
            FlowLayoutPanel1.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' The search box covers part of the stop-button area, so resting on the box clears any
    ''' stop-button highlight left from the form's MouseMove.
    ''' </summary>
    Private Sub TextBox1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.MouseHover
        If searchhover = True Then
            searchhover = False
            Me.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' If nothing has been typed yet, the prompt and its italic font come back when the pointer
    ''' leaves the box.
    ''' </summary>
    Private Sub TextBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.MouseLeave
        If search_in_progress = False Then
            search_in_progress = False
            search = True
            TextBox1.Font = searchfont
            TextBox1.Text = starter.lang.GetValue(19)
            TextBox1.Select(0, 0)
        End If
    End Sub
    ''' <summary>
    ''' Handles three cases. Text equal to the prompt marks search idle. Non-empty typed text moves
    ''' to state 2, shows the results panel with the searching label 76, clears old results and
    ''' restarts searchtimer. Empty typed text restores the prompt and state 0.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If TextBox1.Text = starter.lang.GetValue(19) Then
            search = True
            Me.Refresh()
        End If
        If TextBox1.Text.Length > 0 And search_in_progress = True Then
            search = False
            allprogstate = 2
            Me.Refresh()

            FlowLayoutPanel1.Visible = True
            WebBrowser1.Visible = False
            searchtimer.Start()
            Label1.Text = starter.lang.GetValue(76)
            Label2.Visible = False


            Label1.TextAlign = ContentAlignment.TopCenter
            searchresult_progs.Scrollable = False
            searchresult_progs.Items.Clear()
            searchresult_docs.Items.Clear()


        End If
        If TextBox1.Text.Length = 0 And search_in_progress = True Then
            ' search_in_progress is cleared before the prompt is assigned. The assignment raises
            ' TextChanged again, and that nested call then matches only the first If rather than
            ' starting a search.
            search_in_progress = False
            search = True
            Me.Refresh()
            TextBox1.Font = searchfont
            TextBox1.Text = starter.lang.GetValue(19)
            TextBox1.Select(0, 0)
            FlowLayoutPanel1.Visible = False
            allprogstate = 0

        End If

    End Sub

    ''' <summary>
    ''' Runs once per pause in typing, because it stops the timer first. It matches "*" plus the
    ''' text plus "*", so "note" finds "Notepad.lnk", and fills the program list from AllProgPath
    ''' and then the document list.
    ''' </summary>
    Private Sub searchtimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles searchtimer.Tick
        searchtimer.Stop()
        img_searchresult_prog.Images.Clear()
        Dim counter As Integer = 0
        For Each foundfile In FindFiles(AllProgPath, "*" + TextBox1.Text + "*")

            Label1.Text = starter.lang.GetValue(73)
            Label1.TextAlign = ContentAlignment.TopLeft
            Dim lvi_file As New ListViewItem
            lvi_file.Text = Replace(My.Computer.FileSystem.GetFileInfo(foundfile).Name, My.Computer.FileSystem.GetFileInfo(foundfile).Extension, "")
            lvi_file.Tag = foundfile
            img_searchresult_prog.Images.Add(Icon.ExtractAssociatedIcon(foundfile))
            lvi_file.ImageIndex = img_searchresult_prog.Images.Count - 1
            searchresult_progs.Items.Add(lvi_file)
            ' counter is checked after each add, so the tenth program is added with counter 9 and
            ' the loop ends. That keeps at most ten program results.
            If counter = 9 Then
                Exit For
            End If
            counter = counter + 1
        Next
        ' Label 74 replaces the searching text only when no program matched. Otherwise the first
        ' match has already set label 73.
        If searchresult_progs.Items.Count = 0 Then
            Label1.Text = starter.lang.GetValue(74)
            Label1.TextAlign = ContentAlignment.TopLeft
        End If

        counter = 0
        ImageList2.Images.Clear()
        ' FindFiles reads Documents one folder at a time as the loop asks, on the UI thread. At
        ' most eight results are kept (counter 0 to 7).
        For Each foundfile In FindFiles(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "*" + TextBox1.Text + "*")
            Label2.Visible = True
            Label2.Text = starter.lang.GetValue(72)
            Dim lvi_file As New ListViewItem
            lvi_file.Text = Replace(My.Computer.FileSystem.GetFileInfo(foundfile).Name, My.Computer.FileSystem.GetFileInfo(foundfile).Extension, "")
            lvi_file.Tag = foundfile
            ImageList2.Images.Add(Icon.ExtractAssociatedIcon(foundfile))
            lvi_file.ImageIndex = ImageList2.Images.Count - 1
            searchresult_docs.Items.Add(lvi_file)
            ' Exit Sub leaves after the eighth document, which skips the no-results check below.
            ' That is harmless, because the list is not empty by then.
            If counter = 7 Then
                Exit Sub
            End If
            counter = counter + 1


        Next
        If searchresult_docs.Items.Count = 0 Then
            Label2.Visible = True
            Label2.Text = starter.lang.GetValue(75)
        End If
    End Sub
    ''' <summary>
    ''' The files in folder and all its subfolders whose names match pattern, the folder's own
    ''' first. A folder that cannot be listed, or a pattern that cannot be used, such as one with a
    ''' "\", gives no files there instead of an error.
    ''' </summary>
    Private Iterator Function FindFiles(ByVal folder As String, ByVal pattern As String) As IEnumerable(Of String)
        ' files and subfolders are read together, so a folder whose files list but whose
        ' subfolders cannot be read yields nothing at all.
        Dim files, subfolders As ObjectModel.ReadOnlyCollection(Of String)
        Try
            files = My.Computer.FileSystem.GetFiles(folder, FileIO.SearchOption.SearchTopLevelOnly, pattern)
            subfolders = My.Computer.FileSystem.GetDirectories(folder)
        Catch ex As Exception
            Return
        End Try
        ' Matching files of this folder come first, then each subfolder depth-first. Because
        ' results are produced as requested, a caller that leaves its loop early stops the walk
        ' there.
        For Each found In files
            Yield found
        Next
        For Each subfolder In subfolders
            For Each found In FindFiles(subfolder, pattern)
                Yield found
            Next
        Next
    End Function
    ''' <summary>
    ''' Reads the current selection rather than the click point. A click on empty space leaves
    ''' SelectedItems empty, so nothing starts.
    ''' </summary>
    Private Sub searchresult_progs_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles searchresult_progs.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If searchresult_progs.SelectedItems.Count > 0 Then
                Process.Start(searchresult_progs.SelectedItems(0).Tag)
                Me.Close()

            End If
        End If

    End Sub
    ''' <summary>
    ''' Mouse events go to the child control under the pointer, so the form gets no MouseMove or
    ''' MouseLeave over the results panel or lists. This hover handler and the two for the lists
    ''' clear the form's highlights the same way MouseLeave does, without resetting the bottom
    ''' buttons.
    ''' </summary>
    Private Sub FlowLayoutPanel1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles FlowLayoutPanel1.MouseHover
        If mousehovered = False Then
            username_mo = False
            docs_mo = False
            pic_mo = False
            music_mo = False
            games_mo = False
            computer_mo = False
            network_mo = False
            ctrlpanel_mo = False
            printers_mo = False
            help_mo = False
            run_mo = False
            allprog = False
            mousehovered = True
            Me.Refresh()

        End If

    End Sub
    Private Sub searchresult_docs_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles searchresult_docs.MouseClick

        If e.Button = Windows.Forms.MouseButtons.Left Then
            If searchresult_docs.SelectedItems.Count > 0 Then
                Process.Start(searchresult_docs.SelectedItems(0).Tag)
                Me.Close()

            End If
        End If
    End Sub

    Private Sub searchresult_docs_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles searchresult_docs.MouseHover
        If mousehovered = False Then
            username_mo = False
            docs_mo = False
            pic_mo = False
            music_mo = False
            games_mo = False
            computer_mo = False
            network_mo = False
            ctrlpanel_mo = False
            printers_mo = False
            help_mo = False
            run_mo = False
            allprog = False
            mousehovered = True
            Me.Refresh()

        End If
    End Sub
    Private Sub searchresult_progs_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles searchresult_progs.MouseHover
        If mousehovered = False Then
            username_mo = False
            docs_mo = False
            pic_mo = False
            music_mo = False
            games_mo = False
            computer_mo = False
            network_mo = False
            ctrlpanel_mo = False
            printers_mo = False
            help_mo = False
            run_mo = False
            allprog = False
            mousehovered = True
            Me.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Closes starter, not just this window, so the whole program exits.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        starter.Close()
    End Sub
    Private Sub LogOffToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogOffToolStripMenuItem.Click
        ' shutdown -l logs the user off with no delay. The console window stays hidden, and the
        ' call does not wait.
        Shell("shutdown -l -t 00", AppWinStyle.Hide, False)
        Me.Close()
    End Sub
    ''' <summary>
    ''' The shutdown menu closes as soon as the pointer leaves it.
    ''' </summary>
    Private Sub shutdown_menu_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles shutdown_menu.MouseLeave
        shutdown_menu.Close()
    End Sub
    Private Sub RestartToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestartToolStripMenuItem.Click
        ' -r restarts with no delay, the same pattern as log off and shutdown.
        Shell("shutdown -r -t 00", AppWinStyle.Hide, False)
        Me.Close()
    End Sub
    Private Sub LockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LockToolStripMenuItem.Click
        Shell("rundll32.exe user32.dll, LockWorkStation", AppWinStyle.MinimizedFocus, False)
        Me.Close()
    End Sub
    Private Sub ShutdownToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShutdownToolStripMenuItem.Click
        Shell("shutdown -s -t 00", AppWinStyle.Hide, False)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Any exception from showing Dialog1 is ignored, and the menu stays open.
    ''' </summary>
    Private Sub PropertiesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PropertiesToolStripMenuItem.Click
        Try
            Dialog1.Show()
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Keeps starter.visibility equal to this window's Visible property, as FormClosing and
    ''' Form1_Load also do.
    ''' </summary>
    Private Sub Form1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible = True Then
            starter.visibility = True
        Else
            starter.visibility = False
        End If
    End Sub
    ''' <summary>
    ''' Each menu item paints its localized text at 33,3 over its own surface, using starter.lang
    ''' entries 13, 12, 14, 15, 22 and 25.
    ''' </summary>
    Private Sub LockToolStripMenuItem_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles LockToolStripMenuItem.Paint
        e.Graphics.DrawString(starter.lang.GetValue(13), vseFont, Brushes.Black, 33, 3)
    End Sub
    Private Sub LogOffToolStripMenuItem_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles LogOffToolStripMenuItem.Paint
        e.Graphics.DrawString(starter.lang.GetValue(12), vseFont, Brushes.Black, 33, 3)
    End Sub
    Private Sub RestartToolStripMenuItem_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles RestartToolStripMenuItem.Paint
        e.Graphics.DrawString(starter.lang.GetValue(14), vseFont, Brushes.Black, 33, 3)
    End Sub
    Private Sub ShutdownToolStripMenuItem_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ShutdownToolStripMenuItem.Paint
        e.Graphics.DrawString(starter.lang.GetValue(15), vseFont, Brushes.Black, 33, 3)
    End Sub
    ''' <summary>
    ''' Fires after the pointer has stayed on the arrow for the timer's delay, shows the menu at the
    ''' same point as a click, and stops so it opens only once.
    ''' </summary>
    Private Sub shmenu_timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles shmenu_timer.Tick
        shutdown_menu.Show(Me, 382, 487)
        shmenu_timer.Stop()
    End Sub
    Private Sub PropertiesToolStripMenuItem_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PropertiesToolStripMenuItem.Paint
        e.Graphics.DrawString(starter.lang.GetValue(22), vseFont, Brushes.Black, 33, 3)
    End Sub
    Private Sub ExitToolStripMenuItem_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ExitToolStripMenuItem.Paint
        e.Graphics.DrawString(starter.lang.GetValue(25), vseFont, Brushes.Black, 33, 3)
    End Sub
    ''' <summary>
    ''' Opens the tree after the hover delay and moves to state 1. No Refresh happens here, so the
    ''' strip shows Back on the next repaint, which the next MouseMove triggers.
    ''' </summary>
    Private Sub allprogtimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles allprogtimer.Tick
        TreeView1.Visible = True
        allprogstate = 1
        allprogtimer.Stop()
    End Sub
End Class
