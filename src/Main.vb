' Keeps the monitor awake while chosen radio programs run, and shows this in a tray icon. Once
' Start is pressed, a timer checks on each tick whether a checked target process ("jtdx" or
' "wsjtx") is running. Each check re-sets the thread execution state, swaps the tray icon and
' shows a balloon tip when the result changes. Stop halts the timer and clears the display
' requirement. Settings live as key=value lines in a fixed text file: they are read during Load,
' written by the Disp toggle and on closing, and every restore path goes through
' RestoreWindowPosition.
Imports System.Runtime.InteropServices

Public Class Main

    <DllImport("kernel32.dll", EntryPoint:="SetThreadExecutionState", SetLastError:=True)>
    Private Shared Function SetThreadExecutionState(ByVal esFlags As UInteger) As UInteger
    End Function

    ''' <summary>
    ''' With ES_CONTINUOUS the flags stay in force until the next call. ES_CONTINUOUS alone
    ''' therefore clears an earlier ES_DISPLAY_REQUIRED.
    ''' </summary>
    Private Const ES_CONTINUOUS As UInteger = &H80000000UI
    Private Const ES_DISPLAY_REQUIRED As UInteger = &H2
    ''' <summary>
    ''' This is a private message number, WM_USER + 1, that WndProc treats as a request to bring the
    ''' window back.
    ''' </summary>
    Private Const WM_RESTORE As Integer = &H401

    ''' <summary>
    ''' Chooses between normal and minimized in ApplyDispSetting and is saved as the Disp key.
    ''' </summary>
    Private DispVisible As Boolean = True
    ''' <summary>
    ''' Holds the previous tick's result so a balloon appears only on a change. Because it starts
    ''' False, the first tick that finds a target notifies.
    ''' </summary>
    Private LastMonitoringState As Boolean = False

    Private Function GetSettingPath() As String
        Return "C:\LanlaTix\Kankyou.txt"
    End Function

    ''' <summary>
    ''' Each setting becomes one key=value line. A minimized form reports off-screen coordinates, so
    ''' the position is written only in the Normal state. In any other state the PosX and PosY keys
    ''' are dropped from the file.
    ''' </summary>
    Private Sub SaveSettings()
        Try
            Dim path = GetSettingPath()

            Dim lines As New List(Of String)
            lines.Add("Disp=" & If(DispVisible, "ON", "OFF"))
            lines.Add("Jtdx=" & If(Check_Jtdx.Checked, "ON", "OFF"))
            lines.Add("Wsjt=" & If(Check_Wsjt.Checked, "ON", "OFF"))
            lines.Add("Interval=" & NumericUpDown1.Value.ToString())

            ' ===== ウィンドウの位置を保存 =====
            If WindowState = FormWindowState.Normal Then
                lines.Add("PosX=" & Me.Left.ToString())
                lines.Add("PosY=" & Me.Top.ToString())
            End If

            ' WriteAllLines does not create C:\LanlaTix. Any failure is swallowed, and the
            ' previous file is left as it was.
            IO.File.WriteAllLines(path, lines)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Lines are matched by prefix and unknown lines are skipped, so a repeated key takes its last
    ''' value. A non-numeric number makes CInt throw, and an Interval outside the NumericUpDown
    ''' range throws on assignment. Either error leaves this method and the Load handler.
    ''' </summary>
    Private Sub LoadSettings()
        Dim path = GetSettingPath()
        If Not IO.File.Exists(path) Then Exit Sub

        Dim lines = IO.File.ReadAllLines(path)

        ' The values are nullable so that a position is applied only when both keys were found.
        Dim posX As Integer? = Nothing
        Dim posY As Integer? = Nothing

        For Each line In lines
            If line.StartsWith("Disp=") Then
                DispVisible = (line.Substring(5) = "ON")
            ElseIf line.StartsWith("Jtdx=") Then
                Check_Jtdx.Checked = (line.Substring(5) = "ON")
            ElseIf line.StartsWith("Wsjt=") Then
                Check_Wsjt.Checked = (line.Substring(5) = "ON")
            ElseIf line.StartsWith("Interval=") Then
                NumericUpDown1.Value = CInt(line.Substring(9))

                ' ===== ウィンドウの位置を復元（瞬間移動なし版） =====
            ElseIf line.StartsWith("PosX=") Then
                posX = CInt(line.Substring(5))
            ElseIf line.StartsWith("PosY=") Then
                posY = CInt(line.Substring(5))
            End If
        Next

        ' The caption follows the loaded value, even though Main_Load later forces the window to
        ' show.
        If DispVisible Then
            Check_Disp.Text = "□ 表示"
        Else
            Check_Disp.Text = "レ 非表示"
        End If

        ' 保存された座標が有効なら復元
        If posX.HasValue AndAlso posY.HasValue Then

            ' 安定した方法：StartPosition を Manual にしてから初回表示前に設定する
            Dim screenRect = Screen.PrimaryScreen.Bounds

            ' 画面外防止
            If posX.Value < screenRect.Left OrElse
           posY.Value < screenRect.Top OrElse
           posX.Value > screenRect.Right OrElse
           posY.Value > screenRect.Bottom Then
                ' Only the primary screen is checked. For example, PosX=-1500 on a monitor to the
                ' left of a primary screen starting at 0 falls back to the default location.
                StartPosition = FormStartPosition.WindowsDefaultLocation
                Exit Sub
            End If

            ' ここがポイント！！ Load 内で設定してから初回表示されるので瞬間移動しない
            StartPosition = FormStartPosition.Manual
            ' Load runs before the first paint, so the form appears straight at the saved point.
            Me.Left = posX.Value
            Me.Top = posY.Value
        End If
    End Sub

    Private Sub Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Text = "LanlaTix"

        LoadSettings()

        NotifyIcon1.Visible = True
        ' The icon path is relative to the working directory, and this call is outside any Try.
        NotifyIcon1.Icon = New Icon("LanlaTix_off.ico")
        NotifyIcon1.Text = "LanlaTix"

        ' クリックイベント追加
        AddHandler NotifyIcon1.MouseClick, AddressOf NotifyIcon_Click

        LabelVersion.Text = "Ver 20251222"

        ' ===== タスクトレイのコンテキストメニュー作成 =====
        Dim menu As New ContextMenuStrip()

        ' 「表示」メニュー
        menu.Items.Add("表示", Nothing, Sub()
                                           RestoreWindowPosition()
                                       End Sub)

        ' 「終了」メニュー
        menu.Items.Add("終了", Nothing, Sub()
                                           ' 通常の終了処理
                                           Me.Close()
                                       End Sub)

        NotifyIcon1.ContextMenuStrip = menu

        ' --- 起動状態とボタン名を統一 ---
        DispVisible = True
        ' Starts shown regardless of the loaded Disp value.
        ApplyDispSetting()
    End Sub

    ' ===== ウィンドウ位置を復元（完全に消えないバージョン） =====
    Private Sub RestoreWindowPosition()
        ' タスクバーを確実に表示
        Me.ShowInTaskbar = True

        ' 最小化状態を解除してから表示
        Me.WindowState = FormWindowState.Normal
        ' WindowState is set before Show, so a minimized form comes back at its normal size.
        Me.Show()
        Me.Activate()
    End Sub

    ' ===== 他アプリからの復元要求を受け取る =====
    Protected Overrides Sub WndProc(ByRef m As Message)
        If m.Msg = WM_RESTORE Then
            RestoreWindowPosition()
        End If
        ' Every message, WM_RESTORE included, still goes on to the base handler.
        MyBase.WndProc(m)
    End Sub


    Private Sub But_Start_Click(sender As Object, e As EventArgs) Handles But_Start.Click
        ' The value is seconds, so 5 becomes 5000 ms. The first check comes one full interval
        ' after Start.
        Timer1.Interval = Convert.ToInt32(NumericUpDown1.Value * 1000)
        Timer1.Start()
        Label2.Text = "監視開始"

        ' 開始時はウィンドウを非表示に
        DispVisible = False
        ApplyDispSetting()

        ' ボタン色や表示の統一
        But_Start.BackColor = Color.Pink
        But_Start.Text = "監視実行中"


        ShowNotify("監視を開始しました")
    End Sub

    ' ===== DispVisible に応じてウィンドウ状態を統一 =====
    Private Sub ApplyDispSetting()
        ' タスクトレイは必ず表示
        NotifyIcon1.Visible = True
        Me.ShowInTaskbar = True

        If DispVisible Then
            ' 表示
            Me.WindowState = FormWindowState.Normal
            Me.Show()
        Else
            ' 非表示
            Me.WindowState = FormWindowState.Minimized
            ' "Hidden" means minimized, not Hide, so the taskbar button stays.
            Me.Show()
        End If
    End Sub


    Private Sub But_Stop_Click(sender As Object, e As EventArgs) Handles But_Stop.Click
        Timer1.Stop()
        ' The next tick no longer comes to clear a display requirement it set, so clear it here.
        SetThreadExecutionState(ES_CONTINUOUS)
        Label2.Text = "監視停止"

        But_Start.BackColor = Color.FromArgb(192, 255, 192)
        But_Start.Text = "開　始"

        ' 停止時は表示
        DispVisible = True
        ApplyDispSetting()

        ShowNotify("監視を停止しました")
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        Dim isMonitoring As Boolean = False

        ' OrElse and AndAlso skip the process lookup for an unchecked target. The names carry no
        ' ".exe".
        If (Check_Jtdx.Checked AndAlso Process.GetProcessesByName("jtdx").Any()) OrElse
           (Check_Wsjt.Checked AndAlso Process.GetProcessesByName("wsjtx").Any()) Then

            isMonitoring = True
            Label2.Text = "対象稼働中 → ディスプレイON維持"
        Else
            Label2.Text = "対象停止中 → 通常節電へ"
        End If

        ' A balloon appears only when the state flips, not on every tick.
        If isMonitoring <> LastMonitoringState Then
            If isMonitoring Then
                ShowNotify("対象アプリ稼働 → ディスプレイON維持")
            Else
                ShowNotify("対象アプリ停止 → 通常節電へ")
            End If
        End If

        LastMonitoringState = isMonitoring

        ' --- ここが重要 ---
        If isMonitoring Then
            ' The state is asserted again on every tick, so a target that exits releases the
            ' display on the next tick.
            SetThreadExecutionState(ES_CONTINUOUS Or ES_DISPLAY_REQUIRED)
        Else
            SetThreadExecutionState(ES_CONTINUOUS)
        End If

        UpdateIcon(isMonitoring)
    End Sub

    Private Sub UpdateIcon(isMonitoring As Boolean)
        Try
            If isMonitoring Then
                ' A missing or bad icon file is ignored, and the previous icon stays.
                NotifyIcon1.Icon = New Icon("LanlaTix.ico")
            Else
                NotifyIcon1.Icon = New Icon("LanlaTix_off.ico")
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' This toggle changes only the flag and its caption, then saves. The window itself changes at
    ''' the next Start, Stop or Load.
    ''' </summary>
    Private Sub Check_Disp_Click(sender As Object, e As EventArgs) Handles Check_Disp.Click
        ' 表示・非表示を切り替え
        DispVisible = Not DispVisible
        If DispVisible Then
            Check_Disp.Text = "□ 表示"
        Else
            Check_Disp.Text = "レ 非表示"
        End If

        SaveSettings()
    End Sub

    ' タスクトレイアイコンの左クリックでウィンドウを表示
    Private Sub NotifyIcon_Click(sender As Object, e As MouseEventArgs)
        ' Right-click is left to the context menu built in Main_Load.
        If e.Button = MouseButtons.Left Then
            ' 左クリックで表示に切り替える
            RestoreWindowPosition()
        End If
    End Sub

    Private Sub ShowNotify(msg As String)
        NotifyIcon1.BalloonTipTitle = "LanlaTix"
        NotifyIcon1.BalloonTipText = msg
        ' 3000 is the timeout in milliseconds.
        NotifyIcon1.ShowBalloonTip(3000)
    End Sub

    Private Sub Main_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' アプリ終了時に設定を保存
        SaveSettings()
        NotifyIcon1.Visible = False
    End Sub

    Private Sub But_HELP_Click(sender As Object, e As EventArgs) Handles But_HELP.Click
        Dim helpForm As New FormHelp()
        ' 親フォームの中央に表示
        helpForm.StartPosition = FormStartPosition.Manual
        ' This centers on the parent with integer division. For example, Left 100, Width 400 and a
        ' 200-wide help form give X = 100 + 100 = 200.
        helpForm.Location = New Point(Me.Left + (Me.Width - helpForm.Width) \ 2,
                                      Me.Top + (Me.Height - helpForm.Height) \ 2)
        helpForm.ShowDialog(Me)
    End Sub

End Class
