Imports System.Reflection

''' <summary>
''' Showing a message: the command line, the dialog, the marquee, a stored phrase, a second message.
''' </summary>
Public Class MessageTests

    ''' <summary>One tick of a display's timer, through the form's own handler.</summary>
    Private Shared Sub _Tick(ByVal _F As Form, ByVal _Handler As String)
        ' Invokes a private instance handler by name with a null sender and args. This steps a
        ' timer exactly once without waiting for it.
        _F.GetType().GetMethod(_Handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(_F, {Nothing, Nothing})
    End Sub

    Private Shared Function _Entry(ByVal _Msg As String, ByVal _End As Date) As _StrcMsg
        ' _Done is left False, as a fresh entry has it.
        Return New _StrcMsg With {._Str = "00:00:00", ._Msg = _Msg, ._End = _End}
    End Function

    ''' <summary>Every fourth pixel of the middle band of the marquee's picture.</summary>
    Private Shared Function _Band() As Integer()
        ' Samples 41 rows 4 pixels apart, from 80 above the middle to 80 below, and every fourth
        ' column. For example, a 400-pixel-high picture gives rows 120 to 280.
        Dim _H As Integer = _BMP_Merge.Height \ 2
        Return (From y In Enumerable.Range(0, 41) From x In Enumerable.Range(0, _BMP_Merge.Width \ 4)
                Select _BMP_Merge.GetPixel(x * 4, _H - 80 + y * 4).ToArgb).ToArray
    End Function

    <Fact>
    Public Sub DialogMessage_ShowsTimeAndMessageCentredInTheSavedColours_AndEndsByItself()
        _OnUI(Sub()
                  ' Only the dialog text colour is saved; every other setting takes its default.
                  _Files("Col_Dlg_Fore=" & Color.Blue.ToArgb, Nothing)
                  Dim _Main As Form = _Begin("/D", "/T1", "こんにちは")
                  Assert.Same(_FormDialog, _Main)
                  ' The label holds exactly what _Add_Msg returned: time, CRLF, full-width space
                  ' and message, CRLF.
                  Assert.Matches("^\d\d:\d\d:\d\d\r\n　こんにちは\r\n$", _FormDialog._L_Dlg.Text)
                  Assert.Equal(Color.Blue.ToArgb, _FormDialog._L_Dlg.ForeColor.ToArgb)
                  Dim _Scr As Rectangle = Screen.PrimaryScreen.Bounds
                  ' Left*2+Width equals the screen width when the gaps on both sides match. The 2
                  ' pixels allow for odd sizes.
                  Assert.InRange(_FormDialog.Left * 2 + _FormDialog.Width - _Scr.Width, -2, 2)
                  Assert.InRange(_FormDialog.Top * 2 + _FormDialog.Height - _Scr.Height, -2, 2)
                  ' /T1 gives one second, so the dialog should close itself well within 3.
                  Assert.True(_Until(Function() _FormDialog.IsDisposed, 3))
                  ' An empty log shows that nothing was caught and logged on the way.
                  Assert.Equal("", _Log())
              End Sub)
    End Sub

    <Fact>
    Public Sub MarqueeMessage_ScrollsInTheSavedColour_AndAKeyEndsIt()
        _OnUI(Sub()
                  ' Lines are separated by LF only, which ReadAllLines in _Read_Ini accepts.
                  _Files("Col_Mrq1=" & Color.Blue.ToArgb & vbLf & "FontName=" & _AnyFont() & vbLf & "FontSize=40", Nothing)
                  Dim _Main As Form = _Begin("/M", "/T30", "Hello")
                  Assert.Same(_FormMarquee, _Main)
                  ' The marquee counts as running once _InMarquee is set and it covers the primary
                  ' screen.
                  Assert.True(_Until(Function() _InMarquee AndAlso _FormMarquee.Bounds = Screen.PrimaryScreen.Bounds))
                  Assert.True(_Until(Function() _Band().Contains(Color.Blue.ToArgb)))
                  Dim _Was As Integer() = _Band()
                  ' Once the saved colour appears, any later change in the band shows that the
                  ' picture moves.
                  Assert.True(_Until(Function() Not _Band().SequenceEqual(_Was)))
                  ' However long it scrolls, the start stays inside the text's picture.
                  Dim _Field As Func(Of String, Object) = Function(n) GetType(FormMarquee).GetField(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(_FormMarquee)
                  ' 300 direct ticks. The start offset must wrap and stay inside the text
                  ' picture's width.
                  For _I As Integer = 1 To 300 : _Tick(_FormMarquee, "_Tim_Marquee_Tick") : Next
                  Assert.InRange(CInt(_Field("_DrwStart")), 0, CType(_Field("_BMP_Txt"), Bitmap).Width - 1)
                  ' A real key press on the X display, so it reaches the form as user input does.
                  _XDo("key a")
                  Assert.True(_Until(Function() _FormMarquee.IsDisposed))
                  Assert.Equal("", _Log())
              End Sub)
    End Sub

    <Fact>
    Public Sub StoredPhraseName_ShowsThePhraseWithItsOptions_AndAClickEndsIt()
        _OnUI(Sub()
                  ' Two phrases. The options of greet, /M /T5, override the default dialog mode
                  ' and 30-second time.
                  _Files(Nothing, "hi,,やあ" & vbLf & "greet,/M /T5,おはよう")
                  Dim _Main As Form = _Begin("greet")
                  Assert.Same(_FormMarquee, _Main)
                  ' Only the phrase's message is queued; its name and options are consumed.
                  Assert.Equal("おはよう", _List2ndMsg.Single._Msg)
                  ' The end was set to Now+5 when added, so 4 to 5 seconds remain when checked
                  ' soon after.
                  Assert.InRange((_List2ndMsg.Single._End - Now).TotalSeconds, 4, 5)
                  Assert.True(_Until(Function() _InMarquee))
                  _XDo("mousemove 300 300 click 1")
                  Assert.True(_Until(Function() _FormMarquee.IsDisposed, 2))
                  Assert.Equal("", _Log())
              End Sub)
    End Sub

    <Fact>
    Public Sub SecondMessage_WhileTheDialogShows_JoinsIt_AndTheDialogEndsWithTheLastEntry()
        _OnUI(Sub()
                  _Files(Nothing, Nothing)
                  ' first gets 5 seconds and second gets 1, so second expires first.
                  _Begin("/D", "/T5", "first")
                  ' The dialog is visible, so _Next only queues second. The dialog must add it to
                  ' its own text.
                  _Next({"/D", "/T1", "second"})
                  Assert.True(_Until(Function() _FormDialog._L_Dlg.Text.Contains("second")))
                  Assert.Contains("first", _FormDialog._L_Dlg.Text)
                  Assert.True(_Until(Function() _FormDialog.IsDisposed, 3))
                  ' The dialog closes when the last-added entry expires, even though the earlier
                  ' entry's end is still ahead.
                  Assert.True(_List2ndMsg(0)._End > Now)
                  Assert.Equal("", _Log())
              End Sub)
    End Sub

    <Fact>
    Public Sub SecondStart_HandsItsMessageToTheRunningProgram_AndEndsAtOnce()
        ' Runs outside _OnUI, with two real program processes under mono.
        _Files(Nothing, Nothing)
        Dim _Exe As String = IO.Path.Combine(IO.Path.GetDirectoryName(_IniPath), "OzMsg.exe")
        Dim _Run As Func(Of String, Process) = Function(a) Process.Start(New ProcessStartInfo("mono", """" & _Exe & """ " & a) With {.UseShellExecute = False})
        Using _First As Process = _Run("/D /T0 first")
            Try
                ' Gives the first program time to be up before the second start.
                Threading.Thread.Sleep(3000)
                Using _Second As Process = _Run("/D /T1 second")
                    ' The second process hands its arguments to the first and ends at once.
                    Assert.True(_Second.WaitForExit(3000))
                End Using
                Assert.False(_First.HasExited)
                ' First's own entry has no time limit. It still exits once second's one-second
                ' entry, the last one, expires and its main dialog closes.
                Assert.True(_First.WaitForExit(5000))
                Assert.Equal(0, _First.ExitCode)
            Finally
                If Not _First.HasExited Then _First.Kill()
            End Try
        End Using
        Assert.Equal("", _Log())
    End Sub

    <Fact>
    Public Sub NoTime_KeepsTheDialogUntilItIsClicked()
        _OnUI(Sub()
                  _Files(Nothing, Nothing)
                  _Begin("/D", "/T0", "stay")
                  ' _Until returning False means the dialog stayed visible the whole 1.5 seconds.
                  Assert.False(_Until(Function() Not _FormDialog.Visible, 1.5))
                  _ClickOn(_FormDialog)
                  Assert.True(_Until(Function() _FormDialog.IsDisposed))
                  Assert.Equal("", _Log())
              End Sub)
    End Sub

    <Fact>
    Public Sub SecondStart_WithTheOptionsWindowOpen_ShowsItsMessage_AndClosingItKeepsTheWindow()
        _OnUI(Sub()
                  _Files(Nothing, Nothing)
                  _Begin()
                  _Next({})
                  ' An empty command line, and options without a message, both queue and show
                  ' nothing.
                  _Next({"/D", "/T5"})
                  Assert.Empty(_List2ndMsg)
                  Assert.False(_FormDialog.Visible OrElse _FormMarquee.Visible)
                  ' Lower-case /d still selects the dialog.
                  _Next({"/d", "/T0", "from", "second"})
                  Assert.True(_Until(Function() _FormDialog.Visible AndAlso _FormDialog._L_Dlg.Text.Contains("　from second")))
                  _ClickOn(_FormDialog)
                  Assert.True(_Until(Function() Not _FormDialog.Visible))
                  ' A display opened while options is the main form is only hidden when closed,
                  ' not disposed.
                  Assert.False(_FormDialog.IsDisposed)
                  Assert.True(_FormOpt.Visible)
                  ' Closing the display also emptied the queue.
                  Assert.Empty(_List2ndMsg)
                  _FormOpt.Close()
                  Assert.Equal("", _Log())
              End Sub)
    End Sub

    <Fact>
    Public Sub DisplayTimers_RetireOneExpiredEntryEachTick_AndEndWhenTheLastEntryExpires()
        _OnUI(Sub()
                  _Files(Nothing, Nothing)
                  For Each _Case As String() In {New String() {"/D", "_Tim_Disp_Dlg_Elapsed"}, New String() {"/M", "_Tim_Disp_Mrq_Elapsed"}}
                      ' /T0 keeps the starting entry from expiring by itself. The queue is then
                      ' replaced by hand.
                      Dim _F As Form = _Begin(_Case(0), "/T0", "x")
                      Assert.True(_Until(Function() _F.Visible))
                      _List2ndMsg.Clear()
                      ' a and b have already expired; c never does.
                      _List2ndMsg.AddRange({_Entry("a", Now.AddSeconds(-2)), _Entry("b", Now.AddSeconds(-1)), _Entry("c", Date.MaxValue)})
                      _Tick(_F, _Case(1))
                      ' One tick marks only the first expired entry, not both.
                      Assert.Equal({True, False, False}, _List2ndMsg.Select(Function(m) m._Done))
                      _Tick(_F, _Case(1))
                      Assert.Equal({True, True, False}, _List2ndMsg.Select(Function(m) m._Done))
                      Assert.True(_F.Visible)

                      ' d has expired and comes last, so its expiry ends the form although c never
                      ' expires.
                      _List2ndMsg.Add(_Entry("d", Now.AddSeconds(-1)))
                      _Tick(_F, _Case(1))
                      Assert.True(_Until(Function() _F.IsDisposed))
                  Next
                  Assert.Equal("", _Log())
              End Sub)
    End Sub

End Class
