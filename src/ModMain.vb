''' <summary>
''' 共有の状態、設定と定型文の読み書き、起動
''' </summary>
Public Module ModMain

#Region ":::::::: 共有の状態 ::::::::"

    Public Delegate Sub _Delegate()
    Public Delegate Sub _DlgStr(ByVal _Txt As String)

    ''' <summary>表示するメッセージ1件</summary>
    Public Structure _StrcMsg
        ''' <summary>
        ''' Set per entry by the display forms' timer handlers: the timer test in MessageTests
        ''' expects each tick to mark just one expired entry.
        ''' </summary>
        Dim _Done As Boolean
        ''' <summary>
        ''' _Str holds the time the entry was added, as HH:mm:ss. _Msg holds the message words
        ''' joined by _Add_Msg.
        ''' </summary>
        Dim _Str As String
        Dim _Msg As String
        ''' <summary>
        ''' Date.MaxValue for a display time of 0, so such an entry never expires by time.
        ''' </summary>
        Dim _End As Date
    End Structure

    Public _FormOpt As FormOpt
    Public _FormDialog As FormDialog
    Public _FormMarquee As FormMarquee

    ''' <summary>
    ''' Queue of every accepted message from the first and later starts. _Add_Msg appends to it and
    ''' _EndTest empties it.
    ''' </summary>
    Public _List2ndMsg As New List(Of _StrcMsg)
    ''' <summary>
    ''' The text a display shows. _Start and _Next set it only when _Add_Msg returns a non-empty
    ''' message.
    ''' </summary>
    Public _RqTxt As String = ""
    Public _VerStr As String = ""

    ''' <summary>
    ''' Held False while _Start loads settings and builds the forms. It turns True after the font
    ''' list is made and before _Make_Font runs.
    ''' </summary>
    Public _Inzed As Boolean
    Public _InSet As Boolean
    Public _InTest As Boolean
    Public _InMarquee As Boolean
    Public _MsgAbt As Boolean

    ''' <summary>
    ''' The fields from here to _OptLocY are loaded by _Read_Ini and saved by _Write_Ini. A new
    ''' setting needs the same key in both.
    ''' </summary>
    Public _RqDlg As Boolean
    Public _RqMrq As Boolean
    Public _RqDispTime As Integer
    Public _RqGradMrq As Boolean
    Public _RqMrq_Speed As Integer
    Public _RqFontName As String = ""
    Public _RqFontSize As Single
    Public _RqFontBold As Boolean
    Public _RqFontItalic As Boolean
    Public _Col_Mrq1 As Color
    Public _Col_Mrq2 As Color
    Public _Col_Dlg_Fore As Color
    Public _Col_Dlg_Back As Color
    Public _OptLocX As Integer
    Public _OptLocY As Integer

    Public _FontMrq As Font
    Public _BMP_Merge As Bitmap
    Public _ListFont As New List(Of FontFamily)
    Public _ListStoreMsg As New List(Of String)
    Public _SelLBI As Integer = -1
    Public _Remain As Double
    Public _SW As New Stopwatch

    ''' <summary>
    ''' Bounds of each screen in Screen.AllScreens order. _CurDispPos indexes the one that held the
    ''' cursor at start.
    ''' </summary>
    Public _DispRectList As New List(Of Rectangle)
    Public _IsMultiDisp As Boolean
    Public _CurDispPos As Integer

    ' 設定ファイル、定型文、ログはプログラムの横に置く
    Private ReadOnly _Dir As String = IO.Path.GetDirectoryName(GetType(ModMain).Assembly.Location)
    ''' <summary>
    ''' All three files sit in the assembly's folder, and the tests delete and write these same
    ''' paths.
    ''' </summary>
    Public ReadOnly _IniPath As String = IO.Path.Combine(_Dir, "OzMsg.ini")
    Public ReadOnly _StorePath As String = IO.Path.Combine(_Dir, "OzMsg_Store.txt")
    Public ReadOnly _LogPath As String = IO.Path.Combine(_Dir, "OzMsg.log")

#End Region

#Region ":::::::: ログ ::::::::"

    ''' <summary>
    ''' Appends one timestamped line with the full exception text. A failure to write is swallowed,
    ''' so calling this from a Catch block cannot throw again.
    ''' </summary>
    Public Sub _LogOut(ByVal ex As Exception)
        Try
            IO.File.AppendAllText(_LogPath, Now.ToString("yyyy/MM/dd HH:mm:ss") & " " & ex.ToString & vbCrLf)
        Catch
        End Try
    End Sub

#End Region

#Region ":::::::: 設定/定型文 ::::::::"

    ''' <summary>
    ''' Writes one Key=Value line per setting, with the keys _Read_Ini looks up. Booleans become
    ''' True/False and colours become signed ARGB integers, e.g. Color.Black is written as
    ''' -16777216. FontSize uses the invariant culture, so 10.5 keeps its dot in any locale.
    ''' </summary>
    Public Sub _Write_Ini()
        IO.File.WriteAllLines(_IniPath, {
            "Dlg=" & _RqDlg, "Mrq=" & _RqMrq, "DispTime=" & _RqDispTime, "GradMrq=" & _RqGradMrq,
            "Mrq_Speed=" & _RqMrq_Speed, "FontName=" & _RqFontName,
            "FontSize=" & _RqFontSize.ToString(Globalization.CultureInfo.InvariantCulture),
            "FontBold=" & _RqFontBold, "FontItalic=" & _RqFontItalic,
            "Col_Mrq1=" & _Col_Mrq1.ToArgb, "Col_Mrq2=" & _Col_Mrq2.ToArgb,
            "Col_Dlg_Fore=" & _Col_Dlg_Fore.ToArgb, "Col_Dlg_Back=" & _Col_Dlg_Back.ToArgb,
            "OptLocX=" & _OptLocX, "OptLocY=" & _OptLocY})
    End Sub

    ''' <summary>
    ''' 設定の読み込み。ファイルに無い値はデザイナーの既定値
    ''' </summary>
    Public Sub _Read_Ini()
        ' If a key repeats in the file, the indexer keeps its last value.
        Dim _Ini As New Dictionary(Of String, String)
        If IO.File.Exists(_IniPath) Then
            For Each _Ln As String In IO.File.ReadAllLines(_IniPath)
                ' Splits only at the first =, so a value containing = stays whole. Lines without =
                ' are ignored.
                Dim _Sp() As String = _Ln.Split(New Char() {"="c}, 2)
                If _Sp.Length = 2 Then _Ini(_Sp(0)) = _Sp(1)
            Next
        End If
        ' A missing key gives the default shown. A present but malformed value makes CBool or CInt
        ' throw to the caller.
        _RqDlg = CBool(_Ini_Val(_Ini, "Dlg", "True"))
        _RqMrq = CBool(_Ini_Val(_Ini, "Mrq", "False"))
        _RqDispTime = CInt(_Ini_Val(_Ini, "DispTime", "30"))
        _RqGradMrq = CBool(_Ini_Val(_Ini, "GradMrq", "False"))
        _RqMrq_Speed = CInt(_Ini_Val(_Ini, "Mrq_Speed", "5"))
        _RqFontName = _Ini_Val(_Ini, "FontName", "ＭＳ Ｐゴシック")
        ' Val reads the leading number in invariant form, as _Write_Ini wrote it, and yields 0 for
        ' non-numeric text instead of throwing.
        _RqFontSize = CSng(Val(_Ini_Val(_Ini, "FontSize", "100")))
        _RqFontBold = CBool(_Ini_Val(_Ini, "FontBold", "False"))
        _RqFontItalic = CBool(_Ini_Val(_Ini, "FontItalic", "False"))
        _Col_Mrq1 = Color.FromArgb(CInt(_Ini_Val(_Ini, "Col_Mrq1", Color.Black.ToArgb)))
        _Col_Mrq2 = Color.FromArgb(CInt(_Ini_Val(_Ini, "Col_Mrq2", Color.Black.ToArgb)))
        _Col_Dlg_Fore = Color.FromArgb(CInt(_Ini_Val(_Ini, "Col_Dlg_Fore", Color.Black.ToArgb)))
        _Col_Dlg_Back = Color.FromArgb(CInt(_Ini_Val(_Ini, "Col_Dlg_Back", Color.FromArgb(255, 255, 192).ToArgb)))
        _OptLocX = CInt(_Ini_Val(_Ini, "OptLocX", "0"))
        _OptLocY = CInt(_Ini_Val(_Ini, "OptLocY", "0"))
    End Sub

    ''' <summary>
    ''' The default is used only when the key is absent, not when its value is empty.
    ''' </summary>
    Private Function _Ini_Val(ByVal _Ini As Dictionary(Of String, String), ByVal _Key As String, ByVal _Def As String) As String
        If _Ini.ContainsKey(_Key) Then Return _Ini(_Key)
        Return _Def
    End Function

    Public Sub _Write_Store()
        ' One phrase per line, in list order.
        IO.File.WriteAllLines(_StorePath, _ListStoreMsg)
    End Sub

    Public Sub _Read_Store()
        ' Replaces the list rather than appending, so reading twice never duplicates phrases. With
        ' no file the list is empty.
        _ListStoreMsg = New List(Of String)
        If IO.File.Exists(_StorePath) Then _ListStoreMsg.AddRange(IO.File.ReadAllLines(_StorePath))
    End Sub

