Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a test as the program runs: on one UI thread, from a fresh start with only the files that
''' the test writes beside the program.
''' </summary>
Module Helper

    ''' <summary>
    ''' Runs the body on its own STA thread and hands back what it threw. What a failed test left
    ''' on screen is closed, so that it catches no key or click of the next test.
    ''' </summary>
    Public Sub _OnUI(ByVal _Body As Action)
        Dim _Err As Exception = Nothing
        Dim _T As New Thread(Sub()
                                 Try
                                     _Body()
                                 Catch ex As Exception
                                     _Err = ex
                                 Finally
                                     If _InMarquee Then _FormMarquee._FormMrq_Close("test end")
                                     For Each _F As Form In {_FormOpt, _FormDialog, _FormMarquee}
                                         If _F IsNot Nothing Then _F.Dispose()
                                     Next
                                 End Try
                             End Sub) With {.IsBackground = True}
        _T.SetApartmentState(ApartmentState.STA)
        _T.Start()
        If Not _T.Join(60000) Then Throw New TimeoutException("the test did not end")
        If _Err IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(_Err).Throw()
    End Sub

    ''' <summary>Pumps messages until the condition holds; False when the time runs out.</summary>
    Public Function _Until(ByVal _Cond As Func(Of Boolean), Optional ByVal _Sec As Double = 5) As Boolean
        Dim _SW As Stopwatch = Stopwatch.StartNew
        Do Until _Cond()
            If _SW.Elapsed.TotalSeconds > _Sec Then Return False
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Return True
    End Function

    ''' <summary>Leaves beside the program only the settings and phrases given, and no log.</summary>
    Public Sub _Files(ByVal _Ini As String, ByVal _Store As String)
        For Each _P As String In {_IniPath, _StorePath, _LogPath}
            IO.File.Delete(_P)
        Next
        If _Ini IsNot Nothing Then IO.File.WriteAllText(_IniPath, _Ini)
        If _Store IsNot Nothing Then IO.File.WriteAllText(_StorePath, _Store)
    End Sub

    ''' <summary>Starts as the program does with these arguments and shows the main form.</summary>
    Public Function _Begin(ParamArray _Args As String()) As Form
        _List2ndMsg.Clear()
        _InTest = False
        _InMarquee = False
        Dim _Main As Form = _Start(_Args)
        _Main.Show()
        _Until(Function() False, 0.3)
        Return _Main
    End Function

    ''' <summary>A real key press or click on the X display, as a user makes it.</summary>
    Public Sub _XDo(ByVal _Args As String)
        Using _P As Process = Process.Start(New ProcessStartInfo("xdotool", _Args) With {.UseShellExecute = False})
            _P.WaitForExit()
        End Using
    End Sub

    ''' <summary>The first installed font that the options window lists.</summary>
    Public Function _AnyFont() As String
        Return New Drawing.Text.InstalledFontCollection().Families.First(Function(f) f.IsStyleAvailable(FontStyle.Regular)).Name
    End Function

    ''' <summary>Clicks the middle of a form on the X display.</summary>
    Public Sub _ClickOn(ByVal _F As Form)
        _XDo("mousemove " & (_F.Left + _F.Width \ 2) & " " & (_F.Top + _F.Height \ 2) & " click 1")
    End Sub

    Public Function _Log() As String
        Return If(IO.File.Exists(_LogPath), IO.File.ReadAllText(_LogPath), "")
    End Function

End Module
