' A settings window that reads and edits shared display settings: the _Rq* values, the _Col_*
' colors and the stored phrases in _ListStoreMsg. On Shown it restores its position, fills the
' font combo, pushes the shared values into the controls under the _InSet flag, then builds the
' marquee font. Most handlers copy a change into the shared variables at once, guarded by _Inzed.
' OK re-reads every control, rebuilds _FontMrq, writes the files and closes. Cancel closes without
' writing files, but values the live handlers already copied stay in the shared variables. Test
' queues a sample message and counts down its display time.
Imports OzUD

Public Class FormOpt

#Region ":::::::: 初期化/設定値反映 ::::::::"
    '****************
    '****************
    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = _VerStr & " 設定"
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 初期化
    ''' </summary>
    ''' <remarks>位置の復元など</remarks>
    Private Sub Me_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            ' The position comes from _OptLocX/_OptLocY, which Me_LocationChanged updates on every
            ' move, so the window reopens where it was last left.
            Me.Location = New System.Drawing.Point(_OptLocX, _OptLocY)
            ' The order matters: _SetValue selects _RqFontName in the combo, so the font list must
            ' be filled first.
            _Make_FontList()
            _SetValue()
            _Make_Font()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub Me_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LocationChanged
        Try
            _OptLocX = Location.X
            _OptLocY = Location.Y
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

#End Region

#Region ":::::::: 設定の変更 保存 ::::::::"
    ''' <summary>
    ''' OKボタン
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub _B_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_OK.Click
        ' Every control is read again, although most handlers already copied their values, so the
        ' saved state matches the controls at the moment OK is pressed.
        Try
            '■メッセージ設定
            _RqDlg = _RB_Dlg.Checked
            _RqMrq = _RB_Mrq.Checked
            _RqDispTime = _UD_DspTim.Value
            _RqGradMrq = _ChkB_Grad_Mrq.Checked
            _Col_Mrq1 = _B_Col_Mrq1.BackColor
            _Col_Mrq2 = _B_Col_Mrq2.BackColor
            _RqMrq_Speed = _UD_Speed_Mrq.Value
            ' If no font is selected, SelectedItem is Nothing and this line throws; the Catch logs
            ' it, the files are not written and the form stays open.
            _RqFontName = _CbBx_Font_Mrq.SelectedItem.ToString
            _RqFontSize = _UD_Size_Mrq.Value
            _RqFontBold = _ChkB_Bold_Mrq.Checked
            _RqFontItalic = _ChkB_Ita_Mrq.Checked
            _Make_Font()                'フォント更新
            '■ファイル書き出し
            _Write_Ini()                '状況設定書き出し
            _Write_Store()              '定形文を書き出し
            ' Close is reached only when every earlier step has succeeded.
            Me.Close()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' カラー選択ダイアログの表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub _B_Col_Mrq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
     _B_Col_DlgF.Click, _B_Col_DlgB.Click, _B_Col_Mrq1.Click, _B_Col_Mrq2.Click
        Try
            ' Clicks are ignored until _Inzed is True.
            If _Inzed = False Then Exit Sub
            ' The dialog opens on the button's current color; each button's BackColor is where its
            ' chosen color is kept.
            _Col_Dlg.Color = DirectCast(sender, Button).BackColor
            If _Col_Dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                DirectCast(sender, Button).BackColor = _Col_Dlg.Color
                '■グローバル更新
                _Col_Mrq1 = _B_Col_Mrq1.BackColor
                _Col_Mrq2 = _B_Col_Mrq2.BackColor
                _Col_Dlg_Fore = _B_Col_DlgF.BackColor
                _Col_Dlg_Back = _B_Col_DlgB.BackColor
                ' Only the marquee colors lead to a font rebuild; the dialog colors just update
                ' the globals.
                If sender Is _B_Col_Mrq1 _
                OrElse sender Is _B_Col_Mrq2 Then
                    _Make_Font()                'フォント更新
                End If
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _B_Test_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Test.Click
        Try
            ' The flag and the disabled button both block a second test while one is running.
            If _InTest Then Exit Sub
            _B_Test.Enabled = False
            _InTest = True
            Dim Mst As New _StrcMsg
            Mst._Done = False
            ' _RqMrq follows the radio button live through _RB_Mrq_Changed, so the test uses the
            ' mode currently checked, even if it has not been saved.
            If _RqMrq Then
                Mst._Msg = "マーキーテスト"
            Else
                Mst._Msg = "ダイアログテスト"
            End If
            ' _Str holds the start time as text, for example "14:05:09".
            Mst._Str = Now.ToString("HH:mm:ss")
            ' The end time is now plus the display time in seconds, for example 30 s after the
            ' click. A display time of 0 means manual close, so the test stays until it is closed.
            Mst._End = If(_UD_DspTim.Value = 0, Date.MaxValue, Now.AddSeconds(CInt(_UD_DspTim.Value)))
            ' The message joins _List2ndMsg, which the marquee or dialog form shown below
            ' displays.
            _List2ndMsg.Add(Mst)
            If _RqMrq = True Then
                _FormMarquee.Show()
            Else
                _FormDialog.Show()
            End If
            ' The label starts at the full display time; _Tim_Test_Tick then recomputes it from
            ' the stopwatch.
            _Remain = _UD_DspTim.Value
            _L_Test.Text = _Remain.ToString & "秒"
            _L_Test.Visible = True
            _Tim_Test.Start()
            ' Reset before Start makes the elapsed time count from this click and not from an
            ' earlier test.
            _SW.Reset()
            _SW.Start()                 'ストップコマンドは用いない
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

