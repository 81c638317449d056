''' <summary>
''' The start with no message, and the options window's jobs: settings, stored phrases, test display.
''' </summary>
Public Class OptionsTests

    ''' <summary>Picks a colour through the colour dialog that the button opens.</summary>
    Private Shared Sub _PickColour(ByVal _B As Button, ByVal _C As Color)
        ' The WinForms timer still ticks while the modal colour dialog runs its own loop. The
        ' first tick that finds a modal form stops the timer, sets _Col_Dlg's Color and accepts
        ' the dialog.
        Using _Tm As New Timer With {.Interval = 300}
            AddHandler _Tm.Tick, Sub()
                                     Dim _Dlg As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal)
                                     ' Until the dialog opens there is no modal form, and the tick
                                     ' just waits for the next one.
                                     If _Dlg Is Nothing Then Exit Sub
                                     _Tm.Stop()
                                     _FormOpt._Col_Dlg.Color = _C
                                     _Dlg.DialogResult = DialogResult.OK
                                 End Sub
            _Tm.Start()
            ' PerformClick blocks until the dialog closes, so the Using disposes the timer only
            ' after the pick.
            _B.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub StartWithoutMessage_OpensOptionsWithSavedSettingsAndPhrases()
        _OnUI(Sub()
                  Dim _Fnt As String = _AnyFont()
                  ' Every value differs from its default, so the form must show the file and not
                  ' the built-in values.
                  _Files(String.Join(vbLf, "Dlg=False", "Mrq=True", "DispTime=12", "FontName=" & _Fnt, "OptLocX=40", "OptLocY=30"),
                         "greet,/M /T5,おはよう")
                  Dim _Main As Form = _Begin()
                  Assert.Same(_FormOpt, _Main)
                  ' The title is _VerStr followed by a space and 設定.
                  Assert.Equal(_VerStr & " 設定", _FormOpt.Text)
                  ' The saved position holds because _Start sets Location before the form is
                  ' shown.
                  Assert.Equal(New Point(40, 30), _FormOpt.Location)
                  Assert.True(_FormOpt._RB_Mrq.Checked)
                  ' Marquee mode enables the marquee panel.
                  Assert.True(_FormOpt._P_Mrq.Enabled)
                  Assert.Equal(12D, _FormOpt._UD_DspTim.Value)
                  Assert.Equal(_Fnt, _FormOpt._CbBx_Font_Mrq.SelectedItem)
                  ' Each stored line is listed as written.
                  Assert.Equal({"greet,/M /T5,おはよう"}, _FormOpt._LB_Store.Items.Cast(Of String))
                  Assert.Equal("", _Log())
                  _FormOpt.Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub OK_WritesTheChangedSettings_AndTheNextStartShowsThem()
        _OnUI(Sub()
                  Dim _Fnt As String = _AnyFont()
                  _Files(Nothing, Nothing)
                  _Begin()
                  With _FormOpt
                      ' Each change moves away from a default, so the second start proves that
                      ' each one was saved.
                      _PickColour(._B_Col_DlgB, Color.Pink)
                      ._RB_Mrq.Checked = True
                      ._UD_DspTim.Value = 7
                      ._UD_Speed_Mrq.Value = 9
                      ._CbBx_Font_Mrq.SelectedItem = _Fnt
                      ._UD_Size_Mrq.Value = 40
                      ._ChkB_Bold_Mrq.Checked = True
                      ._ChkB_Ita_Mrq.Checked = True
                      ._ChkB_Grad_Mrq.Checked = True
                      _PickColour(._B_Col_Mrq2, Color.Red)
                      ._B_OK.PerformClick()
                  End With
                  Assert.True(_Until(Function() _FormOpt.IsDisposed))
                  ' OK writes both files, even the phrase file.
                  Assert.True(IO.File.Exists(_IniPath) AndAlso IO.File.Exists(_StorePath))

                  ' A fresh start rereads both files. The controls and _FontMrq must match what
                  ' was chosen.
                  _Begin()
                  With _FormOpt
                      Assert.True(._RB_Mrq.Checked)
                      Assert.Equal(7D, ._UD_DspTim.Value)
                      Assert.Equal(9D, ._UD_Speed_Mrq.Value)
                      Assert.Equal(_Fnt, ._CbBx_Font_Mrq.SelectedItem)
                      Assert.Equal(40D, ._UD_Size_Mrq.Value)
                      Assert.True(._ChkB_Bold_Mrq.Checked AndAlso ._ChkB_Ita_Mrq.Checked AndAlso ._ChkB_Grad_Mrq.Checked)
                      Assert.Equal(Color.Red.ToArgb, ._B_Col_Mrq2.BackColor.ToArgb)
                      Assert.Equal(Color.Pink.ToArgb, ._B_Col_DlgB.BackColor.ToArgb)
                      ' The bold and italic boxes combine into the marquee font's style.
                      Assert.Equal(FontStyle.Bold Or FontStyle.Italic, _FontMrq.Style)
                      .Close()
                  End With
                  Assert.Equal("", _Log())
              End Sub)
    End Sub

    <Fact>
    Public Sub OKWithNoFontChosen_LogsAndKeepsTheWindow_AndCloseWritesNothing()
        _OnUI(Sub()
                  _Files(Nothing, Nothing)
                  _Begin()
                  ' -1 leaves the marquee font box with no selection.
                  _FormOpt._CbBx_Font_Mrq.SelectedIndex = -1
                  _FormOpt._B_OK.PerformClick()
                  _Until(Function() False, 0.3)
                  ' OK with no font selected logs a NullReferenceException instead of raising it.
                  Assert.Contains("NullReferenceException", _Log())
                  Assert.True(_FormOpt.Visible)
                  ' No settings file was written before the failure.
                  Assert.False(IO.File.Exists(_IniPath))

                  _FormOpt._CbBx_Font_Mrq.SelectedIndex = 0
                  ' Cancel closes the window without writing either file.
                  _FormOpt._B_Cnl.PerformClick()
                  Assert.True(_Until(Function() _FormOpt.IsDisposed))
                  Assert.False(IO.File.Exists(_IniPath) OrElse IO.File.Exists(_StorePath))
              End Sub)
    End Sub

    <Fact>
    Public Sub StoredPhrases_AddUpdateDelete_AreSavedByOK_AndListedAtTheNextStart()
        _OnUI(Sub()
                  _Files("FontName=" & _AnyFont(), "a,,1")
                  _Begin()
                  With _FormOpt
                      ._TB_Edit_Store.Text = ""
                      ' Adding an empty edit box leaves the list with only a,,1.
                      ._B_Add_Store.PerformClick()
                      Assert.Equal(1, ._LB_Store.Items.Count)
                      ._TB_Edit_Store.Text = "b,,2"
                      ._B_Add_Store.PerformClick()
                      ._TB_Edit_Store.Text = "b,/M,2"
                      ' Update changes the line just added, so Add must leave that line selected.
                      ._B_Upd_Store.PerformClick()
                      ._LB_Store.SelectedIndex = 0
                      ' Selecting a line copies it into the edit box.
                      Assert.Equal("a,,1", ._TB_Edit_Store.Text)
                      ._B_Del_Store.PerformClick()
                      ._TB_Edit_Store.Text = "c,,3"
                      ._B_Add_Store.PerformClick()
                      ._B_OK.PerformClick()
                  End With
                  ' Delete removed a,,1, and OK saved the remaining lines in list order.
                  Assert.Equal({"b,/M,2", "c,,3"}, IO.File.ReadAllLines(_StorePath))

                  _Begin()
                  Assert.Equal({"b,/M,2", "c,,3"}, _FormOpt._LB_Store.Items.Cast(Of String))
                  _FormOpt.Close()
                  Assert.Equal("", _Log())
              End Sub)
    End Sub

    <Fact>
    Public Sub TestButton_ShowsTheDialogTest_UntilExpiryOrAClick_AndRunsAgain()
        _OnUI(Sub()
                  _Files(Nothing, Nothing)
                  _Begin()
                  With _FormOpt
                      ' A one-second display time lets the first test end by itself.
                      ._UD_DspTim.Value = 1
                      For Each _End As String In {"expiry", "click"}
                          ' A display time of 0 keeps the test on screen until it is clicked.
                          If _End = "click" Then ._UD_DspTim.Value = 0
                          ._B_Test.PerformClick()
                          ' The test shows its own fixed text in the dialog.
                          Assert.True(_Until(Function() _FormDialog._L_Dlg.Text.Contains("ダイアログテスト")))
                          Assert.True(._L_Test.Visible)
                          ' While a test runs, its label shows and the button is disabled, so a
                          ' second test cannot start.
                          Assert.False(._B_Test.Enabled)
                          If _End = "click" Then Assert.False(_Until(Function() Not _FormDialog.Visible, 1.5)) : _ClickOn(_FormDialog)
                          ' The button comes back when the test ends, whether by expiry or by a
                          ' click.
                          Assert.True(_Until(Function() ._B_Test.Enabled))
                          Assert.False(._L_Test.Visible OrElse _FormDialog.Visible)
                          ' The options window stays open through the test and after it.
                          Assert.True(.Visible)
                      Next
                      .Close()
                  End With
                  Assert.Equal("", _Log())
              End Sub)
    End Sub

    <Fact>
    Public Sub TestButton_InMarqueeMode_ShowsTheMarqueeTest_UntilAKey()
        _OnUI(Sub()
                  _Files(Nothing, Nothing)
                  _Begin()
                  With _FormOpt
                      ' In marquee mode the test button shows the marquee instead of the dialog.
                      ._RB_Mrq.Checked = True
                      ._B_Test.PerformClick()
                      Assert.True(_Until(Function() _InMarquee AndAlso _RqTxt.Contains("マーキーテスト")))
                      Assert.True(_FormMarquee.Visible)
                      _XDo("key a")
                      Assert.True(_Until(Function() ._B_Test.Enabled))
                      ' A key ends the marquee test and restores the options window's label and
                      ' button.
                      Assert.False(_InMarquee OrElse _FormMarquee.Visible OrElse ._L_Test.Visible)
                      Assert.True(.Visible)
                      .Close()
                  End With
                  Assert.Equal("", _Log())
              End Sub)
    End Sub

    <Fact>
    Public Sub Settings_DefaultWithoutAFile_AndReadBackAsWritten()
        ' Runs on the test thread itself, since reading and writing settings needs no form.
        _Files(Nothing, Nothing)
        _Read_Ini()
        ' Without a file, each setting takes _Read_Ini's default.
        Assert.True(_RqDlg)
        Assert.False(_RqMrq OrElse _RqGradMrq OrElse _RqFontBold OrElse _RqFontItalic)
        Assert.Equal({30, 5}, {_RqDispTime, _RqMrq_Speed})
        Assert.Equal(100.0F, _RqFontSize)
        Assert.Equal("ＭＳ Ｐゴシック", _RqFontName)
        Assert.Equal({Color.Black.ToArgb, Color.Black.ToArgb, Color.Black.ToArgb, Color.FromArgb(255, 255, 192).ToArgb},
                     {_Col_Mrq1.ToArgb, _Col_Mrq2.ToArgb, _Col_Dlg_Fore.ToArgb, _Col_Dlg_Back.ToArgb})

        _RqDlg = False : _RqMrq = True : _RqDispTime = 0 : _RqGradMrq = True : _RqMrq_Speed = 20
        ' A font name with a comma and a space shows that the value is kept whole.
        _RqFontName = "Sans, Bold" : _RqFontSize = 10.5F : _RqFontBold = True : _RqFontItalic = True
        _Col_Mrq1 = Color.Red : _Col_Mrq2 = Color.Lime : _Col_Dlg_Fore = Color.Blue : _Col_Dlg_Back = Color.White
        _OptLocX = -5 : _OptLocY = 70
        ' The second phrase contains =, which the phrase format keeps as text.
        _ListStoreMsg = New List(Of String) From {"a,/M /T3,ひとつ", "b,,x=y"}
        _Write_Ini()
        _Write_Store()
        Dim _Was As String = IO.File.ReadAllText(_IniPath)
        ' Every value written differs from its default, so a value not read back shows.
        IO.File.Delete(_IniPath)
        ' Resets every field to its default, so the next read must supply each value itself.
        _Read_Ini()
        IO.File.WriteAllText(_IniPath, _Was)
        ' Emptied so that _Read_Store alone must bring the phrases back.
        _ListStoreMsg = New List(Of String)
        _Read_Ini()
        _Read_Store()
        _Write_Ini()
        ' Writing again after the read must give the same file text.
        Assert.Equal(_Was, IO.File.ReadAllText(_IniPath))
        Assert.Equal({"a,/M /T3,ひとつ", "b,,x=y"}, _ListStoreMsg)
        ' Reads the file as UTF-8 so the Japanese phrase compares as text. CRs are removed, so
        ' either line ending passes.
        Assert.Equal("a,/M /T3,ひとつ" & vbLf & "b,,x=y" & vbLf, IO.File.ReadAllText(_StorePath, New Text.UTF8Encoding(False)).Replace(vbCr, ""))
    End Sub

End Class
