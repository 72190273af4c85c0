''' <summary>
''' Modal dialog that shows a list of errors or warnings and reports the user's choice through
''' DialogResult. The constructor stores a layout number from 1 to 5 and copies the two lists into
''' the form's own fields. On Load, the button captions are set, and ConfigureScreenLayout then
''' picks the label texts, the visible text box and the visible buttons, stacks the controls from
''' top to bottom and sizes the form to fit. Layout 1 shows errors with only OK, layout 3 shows
''' errors with Yes/No, layouts 2 and 5 show warnings with Yes/No, and layout 4 shows warnings with
''' Yes/No/Cancel. Activated then puts focus on that layout's default button, and each button click
''' sets DialogResult and closes the form.
''' </summary>
Public Class frm_ChOss1Msg
    'Structure for Modal Form
    Dim lc_Errors As New ArrayList()
    ''' <summary>
    ''' Entries are shown one per line in the yellow box.
    ''' </summary>
    Dim lc_Warnings As New ArrayList()
    ''' <summary>
    ''' Selects the label texts, the visible box, the buttons and the default focus. Any value
    ''' outside 1 to 5 shows "Internal Error" in Activated and up to three times in
    ''' ConfigureScreenLayout.
    ''' </summary>
    Dim lc_Layout As Integer

    'Constructor 
    Public Sub New(ByVal new_Layout As Integer, ByRef new_Errors As ArrayList, ByRef new_Warnings As ArrayList)
        ' Creates the designer controls before any field is set. Positioning waits until Load,
        ' once label texts and heights are known.
        Me.InitializeComponent()
        Me.lc_Layout = new_Layout
        ' Copies the entries one by one into the form's own lists, so later adding to or clearing
        ' the caller's lists does not change what the dialog shows. A Nothing list throws on Count
        ' here.
        For ix = 0 To new_Errors.Count - 1
            Me.lc_Errors.Add(new_Errors(ix))
        Next
        For ix = 0 To new_Warnings.Count - 1
            Me.lc_Warnings.Add(new_Warnings(ix))
        Next

    End Sub
    ''' <summary>
    ''' Captions must be set before ConfigureScreenLayout, because layout reads label heights after
    ''' their texts change. Focus set here is replaced by Activated, which runs afterwards.
    ''' </summary>
    Private Sub ChOss1Msg_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        'Apply language code
        ApplyLanguage()

        'Configure screen according to Layout parameter
        ConfigureScreenLayout(Me.lc_Layout)

        'Set Initial Focus
        Me.lbl_Heading.Focus()

    End Sub

    ''' <summary>
    ''' Runs after Load and again each time the dialog is reactivated, so focus keeps returning to
    ''' the default button: OK for 1, No for 2, Yes for 3 and 5, Cancel for 4.
    ''' </summary>
    Private Sub ChOss1Msg_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        'Set Initial Focus
        Select Case Me.lc_Layout
            Case 1
                Me.btn_OK.Focus()
            Case 2
                Me.btn_No.Focus()
            Case 3
                Me.btn_Yes.Focus()
            Case 4
                Me.btn_Cancel.Focus()
            Case 5
                Me.btn_Yes.Focus()
            Case Else
                MsgBox("Internal Error")
        End Select

    End Sub
    Private Sub ApplyLanguage()
        'Set all strings for Language

        'Global Strings
        Me.Text = "Warnings and Errors"

        'Buttons
        Me.btn_OK.Text = M15.txtComT010
        ' Button captions come from M15 members, while the window title above is a fixed literal.
        Me.btn_Yes.Text = M15.txtComT017
        Me.btn_No.Text = M15.txtComT018
        Me.btn_Cancel.Text = M15.txtComT011

    End Sub

    'Place objects onto screen according to next Layout

    Private Sub ConfigureScreenLayout(ByVal ScreenLayout As Integer)
        Dim ix As Integer
        ' Every position is measured from a 30-pixel left and top margin. Gaps are multiples of
        ' the 5-pixel unit: two units after the heading and before the text box, one between the
        ' middle labels, and three below the text box.
        Dim XScreenIndent As Integer = 30
        Dim YScreenIndent As Integer = 30
        Dim YScreenSpace As Integer = 5

        'Apply fonts to individual Labels
        Me.lbl_Heading.Font = New Font(M12.spScreenFontName, 12, FontStyle.Bold Or FontStyle.Italic)
        Me.lbl_Info.Font = New Font(M12.spScreenFontName, 10, FontStyle.Regular)
        Me.lbl_Action.Font = New Font(M12.spScreenFontName, 10, FontStyle.Regular)
        Me.lbl_Question.Font = New Font(M12.spScreenFontName, 10, FontStyle.Regular)

        'Set autosize to handle differences in string lengths
        Me.lbl_Heading.AutoSize = True
        ' AutoSize makes each label's Height follow its text, and the placement below depends on
        ' those heights.
        Me.lbl_Info.AutoSize = True
        Me.lbl_Action.AutoSize = True
        Me.lbl_Question.AutoSize = True

        'Set string values according to required screen layout
        Select Case ScreenLayout
            ' Layout 1 leaves the question empty, which later collapses its height to zero.
            Case 1
                Me.lbl_Heading.Text = M15.txtF25T502
                ' The two strings are joined with CRLF, so the info label spans two lines.
                Me.lbl_Info.Text = M15.txtF25T521 + vbCrLf + M15.txtF25T522
                Me.lbl_Question.Text = ""
                Me.lbl_Action.Text = M15.txtF25T541
                'Where only Warnings occured.
            Case 2
                Me.lbl_Heading.Text = M15.txtF25T501
                Me.lbl_Info.Text = M15.txtF25T511 + vbCrLf + M15.txtF25T512
                Me.lbl_Question.Text = M15.txtF25T531
                Me.lbl_Action.Text = M15.txtF25T542
                'Where only Errors occured
            Case 3
                Me.lbl_Heading.Text = M15.txtF25T502
                Me.lbl_Info.Text = M15.txtF25T521 + vbCrLf + M15.txtF25T522
                Me.lbl_Question.Text = M15.txtF25T532
                Me.lbl_Action.Text = M15.txtF25T543
            Case 4
                'Where both Warnings aMd Errors occured
                Me.lbl_Heading.Text = M15.txtF25T501
                Me.lbl_Info.Text = M15.txtF25T511 + vbCrLf + M15.txtF25T512
                Me.lbl_Question.Text = M15.txtF25T531
                Me.lbl_Action.Text = M15.txtF25T544
            Case 5
                'Where both Warnings aMd Errors occured
                Me.lbl_Heading.Text = M15.txtF25T501
                Me.lbl_Info.Text = M15.txtF25T511 + vbCrLf + M15.txtF25T513
                Me.lbl_Question.Text = M15.txtF25T532
                Me.lbl_Action.Text = M15.txtF25T545
            Case Else
                MsgBox("Internal Error")
        End Select

        'Check for text changes in labels

        Dim PrimeLblHeight As Integer = lbl_Heading.Height
        ' Heights are read only after the texts are assigned, so they reflect the autosized labels
        ' for this layout.
        Dim PrimeLblInfoHeight As Integer = lbl_Info.Height
        Dim PrimeLblActionHeight As Integer = lbl_Action.Height
        Dim PrimeLblQuestionHeight As Integer = lbl_Question.Height

        ' An empty question label still has a height, so it is zeroed here. Otherwise the text box
        ' would sit a blank line lower.
        If lbl_Question.Text = "" Then PrimeLblQuestionHeight = 0

        ' Label for primary heading and instructions
        Me.lbl_Heading.Location = New System.Drawing.Point(XScreenIndent, YScreenIndent)
        ' Each label starts below the previous one. For example, a 20-pixel heading at Y 30 puts
        ' the info label at 30 + 20 + 5 + 5 = 60.
        Me.lbl_Info.Location = New System.Drawing.Point(XScreenIndent, lbl_Heading.Location.Y + PrimeLblHeight + YScreenSpace + YScreenSpace)
        Me.lbl_Action.Location = New System.Drawing.Point(XScreenIndent, lbl_Info.Location.Y + PrimeLblInfoHeight + YScreenSpace)
        Me.lbl_Question.Location = New System.Drawing.Point(XScreenIndent, lbl_Action.Location.Y + PrimeLblActionHeight + YScreenSpace)

        'Error textbox
        Dim ErrorFont As New System.Drawing.Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)

        ' Both boxes get the same font object and styling; only the back colour differs. With
        ' ReadOnly and no TabStop, the boxes are for display only.
        Me.tbox_Errors.Font = ErrorFont
        Me.tbox_Errors.BorderStyle = BorderStyle.Fixed3D
        Me.tbox_Errors.ReadOnly = True
        Me.tbox_Errors.TabStop = False

        'Warning textbox
        Me.tbox_Warnings.Font = ErrorFont
        Me.tbox_Warnings.BorderStyle = BorderStyle.Fixed3D
        Me.tbox_Warnings.ReadOnly = True
        Me.tbox_Warnings.TabStop = False

        'Set Background colours
        Me.tbox_Errors.BackColor = Color.Red
        Me.tbox_Warnings.BackColor = Color.Yellow

        'Load textboxes
        For ix = 1 To lc_Errors.Count - 1
            ' Each appended entry becomes " - " followed by its text and a CRLF, added to whatever
            ' the box already holds.
            tbox_Errors.Text = tbox_Errors.Text & " - " & CStr(lc_Errors(ix)) + vbCrLf
        Next

        For ix = 1 To lc_Warnings.Count - 1
            tbox_Warnings.Text = tbox_Warnings.Text & " - " & CStr(lc_Warnings(ix)) + vbCrLf
        Next

        'Place error & warning textboxes below labels
        Dim XFieldSize As Integer = Me.Width - XScreenIndent * 2
        ' Height allows 20 pixels per entry in the full list, so 3 entries give a 60-pixel box.
        Dim YFieldSizeError As Integer = lc_Errors.Count * 20
        Dim YFieldSizeWarning As Integer = lc_Warnings.Count * 20

        'set textbox locations
        Me.tbox_Errors.Location = New System.Drawing.Point(XScreenIndent, lbl_Question.Location.Y + PrimeLblQuestionHeight + YScreenSpace + YScreenSpace)
        Me.tbox_Warnings.Location = New System.Drawing.Point(XScreenIndent, lbl_Question.Location.Y + PrimeLblQuestionHeight + YScreenSpace + YScreenSpace)

        'Set S=textbox sizes
        Me.tbox_Errors.Width = XFieldSize
        Me.tbox_Warnings.Width = XFieldSize
        Me.tbox_Errors.Height = YFieldSizeError
        Me.tbox_Warnings.Height = YFieldSizeWarning

        'Set textbox visibility and record boundaries
        Dim CurrentBoundY As Integer

        ' The button row starts 15 pixels below the visible box. The warning cases measure from
        ' the error box's top, which equals the warning box's top. For example, a box at Y 150
        ' holding 3 warnings gives 150 + 60 + 15 = 225.
        Select Case ScreenLayout
            Case 1
                Me.tbox_Errors.Visible = True
                Me.tbox_Warnings.Visible = False
                CurrentBoundY = Me.tbox_Errors.Location.Y + YFieldSizeError + YScreenSpace + YScreenSpace + YScreenSpace
            Case 2
                Me.tbox_Warnings.Visible = True
                Me.tbox_Errors.Visible = False
                CurrentBoundY = Me.tbox_Errors.Location.Y + YFieldSizeWarning + YScreenSpace + YScreenSpace + YScreenSpace
            Case 3
                Me.tbox_Errors.Visible = True
                Me.tbox_Warnings.Visible = False
                CurrentBoundY = Me.tbox_Errors.Location.Y + YFieldSizeError + YScreenSpace + YScreenSpace + YScreenSpace
            Case 4
                Me.tbox_Warnings.Visible = True
                Me.tbox_Errors.Visible = False
                CurrentBoundY = Me.tbox_Errors.Location.Y + YFieldSizeWarning + YScreenSpace + YScreenSpace + YScreenSpace
            Case 5
                Me.tbox_Warnings.Visible = True
                Me.tbox_Errors.Visible = False
                CurrentBoundY = Me.tbox_Errors.Location.Y + YFieldSizeWarning + YScreenSpace + YScreenSpace + YScreenSpace


            Case Else
                ' With an unknown layout, CurrentBoundY stays 0, so the button row moves to the
                ' top of the client area.
                MsgBox("Internal Error")
        End Select

        ' Place OK Button at bottom of screen
        Dim ButtonHeight As Integer = 40

        'Set command button locations
        Me.btn_OK.Location = New System.Drawing.Point(btn_OK.Location.X, CurrentBoundY)
        ' All four buttons share one row and keep their designer X positions. Hidden buttons are
        ' moved too, so the form height can be taken from btn_OK even when it is hidden.
        Me.btn_Yes.Location = New System.Drawing.Point(btn_Yes.Location.X, CurrentBoundY)
        Me.btn_No.Location = New System.Drawing.Point(btn_No.Location.X, CurrentBoundY)
        Me.btn_Cancel.Location = New System.Drawing.Point(btn_Cancel.Location.X, CurrentBoundY)

        'Set command button heights
        Me.btn_OK.Height = ButtonHeight
        ' The 40-pixel button height also feeds the form height set below: title bar + button Y +
        ' 40 + 15. A 30-pixel title and a row at 225 give 310.
        Me.btn_Yes.Height = ButtonHeight
        Me.btn_No.Height = ButtonHeight
        ' The form is then centred horizontally on the client width of M11.F0 at Y 30. A width of
        ' 1000 with a 400-pixel form gives X 300; CInt rounds halves to even.
        Me.btn_Cancel.Height = ButtonHeight

        'Find screen title height
        Dim TitleHeight As Integer = Me.Height - Me.ClientRectangle.Height

        'Screen start point X,Y
        Me.Location = New Point(CInt(M11.F0.ClientRectangle.Width / 2) - CInt(Me.Width / 2), 30)

        'Set Screen height
        Me.Height = TitleHeight + btn_OK.Location.Y + ButtonHeight + YScreenSpace + YScreenSpace + YScreenSpace

        'Set button to be displayed according to layout type
        Select Case ScreenLayout
            ' Only layout 4 shows Cancel. Layouts 2 to 5 all offer Yes and No, and only layout 1
            ' offers OK.
            Case 1
                Me.btn_OK.Visible = True
                Me.btn_Yes.Visible = False
                Me.btn_No.Visible = False
                Me.btn_Cancel.Visible = False

            Case 2
                'Where only Warnings occured.
                Me.btn_OK.Visible = False
                Me.btn_Yes.Visible = True
                Me.btn_No.Visible = True
                Me.btn_Cancel.Visible = False

            Case 3
                'Where only Errors occured
                Me.btn_OK.Visible = False
                Me.btn_Yes.Visible = True
                Me.btn_No.Visible = True
                Me.btn_Cancel.Visible = False

            Case 4
                'Where both Warnings and Errors occured
                Me.btn_OK.Visible = False
                Me.btn_Yes.Visible = True
                Me.btn_No.Visible = True
                Me.btn_Cancel.Visible = True

            Case 5
                'Where both Warnings and Errors occured
                Me.btn_OK.Visible = False
                Me.btn_Yes.Visible = True
                Me.btn_No.Visible = True
                Me.btn_Cancel.Visible = False

            Case Else
                MsgBox("Internal Error")
        End Select

    End Sub

    'Button Processing ********************************************************************************
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' Each handler sets the value that the ShowDialog caller receives, then closes the form.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub btn_Yes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Yes.Click
        Me.DialogResult = Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub btn_No_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_No.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
        Me.Close()
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Moving focus away whenever the error box gains it keeps a caret from appearing there. The
    ''' warning box has no such handler.
    ''' </summary>
    Private Sub tbox_Errors_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbox_Errors.GotFocus

        ' Disable cursor in all textboxes
        Me.lbl_Heading.Focus()

    End Sub

End Class
