<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FoAppSetup
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.RTN_App1 = New System.Windows.Forms.RadioButton()
        Me.BTN_Setup = New System.Windows.Forms.Button()
        Me.BTN_End = New System.Windows.Forms.Button()
        Me.LAB_Msg1 = New System.Windows.Forms.Label()
        Me.LAB_Msg = New System.Windows.Forms.Label()
        Me.TXT_Title = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'RTN_App1
        '
        Me.RTN_App1.AutoSize = True
        Me.RTN_App1.Checked = True
        Me.RTN_App1.Location = New System.Drawing.Point(12, 12)
        Me.RTN_App1.Name = "RTN_App1"
        Me.RTN_App1.Size = New System.Drawing.Size(105, 16)
        Me.RTN_App1.TabIndex = 0
        Me.RTN_App1.TabStop = True
        Me.RTN_App1.Text = "ファイル資産管理"
        Me.RTN_App1.UseVisualStyleBackColor = True
        '
        'BTN_Setup
        '
        Me.BTN_Setup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_Setup.AutoSize = True
        Me.BTN_Setup.Location = New System.Drawing.Point(12, 174)
        Me.BTN_Setup.Name = "BTN_Setup"
        Me.BTN_Setup.Size = New System.Drawing.Size(93, 29)
        Me.BTN_Setup.TabIndex = 1
        Me.BTN_Setup.Text = "セットアップ"
        Me.BTN_Setup.UseVisualStyleBackColor = True
        '
        'BTN_End
        '
        Me.BTN_End.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_End.AutoSize = True
        Me.BTN_End.Location = New System.Drawing.Point(307, 174)
        Me.BTN_End.Name = "BTN_End"
        Me.BTN_End.Size = New System.Drawing.Size(93, 29)
        Me.BTN_End.TabIndex = 2
        Me.BTN_End.Text = "終了"
        Me.BTN_End.UseVisualStyleBackColor = True
        '
        'LAB_Msg1
        '
        Me.LAB_Msg1.Location = New System.Drawing.Point(12, 113)
        Me.LAB_Msg1.Name = "LAB_Msg1"
        Me.LAB_Msg1.Size = New System.Drawing.Size(388, 31)
        Me.LAB_Msg1.TabIndex = 3
        '
        'LAB_Msg
        '
        Me.LAB_Msg.Location = New System.Drawing.Point(10, 65)
        Me.LAB_Msg.Name = "LAB_Msg"
        Me.LAB_Msg.Size = New System.Drawing.Size(388, 79)
        Me.LAB_Msg.TabIndex = 4
        Me.LAB_Msg.Text = "セットアップ後は、ディスクトップより　「ファイル資産管理」　アイコンをクリックして下さい。　" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "また、現在のフォルダ配下　「Fensario」フォルダ内のファイルを任意のフォルダにコピーしても動作」し" &
    "ます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "なお、ライセンスキーは同じものを入力して下さい。"
        '
        'TXT_Title
        '
        Me.TXT_Title.Location = New System.Drawing.Point(231, 11)
        Me.TXT_Title.Name = "TXT_Title"
        Me.TXT_Title.Size = New System.Drawing.Size(167, 19)
        Me.TXT_Title.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(137, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 12)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "表示画面タイトル"
        '
        'FoAppSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(412, 215)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TXT_Title)
        Me.Controls.Add(Me.LAB_Msg)
        Me.Controls.Add(Me.LAB_Msg1)
        Me.Controls.Add(Me.BTN_End)
        Me.Controls.Add(Me.BTN_Setup)
        Me.Controls.Add(Me.RTN_App1)
        Me.Name = "FoAppSetup"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "アプリケーションセットアップ"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RTN_App1 As System.Windows.Forms.RadioButton
    Friend WithEvents BTN_Setup As System.Windows.Forms.Button
    Friend WithEvents BTN_End As System.Windows.Forms.Button
    Friend WithEvents LAB_Msg1 As System.Windows.Forms.Label
    Friend WithEvents LAB_Msg As System.Windows.Forms.Label
    Friend WithEvents TXT_Title As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
