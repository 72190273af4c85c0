' Holds text-fitting helpers and the handlers that slide this form's data panel. The helpers
' measure strings on a throwaway PdfSharp page. One trims each word of a session/race/word array
' until it fits a width, one joins a race's words, and one estimates how tall those words become
' when wrapped to a column. Buttons, header and data panel clicks, and PageUp/PageDown ask
' MovePanel to slide pnl_FormData above or below pnl_FormCtrl, and all of them do nothing while
' MovePanel.InProgress is True. The two timer ticks advance the slide and, once it stops, record
' and save the panel state. Resizing rebuilds the three main panels unless the form is busy or not
' the active one.
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class frm_Race
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' All three indexes start at 1, so slot 0 of each dimension is never read. NumWords(s, r) must
    ''' stay within the third bound of WordArray. Widths are rounded by CInt, so a word measuring
    ''' 60.4 points passes a MaxLength of 60.
    ''' </summary>
    Private Sub ShortendWord2(ByRef WordArray(,,) As String, Font As XFont, NumWords(,) As Integer, MaxLength As Integer)

        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' Shortens WordArray members to fit within MaxLength
        '  If any member is longer than the MaxLength When printed with the Arial10Reg Font')
        '  This For loop chops one character off at a time.
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        ' Create a PdfSharp document
        Dim doc As PdfDocument = New PdfDocument()
        ' Create an empty PdfPage
        Dim Page As PdfPage = doc.AddPage()
        ' Get an XGraphics object for drawing
        Dim gfx As XGraphics = XGraphics.FromPdfPage(Page)

        Dim tmpLength As Integer = 0
        Dim s As Integer = 0
        Dim r As Integer = 0
        Dim w As Integer = 0

        For s = 1 To Comp.TotNumSessions
            For r = 1 To Comp.NumRaces(s)
                For w = 1 To NumWords(s, r)
                    '  Length of the word
                    tmpLength = CInt(gfx.MeasureString(WordArray(s, r, w), Font, XStringFormats.Default).Width)
                    ' Trims one character per pass and re-measures, stopping once the rounded
                    ' width is at or below MaxLength.
                    Do While tmpLength > MaxLength
                        ' LSet to Len - 1 keeps all but the last character, so "Heats" becomes
                        ' "Heat".
                        WordArray(s, r, w) = LSet(WordArray(s, r, w), Len(WordArray(s, r, w)) - 1)
                        tmpLength = CInt(gfx.MeasureString(WordArray(s, r, w), Font, XStringFormats.Default).Width)
                    Loop
                Next w
            Next r
        Next s
        ' The page is used only for measuring and nothing is drawn or saved, so it is disposed as
        ' soon as the loops finish.
        gfx.Dispose()
        doc.Dispose()
    End Sub

    ''' <summary>
    ''' Joins words 1 to NumWords(S, R) with single spaces. With zero words the loop never runs and
    ''' the empty string is returned.
    ''' </summary>
    Private Function CreateTextStringFromWordArray(ByRef WordArray(,,) As String, S As Integer,
                                                   R As Integer, NumWords(,) As Integer) As String

        Dim tmpText As String = ""
        Dim W As Integer = 0
        For W = 1 To NumWords(S, R)
            If tmpText = "" Then
                tmpText = WordArray(S, R, W)
            Else
                tmpText = tmpText & " " & WordArray(S, R, W)
            End If
        Next W
        Return tmpText
    End Function

    ''' <summary>
    ''' Counts wrapped lines n by filling each line greedily. It then returns n times the measured
    ''' height of the last output line, scaled by the 1.2 spacing factor. tmpNumWords is passed
    ''' ByRef but is only read here.
    ''' </summary>
    Private Function xFindTextSpaceHeight(ByRef tmpColumnWordArray(,,) As String, ByRef tmpNumWords As Integer,
       tmpColumnWidth As Integer, S As Integer, R As Integer, Font As XFont) As Integer

        Dim doc As PdfDocument = New PdfDocument()
        Dim gfx As XGraphics = XGraphics.FromPdfPage(doc.AddPage())
        Dim tmpSize As XSize
        Dim xTempLength As Integer
        Dim MaxWordHeight As Integer  '  Height of the highest word (in the string)
        Dim LineSpacing As Single = 1.2F '  For 10 point font this the distance from the top
        '   of one line to the top of a line just below it.
        Dim w As Integer            '  Word index. 
        Dim tmpLineIndex As Integer
        Dim tmpText As String = ""
        Dim tmpSpace As String
        Dim tmpCurrentString(100) As String
        Dim n As Integer = 0
        Dim OutputString As String

        '+++++++++++++++++++++++++++++++++++++++++++++++++++++
        '  Adds words to CurrentString until that combination
        '   exceeds the ColumnWidth.
        '  NumStrings is then incremented if the last word
        '   did not fit into the CurrentString so it needs to be
        '   on the next line.
        '   Otherwise, 
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++

        tmpLineIndex = 0
        n = 0

        ' Example with a column width of 100: "Heat One" measures 50 and "Heat One Final" measures
        ' 110. The third word overflows a line that holds three words, so w steps back to 3 and n
        ' becomes 1. "Final" alone then fits and is the last word, so n becomes 2.
        For w = 1 To tmpNumWords

            ' tmpLineIndex counts the words placed on the current line and is reset to 0 whenever
            ' a line is closed.
            tmpLineIndex = tmpLineIndex + 1
            If tmpText = "" Then
                tmpSpace = ""
            Else
                tmpSpace = " "
            End If

            tmpText = tmpText & tmpSpace & tmpColumnWordArray(S, R, w)

            '  Length of the string in points
            tmpSize = gfx.MeasureString(tmpText, Font, XStringFormats.Default)
            xTempLength = CInt(tmpSize.Width)
            ' A line that still fits is counted only when it holds the final word, so leftover
            ' words that never fill a line still add one line.
            If xTempLength < tmpColumnWidth Then
                If w = tmpNumWords Then
                    n = n + 1
                End If
                OutputString = tmpText
            ElseIf xTempLength = tmpColumnWidth Then
                n = n + 1
                OutputString = tmpText
                tmpLineIndex = 0
                tmpText = ""
            ElseIf xTempLength > tmpColumnWidth Then
                ' With more than one word on the line, the newest word caused the overflow.
                ' Decrementing w makes the For loop retry that word on a fresh line, and the line
                ' before it is counted.
                If tmpLineIndex > 1 Then
                    w = w - 1
                    n = n + 1
                    OutputString = tmpText
                    tmpLineIndex = 0
                    tmpText = ""
                ElseIf w = tmpNumWords Then
                    n = n + 1
                    OutputString = tmpText
                End If
            End If
        Next w

        ' Every branch counts a line on the last word, so n is zero only when tmpNumWords is below
        ' 1. The height comes from the last OutputString, so it reflects the font's line height
        ' rather than the widest line.
        If n > 0 Then
            MaxWordHeight = CInt(gfx.MeasureString(OutputString, Font, XStringFormats.Default).Height)
        End If

        If n = 0 Then
            xFindTextSpaceHeight = 0
        Else
            ' For example, n = 3 with a measured height of 12 gives CInt(1.2 * 36) = 43.
            xFindTextSpaceHeight = CInt(LineSpacing * (n * MaxWordHeight)) '   Text font height
        End If
        doc.Dispose()
    End Function


    '////////////////////////////////////////////////////////////////////////////////////////////
    '////////////////////////////////////////////////////////////////////////////////////////////
    '////////////////////////////////////////////////////////////////////////////////////////////
    '////////////////////////////////////////////////////////////////////////////////////////////
    '////////////////////////////////////////////////////////////////////////////////////////////

    Private Sub btn_CtrlHigh_Click(sender As Object, e As EventArgs) Handles btn_CtrlHigh.Click
        ' The empty Then branch ignores the click while a slide is running, so no second slide can
        ' start until the timers finish.
        If MovePanel.InProgress = True Then
        Else
            If tpAutoTest Then
                ' In auto-test mode, the High button is expected only while the data panel sits
                ' above the control panel. Otherwise InternalError is raised with a code unique to
                ' this check, and the slide still proceeds.
                If pnl_FormData.Location.Y >= pnl_FormCtrl.Location.Y Then
                    InternalError(20200507010101)
                End If
            End If
            MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveDown")
        End If
    End Sub

    Private Sub btn_CtrlLow_Click(sender As Object, e As EventArgs) Handles btn_CtrlLow.Click
        If MovePanel.InProgress = True Then
        Else
            If tpAutoTest Then
                If pnl_FormData.Location.Y <= pnl_FormCtrl.Location.Y Then
                    InternalError(20200507010102)
                End If
            End If
            MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveUp")
        End If
    End Sub

    Private Sub pnl_FormHeader_Click(sender As Object, e As EventArgs) Handles pnl_FormHeader.Click
        If MovePanel.InProgress = True Then
        Else
            ' A header click slides the data panel down only when it sits at or above the control
            ' panel.
            If pnl_FormData.Location.Y <= pnl_FormCtrl.Location.Y Then
                MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveDown")
            End If
        End If
    End Sub

    Private Sub pnl_FormData_Click(sender As Object, e As EventArgs) Handles pnl_FormData.Click
        If MovePanel.InProgress = True Then
        Else
            ' A data panel click slides it up only when it sits at or below the control panel.
            If pnl_FormData.Location.Y >= pnl_FormCtrl.Location.Y Then
                MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveUp")
            End If
        End If
    End Sub


    Private Sub Me_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If MovePanel.InProgress = True Then
        Else
            ' PageDown is ignored when the data panel is already below the control panel.
            ' Otherwise the key press is suppressed so it does not also reach the focused control.
            If e.KeyCode = Keys.PageDown Then
                If pnl_FormData.Location.Y > pnl_FormCtrl.Location.Y Then
                    Exit Sub
                End If
                e.SuppressKeyPress = True
                MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveDown")
            End If
            ' PageUp acts only when the data panel is at or below the control panel.
            If e.KeyCode = Keys.PageUp Then
                If pnl_FormData.Location.Y >= pnl_FormCtrl.Location.Y Then
                    e.SuppressKeyPress = True
                    MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveUp")
                End If
            End If
        End If
    End Sub

    Private Sub frm_Race_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged

        ' Each guard skips the rebuild: during a slide, while closing, while rebuilds are
        ' suppressed, while form 2 is loading, or when form 2 is not active. Index 2 is used for
        ' this form throughout the file.
        If MovePanel.InProgress = True Then
            Exit Sub
        End If
        If sp_CompIsClosing = True Then
            Exit Sub
        End If

        If spSuppressRebuildOfPanels = True Then
            Exit Sub
        End If

        If sp_FormIsLoading(2) = True Then
            Exit Sub
        End If

        If sp_ActiveFormNum <> 2 Then
            Exit Sub
        End If

        InitializeMainFormsMainPanels(Me, pnl_FormHeader, pnl_FormCtrl, pnl_FormData)

    End Sub


    '   TIMER HANDLERS    TIMER HANDLERS    TIMER HANDLERS    TIMER HANDLERS    '
    '   TIMER HANDLERS    TIMER HANDLERS    TIMER HANDLERS    TIMER HANDLERS    '


    Private Sub handler_MoveDataPanelUp_Tick(sender As Object, e As EventArgs)
        ' The completion block runs on the first tick after which InProgress is False.
        MovePanel.MoveDataPanelUpTick(sender, pnl_FormHeader, pnl_FormData, btn_CtrlHigh, btn_CtrlLow, ClientRectangle.Height, ControlTextHeight(lbl_CompName))
        If MovePanel.InProgress = False Then
            '  Form_Load will have to load them again.
            Comp.DataPanelStateHighForm2 = False
            ' The high state is kept True and saved only when form 2's competition has been saved.
            ' Otherwise it stays False so Form_Load sets it up again.
            If Comp.FormIsSaved(2) = True Then
                Comp.DataPanelStateHighForm2 = True
                Comp.SaveComp460x(spCompFolder & sp_CompFileName)
            End If

            '  Activates the configuration debugger
            DumpControlCoordinates()

            '  Start Blink timer
            tmr_Blink.Start()
        End If
    End Sub

    Private Sub handler_MoveDataPanelDown_Tick(sender As Object, e As EventArgs)
        ' The downward slide also needs the place/date label height, since both header labels are
        ' involved in this direction.
        MovePanel.MoveDataPanelDownTick(sender, pnl_FormHeader, pnl_FormCtrl, pnl_FormData, btn_CtrlHigh, btn_CtrlLow, ClientRectangle.Height, ControlTextHeight(lbl_CompName), ControlTextHeight(lbl_CompPlaceDate))

        If MovePanel.InProgress = False Then
            '  Form_Load will have to load them again.
            lbl_CompName.Text = ""
            lbl_CompPlaceDate.Text = ""

            ' The low state is written and saved only when form 2's competition has been saved.
            If Comp.FormIsSaved(2) = True Then
                Comp.DataPanelStateHighForm2 = False
                Comp.SaveComp460x(spCompFolder & sp_CompFileName)
            End If

            '  Activates the configuration debugger
            DumpControlCoordinates()

        End If

    End Sub


    Private Sub ShowCtrlButtonToolTips(FormDataPosition As String)

    End Sub

    Private Sub ReConfigureFormPanels(FirstTime As Boolean, NewFormDataStart As String)

        ' Shows a message and returns without changing anything.
        MsgBox("Do Not Use5!")
        Exit Sub

    End Sub

    Private Sub frm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Releases this form's shared reference under index 2 when the form closes.
        SetThisFormToNothing(2)
    End Sub

    Private Sub test()
        Select Case Comp.NumSessions
            Case 1
        End Select
        Select Case Comp.NumSessions
            Case 1, 2
                Select Case Comp.NumFinals
                    Case 1
                End Select
            Case 3
                Select Case Comp.NumFinals
                    Case 1
                End Select
        End Select
    End Sub

    Private Sub lbl_CompName_Click(sender As Object, e As EventArgs) Handles lbl_CompName.Click
        ' In auto-test mode only, clicking the competition name shows UA's activity count and its
        ' last activity.
        If tpAutoTest Then
            Dim A As String = "GP.NumUserActivities = " & UA.NumUserActivities & vbNewLine & vbNewLine
            Dim B As String = "GP.ShowLastUserActivity = " & UA.ShowLastUserActivity()
            MsgBox(A & B)
        End If
    End Sub

    Private Sub lbl_CompPlaceDate_Click(sender As Object, e As EventArgs) Handles lbl_CompPlaceDate.Click
        If tpAutoTest Then
            ' In auto-test mode only, shows how many times form 2's panels have been reset.
            MsgBox(spFormPanelsResetCounter(2))
        End If
    End Sub

    Private Sub frm_Race_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

        If tpAutoTest Then
            ' Passes the screen Y of the form's client origin so the line is drawn relative to the
            ' screen.
            PaintLaptopBottomLine(Me.PointToScreen(New Point(0, 0)).Y, e)
        End If

    End Sub

End Class
