Imports System.Diagnostics
Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program as its own process would: on one UI thread (My.Forms keeps its default
''' instances per thread), started from frmMain, with the SWMx unit stand-in as the device.
''' </summary>
Public Module Harness
    Private uiControl As Control
    Private unit As Process
    Public unitLog As New List(Of String)

    Public ReadOnly Property devicesFile As String
        Get
            Return Path.Combine(Path.GetTempPath(), "SWMx-hid-devices.txt")
        End Get
    End Property

    Public Function OnUi(Of T)(ByVal f As Func(Of T)) As T
        If uiControl Is Nothing Then
            Dim ready As New ManualResetEvent(False)
            Dim ui As New Thread(Sub()
                                     uiControl = New Control()
                                     uiControl.CreateControl()
                                     Dim handle As IntPtr = uiControl.Handle
                                     ready.Set()
                                     Application.Run()
                                 End Sub)
            ui.SetApartmentState(ApartmentState.STA)
            ui.IsBackground = True
            ui.Start()
            ready.WaitOne()
        End If
        Dim pending As IAsyncResult = uiControl.BeginInvoke(f)
        If Not pending.AsyncWaitHandle.WaitOne(30000) Then Throw New TimeoutException("the program's UI thread does not answer")
        Return CType(uiControl.EndInvoke(pending), T)
    End Function

    ''' <summary>
    ''' Queues the action on the UI thread and returns at once: for what opens a modal window.
    ''' </summary>
    Public Sub OnUiLater(ByVal action As Action)
        OnUi(Function() uiControl.BeginInvoke(action))
    End Sub

    Public Sub OnUi(ByVal action As Action)
        OnUi(Function()
                 action()
                 Return True
             End Function)
    End Sub

    ''' <summary>
    ''' A window's control by name, for the ones that the window keeps private.
    ''' </summary>
    Public Function Ctl(ByVal form As Form, ByVal name As String) As Control
        Return form.Controls.Find(name, True)(0)
    End Function

    ''' <summary>
    ''' A user's click on a control (a check box checks itself), on the UI thread.
    ''' </summary>
    Public Sub UserClick(ByVal control As Func(Of Control))
        OnUi(Sub()
                 Dim target As Control = control()
                 target.GetType().GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {EventArgs.Empty})
             End Sub)
    End Sub

    ''' <summary>
    ''' True once the window manager has taken the window and the window system shows it where the
    ''' program's Location says (and at the place, when one is given). Mono sets Location at once on
    ''' a move, and reads the place back from the window system at the window's next event, so a
    ''' move that the window manager has not made yet can still be undone there.
    ''' </summary>
    Public Function Placed(ByVal window As Func(Of Form), Optional ByVal place As Point? = Nothing) As Boolean
        Return OnUi(Function()
                        Dim form As Form = window()
                        Dim forms As Assembly = GetType(Form).Assembly
                        Dim hwnd As Object = forms.GetType("System.Windows.Forms.Hwnd").GetMethod("ObjectFromHandle").Invoke(Nothing, {form.Handle})
                        If Not CBool(hwnd.GetType().GetProperty("Reparented").GetValue(hwnd)) Then Return False
                        Dim shown As Object = forms.GetType("System.Windows.Forms.XplatUIX11").GetMethod("GetTopLevelWindowLocation", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, {hwnd})
                        Return CType(shown, Point) = form.Location And form.Location = place.GetValueOrDefault(form.Location)
                    End Function)
    End Function

    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal ms As Integer = 8000) As Boolean
        Dim until As Date = Date.Now.AddMilliseconds(ms)
        While Date.Now < until
            If condition() Then Return True
            Thread.Sleep(50)
        End While
        Return condition()
    End Function

    ''' <summary>
    ''' The open message boxes with the caption.
    ''' </summary>
    Public Function Boxes(ByVal caption As String) As Form()
        Return OnUi(Function() Application.OpenForms.Cast(Of Form).Where(Function(f) f.Text = caption).ToArray())
    End Function

    ''' <summary>
    ''' Waits for a message box with the caption and clicks its button with the text.
    ''' </summary>
    Public Sub Answer(ByVal caption As String, ByVal button As String)
        Assert.True(WaitFor(Function() Boxes(caption).Any()), caption)
        Dim box As Form = Boxes(caption).Last()
        OnUi(Sub() CType(box.Controls.Cast(Of Control).First(Function(c) c.Text = button), Button).PerformClick())
    End Sub

    ''' <summary>
    ''' Starts the unit stand-in with fresh memory; args are its unit ID, firmware and TFT mode.
    ''' </summary>
    Public Sub StartUnit(ByVal ParamArray args() As String)
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        While Not Directory.Exists(Path.Combine(root, "stubs"))
            root = Path.GetDirectoryName(root.TrimEnd("/"c))
        End While
        File.Delete(Path.Combine(Path.GetTempPath(), "SWMx-unit-state.txt"))
        File.Delete(devicesFile)
        SyncLock unitLog
            unitLog.Clear()
        End SyncLock

        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(root, "stubs/SWMxUnit/bin/Debug/net48/SWMxUnit.exe") & """ " & String.Join(" ", args))
        info.UseShellExecute = False
        info.RedirectStandardInput = True
        info.RedirectStandardOutput = True
        unit = Process.Start(info)
        AddHandler unit.OutputDataReceived, Sub(sender, e)
                                                If e.Data Is Nothing Then Exit Sub
                                                SyncLock unitLog
                                                    unitLog.Add(e.Data)
                                                End SyncLock
                                            End Sub
        unit.BeginOutputReadLine()
        ' The unit says so once it has published itself whole.
        Assert.True(WaitFor(Function()
                                SyncLock unitLog
                                    Return unitLog.Any(Function(l) l.StartsWith("SWMx unit "))
                                End SyncLock
                            End Function), "the unit stand-in did not start")
    End Sub

    ''' <summary>
    ''' A reading for the unit, such as "A 100 4", or "quit".
    ''' </summary>
    Public Sub Typed(ByVal line As String)
        unit.StandardInput.WriteLine(line)
        unit.StandardInput.Flush()
    End Sub

    Public Sub StopUnit()
        If unit Is Nothing Then Exit Sub
        If Not unit.HasExited Then
            Typed("quit")
            If Not unit.WaitForExit(5000) Then unit.Kill()
        End If
        unit = Nothing
        File.Delete(devicesFile)
    End Sub

    ''' <summary>
    ''' True once the unit has logged the command (the text before " -> ").
    ''' </summary>
    Public Function UnitGot(ByVal command As String) As Boolean
        Return WaitFor(Function()
                           SyncLock unitLog
                               Return unitLog.Any(Function(l) l.StartsWith(command & " ->"))
                           End SyncLock
                       End Function, 3000)
    End Function

    ''' <summary>
    ''' Starts the program from frmMain with the settings as given (none: the defaults).
    ''' </summary>
    Public Sub StartProgram()
        OnUi(Sub() My.Forms.frmMain.Show())
    End Sub

    ''' <summary>
    ''' Starts the program without waiting for the connection dialog, which stays open when no
    ''' unit is found.
    ''' </summary>
    Public Sub StartProgramLater()
        OnUiLater(Sub() My.Forms.frmMain.Show())
    End Sub


    ''' <summary>
    ''' Closes the program as its Exit does, then drops every window, so the next start is fresh.
    ''' </summary>
    Public Sub StopProgram()
        ' Mono's modal loops check for their closed window only after a dispatched message, and the
        ' test's calls are not dispatched: the innermost dialog is closed and the windows repainted
        ' until every ShowDialog has returned.
        Assert.True(WaitFor(Function() OnUi(Function()
                                                Dim dialog As Form = runningDialog()
                                                If dialog IsNot Nothing Then dialog.Close()
                                                For Each form As Form In Application.OpenForms
                                                    form.Invalidate()
                                                Next
                                                Return dialog Is Nothing
                                            End Function)), "a dialog does not close")
        OnUi(Sub()
                 Dim forms As Object = My.Forms
                 If My.Forms.m_frmMain IsNot Nothing Then My.Forms.frmMain.Close()
                 For Each field As FieldInfo In forms.GetType().GetFields()
                     Dim form As Form = TryCast(field.GetValue(forms), Form)
                     If form IsNot Nothing Then
                         stopTimers(form)
                         form.Dispose()
                     End If
                     field.SetValue(forms, Nothing)
                 Next
                 ' The program's module keeps the client list, which a new process would start without.
                 clientIpList = New clientList
             End Sub)
    End Sub

    ''' <summary>
    ''' The window of the innermost ShowDialog still running on the UI thread, which Mono keeps as
    ''' the thread's application context; Nothing in the harness's own loop.
    ''' </summary>
    Private Function runningDialog() As Form
        Dim thread As Type = GetType(Application).GetNestedType("MWFThread", BindingFlags.NonPublic)
        Dim current As Object = thread.GetProperty("Current", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(Nothing)
        Dim context As ApplicationContext = CType(thread.GetProperty("Context", BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(current), ApplicationContext)
        Return If(context Is Nothing, Nothing, context.MainForm)
    End Function

    ''' <summary>
    ''' The meter panels keep redraw timers of their own, which a disposed panel must not get.
    ''' </summary>
    Public Sub stopTimers(ByVal control As Control)
        For Each field As FieldInfo In control.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            Dim timer As Windows.Forms.Timer = TryCast(field.GetValue(control), Windows.Forms.Timer)
            If timer IsNot Nothing Then timer.Dispose()
        Next
        For Each child As Control In control.Controls
            stopTimers(child)
        Next
    End Sub

    Public Sub ClearSettings()
        reg.registryKeyValue = "Software\BrareVik\SWM\"
        reg.registryDelete(Nothing, Nothing)
    End Sub
End Module

''' <summary>
''' Each test starts from default settings and ends with the program and the unit stopped.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Public Sub New()
        ClearSettings()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        StopProgram()
        StopUnit()
        Log.flagDebug = False
    End Sub
End Class
