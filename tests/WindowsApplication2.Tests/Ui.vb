Imports System.Reflection
Imports System.Threading
Imports App = WindowsApplication2.My.MyProject

''' <summary>
''' Runs the tests' form work on one thread with a message loop, as the program has one: the
''' default instances (starter, Form1, Dialog1, addprog) belong to that thread. Before the first
''' test the data folder is emptied, progs.ini pins two programs of the profile, and the default
''' starter is loaded as at a first start.
''' </summary>
Public Module Ui
    Private host As Control
    Private ReadOnly launchLog As String = Path.Combine(Path.GetTempPath(), "wa2-tests-launched.log")
    Public ReadOnly Programs As String = FileIO.SpecialDirectories.Programs
    Public ReadOnly Home As String = Environment.GetEnvironmentVariable("HOME")

    Private Sub Start()
        ' The menu's Shut down, Restart, Log off and Lock must reach the stand-ins in stubs/bin.
        Dim shutdown As String = Environment.GetEnvironmentVariable("PATH").Split(":"c).Select(Function(d) Path.Combine(d, "shutdown")).First(AddressOf File.Exists)
        If Not shutdown.EndsWith("stubs/bin/shutdown") Then Throw New InvalidOperationException("Run the tests through stubs/standin.")
        Environment.SetEnvironmentVariable("STANDIN_LOG", launchLog)
        Dim ready As New ManualResetEvent(False)
        Dim formThread As New Thread(Sub()
                                         Dim control As New Control()
                                         Dim handle As IntPtr = control.Handle
                                         host = control
                                         ready.Set()
                                         Application.Run()
                                     End Sub)
        formThread.SetApartmentState(ApartmentState.STA)
        formThread.IsBackground = True
        formThread.Start()
        ready.WaitOne()
        Dim programsFolder As String = Programs
        host.Invoke(Sub()
                        Dim data As String = App.Forms.Form1.appdata
                        If Directory.Exists(data) Then Directory.Delete(data, True)
                        Directory.CreateDirectory(data)
                        File.WriteAllText(Path.Combine(data, "progs.ini"), "Editor<>" + programsFolder + "/Editor.sh" + vbCr + "Calculator<>" + programsFolder + "/Accessories/Calculator.sh" + vbCr)
                        App.Forms.starter.Show()
                    End Sub)
    End Sub

    ''' <summary>Runs the action on the form thread and waits for it; its exception comes back.</summary>
    Public Sub Run(ByVal action As Action)
        SyncLock launchLog
            If host Is Nothing Then Start()
        End SyncLock
        Try
            host.Invoke(action)
        Catch ex As TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Throw
        End Try
    End Sub

    ''' <summary>Starts the action on the form thread without waiting, for one that opens a modal window.</summary>
    Public Sub Post(ByVal action As Action)
        host.BeginInvoke(action)
    End Sub

    ''' <summary>Lets the form thread run its timers for the given time.</summary>
    Public Sub Wait(ByVal milliseconds As Integer)
        Thread.Sleep(milliseconds)
        Run(Sub()
            End Sub)
    End Sub

    Friend ReadOnly Property Forms As WindowsApplication2.My.MyProject.MyForms
        Get
            Return App.Forms
        End Get
    End Property

    Public Function DataFile(ByVal name As String) As String
        Return Path.Combine(App.Forms.Form1.appdata, name)
    End Function

    ''' <summary>Calls a method of the form that is not public, such as an event handler or OnPaint.</summary>
    Public Function Invoke(ByVal target As Object, ByVal name As String, ParamArray args As Object()) As Object
        Dim method As MethodInfo = target.GetType().GetMethods(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).First(Function(m) m.Name = name And m.GetParameters().Length = args.Length)
        Try
            Return method.Invoke(target, args)
        Catch ex As TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Throw
        End Try
    End Function

    Public Function Field(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(target)
    End Function

    Public Sub Click(ByVal target As Control, ByVal x As Integer, ByVal y As Integer)
        Invoke(target, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    Public Sub MoveTo(ByVal target As Control, ByVal x As Integer, ByVal y As Integer)
        Invoke(target, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, x, y, 0))
    End Sub

    Public Sub Press(ByVal target As Control, ByVal key As Keys)
        Invoke(target, "OnKeyDown", New KeyEventArgs(key))
    End Sub

    ''' <summary>A new menu, shown as the hot key shows it.</summary>
    Public Function OpenMenu() As Form1
        Dim menu As New Form1
        menu.Show()
        Return menu
    End Function

    ''' <summary>The menu painted into a bitmap of its size.</summary>
    Public Function Paint(ByVal menu As Form1) As Bitmap
        Dim picture As New Bitmap(386, 488)
        Using g As Graphics = Graphics.FromImage(picture)
            Invoke(menu, "OnPaint", New PaintEventArgs(g, New Rectangle(0, 0, 386, 488)))
        End Using
        Return picture
    End Function

    ''' <summary>
    ''' What the stand-in commands and programs started since the last call wrote, one line each;
    ''' waits up to 5 s for a first line, and "" when none came.
    ''' </summary>
    Public Function Launched() As String
        For i = 1 To 50
            If File.Exists(launchLog) AndAlso File.ReadAllText(launchLog).EndsWith(vbLf) Then Exit For
            Thread.Sleep(100)
        Next
        If Not File.Exists(launchLog) Then Return ""
        Dim text As String = File.ReadAllText(launchLog)
        File.Delete(launchLog)
        Return text
    End Function

    ''' <summary>Closes the message box the form thread shows, and returns its caption.</summary>
    Public Function CloseMessageBox() As String
        For i = 1 To 50
            Thread.Sleep(100)
            Dim caption As String = Nothing
            Run(Sub()
                    Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name.Contains("MessageBox"))
                    If box IsNot Nothing Then
                        caption = box.Text
                        box.Close()
                    End If
                End Sub)
            If caption IsNot Nothing Then Return caption
        Next
        Throw New TimeoutException("No message box was shown.")
    End Function
End Module
