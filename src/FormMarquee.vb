' Scrolls text horizontally across the screen area in a window that does not activate when
' clicked, and ends the show on a key or left-button release caught through the key and mouse
' hook. Showing the form starts a thread that runs _FormMrq_Disp. That method sizes the screen
' area and the shared _BMP_Merge buffer, then has the UI thread run _MeShow, which renders the
' text once into _BMP_Txt and starts both timers. Each _Tim_Marquee tick tiles _BMP_Txt into
' _BMP_Merge at an advancing offset and repaints, while each _Tim_Disp_Mrq interval rebuilds the
' text from the pending entries of _List2ndMsg and retires expired ones. _FormMrq_Close stops the
' timers and the hook, then either hides the form for a test run or closes it.
Imports OzKMHook
Imports OzUD

Public Class FormMarquee

    <System.Runtime.InteropServices.DllImport("user32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Ansi,
        ExactSpelling:=True, SetLastError:=True)>
    Private Shared Function SendInput(nInputs As Integer, ByRef pInput As INPUT, cbsize As Integer) As Integer
    End Function
#Region " Windows フォーム デザイナで生成されたコード "

    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential,
        CharSet:=Runtime.InteropServices.CharSet.Auto)>
    Private Structure MOEVENTS
        Dim mx As Integer
        Dim my As Integer
        Dim mFrg As Integer
    End Structure

    Private Const MOUSEEVENTF_MOVE As Integer = &H1 ' mouse move 
    Private Const MOUSEEVENTF_ABSOLUTE As Integer = &H8000 ' absolute move 
    Private Const MOUSEEVENTF_LEFTDOWN As Integer = &H2 ' left button down 
    Private Const MOUSEEVENTF_LEFTUP As Integer = &H4 ' left button up 
    Private Const MOUSEEVENTF_RIGHTDOWN As Integer = &H8 ' right button down 
    Private Const MOUSEEVENTF_RIGHTUP As Integer = &H10 ' right button up 
    Private Const MOUSEEVENTF_MIDDLEDOWN As Integer = &H20 ' middle button down 
    Private Const MOUSEEVENTF_MIDDLEUP As Integer = &H40 ' middle button up 
    Private Const MOUSEEVENTF_WHEEL As Integer = &H800 ' wheel button rolled 
    Private Const WHEEL_DELTA As Integer = 120 ' Set by the system. Used to determine the amount that 
    'the wheel was rotated. 

    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, Size:=28)>
    Private Structure INPUT
        Dim _type As Integer
        Dim _ki As MOUSEINPUT
    End Structure

    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential,
        CharSet:=Runtime.InteropServices.CharSet.Auto)>
    Private Structure MOUSEINPUT
        Public dx As Integer
        Public dy As Integer
        Public mouseData As Integer
        Public dwFlags As Integer
        Public time As Integer
        Public dwExtraInfo As IntPtr
    End Structure

#End Region

#Region "変数"

#Region "Public"

#End Region

