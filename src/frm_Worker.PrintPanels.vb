' Handles the Arena Party ("AP") or Assistant Referees ("AR") worker form: storing its first-time
' layout defaults, writing test-mode text dumps, moving the data panel and printing its lists to
' PDF. SaveFirstTimeDefaultValues copies the current grid sizes and line choices into the Ap* or
' Ar* shared fields and marks the form saved. Clicks, PageUp/PageDown, the mouse wheel and the two
' buttons all first check MovePanel.InProgress, then call MovePanel.RePositionDataPanel with
' "MoveUp" or "MoveDown". The two timer tick handlers advance a move; once it finishes they record
' the panel state for form 12 or 13, save the competition file if the form is saved, and dump
' control coordinates. Print lays out a session range as PDF columns and adds headers and footers
' after all pages exist.
Option Explicit On

Imports System.IO

Partial Public Class frm_Worker
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Copies the form's current state into the Ap* fields for "AP" or the Ar* fields for "AR"; the
    ''' two branches mirror each other, so a change to one needs the same change in the other. Any
    ''' other FormType copies nothing, yet FormIsSaved(FormNum) is still set to True at the end.
    ''' </summary>
    Private Sub SaveFirstTimeDefaultValues()
        Dim c As Integer
        Dim i As Integer

        If FormType = "AP" Then
            ApWarnUserAboutTpiUpdates = False
            ApMaxNumHeats = MaxNumHeats
            ApMaxGenLines = wwNumCreatedTextBoxLines
            ' The inner loop stops at wwNumHeats(c), so ApNumLines entries for heats beyond the
            ' current count keep whatever values they already had.
            For c = 1 To TotNumSessions
                ApNumHeats(c) = wwNumHeats(c)
                For i = 1 To wwNumHeats(c)
                    ApNumLines(c, i) = wwNumUsedTextBoxLines(c, i)
                Next i
            Next c

            ' Each part's line choice is stored as "Normal", "Double" or, when neither radio
            ' button is checked, the raw text of that part's combo box, which may be any text the
            ' box holds, including empty.
            If rbtn_NormalSes.Checked Then
                ApLinesSes = "Normal"
            ElseIf rbtn_DoubleSes.Checked Then
                ApLinesSes = "Double"
            Else
                ApLinesSes = cbox_NumLinesSes.Text
            End If

            If rbtn_NormalSF.Checked Then
                ApLinesSF = "Normal"
            ElseIf rbtn_DoubleSF.Checked Then
                ApLinesSF = "Double"
            Else
                ApLinesSF = cbox_NumLinesSF.Text
            End If

            If rbtn_NormalFin.Checked Then
                ApLinesFin = "Normal"
            ElseIf rbtn_DoubleFin.Checked Then
                ApLinesFin = "Double"
            Else
                ApLinesFin = cbox_NumLinesFin.Text
            End If

            ' SelectedIndex is stored as an index rather than the item text; it is -1 when the
            ' combo box has no selection.
            ApDistSesNormal = cbox_1stPopulateSes.SelectedIndex
            ApDistSesDouble = cbox_2ndPopulateSes.SelectedIndex
            ApDistSFNormal = cbox_1stPopulateSF.SelectedIndex
            ApDistSFDouble = cbox_2ndPopulateSF.SelectedIndex
            ApDistFinNormal = cbox_1stPopulateFin.SelectedIndex
            ApDistFinDouble = cbox_2ndPopulateFin.SelectedIndex
        End If

        If FormType = "AR" Then
            ArWarnUserAboutTpiUpdates = False
            ArMaxNumHeats = MaxNumHeats
            ArMaxGenLines = wwNumCreatedTextBoxLines
            For c = 1 To TotNumSessions
                ArNumHeats(c) = wwNumHeats(c)
                For i = 1 To wwNumHeats(c)
                    ArNumLines(c, i) = wwNumUsedTextBoxLines(c, i)
                Next i
            Next c

            If rbtn_NormalSes.Checked Then
                ArLinesSes = "Normal"
            ElseIf rbtn_DoubleSes.Checked Then
                ArLinesSes = "Double"
            Else
                ArLinesSes = cbox_NumLinesSes.Text
            End If

            If rbtn_NormalSF.Checked Then
                ArLinesSF = "Normal"
            ElseIf rbtn_DoubleSF.Checked Then
                ArLinesSF = "Double"
            Else
                ArLinesSF = cbox_NumLinesSF.Text
            End If

            If rbtn_NormalFin.Checked Then
                ArLinesFin = "Normal"
            ElseIf rbtn_DoubleFin.Checked Then
                ArLinesFin = "Double"
            Else
                ArLinesFin = cbox_NumLinesFin.Text
            End If

            ArDistSesNormal = cbox_1stPopulateSes.SelectedIndex
            ArDistSesDouble = cbox_2ndPopulateSes.SelectedIndex
            ArDistSFNormal = cbox_1stPopulateSF.SelectedIndex
            ArDistSFDouble = cbox_2ndPopulateSF.SelectedIndex
            ArDistFinNormal = cbox_1stPopulateFin.SelectedIndex
            ArDistFinDouble = cbox_2ndPopulateFin.SelectedIndex
        End If
        ' The Tick handlers below save the competition file after a panel move only when this flag
        ' is True.
        FormIsSaved(FormNum) = True
    End Sub


    Private Sub DumpListSnapShot()
        'This routine saves the current lists (ARs or APTs) to text files for later printing
        'or viewing by the user.

        Dim SesNum, HeatNum, LineNum As Integer
        Dim Line As String
        Dim HeaderString As String
        Dim FoundAvailableFileNumber As Boolean
        Dim FileNum As Integer
        Dim FileNumString As String
        Dim FullFileName As String
        Dim ex As Exception

        ' Runs only in test mode, and not while this form is loading or the competition is
        ' closing.
        If Not tpAutoTest Then Exit Sub
        If sp_FormIsLoading(FormNum) Then Exit Sub
        If sp_CompIsClosing Then Exit Sub

        Try
            ' A failure here only shows a message; the routine carries on, and the file write
            ' below can then fail too.
            Directory.CreateDirectory(spFullPrintFolderName)
        Catch ex
            MsgBox(ex.Message)
        End Try

        ' Takes the first unused number: "DumpSnapShot (Arena Party) 1.txt", then 2, 3 and so on
        ' until no file of that name exists. The folder name is joined with no separator, so it
        ' must already end with one.
        FoundAvailableFileNumber = False
        FileNum = 0

        ' For a FormType other than "AP" or "AR" this stays empty, giving names such as
        ' "DumpSnapShot () 1.txt".
        FileNumString = ""

        Select Case FormType
            Case "AP"
                FileNumString = "Arena Party"
            Case "AR"
                FileNumString = "Assistant Referees"
        End Select


        Do While Not FoundAvailableFileNumber
            FileNum += 1
            FullFileName = spFullPrintFolderName & "DumpSnapShot (" & FileNumString & ") " & FileNum & ".txt"
            Dim FileNamInfo As New System.IO.FileInfo(FullFileName)
            If Not FileNamInfo.Exists Then FoundAvailableFileNumber = True
        Loop


        Using OutFile As New System.IO.StreamWriter(FullFileName)


            OutFile.WriteLine("This file containes a snapshot of the current " & FileNumString & " list.")
            OutFile.WriteLine()

            ' Each column is 30 characters: the text is padded with 30 spaces, cut to 29 and
            ' followed by one space. "Session 1" becomes "Session 1" plus 20 spaces plus the
            ' separator, and text longer than 29 characters is cut off.
            HeaderString = Nothing

            For SesNum = 1 To TotNumSessions
                HeaderString += Strings.Left("Session " & SesNum & "                              ", 29) + " "
            Next SesNum

            OutFile.WriteLine(HeaderString)

            OutFile.WriteLine()

            ' Every session gets MaxNumHeats heats of wwNumCreatedTextBoxLines lines, used or not.
            ' Text boxes that were never created print as blank 30-character cells, which keeps
            ' the columns aligned.
            For HeatNum = 1 To MaxNumHeats
                HeaderString = Nothing
                For SesNum = 1 To TotNumSessions
                    HeaderString += Strings.Left("Heat " & HeatNum & "                              ", 29) + " "
                Next SesNum
                OutFile.WriteLine(HeaderString)

                For LineNum = 1 To wwNumCreatedTextBoxLines
                    ' Concatenating onto Nothing treats it as an empty string, so each row starts
                    ' from empty.
                    Line = Nothing
                    For SesNum = 1 To TotNumSessions
                        If tbox_Team(SesNum, HeatNum, LineNum) IsNot Nothing Then
                            Line += Strings.Left(tbox_Team(SesNum, HeatNum, LineNum).Text & "                              ", 29) + " "
                        Else
                            Line += Strings.Left("                              ", 29) + " "
                        End If
                    Next SesNum
                    OutFile.WriteLine(Line)
                Next LineNum
                OutFile.WriteLine()
                OutFile.WriteLine()
            Next HeatNum
        End Using

    End Sub

    ''' <summary>
    ''' Test-mode only, and skipped while form 12 or 13 is loading. Writes one line per text box
    ''' with its name and the screen X and Y of its centre, overwriting the same fixed file on each
    ''' call. Every tbox_Team in range is dereferenced, so any exception ends the dump at that point
    ''' without a message.
    ''' </summary>
    Private Sub DumpControlCoordinates()

        Dim TextBoxPoint As Point
        Dim TextBoxX As Integer
        Dim TextBoxY As Integer
        Dim ControlName As String

        If Not tpAutoTest Then Exit Sub
        If sp_FormIsLoading(12) Then Exit Sub
        If sp_FormIsLoading(13) Then Exit Sub

        Using sw As New StreamWriter("D:\AutoTestTemp\ControlCoordinatesFormWorker.txt")

            Try
                For SesNum As Integer = 1 To TotNumSessions
                    For HeatNum As Integer = 1 To wwNumHeats(SesNum)
                        For LineNum As Integer = 1 To wwNumCreatedTextBoxLines


                            ' The centre is half the width and height in client coordinates;
                            ' PointToScreen converts it. A 200×20 box has centre (100, 10) before
                            ' conversion.
                            TextBoxPoint = New Point(CInt(tbox_Team(SesNum, HeatNum, LineNum).Width / 2), CInt(tbox_Team(SesNum, HeatNum, LineNum).Height / 2))
                            TextBoxX = tbox_Team(SesNum, HeatNum, LineNum).PointToScreen(TextBoxPoint).X
                            TextBoxY = tbox_Team(SesNum, HeatNum, LineNum).PointToScreen(TextBoxPoint).Y

                            ControlName = "tbox_Worker(" & SesNum & "_" & HeatNum & "_" & LineNum & ")".PadRight(70, " "c)
                            ControlName = Strings.Left(ControlName, 70) & CStr(TextBoxX).PadRight(10, " "c)
                            ControlName = Strings.Left(ControlName, 80) & CStr(TextBoxY)
                            sw.WriteLine(ControlName)

                        Next LineNum
                    Next HeatNum
                Next SesNum
                ' Leaving the sub from inside Using still disposes the writer, so the file is
                ' closed on both the normal and the exception path.
                Exit Sub
            Catch ex As Exception
                Exit Sub
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Ignored during a move. In test mode, a data panel at or below the control panel raises
    ''' InternalError; otherwise a "MoveDown" move is requested.
    ''' </summary>
    Private Sub btn_CtrlHigh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CtrlHigh.Click

        'Exit this sub if the data panel is already in the process of moving up or down.
        If MovePanel.InProgress Then Exit Sub

        If tpAutoTest Then
            'If the Data Panel is already at its highest possible point then there
            'is something wrong with the program logic!
            If pnl_FormData.Location.Y >= pnl_FormCtrl.Location.Y Then InternalError(20200507010101)
        End If

        ' Both timers, both panels and the text height of lbl_CompName are handed to MovePanel on
        ' every request; only the direction string differs between the handlers.
        MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveDown")
    End Sub


    ''' <summary>
    ''' Mirror of btn_CtrlHigh_Click: the test-mode check fails when the data panel is at or above
    ''' the control panel, and the request is "MoveUp".
    ''' </summary>
    Private Sub btn_CtrlLow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CtrlLow.Click

        'Exit this sub if the data panel is already in the process of moving up or down.
        If MovePanel.InProgress Then Exit Sub

        If tpAutoTest Then
            'If the Data Panel is already at its lowest possible point then there
            'is something wrong with the program logic!
            If pnl_FormData.Location.Y <= pnl_FormCtrl.Location.Y Then InternalError(20200507010102)
        End If

        MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveUp")
    End Sub


    Private Sub pnl_FormHeader_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnl_FormHeader.Click
        'Move the panel downwards only if not already in that position.
        If MovePanel.InProgress Then Exit Sub
        ' A data panel Y greater than the control panel's counts as already down, so only that
        ' case is skipped. At equal Y both this guard and the one in pnl_FormData_Click let the
        ' move through.
        If pnl_FormData.Location.Y > pnl_FormCtrl.Location.Y Then Exit Sub

        MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveDown")
    End Sub

    Private Sub pnl_FormData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnl_FormData.Click
        'Move the panel upwards only if not already in that position.
        If MovePanel.InProgress Then Exit Sub
        ' Skips the move when the data panel is already above the control panel.
        If pnl_FormData.Location.Y < pnl_FormCtrl.Location.Y Then Exit Sub

        MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveUp")
    End Sub

    ''' <summary>
    ''' PageDown and PageUp use the same position guards as the header and data-panel clicks.
    ''' </summary>
    Private Sub Me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If MovePanel.InProgress Then Exit Sub

        If e.KeyCode = Keys.PageDown Then
            If pnl_FormData.Location.Y > pnl_FormCtrl.Location.Y Then Exit Sub
            ' The key press is suppressed only when a move is started; otherwise it still reaches
            ' the focused control.
            e.SuppressKeyPress = True
            MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveDown")
        End If

        If e.KeyCode = Keys.PageUp Then
            If pnl_FormData.Location.Y < pnl_FormCtrl.Location.Y Then Exit Sub
            e.SuppressKeyPress = True
            MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveUp")
        End If

    End Sub


    Private Sub frm_Worker_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
    End Sub

    ''' <summary>
    ''' Each tick advances the move. Until MovePanel.InProgress turns False the handler returns
    ''' early, so the state flag, the save and the coordinate dump happen once, after the move
    ''' completes.
    ''' </summary>
    Private Sub handler_MoveDataPanelUp_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        MovePanel.MoveDataPanelUpTick(sender, pnl_FormHeader, pnl_FormData, btn_CtrlHigh, btn_CtrlLow,
                                      Me.ClientRectangle.Height, ControlTextHeight(lbl_CompName))
        If MovePanel.InProgress Then Exit Sub
        If FormIsSaved(FormNum) Then
            ' Only forms 12 and 13 have a stored panel state; True here marks the raised position
            ' and is written out by SaveComp460x.
            If FormNum = 12 Then DataPanelStateHighForm12 = True
            If FormNum = 13 Then DataPanelStateHighForm13 = True
            ' The competition file is saved only for a form already marked saved by
            ' SaveFirstTimeDefaultValues.
            SaveComp460x(spCompFolder & sp_CompFileName)
        End If

        DumpControlCoordinates()

    End Sub


    ''' <summary>
    ''' Mirror of the up handler: when the move completes, the stored state for form 12 or 13
    ''' becomes False before the same save and dump.
    ''' </summary>
    Private Sub handler_MoveDataPanelDown_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        MovePanel.MoveDataPanelDownTick(sender, pnl_FormHeader, pnl_FormCtrl, pnl_FormData, btn_CtrlHigh, btn_CtrlLow,
                                        Me.ClientRectangle.Height, ControlTextHeight(lbl_CompName), ControlTextHeight(lbl_CompPlaceDate))
        If MovePanel.InProgress Then Exit Sub
        If FormIsSaved(FormNum) Then
            If FormNum = 12 Then DataPanelStateHighForm12 = False
            If FormNum = 13 Then DataPanelStateHighForm13 = False
            SaveComp460x(spCompFolder & sp_CompFileName)
        End If
        DumpControlCoordinates()
    End Sub

    ''' <summary>
    ''' The strings passed must match Print's Select Case exactly; any other value leaves the range
    ''' empty and prints nothing.
    ''' </summary>
    Private Sub btn_PrintSessions_Click(sender As Object, e As EventArgs) Handles btn_PrintSes.Click
        Print("Sessions")
    End Sub

    Private Sub btn_PrintSemiFinals_Click(sender As Object, e As EventArgs) Handles btn_PrintSF.Click
        Print("Semi-Finals")
    End Sub

    Private Sub btn_PrintFinals_Click(sender As Object, e As EventArgs) Handles btn_PrintFin.Click
        Print("Finals")
    End Sub

    ''' <summary>
    ''' Writes the Arena Party or Assistant Referee list of the "Sessions", "Semi-Finals" or
    ''' "Finals" (printType) to the PDF "Arena Party - Sessions", "Assistant Referees - Finals" and
    ''' so on. Each session is a column headed by its screen label; each heat row shows the heat
    ''' label and the stored names (Comp.AP or Comp.AR) of the heat's used lines. Nothing is written
    ''' when that part of the competition has no heats.
    ''' </summary>
    Private Sub Print(ByVal printType As String)

        ' The defaults give LastS < FirstS, so an unknown printType exits at the check below. For
        ' example, semi-finals spanning sessions 5 to 6 give NumCols = 2.
        Dim FirstS As Integer = 0
        Dim LastS As Integer = -1
        Select Case printType
            Case "Sessions" : FirstS = spFirstSession : LastS = LastSession()
            Case "Semi-Finals" : FirstS = FirstSemiFinal() : LastS = LastSemiFinal()
            Case "Finals" : FirstS = FirstFinal() : LastS = LastFinal()
        End Select
        If LastS < FirstS Then Exit Sub

        Dim WhichPage As String = If(FormType = "AP", "Arena Party", "Assistant Referees") & " - " & printType
        Dim NumCols As Integer = LastS - FirstS + 1
        Dim PdfDoc As New PdfSharp.Pdf.PdfDocument
        Dim Pdf_Page As PdfSharp.Pdf.PdfPage
        Dim Pdf_Gfx() As PdfSharp.Drawing.XGraphics = Nothing
        Dim Pdf_Width, Pdf_Height, Pdf_TopY, Pdf_BottomY As Integer
        Dim PageNum As Integer = 0
        Dim NewPageRequired As Boolean = True
        Dim CurPdfY As Integer
        Dim ColWidth As Integer
        ' ColX has indices 0 to NumCols; index 0 is unused, and session s is drawn in column s -
        ' FirstS + 1.
        Dim ColX(NumCols) As Integer

        ' Two columns or fewer get the larger fonts; the sessions part has at most four columns.
        Dim SizeFactor As Double = If(NumCols <= 2, 1.0, 0.8)
        ' At factor 0.8 the sizes become 14.4, 11.2 and 9.6 points instead of 18, 14 and 12.
        Dim SessionFont As New PdfSharp.Drawing.XFont(spPaperFontName, 18 * SizeFactor, PdfSharp.Drawing.XFontStyle.BoldItalic)
        Dim HeatFont As New PdfSharp.Drawing.XFont(spPaperFontName, 14 * SizeFactor, PdfSharp.Drawing.XFontStyle.BoldItalic)
        Dim TextFont As New PdfSharp.Drawing.XFont(spPaperFontName, 12 * SizeFactor, PdfSharp.Drawing.XFontStyle.Regular)
        Dim SessionFontHeight, HeatFontHeight, TextFontHeight As Integer

        For HeatNum As Integer = 1 To MaxNumHeats

            ' The row is as tall as the heat with the most used lines among the columns.
            Dim HeatInRow As Boolean = False
            ' If heat 2 has 3 used lines in one column and 5 in another, RowLines is 5. A heat
            ' number absent from every column is skipped without drawing anything.
            Dim RowLines As Integer = 0
            For s As Integer = FirstS To LastS
                If HeatNum <= wwNumHeats(s) Then
                    HeatInRow = True
                    If wwNumUsedTextBoxLines(s, HeatNum) > RowLines Then RowLines = wwNumUsedTextBoxLines(s, HeatNum)
                End If
            Next
            If Not HeatInRow Then Continue For

            ' A row that would run past the bottom starts a new page; the first row on a page is
            ' drawn without this check.
            If PageNum > 0 AndAlso CurPdfY + HeatFontHeight + 5 + RowLines * (TextFontHeight + 2) > Pdf_BottomY Then
                ' The check uses the row's height without its trailing 20-unit gap; for example,
                ' HeatFontHeight 16, TextFontHeight 14 and 5 lines need 16 + 5 + 5 × 16 = 101.
                ' Before the first page the font heights are still 0, which is harmless because
                ' PageNum > 0 short-circuits the test.
                NewPageRequired = True
            End If

            If NewPageRequired Then
                NewPageRequired = False
                PageNum = PageNum + 1
                Pdf_Page = PdfDoc.AddPage()
                ' The page width, height, top and bottom used below are assigned only through this
                ' call.
                Call DefinePaper2(Pdf_Page, "Portrait", Pdf_Width, Pdf_Height, Pdf_TopY, Pdf_BottomY)
                ' One graphics object is kept open per page, index 0 unused, so headers and
                ' footers can be drawn on all pages at the end.
                ReDim Preserve Pdf_Gfx(PageNum)
                Pdf_Gfx(PageNum) = PdfSharp.Drawing.XGraphics.FromPdfPage(Pdf_Page)

                If PageNum = 1 Then
                    ' Font heights and column positions are measured once, on page 1, and reused
                    ' on later pages. For example, width 595, margin 40 and 3 columns give
                    ' ColWidth = CInt(515 / 3) = 172.
                    SessionFontHeight = CInt(Pdf_Gfx(1).MeasureString("QWERTY", SessionFont).Height)
                    HeatFontHeight = CInt(Pdf_Gfx(1).MeasureString("QWERTY", HeatFont).Height)
                    TextFontHeight = CInt(Pdf_Gfx(1).MeasureString("QWERTY", TextFont).Height)
                    ColWidth = CInt((Pdf_Width - 2 * spPaperMargin) / NumCols)
                    For c As Integer = 1 To NumCols
                        ColX(c) = spPaperMargin + (c - 1) * ColWidth
                    Next
                End If

                ' Every page repeats the session labels, 10 below the top, and heat rows start
                ' SessionFontHeight + 20 below them.
                CurPdfY = Pdf_TopY + 10
                For s As Integer = FirstS To LastS
                    Pdf_Gfx(PageNum).DrawString(ValPrtTxt(lbl_Session(s).Text), SessionFont, PdfSharp.Drawing.XBrushes.Black, ColX(s - FirstS + 1), CurPdfY, PdfSharp.Drawing.XStringFormats.TopLeft)
                Next
                CurPdfY = CurPdfY + SessionFontHeight + 20
            End If

            ' A column whose session lacks this heat is left blank in this row.
            For s As Integer = FirstS To LastS
                If HeatNum <= wwNumHeats(s) Then
                    Dim x As Integer = ColX(s - FirstS + 1)
                    Dim y As Integer = CurPdfY
                    Pdf_Gfx(PageNum).DrawString(ValPrtTxt(lbl_Heat(s, HeatNum).Text), HeatFont, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                    y = y + HeatFontHeight + 5
                    For Line As Integer = 1 To wwNumUsedTextBoxLines(s, HeatNum)
                        ' Lines are numbered from 1, as in "1. Name", and only used lines are
                        ' printed.
                        Dim Name As String = If(FormType = "AP", AP(s, HeatNum, Line), AR(s, HeatNum, Line))
                        Pdf_Gfx(PageNum).DrawString(CStr(Line) & ". " & ValPrtTxt(Name), TextFont, PdfSharp.Drawing.XBrushes.Black, x, y, PdfSharp.Drawing.XStringFormats.TopLeft)
                        y = y + TextFontHeight + 2
                    Next
                End If
            Next
            ' Advancing by the tallest column plus a 20-unit gap keeps the heats of all columns
            ' aligned in one row.
            CurPdfY = CurPdfY + HeatFontHeight + 5 + RowLines * (TextFontHeight + 2) + 20
        Next

        ' When no heat row was drawn, no page exists and no file is saved.
        If PageNum = 0 Then Exit Sub

        ' Headers and footers are written once all pages exist, so each footer knows the page count.
        For p As Integer = 1 To PageNum
            Call WritePaperHeader5(Pdf_Gfx(p), WhichPage, True, True)
            Call WritePaperFooter2(Pdf_Gfx(p), p, PageNum, Pdf_Width, Pdf_Height)
        Next

        ' The document is saved under the same name used for the page header.
        Call SavePdfDocument(PdfDoc, WhichPage, False)

    End Sub

    ''' <summary>
    ''' Builds the hidden form-ID label text: the form number padded on the left to two digits
    ''' with the character s, followed by the form type, e.g. (12, "0", "AP") gives "12AP" and
    ''' (3, "0", "TPI") gives "03TPI", the pattern of the other forms' IDs.
    ''' </summary>
    Private Function LitFormAndDesc(ByVal formNum As Integer, ByVal s As String, ByVal formType As String) As String
        ' Numbers with three or more digits are not padded: (100, "0", "AP") gives "100AP". Only
        ' the first character of s is used as padding.
        Return CStr(formNum).PadLeft(2, CChar(s)) & formType
    End Function

    Private Sub frm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Releases the MDI slot (12 or 13) recorded in FormNum at load.
        Call M4x.SetThisFormToNothing(FormNum)
    End Sub

    Private Sub lbl_CompName_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lbl_CompName.Click
        ' Test-mode aid that shows the sizes the text box grid was built with.
        If tpAutoTest Then MsgBox("MaxNumHeats = " & MaxNumHeats & ", wwNumCreatedTextBoxLines = " & wwNumCreatedTextBoxLines)
    End Sub

    Private Sub lbl_CompPlaceDate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lbl_CompPlaceDate.Click
        ' Test-mode aid that shows this form's entry in spFormPanelsResetCounter.
        If tpAutoTest Then MsgBox(spFormPanelsResetCounter(FormNum))
    End Sub

    Private Sub pnl_FormData_MouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pnl_FormData.MouseWheel
        ' Scrolling down while the data panel is low raises it (as a click on the data panel does);
        ' scrolling up at the top of the list lowers it again (as a click on the header does).
        ' Otherwise the wheel only scrolls the list.
        If MovePanel.InProgress Then Exit Sub
        If e.Delta < 0 AndAlso pnl_FormData.Location.Y >= pnl_FormCtrl.Location.Y Then
            MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveUp")
        ElseIf e.Delta > 0 AndAlso pnl_FormData.VerticalScroll.Value = 0 AndAlso pnl_FormData.Location.Y <= pnl_FormCtrl.Location.Y Then
            MovePanel.RePositionDataPanel(tmr_MoveDataPanelUp, tmr_MoveDataPanelDown, pnl_FormCtrl, pnl_FormData, ControlTextHeight(lbl_CompName), "MoveDown")
        End If
    End Sub

End Class
