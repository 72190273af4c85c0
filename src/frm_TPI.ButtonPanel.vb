' Builds the strip of numbered buttons (one per entry counted by Comp.TotNumTPIs) at the top of
' pnl_FormData, wraps it into rows, fits pnl_FormDataInfo into the space beneath it, and prints a
' PDF short list of entry names. CreateTpiButtonPanel grows the shared btn_TpiNum array and adds
' new buttons to pnl_FormDataButtons. RePos_FormDataButtonsPanel must run after it, because it
' reads btn_TpiNum(0) and btn_TpiNum(1) to measure, places the buttons and then calls
' RePos_FormDataInfoPanel. In the array, entry n's button sits at index n, and slot 0 is kept for
' measuring. The print handlers draw pages with PdfSharp and then return focus to the button of
' the entry on display.
Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

#Region "FormData"

#Region "FormDataButtons"

    ''' <summary>
    ''' Adds buttons only for entry numbers above the current highest index, so existing buttons and
    ''' their handlers are kept. Buttons for entries beyond a smaller total are hidden rather than
    ''' removed. Unlike CreateTpiButtonPanel, it creates no button in slot 0 and wires no MouseClick
    ''' handler.
    ''' </summary>
    Private Sub CreateTpiButtonPanel_WORKS()

        'Note we only create as many buttons as are required, not as many as could possibly be required.
        'Dont worry, RePos_FormDataButtonsPanel works out what is to be displayed, not just what is on the sheet.

        Dim CurNumButtons As Integer

        ' Count - 1 is the highest index, because slot 0 is not an entry button; an array with
        ' slots 0 to 4 holds 4 entry buttons.
        If Not btn_TpiNum Is Nothing Then
            CurNumButtons = btn_TpiNum.Count - 1
        Else
            CurNumButtons = 0
        End If

        ' ReDim Preserve only grows the array here; when the total shrinks, the array keeps its
        ' length and the surplus buttons are hidden further down.
        If Comp.TotNumTPIs > CurNumButtons Then
            ReDim Preserve btn_TpiNum(Comp.TotNumTPIs)
        End If

        ' Starting at CurNumButtons + 1 means only the missing buttons are made; if the total did
        ' not grow, this loop does not run.
        For iButton = CurNumButtons + 1 To Comp.TotNumTPIs
            btn_TpiNum(iButton) = New Button
            ' Name and Text both get the entry number, converted implicitly from Integer to
            ' String, so a button can be matched to its entry by either.
            btn_TpiNum(iButton).Name = iButton
            btn_TpiNum(iButton).Font = New Font("Arial", 10, FontStyle.Bold Or FontStyle.Italic)
            btn_TpiNum(iButton).Text = iButton
            btn_TpiNum(iButton).BackColor = Color.White
            btn_TpiNum(iButton).AutoSize = True
            btn_TpiNum(iButton).Visible = True
            AddHandler btn_TpiNum(iButton).GotFocus, AddressOf Handler_btn_TpiNum_GotFocus
            AddHandler btn_TpiNum(iButton).DoubleClick, AddressOf Handler_btn_TpiNum_DoubleClick
            ' MouseDown is raised for every mouse button, so the handler wired here receives left
            ' presses as well as right ones.
            AddHandler btn_TpiNum(iButton).MouseDown, AddressOf Handler_btn_TpiNum_RightClick
            pnl_FormDataButtons.Controls.Add(btn_TpiNum(iButton))
        Next iButton

        ' When the total has dropped, for example from 10 to 7, buttons 8 to 10 stay on the panel
        ' but are hidden; if it did not drop, the loop does not run.
        For iButton = Comp.TotNumTPIs() + 1 To CurNumButtons
            btn_TpiNum(iButton).Visible = False
        Next iButton

        pnl_FormDataButtons.BorderStyle = BorderStyle.FixedSingle
        pnl_FormDataButtons.BackColor = spFormDataHeaderBackColour

    End Sub

    ''' <summary>
    ''' Rebuilds the strip from scratch: every control on the panel is disposed and the array is
    ''' re-created without Preserve, leaving slot 0 empty. Each new button's left edge is 10 pixels
    ''' to the right of the previous one's, at height 10, and no event handlers are attached.
    ''' </summary>
    Private Sub CreateTpiButtonPanel_NEW()

        Dim h As Integer = 0
        Dim v As Integer = 10

        MsgBox("Do Not Use 3")

        ReDim btn_TpiNum(Comp.TotNumTPIs())

        'Copy the controls first because of the behaviour of control removal
        Dim ctrColl As New ArrayList
        ' Removing controls while enumerating Controls would change the collection under the loop,
        ' so the controls are copied into an ArrayList first and removed from that copy.
        For Each iControl As Control In pnl_FormDataButtons.Controls
            ctrColl.Add(iControl)
        Next

        For Each iControl As Control In ctrColl
            pnl_FormDataButtons.Controls.Remove(iControl)
            ' Remove alone does not dispose a control, so each removed control is disposed
            ' explicitly.
            iControl.Dispose()
        Next


        pnl_FormDataButtons.BorderStyle = BorderStyle.FixedSingle
        pnl_FormDataButtons.BackColor = spFormDataHeaderBackColour

        For iButtonNum = 1 To Comp.TotNumTPIs
            h = h + 10
            btn_TpiNum(iButtonNum) = New Button
            btn_TpiNum(iButtonNum).Name = iButtonNum
            btn_TpiNum(iButtonNum).Font = New Font("Arial", 10, FontStyle.Bold Or FontStyle.Italic)
            btn_TpiNum(iButtonNum).Text = iButtonNum
            btn_TpiNum(iButtonNum).BackColor = Color.White
            btn_TpiNum(iButtonNum).AutoSize = True
            btn_TpiNum(iButtonNum).Visible = True
            btn_TpiNum(iButtonNum).Location = New Point(h, v)
            pnl_FormDataButtons.Controls.Add(btn_TpiNum(iButtonNum))
        Next iButtonNum

    End Sub

    ''' <summary>
    ''' Performs the same full rebuild as CreateTpiButtonPanel_NEW, but also wires MouseDown,
    ''' GotFocus, KeyDown and LostFocus on each new button.
    ''' </summary>
    Private Sub CreateTpiButtonPanel_OLD()

        Dim h As Integer = 0
        Dim v As Integer = 10

        MsgBox("Do not Use 4")

        ReDim btn_TpiNum(Comp.TotNumTPIs())

        'Copy the controls first because of the behaviour of control removal
        Dim ctrColl As New ArrayList
        For Each iControl As Control In pnl_FormDataButtons.Controls
            ctrColl.Add(iControl)
        Next

        For Each iControl As Control In ctrColl
            pnl_FormDataButtons.Controls.Remove(iControl)
            iControl.Dispose()
        Next


        pnl_FormDataButtons.BorderStyle = BorderStyle.FixedSingle
        pnl_FormDataButtons.BackColor = spFormDataHeaderBackColour

        For iButtonNum = 1 To Comp.TotNumTPIs
            h = h + 10
            btn_TpiNum(iButtonNum) = New Button
            btn_TpiNum(iButtonNum).Name = iButtonNum
            btn_TpiNum(iButtonNum).Font = New Font("Arial", 10, FontStyle.Bold Or FontStyle.Italic)
            btn_TpiNum(iButtonNum).Text = iButtonNum
            btn_TpiNum(iButtonNum).BackColor = Color.White
            btn_TpiNum(iButtonNum).AutoSize = True
            btn_TpiNum(iButtonNum).Visible = True
            btn_TpiNum(iButtonNum).Location = New Point(h, v)
            AddHandler btn_TpiNum(iButtonNum).MouseDown, AddressOf Handler_btn_TpiNum_RightClick
            AddHandler btn_TpiNum(iButtonNum).GotFocus, AddressOf Handler_btn_TpiNum_GotFocus
            AddHandler btn_TpiNum(iButtonNum).KeyDown, AddressOf Handler_btn_TpiNum_KeyDown
            AddHandler btn_TpiNum(iButtonNum).LostFocus, AddressOf Handler_btn_TpiNum_LostFocus

            pnl_FormDataButtons.Controls.Add(btn_TpiNum(iButtonNum))
        Next iButtonNum

    End Sub

    ''' <summary>
    ''' Keeps existing buttons, adds only the missing ones and hides surplus ones. On the first call
    ''' it also puts a Button in slot 0, which RePos_FormDataButtonsPanel configures to measure
    ''' caption width.
    ''' </summary>
    Private Sub CreateTpiButtonPanel()

        'Note we only create as many buttons as are required, not as many as could possibly be required.
        'Dont worry, RePos_FormDataButtonsPanel works out what is to be displayed, not just what is on the sheet.

        Dim CurNumButtons As Integer

        If Not btn_TpiNum Is Nothing Then
            CurNumButtons = btn_TpiNum.Count - 1
        Else
            CurNumButtons = 0
            ' On the first call the array is created holding only slot 0. The Button placed there
            ' is never added to the panel by this code.
            ReDim btn_TpiNum(0)
            btn_TpiNum(0) = New Button
        End If

        If Comp.TotNumTPIs > CurNumButtons Then
            ReDim Preserve btn_TpiNum(Comp.TotNumTPIs)
        End If

        For iTpiButton = CurNumButtons + 1 To Comp.TotNumTPIs
            ' In auto-test mode each new button is appended to the code-flow log. The Using block
            ' closes the file after each line, so every entry is written out before the next step.
            If tpAutoTest Then
                Using wLog As New System.IO.StreamWriter("D:\AutoTestTemp\LogCodeFlow.txt", True)
                    wLog.WriteLine("Creating a new TPI button. Button # = " & iTpiButton)
                End Using
            End If
            btn_TpiNum(iTpiButton) = New Button
            btn_TpiNum(iTpiButton).Name = iTpiButton
            btn_TpiNum(iTpiButton).Font = New Font("Arial", 10, FontStyle.Bold Or FontStyle.Italic)
            btn_TpiNum(iTpiButton).Text = iTpiButton
            btn_TpiNum(iTpiButton).BackColor = Color.White
            btn_TpiNum(iTpiButton).AutoSize = True
            btn_TpiNum(iTpiButton).Visible = True
            AddHandler btn_TpiNum(iTpiButton).GotFocus, AddressOf Handler_btn_TpiNum_GotFocus
            AddHandler btn_TpiNum(iTpiButton).DoubleClick, AddressOf Handler_btn_TpiNum_DoubleClick
            ' A press raises MouseDown before MouseClick, so for a single click the handler wired
            ' to MouseDown runs before this one.
            AddHandler btn_TpiNum(iTpiButton).MouseClick, AddressOf Handler_btn_TpiNum_MouseClick

            AddHandler btn_TpiNum(iTpiButton).MouseDown, AddressOf Handler_btn_TpiNum_RightClick
            pnl_FormDataButtons.Controls.Add(btn_TpiNum(iTpiButton))
        Next iTpiButton

        ' Surplus buttons are hidden, not disposed. If the total rises again, they are not
        ' re-created here; RePos_FormDataButtonsPanel makes them visible again when it places
        ' them.
        For iButtonNum = Comp.TotNumTPIs() + 1 To CurNumButtons
            btn_TpiNum(iButtonNum).Visible = False
        Next iButtonNum

        pnl_FormDataButtons.BorderStyle = BorderStyle.FixedSingle
        pnl_FormDataButtons.BackColor = spFormDataHeaderBackColour

    End Sub

    ''' <summary>
    ''' Wraps the entry buttons into as few rows as the panel width allows and spreads them evenly
    ''' across those rows. Each button is stretched to fill its row, the panel height is set to fit
    ''' the rows, and the info panel is then re-laid below. It needs slots 0 and 1 of btn_TpiNum, so
    ''' CreateTpiButtonPanel must have run for the current total first.
    ''' </summary>
    Private Sub RePos_FormDataButtonsPanel()

        Dim iRow, iBtn, iCol As Integer
        Dim h, v As Integer
        Dim butW, butH As Integer
        Dim TotNumRows As Integer
        Dim Cols() As Integer
        Dim PanWidth As Integer
        Dim butHMarg As Integer
        Dim butVMarg As Integer
        Dim panVMarg As Integer

        If tpAutoTest Then
            Using wLog As New System.IO.StreamWriter("D:\AutoTestTemp\LogCodeFlow.txt", True)
                wLog.WriteLine("Executing Sub: RePos_FormDataButtonsPanel")
            End Using
        End If

        ' Set the Buttons Panel Frame co-ordinates in the ScoreSheet
        h = 0
        v = 10
        butHMarg = 10
        butVMarg = 10
        panVMarg = 5

        pnl_FormDataButtons.Location = New Point(spPanelDataMargin, spPanelDataMargin)
        ' The strip spans the data panel less one margin on each side, and this width drives the
        ' column count below.
        pnl_FormDataButtons.Width = pnl_FormData.Width - (2 * spPanelDataMargin)

        pnl_FormDataButtons.BorderStyle = BorderStyle.FixedSingle

        If Comp.TotNumTPIs() > 0 Then

            ' we need to know:
            '  1. the width of the panel
            '  2. the width of the button
            '  3. the margin between buttons (to be predicted and accomodated)
            ' So: Panel width = total number of buttons width + total width of margins between buttons
            ' How many buttons can fit in the panel width.  That determines the number of columns required.

            PanWidth = pnl_FormDataButtons.Width
            butH = btn_TpiNum(1).Height 'all rows and columns have the same height Buttons. so take the very first one

            ' Button 0 is a hidden sample button used to measure the width of a two-digit caption.
            btn_TpiNum(0).Font = New Font(btn_TpiNum(1).Font.FontFamily, btn_TpiNum(1).Font.Size, btn_TpiNum(1).Font.Style)
            btn_TpiNum(0).Text = "88"
            btn_TpiNum(0).AutoSize = True
            btn_TpiNum(0).Visible = False
            ' The measured width covers the text alone; the 10-pixel button margin is added per
            ' column in the loop that follows.
            Dim butTextW As Integer = ControlTextWidth(btn_TpiNum(0))

            Dim ColumnCount As Integer = 0
            Dim LineWidth As Integer = 0
            ' Columns are counted until their summed width reaches the panel width, then the last
            ' one is dropped if it runs past the edge. For example, with PanWidth 500 and butTextW
            ' 30, each column takes 40; 12 columns give 480, so the loop stops at 13 columns
            ' (520) and 12 are kept. If PanWidth is 0 or less, the loop never runs.
            Do While LineWidth < PanWidth
                ColumnCount = ColumnCount + 1
                LineWidth = LineWidth + butTextW + butHMarg
            Loop
            If LineWidth > PanWidth AndAlso ColumnCount > 1 Then ColumnCount = ColumnCount - 1
            ' A zero count happens only when the panel width is zero or less. The method then ends
            ' before the divisions below, leaving the panel height and the info panel unchanged.
            If ColumnCount = 0 Then Exit Sub

            ' Rows needed at the maximum column count, rounded up: 30 entries with 12 columns
            ' gives 3 rows.
            TotNumRows = (System.Math.Ceiling(Comp.TotNumTPIs / ColumnCount))
            ReDim Cols(TotNumRows)

            ' Columns are recomputed to spread entries evenly over those rows: 30 entries over 3
            ' rows gives 10 per row instead of 12, 12 and 6.
            ColumnCount = (System.Math.Ceiling(Comp.TotNumTPIs / TotNumRows))
            For iRow = 1 To TotNumRows - 1
                Cols(iRow) = ColumnCount
            Next iRow
            ' The last row takes what is left. For 25 entries over 3 rows at 9 per row, the first
            ' two rows hold 9 each and the last holds 7.
            Cols(TotNumRows) = Comp.TotNumTPIs - (TotNumRows - 1) * ColumnCount

            ' Set the rows

            iBtn = 0
            For iRow = 1 To TotNumRows
                ' The row's width, less the gaps between buttons and two outer margins, is shared
                ' by its buttons. With PanWidth 500, 10 buttons and both margins 10, each button
                ' is Floor((500 - (90 + 20)) / 10) = 39.
                butW = Math.Floor((PanWidth - (((Cols(iRow) - 1) * butHMarg) + (2 * butVMarg))) / Cols(iRow))
                h = butHMarg
                ' Row 1 starts at panVMarg, and each later row is one button height plus panVMarg
                ' lower; with butH 23, rows start at 5, 33 and 61.
                v = panVMarg + (iRow * (butH + panVMarg)) - (butH + panVMarg)
                For iCol = 1 To Cols(iRow)
                    ' iBtn is not reset between rows, so buttons keep entry order left to right,
                    ' top to bottom, and the last one placed is number Comp.TotNumTPIs.
                    iBtn = iBtn + 1
                    btn_TpiNum(iBtn).Location = New Point(h, v)
                    btn_TpiNum(iBtn).Width = butW
                    btn_TpiNum(iBtn).Visible = True
                    ' Buttons advance by their width plus butVMarg. Both margins are 10, so this
                    ' gap matches the one assumed when butW was computed.
                    h = h + (butW + butVMarg)
                Next iCol
            Next iRow

        End If

        ' Set the panel height
        If Comp.TotNumTPIs() > 0 Then

            ' The height is a margin above and below, plus the rows and the gaps between them.
            ' Three rows of height 23 give 5 + 69 + 10 + 5 = 89.
            pnl_FormDataButtons.Height = panVMarg + (TotNumRows * butH) + ((TotNumRows - 1) * panVMarg) + panVMarg
            pnl_FormDataButtons.Visible = True

        Else

            pnl_FormDataButtons.Visible = False

        End If

        ' The info panel is positioned from this panel's height, so it must be called after the
        ' height has been set.
        RePos_FormDataInfoPanel()

    End Sub

    ''' <summary>
    ''' Puts every entry button on one line, with widths chosen so they all fit the panel. The panel
    ''' is one button high plus 10-pixel margins above and below.
    ''' </summary>
    Private Sub RePos_FormDataButtonsPanel_OLD()

        Dim iBtn As Integer
        Dim h, v As Integer
        Dim butW As Integer
        Dim iButtons As Integer
        Dim PanWidth As Integer
        Dim butHMarg As Integer
        Dim butVMarg As Integer
        Dim panVMarg As Integer

        h = 0
        v = 10
        iButtons = Comp.TotNumTPIs
        butHMarg = 10
        butVMarg = 10
        panVMarg = 10

        pnl_FormDataButtons.Location = New Point(spPanelDataMargin, spPanelDataMargin)
        pnl_FormDataButtons.Width = pnl_FormData.Width - (2 * spPanelDataMargin)

        pnl_FormDataButtons.BorderStyle = BorderStyle.FixedSingle

        If Comp.TotNumTPIs() > 0 Then

            ' The available width is the panel width less 10 per button and 10 more. With width
            ' 500 and 10 entries, 390 is left and each button gets 39.
            PanWidth = pnl_FormDataButtons.Width - (iButtons * 10) - 10
            butW = Math.Floor(PanWidth / iButtons)
            h = butHMarg
            For iBtn = 1 To Comp.TotNumTPIs
                btn_TpiNum(iBtn).Location = New Point(h, v)
                btn_TpiNum(iBtn).Width = butW
                btn_TpiNum(iBtn).Visible = True
                h = h + (butW + butVMarg)
            Next iBtn
            pnl_FormDataButtons.Height = panVMarg + btn_TpiNum(1).Height + panVMarg
            pnl_FormDataButtons.Visible = True
        Else
            pnl_FormDataButtons.Visible = False
        End If

    End Sub