#End Region

#Region ":::::::: 定型文の編集 ::::::::"

    Private Sub _B_Add_Store_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Add_Store.Click
        Try
            ' Empty text is ignored; duplicate phrases are allowed.
            If _TB_Edit_Store.Text <> "" Then
                _LB_Store.Items.Add(_TB_Edit_Store.Text)
                ' _SelLBI points at the new last row, for example 3 after adding to three rows.
                ' The list box selection itself does not move, so a later Update edits the new
                ' row.
                _SelLBI = _LB_Store.Items.Count - 1
                ' _LB_Store and _ListStoreMsg are kept index-aligned; every add, update and delete
                ' touches both at the same index.
                _ListStoreMsg.Add(_TB_Edit_Store.Text)
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _B_Upd_Store_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Upd_Store.Click
        Try
            If _TB_Edit_Store.Text <> "" Then
                ' With no row selected, _SelLBI is -1 and this throws before either list changes;
                ' the Catch logs it.
                _LB_Store.Items.Item(_SelLBI) = _TB_Edit_Store.Text
                _ListStoreMsg.Item(_SelLBI) = _TB_Edit_Store.Text
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _B_Del_Store_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Del_Store.Click
        Try
            ' The stored list goes first: removing the selected row resets _SelLBI through
            ' _LB_Store_Changed.
            _ListStoreMsg.RemoveAt(_SelLBI)
            _LB_Store.Items.RemoveAt(_SelLBI)
            ' After a removal no row is selected.
            _SelLBI = -1
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

#End Region

#Region ":::::::: [閉じる]ボタン ::::::::"

    ''' <summary>
    ''' 変更せずに閉じる
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub _B_Cnl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _B_Cnl.Click
        Try
            ' No values are written back, and no files are written.
            Me.Close()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

#End Region

#Region ":::::::: フォント設定 ::::::::"
    ''' <summary>
    ''' フォントの乗ったコンボボックス
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub _CbBx_Font_Mrq_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _CbBx_Font_Mrq.TextChanged
        Try
            ' _InSet keeps _SetValue's own selection from rebuilding the font, and a Nothing
            ' SelectedItem (for example while the items are cleared) is skipped.
            If _Inzed = False OrElse _InSet = True OrElse Me._CbBx_Font_Mrq.SelectedItem Is Nothing Then Exit Sub
            _RqFontName = Me._CbBx_Font_Mrq.SelectedItem.ToString 'フォントを保持
            _Make_Font()                    'フォントの生成
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _CbBx_Font_Mrq_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles _CbBx_Font_Mrq.DrawItem
        Try
            e.DrawBackground()                                      '背景
            Dim CBox As ComboBox = DirectCast(sender, ComboBox)
            ' An index of -1 is the edit part of the combo, so its current text is drawn instead
            ' of a list item.
            Dim Dat As Object : If e.Index > -1 Then Dat = CBox.Items(e.Index) Else Dat = CBox.Text
            ' Each entry is drawn in its own typeface at the combo's font size, so the list
            ' previews the fonts.
            Using Fnt As Font = New Font(Dat.ToString, CBox.Font.Size), _
                SBr As New SolidBrush(e.ForeColor)
                'テキストの垂直方向の中央位置を計算
                Dim Y As Single = (e.Bounds.Height - e.Graphics.MeasureString(Dat.ToString, Fnt).Height) / 2
                e.Graphics.DrawString(Dat.ToString, Fnt, SBr, e.Bounds.X, e.Bounds.Y + Y)
            End Using
            e.DrawFocusRectangle()                                  'フォーカス枠
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' フォントチェックボックス
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub _ChkB_Font_Mrq_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
     _ChkB_Bold_Mrq.CheckedChanged, _ChkB_Ita_Mrq.CheckedChanged
        Try
            ' During _SetValue both boxes are set one after the other; the _InSet guard leaves the
            ' rebuild to the single call at the end of _SetValue.
            If _Inzed = False OrElse _InSet = True Then Exit Sub
            _RqFontBold = _ChkB_Bold_Mrq.Checked
            _RqFontItalic = _ChkB_Ita_Mrq.Checked
            _Make_Font()                    'フォントの生成
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _ChkB_Grad_Mrq_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _ChkB_Grad_Mrq.CheckedChanged
        Try
            ' There is no _InSet check here, so during _SetValue this runs and writes back the
            ' value just loaded.
            If _Inzed = False Then Exit Sub
            _RqGradMrq = _ChkB_Grad_Mrq.Checked
            ' The second gradient color can be chosen only while gradient is on.
            _B_Col_Mrq2.Enabled = _RqGradMrq        'ボタンの使用可否
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

