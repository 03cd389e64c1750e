<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Main
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.But_Start = New System.Windows.Forms.Button()
        Me.Check_Jtdx = New System.Windows.Forms.CheckBox()
        Me.Check_Wsjt = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Check_Disp = New System.Windows.Forms.CheckBox()
        Me.But_Stop = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.But_HELP = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelVersion = New System.Windows.Forms.Label()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'But_Start
        '
        Me.But_Start.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.But_Start.Location = New System.Drawing.Point(12, 37)
        Me.But_Start.Name = "But_Start"
        Me.But_Start.Size = New System.Drawing.Size(68, 38)
        Me.But_Start.TabIndex = 0
        Me.But_Start.Text = "開　始"
        Me.ToolTip1.SetToolTip(Me.But_Start, "監視を開始します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "対象アプリが起動中は画面の電源 OFF を防止しま" &
        "す。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ディスプレーがウインドウで「オフ」と" &
        "している場合でもそれを回避します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "右のチェックボタンが選択されているプログラムが起動されてい" &
        "る場合は、ＯＦＦとしません。")
        Me.But_Start.UseVisualStyleBackColor = False
        '
        'Check_Jtdx
        '
        Me.Check_Jtdx.AutoSize = True
        Me.Check_Jtdx.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check_Jtdx.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Check_Jtdx.Location = New System.Drawing.Point(102, 39)
        Me.Check_Jtdx.Name = "Check_Jtdx"
        Me.Check_Jtdx.Size = New System.Drawing.Size(64, 17)
        Me.Check_Jtdx.TabIndex = 1
        Me.Check_Jtdx.Text = "ＪＴＤＸ"
        Me.ToolTip1.SetToolTip(Me.Check_Jtdx, "JTDX が起動している間、画面の電源が OFF にならないように制御します。")
        Me.Check_Jtdx.UseVisualStyleBackColor = False
        '
        'Check_Wsjt
        '
        Me.Check_Wsjt.AutoSize = True
        Me.Check_Wsjt.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Check_Wsjt.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Check_Wsjt.Location = New System.Drawing.Point(184, 39)
        Me.Check_Wsjt.Name = "Check_Wsjt"
        Me.Check_Wsjt.Size = New System.Drawing.Size(63, 17)
        Me.Check_Wsjt.TabIndex = 2
        Me.Check_Wsjt.Text = "WSJT"
        Me.ToolTip1.SetToolTip(Me.Check_Wsjt, "WSJT-X が起動している間、画面の電源が OFF にならないように制御します。")
        Me.Check_Wsjt.UseVisualStyleBackColor = False
        '
        'Check_Disp
        '
        Me.Check_Disp.AutoSize = True
        Me.Check_Disp.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Check_Disp.Location = New System.Drawing.Point(102, 95)
        Me.Check_Disp.Name = "Check_Disp"
        Me.Check_Disp.Size = New System.Drawing.Size(15, 14)
        Me.Check_Disp.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.Check_Disp, "起動時の画面表示を切り替えます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　□＝画面を表示、" & Global.Microsoft.VisualBasic.ChrW(13) &
        Global.Microsoft.VisualBasic.ChrW(10) & "　レ＝タスクトレイのみ表示。")
        Me.Check_Disp.UseVisualStyleBackColor = True
        '
        'But_Stop
        '
        Me.But_Stop.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.But_Stop.Location = New System.Drawing.Point(12, 81)
        Me.But_Stop.Name = "But_Stop"
        Me.But_Stop.Size = New System.Drawing.Size(67, 29)
        Me.But_Stop.TabIndex = 4
        Me.But_Stop.Text = "停　止"
        Me.ToolTip1.SetToolTip(Me.But_Stop, "監視を停止し、設定内容を（Kankyou.txt）へ保存して終了します。")
        Me.But_Stop.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(17, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Label2"
        Me.ToolTip1.SetToolTip(Me.Label2, "現在の監視状態を表示します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "対象アプリ起動中は画面の電源 OFF を防止し" &
        "ます。")
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.NumericUpDown1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NumericUpDown1.Location = New System.Drawing.Point(102, 63)
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown1.TabIndex = 6
        Me.NumericUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.NumericUpDown1, "JTDX / WSJT-X の起動状態を確認する間隔です（秒）。" & Global.Microsoft.VisualBasic.ChrW(10) & "短くすると反応が早くなります。")
        Me.NumericUpDown1.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'But_HELP
        '
        Me.But_HELP.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.But_HELP.Location = New System.Drawing.Point(368, 13)
        Me.But_HELP.Name = "But_HELP"
        Me.But_HELP.Size = New System.Drawing.Size(67, 29)
        Me.But_HELP.TabIndex = 11
        Me.But_HELP.Text = "HELP"
        Me.ToolTip1.SetToolTip(Me.But_HELP, "JTDX や WSJT-X は、PC の画面電源が OFF になると音声出力が停止し、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "PTT は入っても送" &
        "信が継続されない場合があります。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "送信が止まると、ソフトの再起動やコールサイン等の再設定が必要となり、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "運用が中断されてし" &
        "まいます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "本ツールは、画面電源が OFF にならないよう制御するこ" &
        "とで、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "この送信停止を防止するためのものです。")
        Me.But_HELP.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 5000
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Text = "NotifyIcon1"
        Me.NotifyIcon1.Visible = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(167, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(193, 12)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "ＪＴＤＸ等起動状態チェック間隔（秒）"
        '
        'LabelVersion
        '
        Me.LabelVersion.AutoSize = True
        Me.LabelVersion.Location = New System.Drawing.Point(366, 102)
        Me.LabelVersion.Name = "LabelVersion"
        Me.LabelVersion.Size = New System.Drawing.Size(75, 12)
        Me.LabelVersion.TabIndex = 12
        Me.LabelVersion.Text = "Ver 20251222"
        '
        'Main
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(472, 123)
        Me.Controls.Add(Me.LabelVersion)
        Me.Controls.Add(Me.But_HELP)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Check_Disp)
        Me.Controls.Add(Me.NumericUpDown1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.But_Stop)
        Me.Controls.Add(Me.Check_Wsjt)
        Me.Controls.Add(Me.Check_Jtdx)
        Me.Controls.Add(Me.But_Start)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Main"
        Me.Text = "LanlaTix"
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents But_Start As Button
    Friend WithEvents Check_Jtdx As CheckBox
    Friend WithEvents Check_Wsjt As CheckBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Timer1 As Timer
    Friend WithEvents But_Stop As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents NotifyIcon1 As NotifyIcon
    Friend WithEvents Check_Disp As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents But_HELP As Button
    Friend WithEvents LabelVersion As Label
End Class
