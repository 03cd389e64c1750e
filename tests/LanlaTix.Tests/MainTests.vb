Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices

' Each test opens the real main window as Program.Main does. They share the settings file in the
' current folder, so they stay in this one class, which xunit runs one test at a time.
Public Class MainTests
    Implements IDisposable

    ''' <summary>
    ''' SetThreadExecutionState returns the flags that were in force before the call, so the tests
    ''' pass the flags they expect and compare the return value: this reads back what Main's timer
    ''' tick last set on this thread, and a passing check leaves that state unchanged.
    ''' </summary>
    <DllImport("kernel32.dll")>
    Private Shared Function SetThreadExecutionState(ByVal esFlags As UInteger) As UInteger
    End Function

    ''' <summary>
    ''' The tick is expected to set ES_CONTINUOUS with ES_DISPLAY_REQUIRED while a checked target
    ''' runs, and ES_CONTINUOUS alone once monitoring finds nothing or stops.
    ''' </summary>
    Private Const ES_CONTINUOUS As UInteger = &H80000000UI
    Private Const ES_DISPLAY_REQUIRED As UInteger = &H2
    ''' <summary>
    ''' Deleted before and after every test, so each test starts from Main's defaults unless it
    ''' writes this file itself.
    ''' </summary>
    Private Const SettingPath As String = "C:\LanlaTix\Kankyou.txt"
    ''' <summary>
    ''' Label2 texts the tick writes; tests poll for them to learn which branch the latest tick
    ''' took.
    ''' </summary>
    Private Const Running As String = "対象稼働中 → ディスプレイON維持"
    Private Const Stopped As String = "対象停止中 → 通常節電へ"

    ''' <summary>
    ''' Only the most recent window is kept here, so a test that opens several closes the earlier
    ''' ones itself.
    ''' </summary>
    Private Window As Main

    Public Sub New()
        ' Relative paths such as the icon files resolve against the build output folder.
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        ' xunit builds a new instance for every test, so this runs before each one.
        File.Delete(SettingPath)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The exit menu item may already have disposed the window.
        If Window IsNot Nothing AndAlso Not Window.IsDisposed Then Window.Close()
        File.Delete(SettingPath)
    End Sub

    Private Function OpenMain() As Main
        Window = New Main()
        Window.Show()
        Application.DoEvents()
        Return Window
    End Function

    ''' <summary>
    ''' Polls while pumping messages so that timers and handlers on this thread keep running. It
    ''' returns False after 10 seconds instead of hanging, and callers pass that result to
    ''' Assert.True.
    ''' </summary>
    Private Shared Function WaitFor(condition As Func(Of Boolean)) As Boolean
        Dim watch = Stopwatch.StartNew()
        Do Until condition()
            If watch.ElapsedMilliseconds > 10000 Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    ' Lets the window manager carry out a window state change and Mono read it back.
    Private Shared Sub Settle()
        Dim watch = Stopwatch.StartNew()
        ' Waits 300 ms through WaitFor rather than sleeping, so messages are still pumped during
        ' the pause.
        WaitFor(Function() watch.ElapsedMilliseconds >= 300)
    End Sub

    Private Shared Sub CallHidden(target As Object, declaredBy As Type, name As String, argument As Object)
        ' Reaches protected members such as WndProc, OnClick and OnMouseClick that have no public
        ' trigger; a wrong name makes GetMethod return Nothing and the call throw.
        declaredBy.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {argument})
    End Sub

    Private Shared Function Pixel(icon As Icon) As Integer
        ' Icons count as the same when the pixel at (16,16) has equal ARGB; this is how the on and
        ' off tray icons are told apart.
        Return icon.ToBitmap().GetPixel(16, 16).ToArgb()
    End Function

    ' A copy of sleep named jtdx, which Timer1_Tick finds by that name.
    Private Shared Function StartTarget() As Process
        Dim exe = Path.Combine(Path.GetTempPath(), "jtdx")
        ' Overwrites any copy left by an earlier run; the argument 60 keeps the process alive for
        ' a minute, longer than a test's waits.
        File.Copy("/bin/sleep", exe, True)
        Return Process.Start(exe, "60")
    End Function

    ' Opens the window and starts monitoring jtdx each second, until a tick sees the target running.
    Private Function MonitorRunningTarget() As Main
        Dim f = OpenMain()
        f.Check_Jtdx.Checked = True
        ' A value of 1 gives a 1000 ms interval, so a tick comes soon after Start.
        f.NumericUpDown1.Value = 1
        f.But_Start.PerformClick()
        Assert.True(WaitFor(Function() f.Label2.Text = Running))
        Return f
    End Function

    Private Shared Function MenuTexts(f As Main) As String()
        Return f.NotifyIcon1.ContextMenuStrip.Items.Cast(Of ToolStripItem)().Select(Function(i) i.Text).ToArray()
    End Function

    <Fact>
    Public Sub Start_LoadSetsTitleVersionTrayIconAndMenu()
        Dim f = OpenMain()
        Assert.Equal("LanlaTix", f.Text)
        Assert.Equal("Ver 20251222", f.LabelVersion.Text)
        Assert.Equal("LanlaTix", f.NotifyIcon1.Text)
        ' No monitoring has run yet, so the tray shows the off icon.
        Assert.Equal(Pixel(New Icon("LanlaTix_off.ico")), Pixel(f.NotifyIcon1.Icon))
        Assert.Equal(New String() {"表示", "終了"}, MenuTexts(f))
    End Sub

    <Fact>
    Public Sub RestoreMessage_BringsMinimizedWindowBack()
        Dim f = OpenMain()
        f.WindowState = FormWindowState.Minimized
        Settle()
        ' Confirms the minimize took effect first, so the later Normal state can only come from
        ' the message.
        Assert.Equal(FormWindowState.Minimized, f.WindowState)
        ' &H401 is WM_USER + 1, passed straight to WndProc so it is handled synchronously.
        CallHidden(f, GetType(Main), "WndProc", Message.Create(f.Handle, &H401, IntPtr.Zero, IntPtr.Zero))
        Settle()
        Assert.Equal(FormWindowState.Normal, f.WindowState)
    End Sub

    <Fact>
    Public Sub StartButton_RunsTimerAtIntervalAndMinimizes()
        Dim f = OpenMain()
        f.NumericUpDown1.Value = 1
        ' Stepping down from 1 must still leave a 1000 ms interval, so one second is the lowest
        ' setting.
        f.NumericUpDown1.DownButton()
        f.But_Start.PerformClick()
        Assert.Equal(1000, f.Timer1.Interval)

        ' A second Start while running rereads the value: 3 gives 3 × 1000 = 3000 ms.
        f.NumericUpDown1.Value = 3
        f.But_Start.PerformClick()
        Assert.True(f.Timer1.Enabled)
        Assert.Equal(3000, f.Timer1.Interval)
        Assert.Equal("監視開始", f.Label2.Text)
        Settle()
        Assert.Equal(FormWindowState.Minimized, f.WindowState)
        Assert.Equal("監視実行中", f.But_Start.Text)
    End Sub

    <Fact>
    Public Sub Tick_KeepsDisplayOnOnlyWhileACheckedTargetRuns()
        Dim target = StartTarget()
        Try
            Dim f = MonitorRunningTarget()
            Assert.Equal(ES_CONTINUOUS Or ES_DISPLAY_REQUIRED, SetThreadExecutionState(ES_CONTINUOUS Or ES_DISPLAY_REQUIRED))
            Assert.Equal(Pixel(New Icon("LanlaTix.ico")), Pixel(f.NotifyIcon1.Icon))

            ' With no target checked, the next tick must report stopped even though the process is
            ' still running.
            f.Check_Jtdx.Checked = False
            Assert.True(WaitFor(Function() f.Label2.Text = Stopped))
            Assert.Equal(ES_CONTINUOUS, SetThreadExecutionState(ES_CONTINUOUS))

            f.Check_Jtdx.Checked = True
            Assert.True(WaitFor(Function() f.Label2.Text = Running))
            target.Kill()
            ' Ensures the process is gone before waiting on the tick, so the tick cannot still see
            ' it.
            target.WaitForExit()
            Assert.True(WaitFor(Function() f.Label2.Text = Stopped))
            Assert.Equal(ES_CONTINUOUS, SetThreadExecutionState(ES_CONTINUOUS))
            Assert.Equal(Pixel(New Icon("LanlaTix_off.ico")), Pixel(f.NotifyIcon1.Icon))
        Finally
            ' Stops the sleep copy if an assertion failed before Kill was reached.
            If Not target.HasExited Then target.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub StopButton_StopsTimerClearsDisplayAndShowsWindow()
        Dim target = StartTarget()
        Try
            Dim f = MonitorRunningTarget()
            f.But_Stop.PerformClick()
            Assert.False(f.Timer1.Enabled)
            Assert.Equal("監視停止", f.Label2.Text)
            Assert.Equal(ES_CONTINUOUS, SetThreadExecutionState(ES_CONTINUOUS))
            Settle()
            Assert.Equal(FormWindowState.Normal, f.WindowState)
        Finally
            target.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub DispToggle_FlipsTextAndSavesSetting()
        Dim f = OpenMain()
        ' Each click flips the text and writes the setting file at once; the two texts alternate.
        CallHidden(f.Check_Disp, GetType(Control), "OnClick", EventArgs.Empty)
        Assert.Equal("レ 非表示", f.Check_Disp.Text)
        Assert.Contains("Disp=OFF", File.ReadAllLines(SettingPath))
        CallHidden(f.Check_Disp, GetType(Control), "OnClick", EventArgs.Empty)
        Assert.Equal("□ 表示", f.Check_Disp.Text)
        Assert.Contains("Disp=ON", File.ReadAllLines(SettingPath))
    End Sub

    <Fact>
    Public Sub Tray_LeftClickAndShowRestore_ExitClosesAndSaves()
        Dim f = OpenMain()
        f.WindowState = FormWindowState.Minimized
        Settle()
        ' A right click must leave the window minimized, and only a left click restores it.
        CallHidden(f.NotifyIcon1, GetType(NotifyIcon), "OnMouseClick", New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0))
        Settle()
        Assert.Equal(FormWindowState.Minimized, f.WindowState)
        CallHidden(f.NotifyIcon1, GetType(NotifyIcon), "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Settle()
        Assert.Equal(FormWindowState.Normal, f.WindowState)

        f.WindowState = FormWindowState.Minimized
        Settle()
        ' Items(0) is the show entry and Items(1) is exit, in the order checked in the load test.
        f.NotifyIcon1.ContextMenuStrip.Items(0).PerformClick()
        Settle()
        Assert.Equal(FormWindowState.Normal, f.WindowState)

        ' Exit must write the current check states to the file before the form is disposed.
        f.Check_Jtdx.Checked = True
        f.NotifyIcon1.ContextMenuStrip.Items(1).PerformClick()
        Assert.True(f.IsDisposed)
        Assert.Contains("Jtdx=ON", File.ReadAllLines(SettingPath))
    End Sub

    <Fact>
    Public Sub Settings_FileGivesStartState_OffScreenOrNoFileKeepsDefaults()
        ' One Key=Value entry per line.
        File.WriteAllLines(SettingPath, {"Disp=OFF", "Jtdx=ON", "Wsjt=OFF", "Interval=7", "PosX=100", "PosY=80"})
        Dim f = OpenMain()
        Assert.True(f.Check_Jtdx.Checked)
        Assert.False(f.Check_Wsjt.Checked)
        Assert.Equal(7D, f.NumericUpDown1.Value)
        Assert.Equal("レ 非表示", f.Check_Disp.Text)
        Assert.Equal(New Point(100, 80), f.Location)
        f.Close()

        ' An X position beyond every screen makes Main ignore the saved position and use the
        ' default location.
        File.WriteAllLines(SettingPath, {"PosX=99999", "PosY=80"})
        f = OpenMain()
        Assert.Equal(FormStartPosition.WindowsDefaultLocation, f.StartPosition)
        Assert.NotEqual(99999, f.Left)
        f.Close()

        File.Delete(SettingPath)
        f = OpenMain()
        Assert.False(f.Check_Jtdx.Checked)
        Assert.False(f.Check_Wsjt.Checked)
        Assert.Equal(5D, f.NumericUpDown1.Value)
        Assert.Equal("", f.Check_Disp.Text)
    End Sub

    <Fact>
    Public Sub Help_OpensFormHelpCentredOverMain()
        Dim f = OpenMain()
        Dim help As FormHelp = Nothing
        Dim helpBounds As Rectangle
        Dim ticks = 0
        Dim leftOpen = False
        ' PerformClick on But_HELP returns only once the dialog closes, so this timer, ticking
        ' inside the dialog's message loop, captures the dialog and its bounds and presses its
        ' close button. If the dialog is still open after about 50 ticks (5 s), it is disposed and
        ' leftOpen is set, so the test fails instead of hanging.
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    ticks += 1
                                    Dim shown = Application.OpenForms.OfType(Of FormHelp)().FirstOrDefault()
                                    If shown Is Nothing Then Return
                                    If help Is Nothing Then
                                        help = shown
                                        helpBounds = shown.Bounds
                                        shown.But_Close.PerformClick()
                                    ElseIf ticks > 50 AndAlso Not leftOpen Then
                                        leftOpen = True
                                        shown.Dispose()
                                    End If
                                End Sub
        closer.Start()
        f.But_HELP.PerformClick()
        closer.Dispose()
        Assert.NotNull(help)
        Assert.False(leftOpen, "the close button left the dialog open")
        ' Centres may differ by one pixel because of integer halving, for example when the two
        ' widths differ by an odd number.
        Assert.InRange(helpBounds.Left + helpBounds.Width \ 2 - (f.Left + f.Width \ 2), -1, 1)
        Assert.InRange(helpBounds.Top + helpBounds.Height \ 2 - (f.Top + f.Height \ 2), -1, 1)
        Assert.Contains("WSJT-X", help.LabelHelp.Text)
    End Sub

End Class
