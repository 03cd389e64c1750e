<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormHelp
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
        Me.LabelHelp = New System.Windows.Forms.Label()
        Me.But_Close = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LabelHelp
        '
        Me.LabelHelp.Location = New System.Drawing.Point(12, 12)
        Me.LabelHelp.Name = "LabelHelp"
        Me.LabelHelp.Size = New System.Drawing.Size(270, 280)
        Me.LabelHelp.TabIndex = 0
        Me.LabelHelp.Text = "JTDX や WSJT-X は、PC の画面電源が OFF になると音声出力が停止し、PTT は入っても送信が継続されない場合があります。" &
        "送信が止まると、ソフトの再起動やコールサイン等の再設定が必要となり、運用が中断されてしまいます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) &
        "本ツールは、画面電源が OFF にならないよう制御することで、この送信停止を防止するためのものです。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) &
        "開始：監視を開始します。チェックしたプログラムが起動している間は、画面の電源を OFF にしません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) &
        "停止：監視を停止します。設定内容は終了時に（Kankyou.txt）へ保存します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) &
        "ＪＴＤＸ／WSJT：JTDX／WSJT-X が起動している間、画面の電源が OFF にならないように制御します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) &
        "チェック間隔（秒）：JTDX / WSJT-X の起動状態を確認する間隔です。短くすると反応が早くなります。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) &
        "□ 表示／レ 非表示：起動時の画面表示を切り替えます。□＝画面を表示、レ＝タスクトレイのみ表示。"
        '
        'But_Close
        '
        Me.But_Close.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.But_Close.Location = New System.Drawing.Point(113, 300)
        Me.But_Close.Name = "But_Close"
        Me.But_Close.Size = New System.Drawing.Size(67, 29)
        Me.But_Close.TabIndex = 1
        Me.But_Close.Text = "閉じる"
        Me.But_Close.UseVisualStyleBackColor = False
        '
        'FormHelp
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(294, 341)
        Me.Controls.Add(Me.But_Close)
        Me.Controls.Add(Me.LabelHelp)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormHelp"
        Me.ShowInTaskbar = False
        Me.Text = "LanlaTix HELP"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LabelHelp As Label
    Friend WithEvents But_Close As Button
End Class