#End Region

#Region ":::::::: メッセージオプション ::::::::"
    ''' <summary>
    ''' Only _RB_Mrq is handled. Choosing _RB_Dlg reaches the Else branch only because _RB_Mrq
    ''' becomes unchecked at the same time.
    ''' </summary>
    Private Sub _RB_Mrq_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles _RB_Mrq.CheckedChanged
        Try
            If _Inzed = False Then Exit Sub
            Dim RB As RadioButton = DirectCast(sender, RadioButton)
            If RB.Checked Then
                _RqMrq = True : _RqDlg = False
                _P_Dlg.Enabled = False
                _P_Mrq.Enabled = True
                ' This mirrors _ChkB_Grad_Mrq_Changed, so the second color button keeps its
                ' gradient rule when the marquee panel is re-enabled.
                If _ChkB_Grad_Mrq.Checked Then
                    _B_Col_Mrq2.Enabled = True
                Else
                    _B_Col_Mrq2.Enabled = False             'グラデーションがOFFの時は選択不可
                End If
            Else
                _RqMrq = False : _RqDlg = True
                _P_Dlg.Enabled = True
                _P_Mrq.Enabled = False
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _UD_DspTim_Changed(ByVal sender As Object, ByVal e As ValueChangedEventArgs) Handles _UD_DspTim.ValueChanged
        Try
            If _Inzed = False Then Exit Sub
            _RqDispTime = _UD_DspTim.Value
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _UD_Speed_Mrq_Changed(ByVal sender As Object, ByVal e As ValueChangedEventArgs) Handles _UD_Speed_Mrq.ValueChanged
        Try
            If _Inzed = False Then Exit Sub
            _RqMrq_Speed = _UD_Speed_Mrq.Value
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _UD_Size_Mrq_Changed(ByVal sender As Object, ByVal e As ValueChangedEventArgs) Handles _UD_Size_Mrq.ValueChanged
        Try
            If _Inzed = False Then Exit Sub
            _RqFontSize = _UD_Size_Mrq.Value
            ' Size changes rebuild the font at once so the new size takes effect immediately.
            _Make_Font()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _LB_Store_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles _LB_Store.SelectedIndexChanged
        Try
            If _Inzed = False Then Exit Sub
            ' SelectedIndex is -1 when nothing is selected, and the edit box is then cleared.
            _SelLBI = _LB_Store.SelectedIndex
            If _SelLBI = -1 Then
                _TB_Edit_Store.Text = ""
            Else
                _TB_Edit_Store.Text = _LB_Store.SelectedItem.ToString
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _Tim_Test_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _Tim_Test.Tick
        Try
            ' For example, a display time of 30 with 12500 ms elapsed gives 30 - 12.5 = 17.5
            ' seconds remaining.
            _Remain = _UD_DspTim.Value - (_SW.ElapsedMilliseconds / 1000)
            ' The value is clamped at zero; the timer itself keeps ticking.
            If _Remain <= 0 Then _Remain = 0
            _L_Test.Text = _Remain.ToString & "秒"
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

#End Region

