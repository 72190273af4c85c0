' Lays out, toggles and handles the row of session, tie-break and heat selector buttons on this
' form, and checks and closes the results of one race. RePositionSessionButtonPanel places the
' session buttons left to right in the order sessions, first tie-break, semi-finals, second
' tie-break, finals, and puts each session's heat buttons in a second row beneath it. The click
' handlers read the session and heat numbers back from each button's Name and pass them to
' LoadHeat or LoadTieBreak. All of this code shares the btn_Session and btn_Heat arrays, the Comp
' competition object, TB_Exists and tpAutoTest. Race closing reads the currently displayed session
' and heat, and ends with CloseRaceOrPP and WriteCompFile.
Option Explicit On
Option Strict On


Imports GemBox
Imports GemBox.Spreadsheet
Partial Public Class frm_OSS
	Inherits System.Windows.Forms.Form


#Region " RePosition Panels"
	''' <summary>
	''' Divides the panel width among the session and tie-break buttons, then splits each session
	''' button's width among its heat buttons. Example: panel width 1010, 4 sessions and 1 tie-break
	''' give a session width of 213, a tie-break width of 106 and a gap of 11.
	''' </summary>
	Private Sub RePositionSessionButtonPanel()

		' The button arrays must already be created before this runs, so a call made before that
		' returns without doing anything.
		If btn_Session Is Nothing Then Exit Sub

		Dim SessionNumber As Integer
		Dim HeatNumber As Integer

		Dim Level As Integer

		' Counts the tie-break buttons to show, from 0 to 2.
		Dim NumberOfTB As Integer = 0
		If TB_Exists(1) = True Then NumberOfTB = 1
		If TB_Exists(2) = True Then NumberOfTB += 1

		Dim FPA_SpacingMarg As Integer = 1				'From Panel Top to Button Area
		Dim FBA_SpacingSessions As Integer = 2			'Vertical Spacing between Session Buttons and Heat Buttons, In Button Area
		Dim HeatY As Integer				'Heat Button Vertical Position
		Dim FBA_SpacingLevels As Integer = 3			'Marginal at the Bottom, In Button Area ('Button Border' is 1 Line) 

		Dim HeatX As Integer				'Session Button Starting Position
		Dim HeatPosX As Integer				'Heat Button Starting Position

		Dim TotSessions As Integer = Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
		Dim NumOfHeats As Integer
		Dim NumOfTBs As Integer = NumberOfTB
		Dim SpacingMarginal As Integer = 10				'Marginals at the End of Heat Buttons
		'Left and Right is equal

		Dim SessionSpacing As Integer
		Dim SpaceWidth As Integer
		Dim SessionWidth As Integer
		Dim TBWidth As Integer
		Dim HeatWidth As Integer


		' Gap between heat buttons as a fraction of the heat button width, 10 percent.
		Dim VertBtnSpace_vs_BtnWidth As Single = 0.1				'Percent
		Dim SessionBtnMultiplier As Single = 0.5
		Dim BtnSpace_vs_BtnWidth As Single = 0.05
		pnl_FormDataButtons.Location = New Point(spPanelDataMargin, spPanelDataMargin)
		pnl_FormDataButtons.Width = pnl_FormData.Width - (2 * spPanelDataMargin)
		pnl_FormDataButtons.BorderStyle = BorderStyle.FixedSingle

		' Gives the row width in units of one session width: each session counts 1, each tie-break
		' counts 0.5, and each of the TotSessions+NumOfTBs-1 gaps counts 0.05. Example:
		' (1010-10)/(4+0.5+0.2+0.05-0.05) = 1000/4.7 = 212.77.
		Dim SessionWidthExact As Single = (pnl_FormDataButtons.Width - SpacingMarginal) / (TotSessions + (NumOfTBs * SessionBtnMultiplier) + (TotSessions * BtnSpace_vs_BtnWidth) + (NumOfTBs * BtnSpace_vs_BtnWidth) - BtnSpace_vs_BtnWidth)
		SessionWidth = CInt(SessionWidthExact)
		' This value comes from the rounded SessionWidth, not the exact width. CInt rounds halves
		' to even, so 106.5 becomes 106.
		Dim TBWidthExact As Single = SessionWidth * SessionBtnMultiplier
		TBWidth = CInt(TBWidthExact)

		Dim SessionSpacingExact As Single = SessionWidth * BtnSpace_vs_BtnWidth
		SessionSpacing = CInt(SessionSpacingExact)

		' Exact row width minus rounded row width. In the example this is 1020.16 - 1022 = -1.84,
		' because rounding made the buttons wider.
		Dim SpacingLeftOver As Single = SpacingMarginal + (TotSessions * SessionWidthExact) + (NumOfTBs * TBWidthExact) + ((TotSessions + NumOfTBs - 1) * SessionSpacingExact) + SpacingMarginal -
				(SpacingMarginal + (TotSessions * SessionWidth) + (NumOfTBs * TBWidth) + (TotSessions + NumOfTBs - 1) * SessionSpacing + SpacingMarginal)

		' When rounding lost space, the margin becomes half of margin plus leftover. Otherwise the
		' leftover (CInt(-1.84) = -2) and half the margin (5) are both taken off, which gives
		' 10-2-5 = 3.
		If SpacingLeftOver > 0 Then
			SpacingMarginal = CInt((SpacingMarginal + SpacingLeftOver) / 2)
		Else
			SpacingMarginal = SpacingMarginal + CInt(SpacingLeftOver) - CInt(SpacingMarginal / 2)
		End If


		' Hides every allocated button, up to TotNumSessions and MaxUsedHeats, so buttons left
		' over from an earlier and larger competition layout do not stay visible.
		For SessionNumber = 1 To TotNumSessions
			btn_Session(SessionNumber).Visible = False
			For HeatNumber = 1 To MaxUsedHeats
				btn_Heat(SessionNumber, HeatNumber).Visible = False
			Next
		Next


		btn_TBsBeforeSemiFinals.Visible = False
		btn_TBsBeforeFinals.Visible = False
		' HeatX works here as a running X cursor along the session row. Each placed button moves
		' it right by its width plus one gap.
		HeatX = SpacingMarginal
		For SessionNumber = 1 To Comp.NumSessions
			btn_Session(SessionNumber).Text = Comp.SessionDesc(SessionNumber, False, False)
			btn_Session(SessionNumber).Location = New Point(HeatX, FPA_SpacingMarg)
			btn_Session(SessionNumber).Width = SessionWidth
			btn_Session(SessionNumber).Visible = True
			HeatX = HeatX + SessionWidth + SessionSpacing
		Next

		If TB_Exists(1) = True Then
			If tpAutoTest = True Then
				btn_TBsBeforeSemiFinals.Text = "TB 1"
			Else
				btn_TBsBeforeSemiFinals.Text = "Tie Break"
			End If
			btn_TBsBeforeSemiFinals.Location = New Point(HeatX, FPA_SpacingMarg)
			btn_TBsBeforeSemiFinals.Width = TBWidth
			btn_TBsBeforeSemiFinals.Visible = True
			HeatX = HeatX + TBWidth + SessionSpacing
		End If

		For SessionNumber = Comp.NumSessions + 1 To Comp.NumSessions + Comp.NumSemiFinals
			btn_Session(SessionNumber).Text = Comp.SessionDesc(SessionNumber, False, False)
			btn_Session(SessionNumber).Location = New Point(HeatX, FPA_SpacingMarg)
			btn_Session(SessionNumber).Width = SessionWidth
			btn_Session(SessionNumber).Visible = True
			HeatX = HeatX + SessionWidth + SessionSpacing
		Next

		If TB_Exists(2) = True Then
			If tpAutoTest = True Then
				btn_TBsBeforeFinals.Text = "TB 2"
			Else
				btn_TBsBeforeFinals.Text = "Tie Break"
			End If
			btn_TBsBeforeFinals.Location = New Point(HeatX, FPA_SpacingMarg)
			btn_TBsBeforeFinals.Width = TBWidth
			btn_TBsBeforeFinals.Visible = True
			HeatX = HeatX + TBWidth + SessionSpacing
		End If

		For SessionNumber = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
			btn_Session(SessionNumber).Text = Comp.SessionDesc(SessionNumber, False, False)
			btn_Session(SessionNumber).Location = New Point(HeatX, FPA_SpacingMarg)
			btn_Session(SessionNumber).Width = SessionWidth
			btn_Session(SessionNumber).Visible = True
			HeatX = HeatX + SessionWidth + SessionSpacing
		Next

		' The heat row sits one gap below the session row. Its height is taken from session button
		' 1, so at least one session must exist.
		HeatY = FPA_SpacingMarg + btn_Session(1).Size.Height + FBA_SpacingSessions

		'Now the Buttons are created, and we may layout them into the correct location and size
		For SessionNumber = 1 To TotSessions
			NumOfHeats = Comp.NumHeats(SessionNumber)

			' Fits NumOfHeats buttons, plus gaps of 10 percent of a heat width, inside the session
			' width. Example: 213/(3+0.3-0.1) = 66.6, so 67 wide with 7-pixel gaps. The buttons
			' start at X, X+74 and X+148, and rounding can push the last one a little past the
			' session button's right edge.
			HeatWidth = CInt(SessionWidth / (NumOfHeats + (NumOfHeats * VertBtnSpace_vs_BtnWidth) - VertBtnSpace_vs_BtnWidth))
			SpaceWidth = CInt(HeatWidth * VertBtnSpace_vs_BtnWidth)

			If Comp.isSession(SessionNumber) = True Then
				For HeatNumber = 1 To NumOfHeats
					HeatX = btn_Session(SessionNumber).Location.X
					' Left edge = session left + (HeatNumber-1)*(HeatWidth+SpaceWidth). Heat 1 is
					' therefore flush with its session button.
					HeatPosX = HeatX + ((HeatWidth + SpaceWidth) * HeatNumber) - (HeatWidth + SpaceWidth)
					If tpAutoTest = False Then
						btn_Heat(SessionNumber, HeatNumber).Text = Comp.HeatDesc(SessionNumber, HeatNumber, Comp.NumHeats(SessionNumber), True, False, False, False)
					Else
						' In auto-test mode the label is "H" followed by the session number and
						' the heat number, so session 2, heat 3 reads "H23".
						btn_Heat(SessionNumber, HeatNumber).Text = "H" & CStr(SessionNumber) & CStr(HeatNumber)
					End If
					btn_Heat(SessionNumber, HeatNumber).Location = New Point(HeatPosX, HeatY)
					btn_Heat(SessionNumber, HeatNumber).Width = HeatWidth
					btn_Heat(SessionNumber, HeatNumber).Visible = True
				Next
			ElseIf Comp.isSemiFinal(SessionNumber) = True Then
				For HeatNumber = 1 To NumOfHeats
					HeatX = btn_Session(SessionNumber).Location.X
					HeatPosX = HeatX + ((HeatWidth + SpaceWidth) * HeatNumber) - (HeatWidth + SpaceWidth)
					If tpAutoTest = False Then
						btn_Heat(SessionNumber, HeatNumber).Text = Comp.HeatDesc(SessionNumber, HeatNumber, Comp.NumHeats(SessionNumber), True, False, False, False)
					Else
						btn_Heat(SessionNumber, HeatNumber).Text = "H" & CStr(SessionNumber) & CStr(HeatNumber)
					End If
					btn_Heat(SessionNumber, HeatNumber).Location = New Point(HeatPosX, HeatY)
					btn_Heat(SessionNumber, HeatNumber).Width = HeatWidth
					btn_Heat(SessionNumber, HeatNumber).Visible = True
				Next
			ElseIf Comp.isFinal(SessionNumber) = True Then
				Dim LowerFinals As Boolean = Comp.LowerFinals
				Level = 0

				' Final heats are placed in reverse order: Level counts up from 1 while HeatNumber
				' counts down, so the highest-numbered heat is leftmost.
				For HeatNumber = NumOfHeats To 1 Step -1
					Level += 1
					HeatX = btn_Session(SessionNumber).Location.X
					HeatPosX = HeatX + ((HeatWidth + SpaceWidth) * Level) - (HeatWidth + SpaceWidth)
					If tpAutoTest = False Then
						btn_Heat(SessionNumber, HeatNumber).Text = Comp.HeatDesc(SessionNumber, HeatNumber, Comp.NumHeats(SessionNumber), True, False, False, False)
					Else
						btn_Heat(SessionNumber, HeatNumber).Text = "H" & CStr(SessionNumber) & CStr(HeatNumber)
					End If
					btn_Heat(SessionNumber, HeatNumber).Location = New Point(HeatPosX, HeatY)
					btn_Heat(SessionNumber, HeatNumber).Width = HeatWidth
					btn_Heat(SessionNumber, HeatNumber).Visible = True
				Next

			End If
		Next

		' The tie-break buttons are made as tall as both rows plus the gap between them, so they
		' span the session and heat rows.
		btn_TBsBeforeSemiFinals.Height = btn_Session(1).Size.Height + FBA_SpacingSessions + btn_Heat(1, 1).Size.Height
		btn_TBsBeforeFinals.Height = btn_Session(1).Size.Height + FBA_SpacingSessions + btn_Heat(1, 1).Size.Height

		' Panel height is the top margin, both rows, the gap between them and the bottom margin of
		' 3.
		pnl_FormDataButtons.Height = FPA_SpacingMarg + btn_Session(1).Size.Height + FBA_SpacingSessions + btn_Heat(1, 1).Size.Height + FBA_SpacingLevels

	End Sub

#End Region


#Region " Enable Disable Set Ctrls"
	Private Sub ResetOssButtonColors()
	End Sub

	''' <summary>
	''' Loops over every session index, 1 to sessions plus semi-finals plus finals, the same range
	''' the layout uses.
	''' </summary>
	Private Sub SetSessionButtonsEnabled()
		Dim SessionNumber As Integer

		For SessionNumber = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
			btn_Session(SessionNumber).Enabled = True
		Next
	End Sub

	Private Sub SetSessionButtonsDisabled()
		Dim SessionNumber As Integer

		For SessionNumber = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
			btn_Session(SessionNumber).Enabled = False
		Next

	End Sub

	''' <summary>
	''' Makes the buttons visible as well as enabled. It covers only heats up to each session's
	''' current NumHeats.
	''' </summary>
	Private Sub SetHeatButtonsEnabled()
		Dim SessionNumber As Integer
		Dim HeatNumber As Integer

		For SessionNumber = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
			For HeatNumber = 1 To Comp.NumHeats(SessionNumber)
				btn_Heat(SessionNumber, HeatNumber).Visible = True
				btn_Heat(SessionNumber, HeatNumber).Enabled = True
			Next
		Next
	End Sub

	''' <summary>
	''' Leaves the heat buttons visible but not clickable.
	''' </summary>
	Private Sub SetHeatButtonsDisabled()
		Dim SessionNumber As Integer
		Dim HeatNumber As Integer

		For SessionNumber = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
			For HeatNumber = 1 To Comp.NumHeats(SessionNumber)
				btn_Heat(SessionNumber, HeatNumber).Visible = True
				btn_Heat(SessionNumber, HeatNumber).Enabled = False
			Next
		Next
	End Sub

	''' <summary>
	''' Hides only heats within the current counts. RePositionSessionButtonPanel, by contrast, hides
	''' every allocated heat button.
	''' </summary>
	Private Sub SetHeatButtonsInvisible()
		Dim SessionNumber As Integer
		Dim HeatNumber As Integer

		For SessionNumber = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
			For HeatNumber = 1 To Comp.NumHeats(SessionNumber)
				btn_Heat(SessionNumber, HeatNumber).Visible = False
			Next
		Next
	End Sub

