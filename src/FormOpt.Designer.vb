<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormOpt
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormOpt))
        Me._B_Cnl = New System.Windows.Forms.Button
        Me._B_OK = New System.Windows.Forms.Button
        Me._Col_Dlg = New System.Windows.Forms.ColorDialog
        Me._L_03 = New System.Windows.Forms.Label
        Me._P = New System.Windows.Forms.Panel
        Me._GB_Msg = New System.Windows.Forms.GroupBox
        Me._L_Test = New System.Windows.Forms.Label
        Me._P_Dlg = New System.Windows.Forms.Panel
        Me._B_Col_DlgF = New System.Windows.Forms.Button
        Me._B_Col_DlgB = New System.Windows.Forms.Button
        Me._P_Mrq = New System.Windows.Forms.Panel
        Me._P_Style = New System.Windows.Forms.Panel
        Me._ChkB_Ita_Mrq = New System.Windows.Forms.CheckBox
        Me._ChkB_Bold_Mrq = New System.Windows.Forms.CheckBox
        Me._UD_Speed_Mrq = New OzUD.OzUD
        Me._B_Col_Mrq1 = New System.Windows.Forms.Button
        Me._B_Col_Mrq2 = New System.Windows.Forms.Button
        Me._ChkB_Grad_Mrq = New System.Windows.Forms.CheckBox
        Me._UD_Size_Mrq = New OzUD.OzUD
        Me._CbBx_Font_Mrq = New System.Windows.Forms.ComboBox
        Me._L_01 = New System.Windows.Forms.Label
        Me._L_02 = New System.Windows.Forms.Label
        Me._RB_Mrq = New System.Windows.Forms.RadioButton
        Me._RB_Dlg = New System.Windows.Forms.RadioButton
        Me._B_Test = New System.Windows.Forms.Button
        Me._UD_DspTim = New OzUD.OzUD
        Me._L_04 = New System.Windows.Forms.Label
        Me._L_05 = New System.Windows.Forms.Label
        Me._GB_Store = New System.Windows.Forms.GroupBox
        Me._L_Cotion = New System.Windows.Forms.Label
        Me._B_Del_Store = New System.Windows.Forms.Button
        Me._B_Upd_Store = New System.Windows.Forms.Button
        Me._B_Add_Store = New System.Windows.Forms.Button
        Me._TB_Edit_Store = New System.Windows.Forms.TextBox
        Me._LB_Store = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me._Tim_Test = New System.Windows.Forms.Timer(Me.components)
        Me._P.SuspendLayout()
        Me._GB_Msg.SuspendLayout()
        Me._P_Dlg.SuspendLayout()
        Me._P_Mrq.SuspendLayout()
        Me._P_Style.SuspendLayout()
        Me._GB_Store.SuspendLayout()
        Me.SuspendLayout()
        '
        '_B_Cnl
        '
        Me._B_Cnl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Cnl.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Cnl.ForeColor = System.Drawing.Color.Black
        Me._B_Cnl.Location = New System.Drawing.Point(442, 3)
        Me._B_Cnl.Margin = New System.Windows.Forms.Padding(0)
        Me._B_Cnl.Name = "_B_Cnl"
        Me._B_Cnl.Size = New System.Drawing.Size(68, 28)
        Me._B_Cnl.TabIndex = 6
        Me._B_Cnl.Text = "閉じる"
        Me._B_Cnl.UseVisualStyleBackColor = True
        '
        '_B_OK
        '
        Me._B_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_OK.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_OK.ForeColor = System.Drawing.Color.Red
        Me._B_OK.Location = New System.Drawing.Point(370, 3)
        Me._B_OK.Margin = New System.Windows.Forms.Padding(0)
        Me._B_OK.Name = "_B_OK"
        Me._B_OK.Size = New System.Drawing.Size(68, 28)
        Me._B_OK.TabIndex = 5
        Me._B_OK.Text = "OK"
        Me._B_OK.UseVisualStyleBackColor = True
        '
        '_Col_Dlg
        '
        '
        '_L_03
        '
        Me._L_03.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me._L_03.AutoSize = True
        Me._L_03.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me._L_03.Location = New System.Drawing.Point(165, 210)
        Me._L_03.Name = "_L_03"
        Me._L_03.Size = New System.Drawing.Size(17, 12)
        Me._L_03.TabIndex = 60
        Me._L_03.Text = "分"
        '
        '_P
        '
        Me._P.Controls.Add(Me._B_Cnl)
        Me._P.Controls.Add(Me._B_OK)
        Me._P.Dock = System.Windows.Forms.DockStyle.Bottom
        Me._P.Location = New System.Drawing.Point(0, 461)
        Me._P.Name = "_P"
        Me._P.Size = New System.Drawing.Size(514, 34)
        Me._P.TabIndex = 51
        '
        '_GB_Msg
        '
        Me._GB_Msg.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._GB_Msg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._GB_Msg.Controls.Add(Me._L_Test)
        Me._GB_Msg.Controls.Add(Me._P_Dlg)
        Me._GB_Msg.Controls.Add(Me._P_Mrq)
        Me._GB_Msg.Controls.Add(Me._RB_Mrq)
        Me._GB_Msg.Controls.Add(Me._RB_Dlg)
        Me._GB_Msg.Controls.Add(Me._B_Test)
        Me._GB_Msg.Controls.Add(Me._UD_DspTim)
        Me._GB_Msg.Controls.Add(Me._L_04)
        Me._GB_Msg.Controls.Add(Me._L_05)
        Me._GB_Msg.Location = New System.Drawing.Point(9, 5)
        Me._GB_Msg.Name = "_GB_Msg"
        Me._GB_Msg.Size = New System.Drawing.Size(495, 156)
        Me._GB_Msg.TabIndex = 52
        Me._GB_Msg.TabStop = False
        Me._GB_Msg.Text = "メッセージ"
        '
        '_L_Test
        '
        Me._L_Test.AutoSize = True
        Me._L_Test.Location = New System.Drawing.Point(380, 134)
        Me._L_Test.Name = "_L_Test"
        Me._L_Test.Size = New System.Drawing.Size(23, 12)
        Me._L_Test.TabIndex = 69
        Me._L_Test.Text = "0秒"
        Me._L_Test.Visible = False
        '
        '_P_Dlg
        '
        Me._P_Dlg.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._P_Dlg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._P_Dlg.Controls.Add(Me._B_Col_DlgF)
        Me._P_Dlg.Controls.Add(Me._B_Col_DlgB)
        Me._P_Dlg.Location = New System.Drawing.Point(79, 12)
        Me._P_Dlg.Name = "_P_Dlg"
        Me._P_Dlg.Size = New System.Drawing.Size(124, 34)
        Me._P_Dlg.TabIndex = 68
        '
        '_B_Col_DlgF
        '
        Me._B_Col_DlgF.BackColor = System.Drawing.Color.Black
        Me._B_Col_DlgF.ForeColor = System.Drawing.Color.White
        Me._B_Col_DlgF.Location = New System.Drawing.Point(4, 2)
        Me._B_Col_DlgF.Name = "_B_Col_DlgF"
        Me._B_Col_DlgF.Size = New System.Drawing.Size(55, 24)
        Me._B_Col_DlgF.TabIndex = 9
        Me._B_Col_DlgF.Text = "文字色"
        Me._B_Col_DlgF.UseVisualStyleBackColor = False
        '
        '_B_Col_DlgB
        '
        Me._B_Col_DlgB.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._B_Col_DlgB.ForeColor = System.Drawing.Color.Black
        Me._B_Col_DlgB.Location = New System.Drawing.Point(59, 2)
        Me._B_Col_DlgB.Name = "_B_Col_DlgB"
        Me._B_Col_DlgB.Size = New System.Drawing.Size(55, 24)
        Me._B_Col_DlgB.TabIndex = 10
        Me._B_Col_DlgB.Text = "背景色"
        Me._B_Col_DlgB.UseVisualStyleBackColor = False
        '
        '_P_Mrq
        '
        Me._P_Mrq.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._P_Mrq.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._P_Mrq.Controls.Add(Me._P_Style)
        Me._P_Mrq.Controls.Add(Me._UD_Speed_Mrq)
        Me._P_Mrq.Controls.Add(Me._B_Col_Mrq1)
        Me._P_Mrq.Controls.Add(Me._B_Col_Mrq2)
        Me._P_Mrq.Controls.Add(Me._ChkB_Grad_Mrq)
        Me._P_Mrq.Controls.Add(Me._UD_Size_Mrq)
        Me._P_Mrq.Controls.Add(Me._CbBx_Font_Mrq)
        Me._P_Mrq.Controls.Add(Me._L_01)
        Me._P_Mrq.Controls.Add(Me._L_02)
        Me._P_Mrq.Enabled = False
        Me._P_Mrq.Location = New System.Drawing.Point(6, 64)
        Me._P_Mrq.Name = "_P_Mrq"
        Me._P_Mrq.Size = New System.Drawing.Size(483, 62)
        Me._P_Mrq.TabIndex = 67
        '
        '_P_Style
        '
        Me._P_Style.BackColor = System.Drawing.Color.White
        Me._P_Style.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._P_Style.Controls.Add(Me._ChkB_Ita_Mrq)
        Me._P_Style.Controls.Add(Me._ChkB_Bold_Mrq)
        Me._P_Style.Location = New System.Drawing.Point(361, 31)
        Me._P_Style.Name = "_P_Style"
        Me._P_Style.Size = New System.Drawing.Size(114, 24)
        Me._P_Style.TabIndex = 69
        '
        '_ChkB_Ita_Mrq
        '
        Me._ChkB_Ita_Mrq.AutoSize = True
        Me._ChkB_Ita_Mrq.Location = New System.Drawing.Point(59, 3)
        Me._ChkB_Ita_Mrq.Name = "_ChkB_Ita_Mrq"
        Me._ChkB_Ita_Mrq.Size = New System.Drawing.Size(48, 16)
        Me._ChkB_Ita_Mrq.TabIndex = 2
        Me._ChkB_Ita_Mrq.Text = "斜体"
        Me._ChkB_Ita_Mrq.UseVisualStyleBackColor = True
        '
        '_ChkB_Bold_Mrq
        '
        Me._ChkB_Bold_Mrq.AutoSize = True
        Me._ChkB_Bold_Mrq.Location = New System.Drawing.Point(5, 3)
        Me._ChkB_Bold_Mrq.Name = "_ChkB_Bold_Mrq"
        Me._ChkB_Bold_Mrq.Size = New System.Drawing.Size(48, 16)
        Me._ChkB_Bold_Mrq.TabIndex = 1
        Me._ChkB_Bold_Mrq.Text = "太字"
        Me._ChkB_Bold_Mrq.UseVisualStyleBackColor = True
        '
        '_UD_Speed_Mrq
        '
        Me._UD_Speed_Mrq.AddButtonColor = System.Drawing.Color.Gainsboro
        Me._UD_Speed_Mrq.AllowKeyInput = False
        Me._UD_Speed_Mrq.AutoIncrement = True
        Me._UD_Speed_Mrq.BackColor = System.Drawing.SystemColors.Window
        Me._UD_Speed_Mrq.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._UD_Speed_Mrq.CulletPositionOnEnter = OzUD.OzUD.ENumCulletPosOnEnter.All
        Me._UD_Speed_Mrq.DecimalPlaces = 0
        Me._UD_Speed_Mrq.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me._UD_Speed_Mrq.ForeColor = System.Drawing.SystemColors.WindowText
        Me._UD_Speed_Mrq.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._UD_Speed_Mrq.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_Speed_Mrq.InputType = OzUD.OzUD.EnumInputType.Numeric
        Me._UD_Speed_Mrq.InsertMode = False
        Me._UD_Speed_Mrq.IntDate = 0
        Me._UD_Speed_Mrq.IntTime = 0
        Me._UD_Speed_Mrq.Location = New System.Drawing.Point(288, 3)
        Me._UD_Speed_Mrq.Margin = New System.Windows.Forms.Padding(0)
        Me._UD_Speed_Mrq.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me._UD_Speed_Mrq.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_Speed_Mrq.Name = "_UD_Speed_Mrq"
        Me._UD_Speed_Mrq.PaddingZeroLength = 0
        Me._UD_Speed_Mrq.Preset = New Decimal(New Integer() {5, 0, 0, 0})
        Me._UD_Speed_Mrq.SelectionColor = System.Drawing.Color.RoyalBlue
        Me._UD_Speed_Mrq.Size = New System.Drawing.Size(55, 24)
        Me._UD_Speed_Mrq.SubButtonColor = System.Drawing.Color.Gray
        Me._UD_Speed_Mrq.TabIndex = 10
        Me._UD_Speed_Mrq.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._UD_Speed_Mrq.ThousandsSeparator = False
        Me._UD_Speed_Mrq.Value = New Decimal(New Integer() {5, 0, 0, 0})
        Me._UD_Speed_Mrq.ValueOnEnter = OzUD.OzUD.ENumValueOnEnter.None
        '
        '_B_Col_Mrq1
        '
        Me._B_Col_Mrq1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Col_Mrq1.BackColor = System.Drawing.Color.Black
        Me._B_Col_Mrq1.ForeColor = System.Drawing.Color.White
        Me._B_Col_Mrq1.Location = New System.Drawing.Point(91, 3)
        Me._B_Col_Mrq1.Name = "_B_Col_Mrq1"
        Me._B_Col_Mrq1.Size = New System.Drawing.Size(55, 24)
        Me._B_Col_Mrq1.TabIndex = 7
        Me._B_Col_Mrq1.Text = "文字色"
        Me._B_Col_Mrq1.UseVisualStyleBackColor = False
        '
        '_B_Col_Mrq2
        '
        Me._B_Col_Mrq2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Col_Mrq2.BackColor = System.Drawing.Color.Black
        Me._B_Col_Mrq2.ForeColor = System.Drawing.Color.White
        Me._B_Col_Mrq2.Location = New System.Drawing.Point(146, 3)
        Me._B_Col_Mrq2.Name = "_B_Col_Mrq2"
        Me._B_Col_Mrq2.Size = New System.Drawing.Size(55, 24)
        Me._B_Col_Mrq2.TabIndex = 8
        Me._B_Col_Mrq2.Text = "文字色"
        Me._B_Col_Mrq2.UseVisualStyleBackColor = False
        '
        '_ChkB_Grad_Mrq
        '
        Me._ChkB_Grad_Mrq.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._ChkB_Grad_Mrq.AutoSize = True
        Me._ChkB_Grad_Mrq.Location = New System.Drawing.Point(5, 7)
        Me._ChkB_Grad_Mrq.Name = "_ChkB_Grad_Mrq"
        Me._ChkB_Grad_Mrq.Size = New System.Drawing.Size(86, 16)
        Me._ChkB_Grad_Mrq.TabIndex = 6
        Me._ChkB_Grad_Mrq.Text = "グラデーション"
        Me._ChkB_Grad_Mrq.UseVisualStyleBackColor = True
        '
        '_UD_Size_Mrq
        '
        Me._UD_Size_Mrq.AddButtonColor = System.Drawing.Color.Gainsboro
        Me._UD_Size_Mrq.AllowKeyInput = False
        Me._UD_Size_Mrq.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._UD_Size_Mrq.AutoIncrement = True
        Me._UD_Size_Mrq.BackColor = System.Drawing.SystemColors.Window
        Me._UD_Size_Mrq.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._UD_Size_Mrq.CulletPositionOnEnter = OzUD.OzUD.ENumCulletPosOnEnter.All
        Me._UD_Size_Mrq.DecimalPlaces = 0
        Me._UD_Size_Mrq.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me._UD_Size_Mrq.ForeColor = System.Drawing.SystemColors.WindowText
        Me._UD_Size_Mrq.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._UD_Size_Mrq.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_Size_Mrq.InputType = OzUD.OzUD.EnumInputType.Numeric
        Me._UD_Size_Mrq.InsertMode = False
        Me._UD_Size_Mrq.IntDate = 0
        Me._UD_Size_Mrq.IntTime = 0
        Me._UD_Size_Mrq.Location = New System.Drawing.Point(288, 31)
        Me._UD_Size_Mrq.Margin = New System.Windows.Forms.Padding(0)
        Me._UD_Size_Mrq.Maximum = New Decimal(New Integer() {400, 0, 0, 0})
        Me._UD_Size_Mrq.Minimum = New Decimal(New Integer() {8, 0, 0, 0})
        Me._UD_Size_Mrq.Name = "_UD_Size_Mrq"
        Me._UD_Size_Mrq.PaddingZeroLength = 0
        Me._UD_Size_Mrq.Preset = New Decimal(New Integer() {50, 0, 0, 0})
        Me._UD_Size_Mrq.SelectionColor = System.Drawing.Color.RoyalBlue
        Me._UD_Size_Mrq.Size = New System.Drawing.Size(69, 24)
        Me._UD_Size_Mrq.SubButtonColor = System.Drawing.Color.Gray
        Me._UD_Size_Mrq.TabIndex = 4
        Me._UD_Size_Mrq.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._UD_Size_Mrq.ThousandsSeparator = False
        Me._UD_Size_Mrq.Value = New Decimal(New Integer() {1000, 0, 0, 65536})
        Me._UD_Size_Mrq.ValueOnEnter = OzUD.OzUD.ENumValueOnEnter.None
        '
        '_CbBx_Font_Mrq
        '
        Me._CbBx_Font_Mrq.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._CbBx_Font_Mrq.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me._CbBx_Font_Mrq.DropDownWidth = 250
        Me._CbBx_Font_Mrq.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._CbBx_Font_Mrq.FormattingEnabled = True
        Me._CbBx_Font_Mrq.Location = New System.Drawing.Point(5, 31)
        Me._CbBx_Font_Mrq.MaxDropDownItems = 20
        Me._CbBx_Font_Mrq.Name = "_CbBx_Font_Mrq"
        Me._CbBx_Font_Mrq.Size = New System.Drawing.Size(240, 24)
        Me._CbBx_Font_Mrq.TabIndex = 3
        Me._CbBx_Font_Mrq.Text = "フォント"
        '
        '_L_01
        '
        Me._L_01.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._L_01.AutoSize = True
        Me._L_01.Location = New System.Drawing.Point(251, 38)
        Me._L_01.Name = "_L_01"
        Me._L_01.Size = New System.Drawing.Size(34, 12)
        Me._L_01.TabIndex = 61
        Me._L_01.Text = "サイズ"
        '
        '_L_02
        '
        Me._L_02.AutoSize = True
        Me._L_02.Location = New System.Drawing.Point(212, 10)
        Me._L_02.Name = "_L_02"
        Me._L_02.Size = New System.Drawing.Size(75, 12)
        Me._L_02.TabIndex = 63
        Me._L_02.Text = "スクロール速度"
        '
        '_RB_Mrq
        '
        Me._RB_Mrq.AutoSize = True
        Me._RB_Mrq.ForeColor = System.Drawing.Color.Purple
        Me._RB_Mrq.Location = New System.Drawing.Point(9, 47)
        Me._RB_Mrq.Name = "_RB_Mrq"
        Me._RB_Mrq.Size = New System.Drawing.Size(123, 16)
        Me._RB_Mrq.TabIndex = 2
        Me._RB_Mrq.Text = "フルスクリーンマーキー"
        Me._RB_Mrq.UseVisualStyleBackColor = True
        '
        '_RB_Dlg
        '
        Me._RB_Dlg.AutoSize = True
        Me._RB_Dlg.Checked = True
        Me._RB_Dlg.ForeColor = System.Drawing.Color.Green
        Me._RB_Dlg.Location = New System.Drawing.Point(9, 18)
        Me._RB_Dlg.Name = "_RB_Dlg"
        Me._RB_Dlg.Size = New System.Drawing.Size(68, 16)
        Me._RB_Dlg.TabIndex = 1
        Me._RB_Dlg.TabStop = True
        Me._RB_Dlg.Text = "ダイアログ"
        Me._RB_Dlg.UseVisualStyleBackColor = True
        '
        '_B_Test
        '
        Me._B_Test.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Test.BackColor = System.Drawing.SystemColors.Control
        Me._B_Test.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Test.Location = New System.Drawing.Point(417, 127)
        Me._B_Test.Name = "_B_Test"
        Me._B_Test.Size = New System.Drawing.Size(71, 25)
        Me._B_Test.TabIndex = 20
        Me._B_Test.Text = "テスト"
        Me._B_Test.UseVisualStyleBackColor = False
        '
        '_UD_DspTim
        '
        Me._UD_DspTim.AddButtonColor = System.Drawing.Color.Gainsboro
        Me._UD_DspTim.AllowKeyInput = False
        Me._UD_DspTim.AutoIncrement = True
        Me._UD_DspTim.BackColor = System.Drawing.SystemColors.Window
        Me._UD_DspTim.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._UD_DspTim.CulletPositionOnEnter = OzUD.OzUD.ENumCulletPosOnEnter.All
        Me._UD_DspTim.DecimalPlaces = 0
        Me._UD_DspTim.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Bold)
        Me._UD_DspTim.ForeColor = System.Drawing.SystemColors.WindowText
        Me._UD_DspTim.ImeMode = System.Windows.Forms.ImeMode.Off
        Me._UD_DspTim.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me._UD_DspTim.InputType = OzUD.OzUD.EnumInputType.Numeric
        Me._UD_DspTim.InsertMode = False
        Me._UD_DspTim.IntDate = 0
        Me._UD_DspTim.IntTime = 0
        Me._UD_DspTim.Location = New System.Drawing.Point(68, 127)
        Me._UD_DspTim.Margin = New System.Windows.Forms.Padding(0)
        Me._UD_DspTim.Maximum = New Decimal(New Integer() {86400, 0, 0, 0})
        Me._UD_DspTim.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me._UD_DspTim.Name = "_UD_DspTim"
        Me._UD_DspTim.PaddingZeroLength = 0
        Me._UD_DspTim.Preset = New Decimal(New Integer() {50, 0, 0, 0})
        Me._UD_DspTim.SelectionColor = System.Drawing.Color.RoyalBlue
        Me._UD_DspTim.Size = New System.Drawing.Size(69, 24)
        Me._UD_DspTim.SubButtonColor = System.Drawing.Color.Gray
        Me._UD_DspTim.TabIndex = 11
        Me._UD_DspTim.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._UD_DspTim.ThousandsSeparator = False
        Me._UD_DspTim.Value = New Decimal(New Integer() {30, 0, 0, 0})
        Me._UD_DspTim.ValueOnEnter = OzUD.OzUD.ENumValueOnEnter.None
        '
        '_L_04
        '
        Me._L_04.Location = New System.Drawing.Point(9, 127)
        Me._L_04.Name = "_L_04"
        Me._L_04.Size = New System.Drawing.Size(61, 25)
        Me._L_04.TabIndex = 65
        Me._L_04.Text = "メッセージ表示時間"
        '
        '_L_05
        '
        Me._L_05.AutoSize = True
        Me._L_05.Location = New System.Drawing.Point(141, 134)
        Me._L_05.Name = "_L_05"
        Me._L_05.Size = New System.Drawing.Size(69, 12)
        Me._L_05.TabIndex = 66
        Me._L_05.Text = "秒 (0は手動)"
        '
        '_GB_Store
        '
        Me._GB_Store.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._GB_Store.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._GB_Store.Controls.Add(Me._L_Cotion)
        Me._GB_Store.Controls.Add(Me._B_Del_Store)
        Me._GB_Store.Controls.Add(Me._B_Upd_Store)
        Me._GB_Store.Controls.Add(Me._B_Add_Store)
        Me._GB_Store.Controls.Add(Me._TB_Edit_Store)
        Me._GB_Store.Controls.Add(Me._LB_Store)
        Me._GB_Store.Controls.Add(Me.Label1)
        Me._GB_Store.Location = New System.Drawing.Point(9, 171)
        Me._GB_Store.Name = "_GB_Store"
        Me._GB_Store.Size = New System.Drawing.Size(495, 284)
        Me._GB_Store.TabIndex = 53
        Me._GB_Store.TabStop = False
        Me._GB_Store.Text = "定型文"
        '
        '_L_Cotion
        '
        Me._L_Cotion.AutoSize = True
        Me._L_Cotion.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._L_Cotion.Location = New System.Drawing.Point(6, 255)
        Me._L_Cotion.Name = "_L_Cotion"
        Me._L_Cotion.Size = New System.Drawing.Size(312, 16)
        Me._L_Cotion.TabIndex = 67
        Me._L_Cotion.Text = "名前,オプション(/D /M /T‥),メッセージ"
        '
        '_B_Del_Store
        '
        Me._B_Del_Store.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Del_Store.BackColor = System.Drawing.SystemColors.Control
        Me._B_Del_Store.Location = New System.Drawing.Point(449, 254)
        Me._B_Del_Store.Name = "_B_Del_Store"
        Me._B_Del_Store.Size = New System.Drawing.Size(42, 26)
        Me._B_Del_Store.TabIndex = 4
        Me._B_Del_Store.Text = "削除"
        Me._B_Del_Store.UseVisualStyleBackColor = False
        '
        '_B_Upd_Store
        '
        Me._B_Upd_Store.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Upd_Store.BackColor = System.Drawing.SystemColors.Control
        Me._B_Upd_Store.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Upd_Store.Location = New System.Drawing.Point(407, 254)
        Me._B_Upd_Store.Name = "_B_Upd_Store"
        Me._B_Upd_Store.Size = New System.Drawing.Size(42, 26)
        Me._B_Upd_Store.TabIndex = 3
        Me._B_Upd_Store.Text = "更新"
        Me._B_Upd_Store.UseVisualStyleBackColor = False
        '
        '_B_Add_Store
        '
        Me._B_Add_Store.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._B_Add_Store.BackColor = System.Drawing.SystemColors.Control
        Me._B_Add_Store.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._B_Add_Store.Location = New System.Drawing.Point(365, 254)
        Me._B_Add_Store.Name = "_B_Add_Store"
        Me._B_Add_Store.Size = New System.Drawing.Size(42, 26)
        Me._B_Add_Store.TabIndex = 2
        Me._B_Add_Store.Text = "追加"
        Me._B_Add_Store.UseVisualStyleBackColor = False
        '
        '_TB_Edit_Store
        '
        Me._TB_Edit_Store.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._TB_Edit_Store.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._TB_Edit_Store.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me._TB_Edit_Store.Location = New System.Drawing.Point(6, 224)
        Me._TB_Edit_Store.Name = "_TB_Edit_Store"
        Me._TB_Edit_Store.Size = New System.Drawing.Size(483, 26)
        Me._TB_Edit_Store.TabIndex = 1
        '
        '_LB_Store
        '
        Me._LB_Store.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._LB_Store.BackColor = System.Drawing.Color.White
        Me._LB_Store.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._LB_Store.FormattingEnabled = True
        Me._LB_Store.IntegralHeight = False
        Me._LB_Store.ItemHeight = 19
        Me._LB_Store.Location = New System.Drawing.Point(7, 13)
        Me._LB_Store.Name = "_LB_Store"
        Me._LB_Store.ScrollAlwaysVisible = True
        Me._LB_Store.Size = New System.Drawing.Size(482, 205)
        Me._LB_Store.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(55, 283)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(133, 13)
        Me.Label1.TabIndex = 68
        Me.Label1.Text = "(オプションは任意)"
        '
        '_Tim_Test
        '
        Me._Tim_Test.Interval = 200
        '
        'FormOpt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(514, 495)
        Me.Controls.Add(Me._GB_Store)
        Me.Controls.Add(Me._GB_Msg)
        Me.Controls.Add(Me._P)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormOpt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "OzMsg"
        Me._P.ResumeLayout(False)
        Me._GB_Msg.ResumeLayout(False)
        Me._GB_Msg.PerformLayout()
        Me._P_Dlg.ResumeLayout(False)
        Me._P_Mrq.ResumeLayout(False)
        Me._P_Mrq.PerformLayout()
        Me._P_Style.ResumeLayout(False)
        Me._P_Style.PerformLayout()
        Me._GB_Store.ResumeLayout(False)
        Me._GB_Store.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents _B_Cnl As System.Windows.Forms.Button
    Friend WithEvents _B_OK As System.Windows.Forms.Button
    Friend WithEvents _Col_Dlg As System.Windows.Forms.ColorDialog
    Friend WithEvents _L_03 As System.Windows.Forms.Label
    Friend WithEvents _P As System.Windows.Forms.Panel
    Friend WithEvents _GB_Msg As System.Windows.Forms.GroupBox
    Friend WithEvents _B_Col_Mrq1 As System.Windows.Forms.Button
    Friend WithEvents _ChkB_Grad_Mrq As System.Windows.Forms.CheckBox
    Friend WithEvents _UD_Speed_Mrq As OzUD.OzUD
    Friend WithEvents _B_Col_Mrq2 As System.Windows.Forms.Button
    Friend WithEvents _L_02 As System.Windows.Forms.Label
    Friend WithEvents _B_Test As System.Windows.Forms.Button
    Friend WithEvents _UD_Size_Mrq As OzUD.OzUD
    Friend WithEvents _CbBx_Font_Mrq As System.Windows.Forms.ComboBox
    Friend WithEvents _L_05 As System.Windows.Forms.Label
    Friend WithEvents _UD_DspTim As OzUD.OzUD
    Friend WithEvents _L_04 As System.Windows.Forms.Label
    Friend WithEvents _ChkB_Bold_Mrq As System.Windows.Forms.CheckBox
    Friend WithEvents _ChkB_Ita_Mrq As System.Windows.Forms.CheckBox
    Friend WithEvents _RB_Mrq As System.Windows.Forms.RadioButton
    Friend WithEvents _L_01 As System.Windows.Forms.Label
    Friend WithEvents _RB_Dlg As System.Windows.Forms.RadioButton
    Friend WithEvents _GB_Store As System.Windows.Forms.GroupBox
    Friend WithEvents _B_Del_Store As System.Windows.Forms.Button
    Friend WithEvents _B_Upd_Store As System.Windows.Forms.Button
    Friend WithEvents _B_Add_Store As System.Windows.Forms.Button
    Friend WithEvents _TB_Edit_Store As System.Windows.Forms.TextBox
    Friend WithEvents _L_Cotion As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents _P_Mrq As System.Windows.Forms.Panel
    Friend WithEvents _P_Dlg As System.Windows.Forms.Panel
    Friend WithEvents _B_Col_DlgF As System.Windows.Forms.Button
    Friend WithEvents _B_Col_DlgB As System.Windows.Forms.Button
    Friend WithEvents _P_Style As System.Windows.Forms.Panel
    Friend WithEvents _L_Test As System.Windows.Forms.Label
    Friend WithEvents _Tim_Test As System.Windows.Forms.Timer
    Friend WithEvents _LB_Store As System.Windows.Forms.ListBox
End Class
