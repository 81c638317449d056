''' <summary>
''' A timed message popup: on showing, it puts _RqTxt in its label, centres itself on a display area
''' and starts _Tim_Disp_Dlg via _Dlg_Show. Each tick rebuilds the text from pending _List2ndMsg
''' entries, retires expired ones and redisplays on change. A label click or expiry of the last
''' entry hides or closes it.
''' </summary>
Public Class FormDialog

	Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Try
			_Tim_Disp_Dlg.Stop()
		Catch ex As Exception
			_LogOut(ex)
		End Try
	End Sub
	Private Sub Me_Visible(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
		Try
			' Ticks stay halted while text and position are set; _Dlg_Show restarts the timer.
			_Tim_Disp_Dlg.Stop()
			If Me.Visible Then
				Dim _wk_rect As Rectangle
				Dim _x, _y, _w, _h As Integer
				If Me.Visible Then
					' The label takes the text first, so the centring below uses the real size.
					_L_Dlg.Text = _RqTxt
					' Centres on the rectangle at _CurDispPos, else on the primary screen; e.g.
					' Left 0, width 1920 and a 400-wide form give x = 760.
					If _DispRectList.Count > 0 Then
						_wk_rect = _DispRectList(_CurDispPos)
						_x = _wk_rect.Left
						_y = _wk_rect.Top
						_w = _wk_rect.Width
						_h = _wk_rect.Height
						_x = _x + ((_w - Me.Width) / 2)
						_y = _y + ((_h - Me.Height) / 2)
					Else
						_wk_rect = Screen.PrimaryScreen.Bounds
						_x = (_wk_rect.Width - Me.Width) / 2
						_y = (_wk_rect.Height - Me.Height) / 2
					End If
					Me.Location = New Point(_x, _y)
				End If
				If Me.InvokeRequired Then
					Me.Invoke(New _DlgStr(AddressOf _Dlg_Show), _RqTxt)
				Else
					_Dlg_Show(_RqTxt)
				End If
			End If
		Catch ex As Exception
			_LogOut(ex)
		End Try
	End Sub

	Private Sub _L_Dlg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _L_Dlg.Click
		Try
			_Tim_Disp_Dlg.Stop()
			' Hidden for reuse, ending the test, while testing or while _FormOpt is shown;
			' otherwise closed.
			If _InTest OrElse _FormOpt.Visible Then
				Me.Hide()
				_InTest = False
				_EndTest("dlg label")
			Else
				Me.Close()
			End If
		Catch ex As Exception
			_LogOut(ex)
		End Try
	End Sub
	Private Sub _Tim_Disp_Dlg_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles _Tim_Disp_Dlg.Elapsed
		Try
			Dim _pos As Integer = -1
			Dim _pos_expired As Integer = -1
			Dim _old_txt As String = _RqTxt
			_RqTxt = ""
			' Each pending message adds two lines: _Str, then _Msg indented by a full-width space.
			For Each _sm As _StrcMsg In _List2ndMsg
				_pos += 1
				If Not _sm._Done Then
					_RqTxt &= _sm._Str & vbCrLf & "　" & _sm._Msg & vbCrLf
					If _sm._End <= Now() Then
						If _pos = _List2ndMsg.Count - 1 Then
							If _InTest OrElse _FormOpt.Visible Then
								_Tim_Disp_Dlg.Stop()
								_InTest = False
								Me.Hide()
								_EndTest("dlg tim")
							Else
								Me.Close()
							End If
							Exit Sub
						End If
						' Only the first expired entry is marked done per tick, so several expired
						' entries leave one tick at a time.
						If _pos_expired = -1 Then
							_pos_expired = _pos
						End If
					End If
				End If
			Next _sm
			If _pos_expired > -1 Then
				Dim _sm As _StrcMsg = _List2ndMsg(_pos_expired)
				_sm._Done = True
				_List2ndMsg(_pos_expired) = _sm
			End If
			If _RqTxt <> _old_txt Then
				_Dlg_Show(_RqTxt)
			End If
		Catch ex As Exception
			_LogOut(ex)
		End Try
	End Sub
	Sub _Dlg_Show(ByVal _Txt As String)
		Try
			_L_Dlg.Text = _Txt
			_L_Dlg.BackColor = _Col_Dlg_Back
			_L_Dlg.ForeColor = _Col_Dlg_Fore
			Me.Show()
			_Tim_Disp_Dlg.Start()
		Catch ex As Exception
			_LogOut(ex)
		End Try
	End Sub
End Class