#End Region


	''' <summary>
	''' Uses the spare array slot (0,0) as an auto-sized scratch button. It shows the button's width
	''' for three sample labels in message boxes, next to ButtonWidth, and then removes the button
	''' from the panel.
	''' </summary>
	Private Sub ButtonArrayDescLevel(ByVal ButtonWidth As Integer, ByVal Description As String)

		'Creates Button for finding length of descriptive level
		btn_Heat(0, 0) = New Button
		btn_Heat(0, 0).Visible = False
		btn_Heat(0, 0).Location = New Point(1, 1)
		btn_Heat(0, 0).Width = 1
		btn_Heat(0, 0).AutoSize = True
		btn_Heat(0, 0).Text = CStr(1)

		'Adds the button to findlength using the longest Level Name
		pnl_FormDataButtons.Controls.Add(btn_Heat(0, 0))
		MsgBox("1 Heat Butten lengde = " & CStr(btn_Heat(0, 0).Width) & vbCrLf & "Tillat brukt lengde = " & CStr(ButtonWidth))
		btn_Heat(0, 0).Text = "H 1"
		pnl_FormDataButtons.Controls.Add(btn_Heat(0, 0))
		MsgBox("2 Heat Butten lengde = " & CStr(btn_Heat(0, 0).Width) & vbCrLf & "Tillat brukt lengde = " & CStr(ButtonWidth))
		btn_Heat(0, 0).Text = "Heat 1"
		pnl_FormDataButtons.Controls.Add(btn_Heat(0, 0))
		MsgBox("3 Heat Butten lengde = " & CStr(btn_Heat(0, 0).Width) & vbCrLf & "Tillat brukt lengde = " & CStr(ButtonWidth))

		pnl_FormDataButtons.Controls.Remove(btn_Heat(0, 0))

	End Sub

	''' <summary>
	''' A session button's Name holds only its session number, and clicking it always opens heat 1
	''' of that session.
	''' </summary>
	Private Sub Handler_btn_Session_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
		Dim Session As Integer
		Dim Button As Button

		Button = CType(Sender, Button)

		Session = CInt(Button.Name)

		LoadHeat(Session, 1)

	End Sub

	''' <summary>
	''' Heat button names have the form "session.heat", so the name "3.2" loads session 3, heat 2.
	''' </summary>
	Private Sub Handler_btn_Heat_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
		Dim Button As Button
		Dim Array() As String
		Dim Session As Integer
		Dim Heat As Integer

		Button = CType(Sender, Button)

		Array = Button.Name.Split(CChar("."))

		Session = CInt(Array(0))
		Heat = CInt(Array(1))

		LoadHeat(Session, Heat)

	End Sub

	''' <summary>
	''' A right-click does nothing except show a message, and it shows that message only in
	''' auto-test mode.
	''' </summary>
	Private Sub Handler_btn_Heat_RightClick(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		If tpAutoTest = True Then
			MsgBox("Do not use.")
		End If
	End Sub

	''' <summary>
	''' The first tie-break, the one placed before the semi-finals, loads as tie-break 1.
	''' </summary>
	Private Sub Handler_btn_TBSession_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
		LoadTieBreak(1)
	End Sub

	''' <summary>
	''' The second tie-break, the one placed before the finals, loads as tie-break 2.
	''' </summary>
	Private Sub Handler_btn_TBSemiFinal_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
		LoadTieBreak(2)
	End Sub

	''' <summary>
	''' Pressing the right arrow on any session button clicks session button 2, whichever button had
	''' focus.
	''' </summary>
	Private Sub Handler_btn_Session_KeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
		If e.KeyCode = Keys.Right Then
			btn_Session(2).PerformClick()
		End If
	End Sub

	Private Sub btn_WriterHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_WriterHelp.Click
		Dim Col_01 As String = "Specific info for the writers is not implemented yet." & vbCrLf & vbCrLf
		Dim Col_02 As String = "Please use 'Help - View Documentation' or 'Help - View Presentation'."
		MsgBox(Col_01 & Col_02, MsgBoxStyle.Information, "Writers help not awailable...")
	End Sub

	''' <summary>
	''' Deletes every entered result only if the user types "yes", in any letter case; the default
	''' text "No!" cancels. Order: mark the first heat not opened, disable the buttons and hide the
	''' result area, delete the results, clear draws and tie-breaks, reset every race status, reopen
	''' the first race, then save.
	''' </summary>
	Private Sub btn_DeleteAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_DeleteAll.Click

		Dim SessionNumber As Integer
		Dim HeatNumber As Integer
		Dim LineNumber As Integer
		Dim RaceNumber As Integer

		Dim Title As String = "Write 'YES' and press OK to DELETE ALL Race results entered for ALL Sessions and Heats" & vbCrLf & vbCrLf
		Dim Content As String = "Do NOT press OK unless it has been approved by the competition host or the referee." & vbCrLf
		Dim Message As String = Title & Content
		Dim sTitle As String = "Do you want to delete ?"

		If InputBox(Message, sTitle, "No!").ToLower = "yes" Then
			Comp.OssHS(1, 1) = HeatStatus.NotOpenedYet
			ReSetCtrlButtons()
			SetSessionButtonsDisabled()
			SetHeatButtonsInvisible()
			MakeOSSInvisible()

			DeleteAllRaceResults()

			' Draws are cleared from session 2 onward. In "Seeding" mode this covers every later
			' session; otherwise only semi-finals and finals are cleared. Session 1's draw is
			' always kept.
			For SessionNumber = 2 To Comp.LastFinal()
				For HeatNumber = 1 To Comp.NumHeats(SessionNumber)
					For LineNumber = 1 To CInt(Comp.NumLines(SessionNumber, HeatNumber))
						If Comp.DrawMode = "Seeding" Then
							Comp.Draw(SessionNumber, HeatNumber, LineNumber) = ""
						ElseIf SessionNumber > Comp.NumSessions Then
							Comp.Draw(SessionNumber, HeatNumber, LineNumber) = ""
						End If
					Next
				Next
			Next
			' Removes both tie-breaks. WriteTB1TB2ToClass further down copies these flags into the
			' competition data before it is saved.
			TB_Exists(1) = False
			TB_Exists(2) = False

			For SessionNumber = 1 To Comp.LastFinal()
				For HeatNumber = 1 To Comp.NumHeats(SessionNumber)
					For RaceNumber = 1 To Comp.OsxNumRaces(SessionNumber, HeatNumber)
						Comp.OssRS(SessionNumber, HeatNumber, RaceNumber) = RaceStatus.NotOpenedYet
					Next
				Next
			Next

			' Every race was just set to NotOpenedYet, so race 1 of session 1, heat 1 is opened
			' again to let entry restart from the beginning.
			Comp.OssRS(1, 1, 1) = RaceStatus.Open

			InitialMsg()
			pnl_FormDataInfo.Refresh()
			RegistrateUserInput()
			WriteTB1TB2ToClass()
			WriteCompFile(sp_CompFileName)
		End If
	End Sub

	''' <summary>
	''' When the hat-colour dialog returns OK, copies each line's colour name and colour from Comp
	''' into both sets of line text boxes, then records the input and saves the competition file.
	''' </summary>
	Private Sub btn_ConfHatColor_Click(sender As System.Object, e As System.EventArgs) Handles btn_ConfHatColor.Click
		Dim pc As New frm_ConfHatCols("ThisComp", MaxUsedLines)
		Dim i As Integer
		Dim x As DialogResult = pc.ShowDialog
		pc.Dispose()
		If x = Windows.Forms.DialogResult.OK Then
			For i = 1 To MaxUsedLines
				tbox_TeamHCN1(i).Text = Comp.OSSTPIHatColName(i)
				tbox_TeamHCN2(i).Text = Comp.OSSTPIHatColName(i)
				tbox_TeamHCo1(i).BackColor = Comp.OSSTPIHatColor(i)
				tbox_TeamHCo2(i).BackColor = Comp.OSSTPIHatColor(i)
			Next
			RegistrateUserInput()
			WriteCompFile(sp_CompFileName)
		End If
	End Sub

	''' <summary>
	''' The text box Name holds the line index. The dialog receives single-element arrays, which are
	''' reference types, so on OK it can return the chosen description, short code and colour
	''' through element 0.
	''' </summary>
	Private Sub Handler_OSSHatColor_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
		Dim tbox As TextBox
		Dim i As Integer

		tbox = CType(Sender, TextBox)
		i = CInt(tbox.Name)


		Dim sDesc(0) As String
		Dim sShortCode(0) As String
		Dim Color(0) As Color
		Dim pc As New frm_PreDefCols("Choose", sDesc, sShortCode, Color)

		Dim x As DialogResult = pc.ShowDialog

		pc.Dispose()

		If x = Windows.Forms.DialogResult.OK Then
			tbox_TeamHCN1(i).Text = sDesc(0)
			tbox_TeamHCN2(i).Text = sDesc(0)
			' Updates the competition data as well as both on-screen copies, so the choice
			' survives the file write below.
			Comp.OSSTPIHatColName(i) = sDesc(0)
			Comp.OSSTPIHatColShortCode(i) = sShortCode(0)
			tbox_TeamHCo1(i).BackColor = Color(0)
			tbox_TeamHCo2(i).BackColor = Color(0)
			Comp.OSSTPIHatColor(i) = Color(0)
			RegistrateUserInput()
			WriteCompFile(sp_CompFileName)
		End If

	End Sub

	''' <summary>
	''' Sets the arrow cursor on all four hat-colour boxes of the line whose box raised the event.
	''' </summary>
	Private Sub Handler_HatColorCursor(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Dim tbox As TextBox
		Dim i As Integer

		tbox = CType(sender, TextBox)

		i = CInt(tbox.Name)

		tbox_TeamHCN1(i).Cursor = Cursors.Arrow
		tbox_TeamHCo1(i).Cursor = Cursors.Arrow
		tbox_TeamHCN2(i).Cursor = Cursors.Arrow
		tbox_TeamHCo2(i).Cursor = Cursors.Arrow

	End Sub

	''' <summary>
	''' Validates the entries for one race of the displayed session and heat. Positions are
	''' converted to points before the race is closed and saved. The race number is the part of the
	''' button Name before the first '.'.
	''' </summary>
	Private Sub Handler_btn_CloseRace_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
		Dim TiedPos As Integer
		Dim StillNotEnoughScore As Boolean
		Dim CurrentNumberValid As Boolean = True
		Dim Dummy As Integer
		Dim Line As Integer
		Dim Session As Integer
		Dim Heat As Integer
		Dim MaxPointScore As Integer
		Dim Race As Integer

		Race = CInt(CType(Sender, Button).Name.Split(CChar("."))(0))

		Session = CurrentlyDisplayedSession
		Heat = CurrentlyDisplayedHeat

		' Sessions and semi-finals use the largest line count across all heats as the top score,
		' so a winner scores the same in every heat. With heats of 4, 4 and 3 lines, the 3-line
		' heat expects 4, 3 and 2. Finals use the heat's own line count.
		MaxPointScore = 0
		If Comp.isSession(Session) = True Or Comp.isSemiFinal(Session) = True Then
			For Dummy = 1 To Comp.NumHeats(Session)
				If MaxPointScore < Comp.NumLines(Session, Dummy) Then
					MaxPointScore = Comp.NumLines(Session, Dummy)
				End If
			Next
		ElseIf Comp.isFinal(Session) = True Then
			MaxPointScore = Comp.NumLines(Session, Heat)
		Else
			MsgBox("Internal Error in  WhatSessionIsIt5")
		End If


		' PosMode False means points are typed in. PosMode True means finishing positions are
		' typed in and converted to points later.
		Select Case Comp.PosMode

			Case False	'Ikke Posisjoner men Points


				' Every line needs some entry. The first empty box gets focus and closing stops.
				CurrentNumberValid = True
				For Line = 1 To Comp.NumLines(Session, Heat)
					If tbox_RRE(Race, Line).Text = "" Then
						CurrentNumberValid = False
					End If
				Next

				If CurrentNumberValid = False Then
					gpMsgBox("Please fill in all points for this race before closing the race.", "Points are missing.", gpMsgBoxButtons.OK, gpMsgBoxIcon.Error, 1)
					For Line = 1 To Comp.NumLines(Session, Heat)
						If tbox_RRE(Race, Line).Text = "" Then
							tbox_RRE(Race, Line).Focus()
							Exit Sub
						End If
					Next
					Exit Sub
				Else
					If Comp.OSSTestMode = False Then
						Dim vPointScore(Comp.NumLines(Session, Heat)) As Double
						Dim PointScoreErrorTest As Boolean = False

						' Slot 0 holds 9999 so that after the ascending sort and the reverse it
						' stays at index 0, leaving the entered points in slots 1..n in descending
						' order. Example: 2, 4, 3 with max 4 becomes {9999, 4, 3, 2}.
						vPointScore(0) = 9999	' Dummy number which is  larger than all numbers)
						For Line = 1 To Comp.NumLines(Session, Heat)
							' Values are read from Comp.OssRRE, not from the text boxes.
							vPointScore(Line) = CDbl(Comp.OssRRE(Session, Heat, Race, Line, False))
						Next

						Array.Sort(vPointScore)
						Array.Reverse(vPointScore)

						For Line = 1 To Comp.NumLines(Session, Heat)
							' The expected points are Max, Max-1 and so on, one per line. Split
							' points such as 3.5 fail this check, but the user may still accept
							' them with OK.
							If vPointScore(Line) <> MaxPointScore - (Line - 1) Then
								PointScoreErrorTest = True
							End If
						Next
						If PointScoreErrorTest = True Then

							Dim WindowTitle As String = "Invalid points?"
							Dim Category01 As String = "Are all points properly filled in?" & vbCrLf & vbCrLf
							Dim Category02 As String = "Some or all of the points for this race does not correspond to the normal rules for how points should be given." & vbCrLf & vbCrLf
							Dim Category03 As String = "Points for this race should normally be: "
							Dim Category04 As String
							For Line = 1 To Comp.NumLines(Session, Heat)
								Category03 = Category03 & CStr(MaxPointScore - (Line - 1))
								If Line < Comp.NumLines(Session, Heat) Then Category03 = Category03 & ", "
							Next
							Category03 = Category03 & " in a random sequence, but they are not." & vbCrLf & vbCrLf
							Category04 = "Press OK to accept the points or CANCEL to revert and correct them."

							Dim Valg As DialogResult = gpMsgBox(Category01 & Category02 & Category03 & Category04, WindowTitle, gpMsgBoxButtons.OKCancel, gpMsgBoxIcon.Warning, 2)

							If Valg = Windows.Forms.DialogResult.Cancel Then
								Exit Sub
							End If
						End If
					End If
				End If

			Case True

				' Empty lines get 9999 so that they sort to the end.
				Dim EmptyPos As Integer = 9999
				Dim vPosScore(Comp.NumLines(Session, Heat)) As Integer

				' Slot 0 holds 0 so that it sorts first, leaving positions 1..n ascending in slots
				' 1..n.
				vPosScore(0) = 0	' Dummy number (This number is the positon before first position. Should be zero.)
				For Line = 1 To Comp.NumLines(Session, Heat)
					If Comp.OssRRE(Session, Heat, Race, Line, False) = "" Then
						vPosScore(Line) = EmptyPos
					Else
						vPosScore(Line) = CInt(Comp.OssRRE(Session, Heat, Race, Line, False))
					End If
				Next

				Array.Sort(vPosScore)

				' A race with every position empty is refused outright.
				Dim StillEmpty As Boolean = True
				For Line = 1 To Comp.NumLines(Session, Heat)
					If vPosScore(Line) <> EmptyPos Then StillEmpty = False
				Next

				If StillEmpty = True Then

					Dim Title As String = "All Positions Empty"
					Dim Content01 As String = "All positions are empty." & vbCrLf & vbCrLf
					Dim Content02 As String = "This is not legal and must be corrected before closing the race." & vbCrLf & vbCrLf
					Dim Content03 As String = "If your intention is to enter 0 – zero points for all lines then you must disable the 'Position Mode' and then enter ‘0’ points for all the lines in that race before closing the race." & vbCrLf & vbCrLf
					Dim Content04 As String = "After the race has been closed you may re-enable the 'Position Mode' again for the next race." & vbCrLf & vbCrLf
					Dim Content05 As String = "Please refer to the documentation, (Main menu, Help – View Documentation), chapter. 'Position Mode' for further information."
					gpMsgBox(Content01 & Content02 & Content03 & Content04 & Content05, Title, gpMsgBoxButtons.OK, gpMsgBoxIcon.Stop, 1)
					tbox_RRE(Race, 1).Focus()
					Exit Sub
				End If

				Dim PosOrderIsOk, FourEqual, EmptyPosExist As Boolean
				PosOrderIsOk = False
				FourEqual = False
				EmptyPosExist = False

				' PosOrderIsOk is set True when the sorted positions are not valid, and that
				' blocks closing. The smallest entry must be 1. Each slot must then equal its
				' index, or match the previous value once (a tie), or be empty. Example: {1,3,...}
				' fails at slot 2.
				If vPosScore(1) = 1 Then
					For Line = 1 To Comp.NumLines(Session, Heat)
						If vPosScore(Line) = Line Then
							StillNotEnoughScore = False
							TiedPos = 0
						ElseIf StillNotEnoughScore = False And vPosScore(Line) = Line - 1 Then
							StillNotEnoughScore = True
							TiedPos = Line - 1
						Else
							If vPosScore(Line) <> TiedPos Then
								If vPosScore(Line) <> EmptyPos Then
									PosOrderIsOk = True
									Exit For
								End If
							End If
						End If
					Next
				Else
					PosOrderIsOk = True
				End If
				If PosOrderIsOk = True Then

					Dim Title As String = "Invalid Positions"
					Dim Content01 As String = "You have entered positions that are not consistent." & vbCrLf & vbCrLf
					Dim Content02 As String = "This is not legal and must be corrected before closing the race." & vbCrLf & vbCrLf
					Dim Content03 As String = "Positions must start from 1 and increase by 1. Disqualifications must be entered as blank/empty values." & vbCrLf & vbCrLf
					Dim Content04 As String = "Please refer to the documentation, (Main menu, Help – View Documentation), chapter. 'Position Mode' for further information."
					gpMsgBox(Content01 & Content02 & Content03 & Content04, Title, gpMsgBoxButtons.OK, gpMsgBoxIcon.Stop, 1)
					tbox_RRE(Race, 1).Focus()
					Exit Sub
				End If

				' In the sorted list, a slot holding its index minus 1 means two lines share a
				' position. Example: {1,2,2,4} has 2 in slot 3. Equal positions are always
				' refused.
				For Line = 2 To Comp.NumLines(Session, Heat)
					If vPosScore(Line) = Line - 1 Then
						FourEqual = True
						Exit For
					End If
				Next

				If FourEqual = True Then
					Dim Title As String = "Equal Positions"
					Dim Content01 As String = "You have entered two or more equal positions." & vbCrLf & vbCrLf
					Dim Content02 As String = "This is not legal and must be corrected before closing the race." & vbCrLf & vbCrLf
					Dim Content03 As String = "If your intention is to enter split points because two or more riders passed the finishing line simultaneously then you must disable the 'Position Mode' and then enter the actual points for all the lines in that race before closing the race." & vbCrLf & vbCrLf
					Dim Content04 As String = "After the race has been closed you may re-enable the 'Position Mode' again for the next race."
					gpMsgBox(Content01 & Content02 & Content03 & Content04, Title, gpMsgBoxButtons.OK, gpMsgBoxIcon.Stop, 1)
					tbox_RRE(Race, 1).Focus()
					Exit Sub
				End If


				' Empty positions become 0 points, counted as disqualifications, and the user must
				' confirm this first.
				For Line = 1 To Comp.NumLines(Session, Heat)
					If vPosScore(Line) = EmptyPos Then
						EmptyPosExist = True
						Exit For
					End If
				Next
				If EmptyPosExist = True Then
					Dim Title As String = "Empty Positions"
					Dim Content01 As String = "You have entered one or more empty positions." & vbCrLf & vbCrLf
					Dim Content02 As String = "If you proceed, these empty positions will be interpreted as disqualifications and converted to 0 – zero points." & vbCrLf & vbCrLf
					Dim Content03 As String = "Press OK to accept the empty positions as disqualifications, or CANCEL to revert and correct them."
					Dim Valg As DialogResult = gpMsgBox(Content01 & Content02 & Content03, Title, gpMsgBoxButtons.OKCancel, gpMsgBoxIcon.Warning, 2)
					If Valg = Windows.Forms.DialogResult.Cancel Then
						tbox_RRE(Race, 1).Focus()
						Exit Sub
					End If

				End If

		End Select

		Dim PointPos As String = "points"
		If Comp.PosMode = True Then PointPos = "positions"

		' A referee-approval confirmation, skipped in test mode.
		If Comp.OSSTestMode = False Then
			Dim Title As String = "Closing the race"
			Dim Content01 As String = "Are all " & PointPos & " approved by the referee?" & vbCrLf & vbCrLf
			Dim Content02 As String = "You should not close any race unless the referee have approved it." & vbCrLf & vbCrLf
			Dim Content03 As String = "If you need to make changes to this race after it has been closed, you need to do so using the button ’Score Sheet Corrections’." & vbCrLf & vbCrLf
			Dim Content04 As String = "Press OK to close this race now or CANCEL to close it later."
			Dim Valg2 As DialogResult = gpMsgBox(Content01 & Content02 & Content03 & Content04, Title, gpMsgBoxButtons.OKCancel, gpMsgBoxIcon.Question, 2)
			If Valg2 = Windows.Forms.DialogResult.Cancel Then Exit Sub
		End If


		' Converts each position to top score minus position plus 1, so with a top score of 4,
		' position 1 gives 4 and position 3 gives 2. Empty lines get "0". The result is written to
		' both Comp and the text box.
		If Comp.PosMode = True Then
			For Line = 1 To Comp.NumLines(Session, Heat)
				If tbox_RRE(Race, Line).Text <> "" Then
					Comp.OssRRE(Session, Heat, Race, Line, False) = CStr(MaxPointScore - CInt(tbox_RRE(Race, Line).Text) + 1)
					tbox_RRE(Race, Line).Text = Comp.OssRRE(Session, Heat, Race, Line, False)
				Else
					tbox_RRE(Race, Line).Text = "0"
					Comp.OssRRE(Session, Heat, Race, Line, False) = "0"
				End If
			Next
		End If

		' Closes the race, then saves the competition file.
		CloseRaceOrPP("Race", Race)
		WriteCompFile(sp_CompFileName)

	End Sub

End Class
