<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FoData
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
		Me.BTN_Save = New System.Windows.Forms.Button()
		Me.BTN_Restore = New System.Windows.Forms.Button()
		Me.BTN_End = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		'
		'BTN_Save
		'
		Me.BTN_Save.Location = New System.Drawing.Point(12, 12)
		Me.BTN_Save.Name = "BTN_Save"
		Me.BTN_Save.Size = New System.Drawing.Size(120, 40)
		Me.BTN_Save.TabIndex = 0
		Me.BTN_Save.Text = "保存"
		Me.BTN_Save.UseVisualStyleBackColor = True
		'
		'BTN_Restore
		'
		Me.BTN_Restore.Location = New System.Drawing.Point(138, 12)
		Me.BTN_Restore.Name = "BTN_Restore"
		Me.BTN_Restore.Size = New System.Drawing.Size(120, 40)
		Me.BTN_Restore.TabIndex = 1
		Me.BTN_Restore.Text = "復元"
		Me.BTN_Restore.UseVisualStyleBackColor = True
		'
		'BTN_End
		'
		Me.BTN_End.Location = New System.Drawing.Point(264, 12)
		Me.BTN_End.Name = "BTN_End"
		Me.BTN_End.Size = New System.Drawing.Size(120, 40)
		Me.BTN_End.TabIndex = 2
		Me.BTN_End.Text = "終了"
		Me.BTN_End.UseVisualStyleBackColor = True
		'
		'FoData
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(396, 64)
		Me.Controls.Add(Me.BTN_End)
		Me.Controls.Add(Me.BTN_Restore)
		Me.Controls.Add(Me.BTN_Save)
		Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.Name = "FoData"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "データ保存／復元"
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents BTN_Save As Button
	Friend WithEvents BTN_Restore As Button
	Friend WithEvents BTN_End As Button
End Class
