<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FoYubin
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
		Me.LST_List = New System.Windows.Forms.ListBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.BTN_Cancel = New System.Windows.Forms.Button()
		Me.BTN_Ok = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'LST_List
		'
		Me.LST_List.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.LST_List.FormattingEnabled = True
		Me.LST_List.ItemHeight = 16
		Me.LST_List.Location = New System.Drawing.Point(12, 29)
		Me.LST_List.Name = "LST_List"
		Me.LST_List.Size = New System.Drawing.Size(632, 260)
		Me.LST_List.TabIndex = 0
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label1.Location = New System.Drawing.Point(12, 9)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(184, 16)
		Me.Label1.TabIndex = 1
		Me.Label1.Text = "住所を選択して下さい。"
		'
		'BTN_Cancel
		'
		Me.BTN_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.BTN_Cancel.AutoSize = True
		Me.BTN_Cancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.BTN_Cancel.Location = New System.Drawing.Point(80, 295)
		Me.BTN_Cancel.Name = "BTN_Cancel"
		Me.BTN_Cancel.Size = New System.Drawing.Size(97, 26)
		Me.BTN_Cancel.TabIndex = 23
		Me.BTN_Cancel.Text = "キャンセル"
		Me.BTN_Cancel.UseVisualStyleBackColor = True
		'
		'BTN_Ok
		'
		Me.BTN_Ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.BTN_Ok.AutoSize = True
		Me.BTN_Ok.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.BTN_Ok.Location = New System.Drawing.Point(12, 295)
		Me.BTN_Ok.Name = "BTN_Ok"
		Me.BTN_Ok.Size = New System.Drawing.Size(62, 26)
		Me.BTN_Ok.TabIndex = 22
		Me.BTN_Ok.Text = "選択"
		Me.BTN_Ok.UseVisualStyleBackColor = True
		'
		'FoYubin
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(656, 333)
		Me.Controls.Add(Me.BTN_Cancel)
		Me.Controls.Add(Me.BTN_Ok)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.LST_List)
		Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.Name = "FoYubin"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "住所選択"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents LST_List As System.Windows.Forms.ListBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents BTN_Cancel As Button
	Friend WithEvents BTN_Ok As Button
End Class
