''' <summary>
''' Builds a confirmation dialog listing the data sets that a pending save would delete: race list,
''' participants, draw, finals and online score sheets. Each flagged set is shown with its reason
''' text, and the user's answer is returned through DialogResult. The constructor only stores the
''' caller name, the five flags and the reason array. ConfigureFormLayout runs on Load and sets
''' every label's text, font and visibility, then stacks the flagged items top to bottom, places the
''' info box and buttons beneath them and sizes the form to fit. The caller reads DialogResult after
''' the form closes, which works when the form is shown with ShowDialog.
''' </summary>
Public Class frm_SaveConfirm1a

    ''' <summary>
    ''' Checked only in AutoTest mode, to append a bracketed suffix to the title; it does not affect
    ''' which items are listed.
    ''' </summary>
    Dim wrkCallerName As String
    Dim wrkDelRace As Boolean
    Dim wrkDelTPI As Boolean
    Dim wrkDelDraw As Boolean
    Dim wrkDelFinal As Boolean
    Dim wrkDelOSS As Boolean
    ''' <summary>
    ''' Slots 2 to 6 hold the reasons for race list, participants, draw, finals and online score
    ''' sheets, in that order; slots 0 and 1 are never read here.
    ''' </summary>
    Dim wrkDeleteReason(6) As String
   
    ''' <summary>
    ''' The five flags decide which item rows appear, and each one read means its matching
    ''' newDeleteReason slot must exist. For example, newDelOSS = True needs an array of at least 7
    ''' elements, or the Load handler throws when it reads index 6.
    ''' </summary>
    Public Sub New(ByVal newCallerName As String, _
                   ByVal newDelRace As Boolean, ByVal newDelTPI As Boolean, ByVal newDelDraw As Boolean, ByVal newDelFinal As Boolean, ByVal newDelOSS As Boolean, _
                   ByVal newDeleteReason() As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        wrkCallerName = newCallerName
        wrkDelRace = newDelRace
        wrkDelTPI = newDelTPI
        wrkDelDraw = newDelDraw
        wrkDelFinal = newDelFinal
        wrkDelOSS = newDelOSS
        ' Stores the caller's array reference rather than a copy, so changes the caller makes
        ' before Load are what gets displayed.
        wrkDeleteReason = newDeleteReason
        
    End Sub

    ''' <summary>
    ''' Layout is deferred to Load so the constructor's stored flags and reasons are in place before
    ''' any control is configured.
    ''' </summary>
    Private Sub frm_SaveConfirm1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ConfigureFormLayout()

    End Sub

    ''' <summary>
    ''' The order of steps matters. Fonts and text are set first so each label's Height reflects its
    ''' final font, and the vertical stacking below reads those heights.
    ''' </summary>
    Private Sub ConfigureFormLayout()

        AutoScroll = True
        Text = "Confirm Delete"
        ' Caller names not matched here leave the title as plain "Confirm Delete"; outside
        ' AutoTest mode no suffix is ever added.
        If tpAutoTest = True Then
            ' AutoTest Mode
            If wrkCallerName = "frm_Comp" Then
                Text = Text & " (Competition)"
            End If
            If wrkCallerName = "frm_Race" Then
                Text = Text & " (Race List)"
            End If
            If wrkCallerName = "frm_TPI" Then
                Text = Text & " (TPI)"
            End If
            If wrkCallerName = "frm_Draw" Then
                Text = Text & " (The Draw)"
            End If
            If wrkCallerName = "frm_Finals" Then
                Text = Text & " (Final)"
            End If
            If wrkCallerName = "frm_OSS" Then
                Text = Text & " (OSS)"
            End If
        End If

        lbl_Heading.Text = "Please confirm that you intend to delete the following"
        lbl_Heading.Font = New Font("Arial", 30, FontStyle.Bold Or FontStyle.Italic)

        ' Item headings use 18-point type and reason lines use 12-point, so each reason sits
        ' visibly under its heading.
        Dim wrkFontSize As Integer = 18
        Dim wrkFontSizeDelReason As Integer = 12

        ' Each of the five blocks follows the same pattern: a red heading plus a black reason line
        ' when flagged, both hidden otherwise. A later layout block skips hidden items, so they
        ' take up no vertical space.
        If wrkDelRace = True Then
            lbl_RaceList.Text = "- the Race List"
            lbl_RaceList.Visible = True
            lbl_RaceList.ForeColor = Color.Red
            lbl_RaceList.Font = New Font("Arial", wrkFontSize, FontStyle.Bold Or FontStyle.Italic)
            ' Index 2 is the race-list reason. The TPI, Draw, Finals and OSS blocks read indexes
            ' 3, 4, 5 and 6.
            lbl_RaceListDeleteReason.Text = wrkDeleteReason(2)
            lbl_RaceListDeleteReason.Visible = True
            lbl_RaceListDeleteReason.ForeColor = Color.Black
            lbl_RaceListDeleteReason.Font = New Font("Arial", wrkFontSizeDelReason, FontStyle.Bold Or FontStyle.Italic)
        Else
            lbl_RaceList.Visible = False
            lbl_RaceListDeleteReason.Visible = False
        End If
        If wrkDelTPI = True Then
            lbl_TPIs.Text = "- the Participants"
            lbl_TPIs.Visible = True
            lbl_TPIs.ForeColor = Color.Red
            lbl_TPIs.Font = New Font("Arial", wrkFontSize, FontStyle.Bold Or FontStyle.Italic)
            lbl_TPIsDeleteReason.Text = wrkDeleteReason(3)
            lbl_TPIsDeleteReason.Visible = True
            lbl_TPIsDeleteReason.ForeColor = Color.Black
            lbl_TPIsDeleteReason.Font = New Font("Arial", wrkFontSizeDelReason, FontStyle.Bold Or FontStyle.Italic)
        Else
            lbl_TPIs.Visible = False
            lbl_TPIsDeleteReason.Visible = False
        End If
        If wrkDelDraw = True Then
            lbl_Draw.Text = "- the Draw"
            lbl_Draw.Visible = True
            lbl_Draw.ForeColor = Color.Red
            lbl_Draw.Font = New Font("Arial", wrkFontSize, FontStyle.Bold Or FontStyle.Italic)
            lbl_DrawDeleteReason.Text = wrkDeleteReason(4)
            lbl_DrawDeleteReason.Visible = True
            lbl_DrawDeleteReason.ForeColor = Color.Black
            lbl_DrawDeleteReason.Font = New Font("Arial", wrkFontSizeDelReason, FontStyle.Bold Or FontStyle.Italic)
        Else
            lbl_Draw.Visible = False
            lbl_DrawDeleteReason.Visible = False
        End If
        If wrkDelFinal = True Then
            lbl_Finals.Text = "- the (Semi-)Finals"
            lbl_Finals.Visible = True
            lbl_Finals.ForeColor = Color.Red
            lbl_Finals.Font = New Font("Arial", wrkFontSize, FontStyle.Bold Or FontStyle.Italic)
            lbl_FinalsDeleteReason.Text = wrkDeleteReason(5)
            lbl_FinalsDeleteReason.Visible = True
            lbl_FinalsDeleteReason.ForeColor = Color.Black
            lbl_FinalsDeleteReason.Font = New Font("Arial", wrkFontSizeDelReason, FontStyle.Bold Or FontStyle.Italic)
        Else
            lbl_Finals.Visible = False
            lbl_FinalsDeleteReason.Visible = False
        End If
        If wrkDelOSS = True Then
            lbl_OSS.Text = "- the Online Score Sheets"
            lbl_OSS.Visible = True
            lbl_OSS.ForeColor = Color.Red
            lbl_OSS.Font = New Font("Arial", wrkFontSize, FontStyle.Bold Or FontStyle.Italic)
            lbl_OSSDeleteReason.Text = wrkDeleteReason(6)
            lbl_OSSDeleteReason.Visible = True
            lbl_OSSDeleteReason.ForeColor = Color.Black
            lbl_OSSDeleteReason.Font = New Font("Arial", wrkFontSizeDelReason, FontStyle.Bold Or FontStyle.Italic)
        Else
            lbl_OSS.Visible = False
            lbl_OSSDeleteReason.Visible = False
        End If
        ' Two CR+LF pairs (Chr(13) Chr(10)) leave a blank line between the two paragraphs;
        ' Multiline is set just below so the break shows.
        tbox_Info.Text = "The update you are about to save will invalidate the data listed in red above." + _
                         " As a consequence of this if you choose to save your update, the data listed in red above will be deleted." + Chr(13) + Chr(10) + Chr(13) + Chr(10)
        tbox_Info.Text = tbox_Info.Text + "You will then have to re-enter / regenerate the deleted data later, now reflecting the update you are about to save."

        tbox_Info.Font = New Font("Arial", 14, FontStyle.Bold Or FontStyle.Italic)
        tbox_Info.Multiline = True
        tbox_Info.TabStop = False
        tbox_Info.ReadOnly = True
        tbox_Info.BackColor = Color.AliceBlue
        tbox_Info.BorderStyle = BorderStyle.None
        tbox_Info.Height = 150

        btn_OK.Text = "Yes - Save and Delete"
        btn_OK.Font = New Font("Arial", 14, FontStyle.Bold)
        btn_OK.Size = New Size(300, 50)
        btn_Cancel.Text = "No - Cancel"
        btn_Cancel.Font = New Font("Arial", 16, FontStyle.Bold)
        btn_Cancel.Size = New Size(300, 50)

        ' Layout of the items to be deleted
        Dim wrkAllocationTabsMarginLeft As Integer = 25
        ' Reason lines are indented further right (100) than item headings (25), so each reason
        ' reads as belonging to the heading above it.
        Dim wrkAllocationTextMarginLeft As Integer = 100
        Dim wrkAllocationLineToLineGap As Integer = 5
        Dim wrkAllocationHeadingToNextGap As Integer = 25

        lbl_Heading.Location = New Point(25, 25)
        ' wrkNewY is the running top edge for the next control. For example, a heading 50 high at
        ' Y = 25 puts the first item at 95.
        Dim wrkNewY As Integer = lbl_Heading.Location.Y + lbl_Heading.Height + 20
        ' Worked example: with wrkNewY = 95 and a race heading 30 high, the reason goes at 130. If
        ' the reason is 20 high, the next flagged item starts at 175. Unflagged items add nothing.
        If wrkDelRace = True Then
            lbl_RaceList.Location = New Point(wrkAllocationTabsMarginLeft, wrkNewY)
            wrkNewY = lbl_RaceList.Location.Y + lbl_RaceList.Height + wrkAllocationLineToLineGap
            lbl_RaceListDeleteReason.Location = New Point(wrkAllocationTextMarginLeft, wrkNewY)
            wrkNewY = lbl_RaceListDeleteReason.Location.Y + lbl_RaceListDeleteReason.Height + wrkAllocationHeadingToNextGap
        End If
        If wrkDelTPI = True Then
            lbl_TPIs.Location = New Point(wrkAllocationTabsMarginLeft, wrkNewY)
            wrkNewY = lbl_TPIs.Location.Y + lbl_TPIs.Height + wrkAllocationLineToLineGap
            lbl_TPIsDeleteReason.Location = New Point(wrkAllocationTextMarginLeft, wrkNewY)
            wrkNewY = lbl_TPIsDeleteReason.Location.Y + lbl_TPIsDeleteReason.Height + wrkAllocationHeadingToNextGap
        End If
        If wrkDelDraw = True Then
            lbl_Draw.Location = New Point(wrkAllocationTabsMarginLeft, wrkNewY)
            wrkNewY = lbl_Draw.Location.Y + lbl_Draw.Height + wrkAllocationLineToLineGap
            lbl_DrawDeleteReason.Location = New Point(wrkAllocationTextMarginLeft, wrkNewY)
            wrkNewY = lbl_DrawDeleteReason.Location.Y + lbl_DrawDeleteReason.Height + wrkAllocationHeadingToNextGap
        End If
        If wrkDelFinal = True Then
            lbl_Finals.Location = New Point(wrkAllocationTabsMarginLeft, wrkNewY)
            wrkNewY = lbl_Finals.Location.Y + lbl_Finals.Height + wrkAllocationLineToLineGap
            lbl_FinalsDeleteReason.Location = New Point(wrkAllocationTextMarginLeft, wrkNewY)
            wrkNewY = lbl_FinalsDeleteReason.Location.Y + lbl_FinalsDeleteReason.Height + wrkAllocationHeadingToNextGap
        End If
        If wrkDelOSS = True Then
            lbl_OSS.Location = New Point(wrkAllocationTabsMarginLeft, wrkNewY)
            wrkNewY = lbl_OSS.Location.Y + lbl_OSS.Height + wrkAllocationLineToLineGap
            lbl_OSSDeleteReason.Location = New Point(wrkAllocationTextMarginLeft, wrkNewY)
            wrkNewY = lbl_OSSDeleteReason.Location.Y + lbl_OSSDeleteReason.Height + wrkAllocationHeadingToNextGap
        End If
        ' If no flag is set, the info box goes straight under the heading at the same 20-pixel
        ' gap.
        tbox_Info.Location = New Point(25, wrkNewY + 0)

        ' Both buttons share one row 10 pixels below the info box, at fixed X positions 50 and
        ' 450.
        btn_OK.Location = New Point(50, tbox_Info.Location.Y + tbox_Info.Height + 10)
        btn_Cancel.Location = New Point(450, tbox_Info.Location.Y + tbox_Info.Height + 10)

        ' The heading width drives the form width, so a longer heading text widens the whole
        ' dialog.
        Me.Width = lbl_Heading.Location.X + lbl_Heading.Width + 60
        Me.Height = btn_OK.Location.Y + btn_OK.Height + 20 + 45

        ' The info box width is derived after the form width is fixed, leaving a 70-pixel
        ' right-hand allowance.
        tbox_Info.Width = Me.Width - 70

        ' Centres this form within F0's client area using both client sizes. For example, widths
        ' of 1200 and 800 give X = 600 - 400 = 200.
        Me.Location = New Point(CInt(F0.ClientRectangle.Width / 2) - CInt(Me.ClientRectangle.Width / 2), CInt(F0.ClientRectangle.Height / 2) - CInt(Me.ClientRectangle.Height / 2))
        AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(20, 20)
        MinimizeBox = False
        MaximizeBox = False
        btn_Cancel.Focus()

    End Sub

    ''' <summary>
    ''' Setting DialogResult closes a form shown with ShowDialog and hands OK back to the caller,
    ''' which then goes on with the save and the deletes.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Cancel is returned the same way, and the caller should then leave both the update and the
    ''' listed data untouched.
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
