<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDialog
	Inherits System.Windows.Forms.Form

	'Form は dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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

	Friend WithEvents _L_Dlg As System.Windows.Forms.Label
	Friend WithEvents _Tim_Disp_Dlg As System.Timers.Timer

	'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
	'Windows フォーム デザイナーを使用して変更できます。  
	'コード エディターを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormDialog))
		Me._L_Dlg = New System.Windows.Forms.Label()
		Me._Tim_Disp_Dlg = New System.Timers.Timer()
		CType(Me._Tim_Disp_Dlg, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'_L_Dlg
		'
		Me._L_Dlg.AutoSize = True
		Me._L_Dlg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
		Me._L_Dlg.Dock = System.Windows.Forms.DockStyle.Fill
		Me._L_Dlg.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._L_Dlg.Location = New System.Drawing.Point(0, 0)
		Me._L_Dlg.Margin = New System.Windows.Forms.Padding(0)
		Me._L_Dlg.Name = "_L_Dlg"
		Me._L_Dlg.Size = New System.Drawing.Size(129, 35)
		Me._L_Dlg.TabIndex = 0
		Me._L_Dlg.Text = "123456"
		'
		'_Tim_Disp_Dlg
		'
		Me._Tim_Disp_Dlg.SynchronizingObject = Me
		'
		'FormDialog
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.AutoSize = True
		Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.BackColor = System.Drawing.Color.Fuchsia
		Me.ClientSize = New System.Drawing.Size(108, 22)
		Me.ControlBox = False
		Me.Controls.Add(Me._L_Dlg)
		Me.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormDialog"
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.TopMost = True
		Me.TransparencyKey = System.Drawing.Color.Fuchsia
		CType(Me._Tim_Disp_Dlg, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
End Class