#Region "Private"

    ''' <summary>
    ''' Key and mouse hook whose events end the show; its checks are switched on in Me_Visible and
    ''' off in _FormMrq_Close, and its handlers act only while _InMarquee is True.
    ''' </summary>
    Private WithEvents _KH As New MyKeyMouseHook

    ''' <summary>
    ''' False until the first Paint after _FormMrq_Disp, which then measures the screen area once
    ''' and sets it back to True.
    ''' </summary>
    Private _First As Boolean
    Private _FromMe As Boolean

    ''' <summary>
    ''' Text rendered once per measure and cropped to its drawn pixels, plus 100 transparent pixels
    ''' on the right that become the gap between repeats; _Make_BMP tiles it.
    ''' </summary>
    Private _BMP_Txt As Bitmap
    ' Paint and the display thread in _FormMrq_Disp both make _BMP_Merge.
    Private ReadOnly _Lock_Merge As New Object

    ''' <summary>
    ''' The x in _BMP_Txt where the leftmost tile starts; _Feed is how many pixels it moves each
    ''' _Tim_Marquee tick.
    ''' </summary>
    Private _DrwStart As Integer
    Private _Feed As Integer

    ''' <summary>
    ''' Form bounds in screen coordinates; a _ScrnW of 10 or less makes _FormMrq_Disp measure them
    ''' again.
    ''' </summary>
    Private _ScrnX As Integer
    Private _ScrnY As Integer
    Private _ScrnW As Integer
    Private _ScrnH As Integer
    '---マージンサイズ、動画終了時の位置
    Private _Lim As Integer
    ''' <summary>
    ''' Bounds of the drawn pixels inside the temporary text bitmap, from _Mesure_String_Sub; a zero
    ''' width or height leaves _BMP_Txt unchanged.
    ''' </summary>
    Private _MrqRect As Rectangle

    Const SRCCOPY As Integer = &HCC0020
    Const WM_MOUSEACTIVATE As Integer = &H21
    ''' <summary>
    ''' Returned for WM_MOUSEACTIVATE in WndProc, so a click does not activate this form.
    ''' </summary>
    Const MA_NOACTIVATE As Integer = 3
    'Constants used in WndProc override
    Private Const WM_LBUTTONDOWN As Integer = &H201 ' 0x0201
    Private Const WM_LBUTTONUP As Integer = &H202 ' 0x0202

    Private Const WM_RBUTTONDOWN As Integer = &H204 ' 0x0204
    Private Const WM_RBUTTONUP As Integer = &H205 ' 0x0205


    Const MA_NOACTIVATEANDEAT As Integer = 4

#End Region

#End Region

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

#Region "form"

    Private Sub Me_Load(ByVal sender As Object, ByVal e As _
    System.EventArgs) Handles MyBase.Load
        Try
            ' Double buffering with all painting in WM_PAINT keeps each full-screen frame from
            ' flickering between an erase and a draw.
            Me.SetStyle(ControlStyles.DoubleBuffer, True)
            Me.SetStyle(ControlStyles.UserPaint, True)
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

            Dim Hw As IntPtr

            ' Reading Handle makes the window create its handle; the loop pumps messages until it
            ' exists, so later Invoke calls from the display thread have a handle to marshal to.
            While True
                Hw = Me.Handle
                If Hw <> System.IntPtr.Zero Then Exit While
                System.Windows.Forms.Application.DoEvents()
            End While

            Me._Tim_Marquee.Stop()
            Me._Tim_Disp_Mrq.Stop()

            Me.SuspendLayout()
            ' A 1x1 size keeps the form from covering anything until _MeShow sizes it.
            Me.Bounds = New Rectangle(0, 0, 1, 1)
            Me.ResumeLayout()

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each time the form turns visible, the hook is armed and a new thread runs _FormMrq_Disp;
    ''' turning invisible does nothing here.
    ''' </summary>
    Private Sub Me_Visible(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.VisibleChanged
        Try
            If Me.Visible = True Then

                ' The timers stop first, so no tick draws with the old text while the display
                ' thread resets the scroll state.
                Me._Tim_Marquee.Stop()
                Me._Tim_Disp_Mrq.Stop()

                Me._KH.CheckKey = True
                Me._KH.CheckMouse = True
                Me._KH.ButtonEvent = True

                Dim Tw As New Threading.Thread(AddressOf _Thr_Marquee_Msg)
                Tw.Start()
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Blits _BMP_Merge; on the first Paint after _FormMrq_Disp it also measures the screen area,
    ''' replaces _BMP_Merge with a new one of that size and moves the form there.
    ''' </summary>
    Private Sub Me_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Try

            If _BMP_Merge IsNot Nothing Then e.Graphics.DrawImage(_BMP_Merge, 0, 0)

            If _First = False Then
                _First = True

                Dim Mnx As Integer
                Dim Mxx As Integer
                ' The x range is the union of all displays, starting from 0 so x 0 is always
                ' inside, while y and height come from the first display only. Example: displays
                ' at x -1920 and x 0, both 1920 wide, give _ScrnX -1920 and _ScrnW 3840. An empty
                ' list makes the (0) index throw, and the Catch logs it.
                If _IsMultiDisp = True Then

                    Mnx = 0
                    Mxx = 0

                    _ScrnX = 0
                    _ScrnY = 0
                    _ScrnW = 0
                    _ScrnH = 0

                    For I As Integer = 0 To _DispRectList.Count - 1
                        If _DispRectList(I).X < Mnx Then Mnx = _DispRectList(I).X
                        If _DispRectList(I).X + _DispRectList(I).Width > Mxx Then Mxx = _DispRectList(I).X + _DispRectList(I).Width
                    Next
                    _ScrnX = Mnx
                    _ScrnY = _DispRectList(0).Y
                    _ScrnW = Mxx - Mnx
                    _ScrnH = _DispRectList(0).Height
                Else
                    _ScrnX = 0
                    _ScrnY = 0
                    _ScrnW = Screen.PrimaryScreen.Bounds.Width
                    _ScrnH = Screen.PrimaryScreen.Bounds.Height
                End If

                ' The display thread may still be filling the bitmap that it made.
                SyncLock _Lock_Merge
                    ' Disposing and replacing inside the lock means code holding the same lock
                    ' sees either the old bitmap intact or the new one.
                    If _BMP_Merge IsNot Nothing Then _BMP_Merge.Dispose()
                    _BMP_Merge = New Bitmap(_ScrnW, _ScrnH)
                End SyncLock

                Me.SuspendLayout()
                Me.Bounds = New Rectangle(_ScrnX, _ScrnY, _ScrnW, _ScrnH)
                Me.ResumeLayout()

            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams

            ' ORing keeps every extended style the base form sets and adds only the &H20 bit.
            cp.ExStyle = cp.ExStyle Or &H20
            Return cp
        End Get
    End Property

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Answering WM_MOUSEACTIVATE with MA_NOACTIVATE lets clicks reach the form without
        ' activating it; every other message goes to the base handler.
        If (m.Msg = WM_MOUSEACTIVATE) Then
            m.Result = CType(MA_NOACTIVATE, System.IntPtr)
        Else
            MyBase.WndProc(m)
        End If
    End Sub


#End Region

#Region " Keys and Mouse "

    ''' <summary>
    ''' The press is swallowed as well as the release in _KH_KeyUp, so other windows get neither
    ''' half of the key stroke that ends the show.
    ''' </summary>
    Private Sub _KH_KeyDown(ByVal sender As Object, ByVal e As MyHookEventArgs) Handles _KH.KeyDown
        Try
            If _InMarquee = True Then
                e.Handled = True
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _KH_KeyUp(ByVal sender As Object, ByVal e As MyHookEventArgs) Handles _KH.KeyUp
        Try
            If _InMarquee = True Then
                e.Handled = True
                Me._FormMrq_Close("mrq key")
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The left button is handled like keys: the press is swallowed, and the release is swallowed
    ''' and closes the show. No other button is handled here.
    ''' </summary>
    Private Sub _KH_LButtonDown(ByVal sender As Object, ByVal e As MyHookEventArgs) Handles _KH.LButtonDown
        Try
            If _InMarquee = True Then
                e.Handled = True
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    Private Sub _KH_LButtonUp(ByVal sender As Object, ByVal e As MyHookEventArgs) Handles _KH.LButtonUp
        Try
            If _InMarquee = True Then
                e.Handled = True
                Me._FormMrq_Close("mrq btn")
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

#End Region

#Region " Marquee "

    ''' <summary>
    ''' A True _MsgAbt makes the next tick close the show; otherwise each tick advances and redraws
    ''' one frame.
    ''' </summary>
    Private Sub _Tim_Marquee_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Tim_Marquee.Tick
        Try

            If _MsgAbt = True Then
                Me._FormMrq_Close("mrq tim abt")
            Else
                Me._Make_BMP()
                Me.Invalidate()
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try

    End Sub

#Region "追加分"

    Private Sub _Tim_Disp_Mrq_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles _Tim_Disp_Mrq.Elapsed
        Try

            ' Pos_Expired stays -1 unless some not-done entry other than the last has expired, and
            ' it keeps only the first such entry, so several expired entries are retired one per
            ' interval.
            Dim Pos As Integer = -1
            Dim Pos_Expired As Integer = -1

            ' The old text is kept to tell whether anything changed; only a change re-runs
            ' _MeShow, which re-measures and re-renders _BMP_Txt.
            Dim Old_Txt As String = _RqTxt

            _RqTxt = ""

            ' Rebuilds the text from every entry not yet done: the _Str line, then _Msg indented
            ' by a full-width space. Pos counts done entries too, so it is the list position.
            For Each W As _StrcMsg In _List2ndMsg
                Pos += 1
                If W._Done = False Then

                    _RqTxt += W._Str & vbCrLf & "　" & W._Msg & vbCrLf

                    ' An expired entry is still in this interval's text and drops out after it is
                    ' marked done. The last entry expiring ends the show at once, even with
                    ' earlier entries pending. Example: entries 0 (done), 1 (expired) and 2
                    ' (pending) give text from 1 and 2 and mark 1 done; the next interval's text
                    ' holds only 2, so _MeShow runs.
                    If W._End <= Now Then
                        If Pos = _List2ndMsg.Count - 1 Then
                            Me._FormMrq_Close("mrq tim")
                            Me.Hide()
                            Exit Sub
                        Else
                            If Pos_Expired = -1 Then Pos_Expired = Pos
                        End If
                    End If
                End If
            Next

            If Pos_Expired > -1 Then
                ' The entry is read, changed and stored back; if _StrcMsg is a value type,
                ' changing only the copy would not reach the list.
                Dim Msg As _StrcMsg = _List2ndMsg.Item(Pos_Expired)
                Msg._Done = True
                _List2ndMsg.Item(Pos_Expired) = Msg
            End If

            If _RqTxt <> Old_Txt Then

                _MeShow()

            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a show: it resets the scroll and clears _First so the next Paint re-measures the
    ''' screen. It builds the area and a white _BMP_Merge only when none has been measured yet, then
    ''' runs _MeShow on the UI thread, since it is called from the thread started in Me_Visible.
    ''' </summary>
    Public Sub _FormMrq_Disp()
        Try
            _Feed = _RqMrq_Speed
            _DrwStart = 0

            _InMarquee = True
            _First = False

            ' _ScrnW starts at 0, so the first show measures here; later shows reuse the area and
            ' bitmap from the previous Paint.
            If _ScrnW <= 10 Then
                Dim Mnx As Integer
                Dim Mxx As Integer
                If _IsMultiDisp = True Then
                    Mnx = 0
                    Mxx = 0

                    _ScrnX = 0
                    _ScrnY = 0
                    _ScrnW = 0
                    _ScrnH = 0

                    For I As Integer = 0 To _DispRectList.Count - 1
                        If _DispRectList(I).X < Mnx Then Mnx = _DispRectList(I).X
                        If _DispRectList(I).X + _DispRectList(I).Width > Mxx Then Mxx = _DispRectList(I).X + _DispRectList(I).Width
                    Next
                    _ScrnX = Mnx
                    _ScrnY = _DispRectList(0).Y
                    _ScrnW = Mxx - Mnx
                    _ScrnH = _DispRectList(0).Height
                Else
                    _ScrnX = 0
                    _ScrnY = 0
                    _ScrnW = Screen.PrimaryScreen.Bounds.Width
                    _ScrnH = Screen.PrimaryScreen.Bounds.Height
                End If

                SyncLock _Lock_Merge
                    _BMP_Merge = New Bitmap(_ScrnW, _ScrnH)
                    Using _Gr As Graphics = Graphics.FromImage(_BMP_Merge)
                        _Gr.FillRectangle(Brushes.White, 0, 0, _ScrnW, _ScrnH)
                    End Using
                End SyncLock

            End If

            If Me.InvokeRequired = True Then
                Me.Invoke(New _Delegate(AddressOf _MeShow))
            Else
                _MeShow()
            End If

        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sizes the form to the screen area, renders the current text into _BMP_Txt, shows the form
    ''' and starts both timers; _Tim_Disp_Mrq_Elapsed calls it again whenever the text changes.
    ''' </summary>
    Private Sub _MeShow()
        Try
            Me.SuspendLayout()
            Me.Bounds = New Rectangle(_ScrnX, _ScrnY, _ScrnW, _ScrnH)
            Me.ResumeLayout()
            _Mesure_Marquee()
            If Me.InvokeRequired = True Then Me.Invoke(New _Delegate(AddressOf MyBase.Show)) Else MyBase.Show()
            Me._Tim_Marquee.Start()
            Me._Tim_Disp_Mrq.Start()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub


    ''' <summary>
    ''' The text is drawn into a padded transparent bitmap sized from MeasureString,
    ''' _Mesure_String_Sub finds the bounds of the drawn pixels, and that rectangle is copied to the
    ''' origin of a new _BMP_Txt. Empty text, or text that draws no pixels, leaves the previous
    ''' _BMP_Txt in place.
    ''' </summary>
    Private Sub _Mesure_Marquee()
        Try

            If _RqTxt = "" Then Exit Sub

            Dim Ssz As SizeF

            ' The large bitmap is only a surface for a Graphics to measure with; 5000 is also the
            ' layout width given to MeasureString, so longer lines wrap.
            Using _Mes_BMP As New Bitmap(5000, 3000)
                Using _Gr As Graphics = Graphics.FromImage(_Mes_BMP)
                    _Gr.Clear(Color.White)
                    Ssz = _Gr.MeasureString(_RqTxt, _FontMrq, 5000, New StringFormat)
                End Using
            End Using

            ' Gradient mode fills the glyphs with a horizontal gradient from _Col_Mrq1 to
            ' _Col_Mrq2 across the measured text width.
            If _RqGradMrq = True Then

                Dim Rct As Rectangle = New Rectangle(0, 0, CInt(Ssz.Width), CInt(Ssz.Height))
                Dim _LnBr As New System.Drawing.Drawing2D.LinearGradientBrush(Rct, _Col_Mrq1, _Col_Mrq2, Drawing2D.LinearGradientMode.Horizontal)

                ' The 40 extra pixels give 20 of padding on each side, matching the 20,20 origin
                ' in _GetStrBMP, so glyph parts beyond the measured box are still drawn before
                ' cropping.
                Dim Rct_Grad As Rectangle = New Rectangle(0, 0, CInt(Ssz.Width + 40), CInt(Ssz.Height + 40))
                Using _BMP As Bitmap = _GetStrBMP(_RqTxt, _FontMrq, _LnBr, Rct_Grad)
                    _MrqRect = _Mesure_String_Sub(_BMP)

                    _LnBr.Dispose()
                    _LnBr = New System.Drawing.Drawing2D.LinearGradientBrush(_MrqRect, _Col_Mrq1, _Col_Mrq2, Drawing2D.LinearGradientMode.Horizontal)
                    _LnBr.Dispose()

                    If _MrqRect.Width = 0 OrElse _MrqRect.Height = 0 Then
                        Exit Sub
                    End If

                    If _BMP_Txt IsNot Nothing Then _BMP_Txt.Dispose()
                    _BMP_Txt = New Bitmap(_MrqRect.Width + 100, _MrqRect.Height)
                    Using _GrMs As Graphics = Graphics.FromImage(_BMP_Txt)
                        ' Drawing at minus the crop origin moves the cropped pixels to 0,0; for
                        ' example, bounds at 21,24 of size 300x40 make a 400x40 _BMP_Txt whose
                        ' right 100 pixels stay transparent.
                        _GrMs.DrawImage(_BMP, _MrqRect.X * -1, _MrqRect.Y * -1)
                    End Using

                End Using

            Else


                ' Plain mode outlines each glyph with a 6-pixel pen and fills it in the same
                ' color, thickening the text; the 10 pixels of padding on each side leave room for
                ' the pen before cropping.
                Dim Rct As Rectangle = New Rectangle(0, 0, CInt(Ssz.Width + 20), CInt(Ssz.Height + 20))
                Using _Pn As New Pen(_Col_Mrq1, 6), _Sb As New SolidBrush(_Col_Mrq1), _BMP As Bitmap = _GetStrBMP(_RqTxt, _FontMrq, _Pn, _Sb, Rct)
                    _MrqRect = _Mesure_String_Sub(_BMP)

                    If _MrqRect.Width = 0 OrElse _MrqRect.Height = 0 Then
                        Exit Sub
                    End If

                    If _BMP_Txt IsNot Nothing Then _BMP_Txt.Dispose()
                    _BMP_Txt = New Bitmap(_MrqRect.Width + 100, _MrqRect.Height)
                    Using _GrMs As Graphics = Graphics.FromImage(_BMP_Txt)
                        _GrMs.DrawImage(_BMP, _MrqRect.X * -1, _MrqRect.Y * -1)
                    End Using

                End Using
            End If
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Advances _DrwStart, then tiles _BMP_Txt across a cleared _BMP_Merge from the left edge,
    ''' centered vertically, with the first tile starting at _DrwStart inside the text so the text
    ''' scrolls left.
    ''' </summary>
    Private Sub _Make_BMP()
        Try

            If Trim(_RqTxt) = "" Then Exit Sub
            If _BMP_Txt Is Nothing Then Exit Sub

            Dim movS As Integer = _BMP_Txt.Width
            ' The start wraps at the text's width, so the first tile never has a negative width.
            _DrwStart = (_DrwStart + _Feed) Mod movS

            Dim _Dc_X As Integer
            Dim _Sc_X As Integer
            Dim _Dc_Y As Integer
            Dim _Wd As Integer
            Dim _Sc_Hi As Integer

            ' Example: with _BMP_Txt 500 wide, _Feed 7 and _DrwStart 497, the new start is 4; the
            ' first tile copies source x 4..499 to x 0..495, and full 500-pixel tiles follow at
            ' 496, 996 and so on.
            _Dc_X = 0
            _Sc_X = _DrwStart
            ' CInt rounds the half-pixel case, e.g. (1080 - 41) / 2 = 519.5 becomes 520.
            _Dc_Y = CInt((_BMP_Merge.Height - _BMP_Txt.Height) / 2)
            _Sc_Hi = _BMP_Txt.Height

            Using _Gr As Graphics = Graphics.FromImage(_BMP_Merge)
                ' Clearing to transparent removes the previous frame's tiles before redrawing.
                _Gr.Clear(Color.Transparent)
                ' The loop stops once a tile ends past the right edge; a tile that starts exactly
                ' at the edge is still drawn.
                Do
                    _Wd = movS - _Sc_X

                    _Gr.DrawImage(_BMP_Txt, New RectangleF(_Dc_X, _Dc_Y, _Wd, _Sc_Hi),
                                  New RectangleF(_Sc_X, 0, _Wd, _Sc_Hi), GraphicsUnit.Pixel)

                    ' Only the first tile starts inside the text; every later tile copies the
                    ' whole width from x 0.
                    If _Sc_X <> 0 Then _Sc_X = 0

                    _Dc_X += _Wd

                Loop Until _Dc_X > _BMP_Merge.Width
            End Using
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 表示用の別スレッド。表示は _FormMrq_Disp が UI スレッドへ渡す
    ''' </summary>
    Private Sub _Thr_Marquee_Msg()
        Try
            _FormMrq_Disp()
        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 透明な rect の大きさのビットマップに、縁から20px離して文字をブラシ(グラデーション)で描く
    ''' </summary>
    Private Function _GetStrBMP(ByVal _Txt As String, ByVal _Fnt As Font, ByVal _Br As Brush, ByVal _Rect As Rectangle) As Bitmap
        Dim _BMP As New Bitmap(_Rect.Width, _Rect.Height)
        Using _Gr As Graphics = Graphics.FromImage(_BMP)
            _Gr.Clear(Color.Transparent)
            ' Anti-aliased text gives partly transparent edge pixels, which _Mesure_String_Sub
            ' still counts as drawn.
            _Gr.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            _Gr.DrawString(_Txt, _Fnt, _Br, 20, 20, New StringFormat)
        End Using
        Return _BMP
    End Function

    ''' <summary>
    ''' 透明な rect の大きさのビットマップに、縁から10px離して文字の縁をペンで描き、中をブラシで塗る
    ''' </summary>
    Private Function _GetStrBMP(ByVal _Txt As String, ByVal _Fnt As Font, ByVal _Pn As Pen, ByVal _Br As Brush, ByVal _Rect As Rectangle) As Bitmap
        Dim _BMP As New Bitmap(_Rect.Width, _Rect.Height)
        Using _Gr As Graphics = Graphics.FromImage(_BMP), _Path As New Drawing2D.GraphicsPath
            _Gr.Clear(Color.Transparent)
            _Gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            ' AddString takes the em size in pixels for this surface, so the point size is scaled
            ' by DpiY / 72; at 96 DPI a 36-point font gives a 48-pixel em.
            _Path.AddString(_Txt, _Fnt.FontFamily, _Fnt.Style, _Gr.DpiY * _Fnt.SizeInPoints / 72, New Point(10, 10), New StringFormat)
            _Gr.DrawPath(_Pn, _Path)
            _Gr.FillPath(_Br, _Path)
        End Using
        Return _BMP
    End Function

    ''' <summary>
    ''' 描かれた(透明でない)画素を囲む矩形。無ければ空の矩形
    ''' </summary>
    Private Function _Mesure_String_Sub(ByVal _BMP As Bitmap) As Rectangle
        Dim _W As Integer = _BMP.Width
        Dim _H As Integer = _BMP.Height
        Dim _Px(_W * _H - 1) As Integer
        Dim _Data As Imaging.BitmapData = _BMP.LockBits(New Rectangle(0, 0, _W, _H), Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format32bppArgb)
        Try
            For _Y As Integer = 0 To _H - 1
                ' Rows are copied one at a time because Stride can exceed the row width in bytes;
                ' each row lands at _Y * _W in the packed array.
                Runtime.InteropServices.Marshal.Copy(_Data.Scan0 + _Y * _Data.Stride, _Px, _Y * _W, _W)
            Next
        Finally
            _BMP.UnlockBits(_Data)
        End Try
        Dim _L As Integer = _W, _T As Integer = _H, _R As Integer = -1, _B As Integer = -1
        For _Y As Integer = 0 To _H - 1
            For _X As Integer = 0 To _W - 1
                ' The mask selects the top byte, which holds alpha in Format32bppArgb, so any
                ' nonzero alpha counts as drawn.
                If (_Px(_Y * _W + _X) And &HFF000000) <> 0 Then
                    If _X < _L Then _L = _X
                    If _X > _R Then _R = _X
                    If _Y < _T Then _T = _Y
                    ' Rows are scanned top down, so the last row with a drawn pixel is the bottom
                    ' edge.
                    _B = _Y
                End If
            Next
        Next
        If _R < 0 Then Return Rectangle.Empty
        ' FromLTRB takes exclusive right and bottom edges, hence the + 1; drawn pixels at x
        ' 20..119 and y 22..60 give a 100x39 rectangle at 20,22.
        Return Rectangle.FromLTRB(_L, _T, _R + 1, _B + 1)
    End Function

#End Region


    ''' <summary>
    ''' _From names what ended the show and is passed only to _EndTest. During a test, or while the
    ''' options form is visible, the form is only hidden; otherwise it is closed.
    ''' </summary>
    Public Sub _FormMrq_Close(ByVal _From As String)
        Try
            Me._Tim_Marquee.Stop()
            Me._Tim_Disp_Mrq.Stop()

            ' Clearing _InMarquee first makes the hook handlers ignore further keys and clicks
            ' even before the hook checks are switched off.
            _InMarquee = False

            Me._KH.CheckKey = False
            Me._KH.CheckMouse = False
            Me._KH.ButtonEvent = False

            If _InTest = True OrElse _FormOpt.Visible = True Then
                Me.Hide()
                _InTest = False
                _EndTest(_From)
            Else
                Me.Close()
            End If


        Catch ex As Exception
            _LogOut(ex)
        End Try
    End Sub

#End Region

End Class