#End Region

#Region ":::::::: 表示 ::::::::"

    ''' <summary>
    ''' オプション画面から出した表示の終了
    ''' </summary>
    Public Sub _EndTest(ByVal _From As String)
        ' Stops the options window's test timer, hides its label and re-enables the test button,
        ' then drops every queued message. Any failure is logged, not thrown.
        Try
            _FormOpt._Tim_Test.Stop()
            _FormOpt._L_Test.Visible = False
            _FormOpt._B_Test.Enabled = True
            _List2ndMsg.Clear()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' [/D|/M] [/T秒] メッセージ、または定型文の名前から1件を追加し、その表示文を返す
    ''' </summary>
    ''' <remarks>メッセージが無ければ何も追加せず "" を返す</remarks>
    Public Function _Add_Msg(ByVal _Args As IList(Of String), ByRef _Mrq As Boolean) As String
        ' Works on a copy, so the RemoveAt below never changes the caller's list.
        Dim _Arg As New List(Of String)(_Args)
        If _Arg.Count = 0 Then Return ""
        ' 定型文は 名前,オプション,メッセージ
        For Each _Store As String In _ListStoreMsg
            ' A phrase line is name,options,message. The limit of 3 keeps commas inside the
            ' message. The first line whose name equals the first argument replaces all the
            ' arguments, so further command-line words are dropped.
            Dim _Sp() As String = _Store.Split(New Char() {","c}, 3)
            If _Sp.Length = 3 AndAlso _Sp(0) = _Arg(0) Then
                ' Options are split on spaces with empties removed. For example, greet,/M /T5,おはよう
                ' gives /M, /T5, おはよう, and an empty options field gives only the message.
                _Arg = New List(Of String)(_Sp(1).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries))
                _Arg.Add(_Sp(2))
                Exit For
            End If
        Next
        ' Start from the saved settings. Leading options then override them, and the last one
        ' wins.
        _Mrq = _RqMrq
        Dim _Sec As Integer = _RqDispTime
        Do While _Arg.Count > 0
            ' Options match in any case. /T must be followed by a number, e.g. /T5 means 5
            ' seconds, while /Tx is not an option and so begins the message.
            Dim _Opt As String = UCase(_Arg(0))
            If _Opt = "/D" Then
                _Mrq = False
            ElseIf _Opt = "/M" Then
                _Mrq = True
            ElseIf _Opt.StartsWith("/T") AndAlso IsNumeric(_Opt.Substring(2)) Then
                _Sec = CInt(_Opt.Substring(2))
            Else
                ' The first word that is not an option begins the message. Options after it become
                ' part of the text.
                Exit Do
            End If
            _Arg.RemoveAt(0)
        Loop
        ' Options with no message add nothing, e.g. /D /T5 returns "" and leaves the queue
        ' unchanged.
        If _Arg.Count = 0 Then Return ""
        Dim _Sm As New _StrcMsg
        _Sm._Str = Now.ToString("HH:mm:ss")
        ' Words are rejoined with single spaces, so the arguments from and second become "from
        ' second".
        _Sm._Msg = String.Join(" ", _Arg)
        ' 0秒は手動で閉じるまで
        _Sm._End = If(_Sec = 0, Date.MaxValue, Now.AddSeconds(_Sec))
        _List2ndMsg.Add(_Sm)
        ' The time line, then the message after a full-width space, each ending in CRLF.
        Return _Sm._Str & vbCrLf & "　" & _Sm._Msg & vbCrLf
    End Function

#End Region

#Region ":::::::: 起動 ::::::::"

    ''' <summary>
    ''' 起動: 設定と定型文を読み、フォームを作り、メインフォームを返す
    ''' </summary>
    Public Function _Start(ByVal _Args As IList(Of String)) As Form
        _Inzed = False
        _Read_Ini()
        _Read_Store()
        ' Version.ToString(3) keeps major.minor.build, e.g. 1.2.3 from 1.2.3.4.
        With GetType(ModMain).Assembly.GetName()
            _VerStr = .Name & " Ver " & .Version.ToString(3)
        End With
        _DispRectList = New List(Of Rectangle)
        ' Records every screen's bounds. _CurDispPos becomes the index of the screen that contains
        ' the cursor; if none does, it keeps its previous value.
        For Each _Scr As Screen In Screen.AllScreens
            If _Scr.Bounds.Contains(Cursor.Position) Then _CurDispPos = _DispRectList.Count
            _DispRectList.Add(_Scr.Bounds)
        Next
        _IsMultiDisp = _DispRectList.Count > 1
        _FormOpt = New FormOpt
        ' 保存位置を先に渡す(Mono はハンドル作成時にも LocationChanged を送る)
        _FormOpt.Location = New Point(_OptLocX, _OptLocY)
        _FormDialog = New FormDialog
        _FormMarquee = New FormMarquee
        ' _Make_FontList runs while _Inzed is still False, and _Make_Font only after it turns
        ' True.
        _FormOpt._Make_FontList()
        _Inzed = True
        _FormOpt._Make_Font()
        Dim _Mrq As Boolean
        ' The command line picks the main form. No message opens options; otherwise the marquee or
        ' the dialog opens, as _Add_Msg decided from the settings and /D or /M.
        _RqTxt = _Add_Msg(_Args, _Mrq)
        If _RqTxt = "" Then Return _FormOpt
        If _Mrq Then Return _FormMarquee
        Return _FormDialog
    End Function

    ''' <summary>
    ''' 2つ目の起動: メッセージを一覧に足す。表示中でなければテストと同じように表示する
    ''' </summary>
    Public Sub _Next(ByVal _Args As IList(Of String))
        Dim _Mrq As Boolean
        Dim _Txt As String = _Add_Msg(_Args, _Mrq)
        ' The message is queued even while a display shows. Only when neither form is visible does
        ' this set _RqTxt and show the form chosen for this message.
        If _Txt = "" OrElse _FormDialog.Visible OrElse _FormMarquee.Visible Then Exit Sub
        _RqTxt = _Txt
        If _Mrq Then _FormMarquee.Show() Else _FormDialog.Show()
    End Sub

#End Region

End Module

Namespace My

    Partial Friend Class MyApplication

        Public Sub New()
            MyBase.New(ApplicationServices.AuthenticationMode.Windows)
            ' With a single instance, a later start raises StartupNextInstance in the running
            ' program with its command line, and the later process ends.
            Me.IsSingleInstance = True
            Me.EnableVisualStyles = True
            ' The program exits when the form _Start returned closes.
            Me.ShutdownStyle = ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Private Sub Me_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            Try
                ' If _Start throws, the exception is only logged and MainForm stays unset.
                Me.MainForm = _Start(e.CommandLine)
            Catch ex As Exception
                _LogOut(ex)
            End Try
        End Sub

        Private Sub Me_StartupNextInstance(ByVal sender As Object, ByVal e As ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            Try
                ' Runs in the first program for each later start. Errors are logged so they do not
                ' end the running program.
                _Next(e.CommandLine)
            Catch ex As Exception
                _LogOut(ex)
            End Try
        End Sub

    End Class

End Namespace