#Region ":::::::: 値の設定 ::::::::"
    ''' <summary>
    ''' ローカル変数値をフォームコントロールに反映
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub _SetValue()
        Try
            ' _InSet stops the font handlers and _Make_Font from reacting to each assignment
            ' below; handlers that check only _Inzed still run and copy back the same values.
            _InSet = True               '設定フラグON
            _B_Col_Mrq1.BackColor = _Col_Mrq1
            _B_Col_Mrq2.BackColor = _Col_Mrq2
            _B_Col_DlgB.BackColor = _Col_Dlg_Back
            _B_Col_DlgF.BackColor = _Col_Dlg_Fore
            _UD_Speed_Mrq.Value = _RqMrq_Speed
            _UD_DspTim.Value = _RqDispTime
            _ChkB_Grad_Mrq.Checked = _RqGradMrq
            ' _RB_Dlg is set before _RB_Mrq, and setting _RB_Mrq fires _RB_Mrq_Changed, which sets
            ' the panel and button enabled states.
            _RB_Dlg.Checked = _RqDlg
            _RB_Mrq.Checked = _RqMrq
            _CbBx_Font_Mrq.SelectedItem = _RqFontName
            _UD_Size_Mrq.Value = _RqFontSize
            _ChkB_Bold_Mrq.Checked = _RqFontBold
            _ChkB_Ita_Mrq.Checked = _RqFontItalic
            ' The rows are rebuilt from _ListStoreMsg so row indices match the list's indices.
            _LB_Store.Items.Clear()
            For Each Strn As String In _ListStoreMsg
                _LB_Store.Items.Add(Strn)
            Next
            _InSet = False              '設定フラグOFF
            ' The font is built once, after the flag is cleared, so the guard in _Make_Font lets
            ' it through.
            _Make_Font()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' コンボボックスをフォントリストで埋める
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub _Make_FontList()
        Try
            Dim FntClc As New Drawing.Text.InstalledFontCollection         'インストール済フォントのリストを作成
            Dim FntFm() As FontFamily = FntClc.Families             'インストール済フォントを配列に取得
            _CbBx_Font_Mrq.Items.Clear()
            For Each FntF As FontFamily In FntFm
                If FntF.IsStyleAvailable(FontStyle.Regular) Then          'FontStyle.Regularが適用可能なら(通常書体のフォントなら=斜体しかないようなフォントをはじくため)
                    ' _Make_Font checks only that _ListFont is not empty, as a sign that the font
                    ' list loaded.
                    _ListFont.Add(FntF)                                     'インストール済のフォントのリストに追加
                    _CbBx_Font_Mrq.Items.Add(FntF.Name)                     'コンボボックスのアイテムとして追加
                End If
            Next
            FntClc.Dispose()
            ' The default face is selected only when no font name is stored.
            If _RqFontName = "" Then _CbBx_Font_Mrq.SelectedItem = "ＭＳ Ｐゴシック"
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' グローバルなフォントの生成
    ''' </summary>
    ''' <remarks></remarks>
  Public Sub _Make_Font()
    Try
      ' No font is built before initialisation or while _SetValue is loading the controls.
      If _Inzed = False OrElse _InSet = True Then Exit Sub
      ' For a numeric size, Nothing means zero, so a size of 0 also leaves the current font
      ' unchanged.
      If _ListFont Is Nothing OrElse _ListFont.Count < 1 OrElse _RqFontSize = Nothing Then Exit Sub   'フォントの読み込みに失敗、サイズ未設定なら
      If _RqFontName = "" Then Exit Sub                 'フォント名未設定なら
      ' The old font is kept so it can be disposed only after _FontMrq already points to its
      ' replacement.
      Dim _Prev As Font = _FontMrq
      ' The font always starts Regular. With Bold and Italic both set, three fonts are built and
      ' two are disposed, leaving one Bold|Italic font at the chosen size.
      _FontMrq = New Font(_RqFontName, _RqFontSize, FontStyle.Regular)          'フォントをサイズとスタイルを指定して生成
      If _Prev IsNot Nothing Then _Prev.Dispose()
      ' Each step copies name and size and ORs in one more style, so Bold plus Italic gives
      ' Bold|Italic. The font that a step replaces is disposed.
      If _RqFontBold Then _Prev = _FontMrq : _FontMrq = New Font(_FontMrq, _FontMrq.Style Or FontStyle.Bold) : _Prev.Dispose()
      If _RqFontItalic Then _Prev = _FontMrq : _FontMrq = New Font(_FontMrq, _FontMrq.Style Or FontStyle.Italic) : _Prev.Dispose()
    Catch ex As Exception
      _LogOut(ex)
    End Try
  End Sub
#End Region

End Class