#End Region

#Region "FormDataInfo"

    ''' <summary>
    ''' Puts the info panel under the button strip, with one margin between them and the same side
    ''' margins. It gets the data panel's height less three margins and the strip: for a data panel
    ''' 600 high, strip 89 and margin 5, that is 600 - 5 - 89 - 5 - 5 = 496.
    ''' </summary>
    Private Sub RePos_FormDataInfoPanel()

        pnl_FormDataInfo.Location = New Point(spPanelDataMargin, spPanelDataMargin + pnl_FormDataButtons.Size.Height + spPanelDataMargin)
        pnl_FormDataInfo.Width = pnl_FormData.Size.Width - (2 * spPanelDataMargin)
        pnl_FormDataInfo.Height = (pnl_FormData.Size.Height - spPanelDataMargin) - pnl_FormDataButtons.Size.Height - spPanelDataMargin - spPanelDataMargin

        DumpControlCoordinates()

    End Sub

    Private Sub pnl_FormDataInfo_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnl_FormDataInfo.Resize

        ' Resize events raised while slot 3 of sp_FormIsLoading is set are ignored.
        If sp_FormIsLoading(3) Then Exit Sub

        ' Only the "Ind" competition type has a resize branch; for other types the event does
        ' nothing.
        Select Case Comp.Type
            Case "Ind" : FormDataInfoIndResize()
        End Select

    End Sub

    Private Sub FormDataInfoIndDefConstants()

    End Sub

    Private Sub FormDataInfoIndResize()

    End Sub

    ''' <summary>
    ''' MessageBox.Show is modal, so BringForward is set to False only after the user has closed the
    ''' box.
    ''' </summary>
    Private Sub NotSupportedBringForwardMessage()

        Dim sb As String = ""     'Strings and messages
        Dim se As String = ""

        sb = "Bring Forward not supported"
        se = "This competition uses the IMGA Number Draw feature." & vbNewLine & vbNewLine
        se = se & "Bring Forward is currently not supported for these competitions."
        MessageBox.Show(se, sb, MessageBoxButtons.OK, MessageBoxIcon.Information)

        BringForward = False

        Exit Sub

    End Sub

    Private Sub btn_PrintShort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrintShort.Click

        If tpAutoTest Then
            PrintShortOld()
        Else
            PrintShortOld()
        End If

        ' Focus goes back to the button of the entry on display, so lcCurrentlyDisplayedTPI must
        ' be a valid index into btn_TpiNum.
        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()

    End Sub

    ''' <summary>
    ''' Builds the short-list PDF with a flag beside each left-aligned name. Names are gathered into
    ''' recNum, and a new page starts every doNum names. Headers and footers are drawn only after
    ''' all pages exist, because the footer needs the total page count.
    ''' </summary>
    Private Sub PrintShortNew()

        Dim iSheet, j As Integer
        Dim vPacing As Integer
        Dim hPos1 As Integer
        Dim doNum As Integer
        Dim nament As String
        Dim recNum() As String
        Dim TotSheets As Integer
        Dim intX As Integer, intY As Integer, intWidth As Integer, intHeight As Integer
        Dim lcCnt As Integer

        Dim h As Integer

        Dim j3 As Integer

        Dim lcXGraphArray() As PdfSharp.Drawing.XGraphics

        Dim Documentname As String
        Dim Document As New PdfSharp.Pdf.PdfDocument
        Dim Page As PdfSharp.Pdf.PdfPage
        Dim XFont As PdfSharp.Drawing.XFont
        Dim TPINameXFont As PdfSharp.Drawing.XFont
        Dim xsize As PdfSharp.Drawing.XSize

        Documentname = "Short list"
        XFont = New PdfSharp.Drawing.XFont(spPaperFontName, 22, PdfSharp.Drawing.XFontStyle.BoldItalic) 'used to draw DocumentHeading, Competitor text
        TPINameXFont = New PdfSharp.Drawing.XFont(spPaperFontName, 18, PdfSharp.Drawing.XFontStyle.BoldItalic) 'used to draw FirstnameSurname
        xsize = FindPrintLineXSize("Aj", TPINameXFont)

        vPacing = xsize.Height

        Dim lcFlagPen As PdfSharp.Drawing.XPen = New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColor.FromArgb(0, 0, 0))

        ' recNum is indexed by entry number from 1, and slot 0 stays empty.
        ReDim recNum(Comp.TotNumTPIs)

        ' All three types fill recNum the same way and differ only in the word used in the page
        ' heading; any other type leaves nament unassigned and recNum empty.
        Select Case Comp.Type
            Case "Ind"
                nament = "riders"
                For iRow = 1 To Comp.TotNumTPIs
                    recNum(iRow) = Comp.UnitName(Comp.UnitIdFromIndex(iRow, 1))
                Next iRow
            Case "Pair"
                nament = "pairs"
                For iRow = 1 To Comp.TotNumTPIs
                    recNum(iRow) = Comp.UnitName(Comp.UnitIdFromIndex(iRow, 1))
                Next iRow
            Case "Team"
                nament = "teams"
                For iRow = 1 To Comp.TotNumTPIs
                    recNum(iRow) = Comp.UnitName(Comp.UnitIdFromIndex(iRow, 1))
                Next iRow
        End Select


        ' Names per page depend on the paper size. Any other PaperType leaves doNum at 0, so every
        ' name starts a new page.
        Select Case GlobVar.PaperType
            Case "A4" : doNum = 24
            Case "Letter" : doNum = 21
        End Select
        TotSheets = 0
        ' Starting the counter above any page size forces a new page for the first name.
        lcCnt = 99999
        For iRow = 1 To Comp.TotNumTPIs
            If lcCnt >= doNum Then
                Page = Document.AddPage
                DefinePaper2(Page, "Portrait", intWidth, intHeight, intY, intX)
                j = intY

                lcCnt = 0                       'Start counting names on a page
                TotSheets = TotSheets + 1       'Counts number of pages, used to reference page number in footer.
                ' The array grows by one slot per page with slot 0 unused, so page n's graphics
                ' are at index n for the header and footer loop.
                ReDim Preserve lcXGraphArray(TotSheets)
                lcXGraphArray(TotSheets) = PdfSharp.Drawing.XGraphics.FromPdfPage(Page)
                j += 10
                lcXGraphArray(TotSheets).DrawString("***  Registrated " & nament & " as of " & DateString & " ***", XFont, PdfSharp.Drawing.XBrushes.Black, CInt(intWidth / 2), j, PdfSharp.Drawing.XStringFormats.TopCenter)
                ' Moves below the heading: 22 for the heading font size plus a 10-point gap.
                j = j + 22 + 10

            End If
            j = j + vPacing + 3
            ' Flags and names start 30% of the page width from the left edge.
            hPos1 = (intWidth) * 0.3

            'Get the Flag image
            Dim lcStrFlag As String
            Select Case Comp.Type
                Case "Ind"
                    If Not String.IsNullOrEmpty(Comp.Nationality(Comp.UnitIdFromIndex(iRow, 1), 1)) Then
                        lcStrFlag = Comp.Nationality(Comp.UnitIdFromIndex(iRow, 1), 1) & ".png"
                    Else
                        lcStrFlag = ""
                    End If

                Case "Pair"
                    If Not String.IsNullOrEmpty(Comp.Nationality(Comp.UnitIdFromIndex(iRow, 1), 1)) Then
                        lcStrFlag = Comp.Nationality(Comp.UnitIdFromIndex(iRow, 1), 1) & ".png"
                    Else
                        lcStrFlag = ""
                    End If

                Case "Team"
                    If Not String.IsNullOrEmpty(Comp.Nationality(Comp.UnitIdFromIndex(iRow, 1), 1)) Then
                        lcStrFlag = Comp.Nationality(Comp.UnitIdFromIndex(iRow, 1), 1) & ".png"
                    Else
                        lcStrFlag = ""
                    End If
            End Select

            Dim lcXImage As PdfSharp.Drawing.XImage

            Dim lcFlagWidth As Integer = 20
            Dim lcFlagHeight As Integer = 12


            Dim lcFlagXRect As PdfSharp.Drawing.XRect
            ' Any exception while loading or drawing the flag, such as a missing file, is caught
            ' and the row is printed without a flag.
            Try

                lcXImage = PdfSharp.Drawing.XImage.FromFile(spNationalFlagsFolder & lcStrFlag)
                lcXGraphArray(TotSheets).DrawImage(lcXImage, hPos1, j + 3, lcFlagWidth, lcFlagHeight)

                ' The border rectangle is one point larger on every side than the 20 by 12 flag.
                lcFlagXRect = New PdfSharp.Drawing.XRect(hPos1 - 1, (j + 3) - 1, lcFlagWidth + 2, lcFlagHeight + 2)
                lcXGraphArray(TotSheets).DrawRectangle(lcFlagPen, lcFlagXRect)

            Catch lcExceptionErr As Exception

            End Try

            ' Names start 10 points to the right of the flag's right edge, whether or not the flag
            ' was drawn.
            h = hPos1 + lcFlagWidth + 10
            lcXGraphArray(TotSheets).DrawString(ValPrtTxt(recNum(iRow)), TPINameXFont, PdfSharp.Drawing.XBrushes.Black, h, j, PdfSharp.Drawing.XStringFormats.TopLeft)

            lcCnt = lcCnt + 1
        Next iRow

        j3 = TotSheets

        ' Headers and footers are drawn only now, because WritePaperFooter2 needs the final page
        ' count j3 for every page.
        For iSheet = 1 To j3

            WritePaperHeader5(lcXGraphArray(iSheet), Documentname, True, True)
            WritePaperFooter2(lcXGraphArray(iSheet), iSheet, j3, intWidth, intHeight)

        Next iSheet

        SavePdfDocument(Document, Documentname, False)

    End Sub

    ''' <summary>
    ''' Builds the same paged short list as PrintShortNew, but without flags and with each name
    ''' centred; a page holds 24 names on A4 or 21 on Letter.
    ''' </summary>
    Private Sub PrintShortOld()

        Dim j As Single
        Dim iSheet As Integer
        Dim textY As Integer
        Dim shortP As Integer
        Dim recNum() As String
        Dim nament As String
        Dim TotSheets As Integer
        Dim intX As Integer, intY As Integer, intWidth As Integer, intHeight As Integer
        Dim lcCnt As Integer

        Dim TPINameXFont As PdfSharp.Drawing.XFont
        Dim DocNameXFont As PdfSharp.Drawing.XFont
        Dim TPINameTextHeightXSize As PdfSharp.Drawing.XSize

        Dim lcXGraphArray() As PdfSharp.Drawing.XGraphics

        Dim Documentname As String
        Dim Document As New PdfSharp.Pdf.PdfDocument
        Dim Page As PdfSharp.Pdf.PdfPage

        Documentname = "Short list"
        textY = 0
        shortP = 0
        DocNameXFont = New PdfSharp.Drawing.XFont(spPaperFontName, 22, PdfSharp.Drawing.XFontStyle.BoldItalic) 'used to draw DocumentHeading, Competitor text
        TPINameXFont = New PdfSharp.Drawing.XFont(spPaperFontName, 18, PdfSharp.Drawing.XFontStyle.BoldItalic) 'used to draw FirstnameSurname
        TPINameTextHeightXSize = FindPrintLineXSize("Aj", TPINameXFont)
        Dim TPINameHeight As Integer
        ' Line spacing is the measured height of "Aj" in the name font, covering both ascender and
        ' descender; 3 points are added per line below.
        TPINameHeight = CInt(TPINameTextHeightXSize.Height)

        ReDim recNum(Comp.TotNumTPIs)

        Select Case Comp.Type
            Case "Ind"
                nament = "riders"
                For iRow = 1 To Comp.TotNumTPIs
                    recNum(iRow) = Comp.UnitName(Comp.UnitIdFromIndex(iRow, 1))
                Next iRow
            Case "Pair"
                nament = "pairs"
                For iRow = 1 To Comp.TotNumTPIs
                    recNum(iRow) = Comp.UnitName(Comp.UnitIdFromIndex(iRow, 1))
                Next iRow
            Case "Team"
                nament = "teams"
                For iRow = 1 To Comp.TotNumTPIs
                    recNum(iRow) = Comp.UnitName(Comp.UnitIdFromIndex(iRow, 1))
                Next iRow
        End Select

        Select Case GlobVar.PaperType
            Case "A4" : shortP = 24
            Case "Letter" : shortP = 21
        End Select
        TotSheets = 0
        lcCnt = 99999
        For iRow = 1 To Comp.TotNumTPIs
            If lcCnt >= shortP Then
                Page = Document.AddPage
                DefinePaper2(Page, "Portrait", intWidth, intHeight, intY, intX)
                j = intY

                lcCnt = 0                       'Start counting names on a page
                TotSheets = TotSheets + 1       'Counts number of pages, used to reference page number in footer.
                ReDim Preserve lcXGraphArray(TotSheets)
                lcXGraphArray(TotSheets) = PdfSharp.Drawing.XGraphics.FromPdfPage(Page)
                ' Despite its name, textY holds the horizontal centre of the page; it is passed as
                ' the x coordinate together with TopCenter alignment.
                textY = intWidth / 2
                j = j + 10
                lcXGraphArray(TotSheets).DrawString("***  Registrated " & nament & " as of " & DateString & " ***", DocNameXFont, PdfSharp.Drawing.XBrushes.Black, textY, j, PdfSharp.Drawing.XStringFormats.TopCenter)
                j = j + 22 + 10

            End If

            textY = intWidth / 2
            j = j + TPINameHeight + 3
            lcXGraphArray(TotSheets).DrawString(ValPrtTxt(recNum(iRow)), TPINameXFont, PdfSharp.Drawing.XBrushes.Black, textY, j, PdfSharp.Drawing.XStringFormats.TopCenter)

            lcCnt = lcCnt + 1
        Next iRow

        For iSheet = 1 To TotSheets

            WritePaperHeader5(lcXGraphArray(iSheet), Documentname, True, True)
            ' Each footer receives its page number and the total page count, which is known only
            ' once all names have been placed.
            WritePaperFooter2(lcXGraphArray(iSheet), iSheet, TotSheets, intWidth, intHeight)

        Next iSheet

        SavePdfDocument(Document, Documentname, False)

    End Sub

    Private Sub btn_PrintShortOLD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btn_PrintPDFLong_Click(sender As System.Object, e As System.EventArgs) Handles btn_PrintPDFLong.Click

        If tpAutoTest Then
            ' InStr searches "106" for tpAutoTestNumber, so any part of it, such as "10" or "6",
            ' also selects PrintPDFLongNew.
            If InStr("106", tpAutoTestNumber) > 0 Then
                PrintPDFLongNew()
            Else
                PrintPDFLongOld()
            End If
        Else
            PrintPDFLongOld()
        End If

        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()

    End Sub

#End Region

#End Region

End Class
