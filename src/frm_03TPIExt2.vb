''' <summary>
''' Shows a popup where the user picks which detail textboxes are enabled for one section, using a
''' Boolean array from the caller that is read from index 1 upward. The constructor builds nine
''' hidden checkboxes first. It then runs a per-section layout method that labels, places, shows and
''' pre-checks as many boxes as that section needs from the array. Load then lays out the header
''' label, the Close button and the explanation text. Clicking Close copies the states of boxes 2 to
''' 9 back into the same array object the caller passed in and returns DialogResult.OK, so the
''' caller reads its own array afterwards. The Name box (index 1) is forced back to checked after
''' any change the user makes.
''' </summary>
Public Class frm_03TPIExt2

    Dim wrkSection As String                            '+++ 02TPIExt1: Can be Unit, Rider, Pony, etc
    Dim wrkDetails() As Boolean                         '+++ 02TPIExt1: Contains True/False field values
    ''' <summary>
    ''' Entry 0 is a placeholder that is never shown or added to the form, so DetailsList(n) pairs
    ''' with wrkDetails(n) for n = 1 to 9.
    ''' </summary>
    Dim DetailsList As New List(Of CheckBox)
    ''' <summary>
    ''' True from construction until the Shown event clears it.
    ''' </summary>
    Dim ThisFormIsLoading As Boolean = True

    ''' <summary>
    ''' One font object is shared by all nine checkboxes, so it is disposed once with the form in
    ''' the Disposed handler rather than per control.
    ''' </summary>
    Dim chboxFont As New Font("Microsoft Sans Serif", 20, FontStyle.Bold Or FontStyle.Italic)
    ''' <summary>
    ''' Created during Load for the Close button, so it is still Nothing if the form is disposed
    ''' without ever loading; hence the check in the Disposed handler.
    ''' </summary>
    Dim wrkFont As Font
    ''' <summary>
    ''' Created during Load for the explanation text box; it has the same Nothing check on disposal
    ''' as wrkFont.
    ''' </summary>
    Dim wrkFont2 As Font
    ''' <summary>
    ''' Set by a mouse or key press on the Name box, so its CheckedChanged handler can tell a user
    ''' change from one made in code.
    ''' </summary>
    Dim chbox_ExecuteCode As Boolean = False


    ''' <summary>
    ''' Runs before Load, so the checkboxes exist and the section layout is applied here. newDetails
    ''' must already hold an entry for every index the chosen layout reads, up to 9 for Unit with an
    ''' Ind competition, because those reads are not guarded and would throw.
    ''' </summary>
    Sub New(ByVal newSection As String, ByVal newDetails As Boolean())

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        wrkSection = newSection
        wrkDetails = newDetails             'Note: The checkBoxes are checked below, after they are created!                                           
        ' Must come before the Select, because every layout method indexes DetailsList(1) and
        ' upward and would fail on an empty list.
        CreateCheckBoxControls()

        'configure the various other controls
        Select Case wrkSection
            Case "Unit"
                ' Both Comp.Type tests run one after the other. A type other than Ind, Pair or
                ' Team leaves all checkboxes hidden, because neither layout is called.
                If Comp.Type = "Ind" Then ConfigureControlsUnitRiderInd()
                If Comp.Type = "Pair" Or Comp.Type = "Team" Then ConfigureControlsUnitPairTeam()
            Case "Rider" : ConfigureControlsRiderPairTeam()
            Case "Pony" : ConfigureControlsPony()
            Case "Trainer" : ConfigureControlsTrainer()
            Case "Parent" : ConfigureControlsParent()
            Case "Groom" : ConfigureControlsGroom()
            Case "Party" : ConfigureControlsParty()
            Case "AssRef" : ConfigureControlsAssRef()
            Case Else
                ' The message appears only when M12.tpAutoTest is True. Otherwise an unknown
                ' section returns with no layout applied and every checkbox hidden.
                If M12.tpAutoTest Then MsgBox("Internal Error in frm_03TPIExt2! newSection = " _
                                                & wrkSection & " not found!")
        End Select

    End Sub

    ''' <summary>
    ''' Runs after the constructor, so the checkboxes are already placed; this handler deals only
    ''' with the popup frame and the header area.
    ''' </summary>
    Private Sub frm_03TPIExt2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'configure all control on this screen
        ConfigurePopupWindow(Me, 90, 80)

        ' Comes after ConfigurePopupWindow because the header layout reads ClientSize.Width to
        ' right-align the Close button and size the text box.
        ConfigureHeaderControls()
        PostControlLocations()
    End Sub

    Private Sub frm_03TPIExt2_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.ThisFormIsLoading = False
    End Sub

    Private Sub frm_03TPIExt2_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        ' Only the fonts this form created are disposed; the header label's font comes from
        ' GlobConst and is not touched here.
        chboxFont.Dispose()
        If wrkFont IsNot Nothing Then wrkFont.Dispose()
        If wrkFont2 IsNot Nothing Then wrkFont2.Dispose()
    End Sub

    '- - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 
    '-      CONFIGURE
    '- - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 
    Private Sub ConfigureHeaderControls()
        ' Any section value that none of the tests below match is shown as its raw string in the
        ' header.
        Dim wrkTextString As String = wrkSection
        ' Unit takes its wording from Comp.DisplayTypePlural(False), not from a fixed label like
        ' the other sections.
        If wrkSection = "Unit" Then wrkTextString = Comp.DisplayTypePlural(False)
        If wrkSection = "Rider" Then wrkTextString = "Riders"
        If wrkSection = "Pony" Then wrkTextString = "Ponies"
        If wrkSection = "Trainer" Then wrkTextString = "Trainer"
        If wrkSection = "Parent" Then wrkTextString = "Parents/Guardians"
        If wrkSection = "Groom" Then wrkTextString = "Grooms/Stable Boys"
        If wrkSection = "Party" Then wrkTextString = "Arena Party"
        If wrkSection = "AssRef" Then wrkTextString = "Assistant Referees"

        'set up the header label
        lbl_Header.Font = GlobConst.HeaderFont
        lbl_Header.Location = New System.Drawing.Point(20, 20)
        ' For example, the Pony section gives "Specify Input TextBoxes for Ponies".
        lbl_Header.Text = "Specify Input TextBoxes for " & wrkTextString

        'set up the form controls
        wrkFont = New Font("Microsoft Sans Serif", 16, FontStyle.Bold Or FontStyle.Italic)

        ApplyButtonStyle(btn_Close)
        btn_Close.Font = wrkFont
        btn_Close.Size = New System.Drawing.Size(200, 75)
        ' The button is right-aligned with a 20 px margin and placed 20 px under the header. With
        ' a client width of 1200, its left edge is at 1200 - 200 - 20 = 980.
        btn_Close.Location = New System.Drawing.Point(Me.ClientSize.Width - btn_Close.Width - 20, _
                                        lbl_Header.Location.Y + lbl_Header.Height + 20)

        Dim Line1 As String = "Below you can enable or disable the individual textboxes " _
                            & "that are available for the " & wrkTextString & "." & vbCrLf
        Dim Line2 As String = "Textboxes that are not selected will not be visible " _
                            & "on the " & Comp.DisplayTypePlural(False) & " screen." & vbCrLf
        Dim Line3 As String = "Information that is already entered will not be " _
                            & "deleted from the disabled textboxes."
        wrkFont2 = New Font("Microsoft Sans Serif", 12, FontStyle.Bold Or FontStyle.Italic)
        rtbox_UserInfo.Text = Line1 & Line2 & Line3
        ' Same top as the Close button, so the text and the button sit side by side under the
        ' header.
        rtbox_UserInfo.Location = New Point(20, lbl_Header.Location.Y + lbl_Header.Height + 20)
        ' Leaves 20 px margins, the button width and a 20 px gap. With a client width of 1200 the
        ' width is 1200 - 260 = 940, so the text ends at x = 960, 20 px left of the button at 980.
        rtbox_UserInfo.Width = Me.ClientSize.Width - 20 - 20 - btn_Close.Width - 20
        rtbox_UserInfo.Font = wrkFont2
        ' Read-only, borderless, out of the tab order and painted in the form's back colour, so
        ' the text box reads like a label.
        rtbox_UserInfo.TabStop = False
        rtbox_UserInfo.ReadOnly = True
        rtbox_UserInfo.BorderStyle = BorderStyle.None
        rtbox_UserInfo.BackColor = Me.BackColor
    End Sub

    ''' <summary>
    ''' Always builds ten list entries. Entry 0 is a bare placeholder, and entries 1 to 9 are
    ''' auto-sized hidden checkboxes on the form; each layout method then reveals only the ones it
    ''' labels.
    ''' </summary>
    Private Sub CreateCheckBoxControls()
        ' The placeholder keeps list positions aligned with the wrkDetails indices; it gets no
        ' font, handlers or parent.
        DetailsList.Add(New CheckBox)
        DetailsList.Add(New CheckBox)                       'used for Name
        DetailsList(1).AutoSize = True
        DetailsList(1).Font = chboxFont
        ' Only the Name box gets handlers. MouseDown and KeyDown set the flag that CheckedChanged
        ' checks before reacting.
        AddHandler DetailsList(1).MouseDown, AddressOf ComHandler_chbox_Name_MouseDown
        AddHandler DetailsList(1).KeyDown, AddressOf ComHandler_chbox_Name_KeyDown
        AddHandler DetailsList(1).CheckedChanged, AddressOf ComHandler_chbox_Name_CheckedChanged
        Me.Controls.Add(DetailsList(1))
        ' Stays hidden until a layout method gives it a label and a position.
        DetailsList(1).Visible = False

        DetailsList.Add(New CheckBox)
        DetailsList(2).AutoSize = True
        DetailsList(2).Font = chboxFont
        Me.Controls.Add(DetailsList(2))
        DetailsList(2).Visible = False

        DetailsList.Add(New CheckBox)
        DetailsList(3).AutoSize = True
        DetailsList(3).Font = chboxFont
        Me.Controls.Add(DetailsList(3))
        DetailsList(3).Visible = False

        DetailsList.Add(New CheckBox)
        DetailsList(4).AutoSize = True
        DetailsList(4).Font = chboxFont
        Me.Controls.Add(DetailsList(4))
        DetailsList(4).Visible = False

        DetailsList.Add(New CheckBox)
        DetailsList(5).AutoSize = True
        DetailsList(5).Font = chboxFont
        Me.Controls.Add(DetailsList(5))
        DetailsList(5).Visible = False

        DetailsList.Add(New CheckBox)
        DetailsList(6).AutoSize = True
        DetailsList(6).Font = chboxFont
        Me.Controls.Add(DetailsList(6))
        DetailsList(6).Visible = False

        DetailsList.Add(New CheckBox)
        DetailsList(7).AutoSize = True
        DetailsList(7).Font = chboxFont
        Me.Controls.Add(DetailsList(7))
        DetailsList(7).Visible = False

        DetailsList.Add(New CheckBox)
        DetailsList(8).AutoSize = True
        DetailsList(8).Font = chboxFont
        Me.Controls.Add(DetailsList(8))
        DetailsList(8).Visible = False

        DetailsList.Add(New CheckBox)
        DetailsList(9).AutoSize = True
        DetailsList(9).Font = chboxFont
        Me.Controls.Add(DetailsList(9))
        DetailsList(9).Visible = False
    End Sub

    ''' <summary>
    ''' Lays out all nine boxes in three rows of three at X = 100, 450 and 800, with rows at Y =
    ''' 250, 370 and 490. It reads wrkDetails(1) to (9).
    ''' </summary>
    Private Sub ConfigureControlsUnitRiderInd()

        Dim ctrlXLoc As Integer = 100
        Dim xbase As Integer = ctrlXLoc
        Dim deltaX As Integer = 350
        Dim ctrlYLoc As Integer = 250
        Dim deltaY As Integer = 120

        'DetailsList(1) used for the Name details and was configured in the code above
        DetailsList(1).Text = "Name"                '- - - - - - - - - - - - - - - - - - - - - - - - 
        ' Setting Checked here can raise CheckedChanged, but chbox_ExecuteCode is still False, so
        ' the mandatory-Name message is not shown.
        DetailsList(1).Checked = wrkDetails(1)
        DetailsList(1).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(1).Visible = True

        ctrlXLoc += deltaX
        DetailsList(2).Text = "Riding Colour"       '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(2).Checked = wrkDetails(2)
        DetailsList(2).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(2).Visible = True

        ctrlXLoc += deltaX
        DetailsList(3).Text = "Club"                '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(3).Checked = wrkDetails(3)
        DetailsList(3).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(3).Visible = True

        ' Starts the next row: X goes back to 100 and Y moves down by 120, to 370.
        ctrlXLoc = xbase
        ctrlYLoc += deltaY
        DetailsList(4).Text = "Licence"             '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(4).Checked = wrkDetails(4)
        DetailsList(4).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(4).Visible = True

        ctrlXLoc += deltaX
        DetailsList(5).Text = "Age/Born"            '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(5).Checked = wrkDetails(5)
        DetailsList(5).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(5).Visible = True

        ctrlXLoc += deltaX
        DetailsList(6).Text = "Phone"               '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(6).Checked = wrkDetails(6)
        DetailsList(6).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(6).Visible = True

        ctrlXLoc = xbase
        ctrlYLoc += deltaY
        DetailsList(7).Text = "Email"               '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(7).Checked = wrkDetails(7)
        DetailsList(7).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(7).Visible = True

        ctrlXLoc += deltaX
        DetailsList(8).Text = "Height"              '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(8).Checked = wrkDetails(8)
        DetailsList(8).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(8).Visible = True

        ctrlXLoc += deltaX
        DetailsList(9).Text = "Weight"              '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(9).Checked = wrkDetails(9)
        DetailsList(9).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(9).Visible = True

    End Sub

    ''' <summary>
    ''' Five boxes: three on the row at Y = 250, then Phone and Email at Y = 400 with the wider 150
    ''' px row gap. Here index 4 means Phone, so what each wrkDetails slot means depends on the
    ''' section and on Comp.Type.
    ''' </summary>
    Private Sub ConfigureControlsUnitPairTeam()

        Dim ctrlXLoc As Integer = 100
        Dim xbase As Integer = ctrlXLoc
        Dim deltaX As Integer = 350
        Dim ctrlYLoc As Integer = 250
        Dim deltaY As Integer = 150

        'DetailsList(1) used for the Name details and was configured in the code above
        DetailsList(1).Text = "Name"                '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(1).Checked = wrkDetails(1)
        DetailsList(1).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(1).Visible = True

        ctrlXLoc += deltaX
        DetailsList(2).Text = "Riding Colour"       '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(2).Checked = wrkDetails(2)
        DetailsList(2).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(2).Visible = True

        ctrlXLoc += deltaX
        DetailsList(3).Text = "Club"                '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(3).Checked = wrkDetails(3)
        DetailsList(3).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(3).Visible = True

        ctrlXLoc = xbase
        ctrlYLoc += deltaY
        DetailsList(4).Text = "Phone"               '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(4).Checked = wrkDetails(4)
        DetailsList(4).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(4).Visible = True

        ctrlXLoc += deltaX
        DetailsList(5).Text = "Email"               '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(5).Checked = wrkDetails(5)
        DetailsList(5).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(5).Visible = True

    End Sub

    ''' <summary>
    ''' Eight boxes in two rows of four. The 265 px step gives X = 100, 365, 630 and 895, so four
    ''' boxes fit on each row, at Y = 250 and 400.
    ''' </summary>
    Private Sub ConfigureControlsRiderPairTeam()

        Dim ctrlXLoc As Integer = 100
        Dim xbase As Integer = ctrlXLoc
        Dim deltaX As Integer = 265             'to squeeze in an extra control 
        Dim ctrlYLoc As Integer = 250
        Dim deltaY As Integer = 150
        'Row 1
        'DetailsList(1) used for the Name details and was configured in the code above
        DetailsList(1).Text = "Name"                '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(1).Checked = wrkDetails(1)
        DetailsList(1).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(1).Visible = True

        ctrlXLoc += deltaX
        DetailsList(2).Text = "Club"                '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(2).Checked = wrkDetails(2)
        DetailsList(2).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(2).Visible = True

        ctrlXLoc += deltaX
        DetailsList(3).Text = "Licence"             '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(3).Checked = wrkDetails(3)
        DetailsList(3).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(3).Visible = True

        ctrlXLoc += deltaX
        DetailsList(4).Text = "Age/Year"            '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(4).Checked = wrkDetails(4)
        DetailsList(4).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(4).Visible = True

        'Row 2
        ctrlXLoc = xbase
        ctrlYLoc += deltaY
        DetailsList(5).Text = "Phone"               '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(5).Checked = wrkDetails(5)
        DetailsList(5).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(5).Visible = True

        ctrlXLoc += deltaX
        DetailsList(6).Text = "Email"               '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(6).Checked = wrkDetails(6)
        DetailsList(6).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(6).Visible = True

        ctrlXLoc += deltaX
        DetailsList(7).Text = "Height"              '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(7).Checked = wrkDetails(7)
        DetailsList(7).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(7).Visible = True

        ctrlXLoc += deltaX
        DetailsList(8).Text = "Weight"              '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(8).Checked = wrkDetails(8)
        DetailsList(8).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(8).Visible = True

    End Sub

    ''' <summary>
    ''' Six boxes, three per row, at X = 100, 450 and 800 and Y = 250 and 400. It reads
    ''' wrkDetails(1) to (6).
    ''' </summary>
    Private Sub ConfigureControlsPony()

        Dim ctrlXLoc As Integer = 100
        Dim xbase As Integer = ctrlXLoc
        Dim deltaX As Integer = 350
        Dim ctrlYLoc As Integer = 250
        Dim deltaY As Integer = 150
        'Row 1
        'DetailsList(1) used for the Name details and was configured in the code above
        DetailsList(1).Text = "Name"                '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(1).Checked = wrkDetails(1)
        DetailsList(1).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(1).Visible = True

        ctrlXLoc += deltaX
        DetailsList(2).Text = "Licence"             '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(2).Checked = wrkDetails(2)
        DetailsList(2).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(2).Visible = True

        ctrlXLoc += deltaX
        DetailsList(3).Text = "Age"            '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(3).Checked = wrkDetails(3)
        DetailsList(3).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(3).Visible = True

        'Row 2
        ctrlXLoc = xbase
        ctrlYLoc += deltaY
        DetailsList(4).Text = "Height"               '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(4).Checked = wrkDetails(4)
        DetailsList(4).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(4).Visible = True

        ctrlXLoc += deltaX
        DetailsList(5).Text = "Gender"               '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(5).Checked = wrkDetails(5)
        DetailsList(5).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(5).Visible = True

        ctrlXLoc += deltaX
        DetailsList(6).Text = "Owner"              '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(6).Checked = wrkDetails(6)
        DetailsList(6).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(6).Visible = True

        ctrlXLoc += deltaX

    End Sub

    ''' <summary>
    ''' A single row of three boxes at X = 100, 450 and 800. It reads only wrkDetails(1) to (3).
    ''' </summary>
    Private Sub ConfigureControlsParent()

        Dim ctrlXLoc As Integer = 100
        Dim deltaX As Integer = 350
        Dim ctrlYLoc As Integer = 250
        'DetailsList(1) used for the Name details and was configured in the code above
        'Row 1
        DetailsList(1).Text = "Name"                '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(1).Checked = wrkDetails(1)
        DetailsList(1).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(1).Visible = True

        ctrlXLoc += deltaX
        DetailsList(2).Text = "Phone"               '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(2).Checked = wrkDetails(2)
        DetailsList(2).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(2).Visible = True

        ctrlXLoc += deltaX
        DetailsList(3).Text = "Email"                '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(3).Checked = wrkDetails(3)
        DetailsList(3).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(3).Visible = True

    End Sub

    ''' <summary>
    ''' Uses the same positions and labels as the Parent layout: Name, Phone and Email in one row.
    ''' </summary>
    Private Sub ConfigureControlsGroom()

        Dim ctrlXLoc As Integer = 100
        Dim deltaX As Integer = 350
        Dim ctrlYLoc As Integer = 250
        'DetailsList(1) used for the Name details and was configured in the code above
        'Row 1
        DetailsList(1).Text = "Name"                '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(1).Checked = wrkDetails(1)
        DetailsList(1).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(1).Visible = True

        ctrlXLoc += deltaX
        DetailsList(2).Text = "Phone"               '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(2).Checked = wrkDetails(2)
        DetailsList(2).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(2).Visible = True

        ctrlXLoc += deltaX
        DetailsList(3).Text = "Email"                '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(3).Checked = wrkDetails(3)
        DetailsList(3).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(3).Visible = True

    End Sub

    ''' <summary>
    ''' Six boxes in two rows of three. Row 2 starts again at X = 100 and Y = 400.
    ''' </summary>
    Private Sub ConfigureControlsTrainer()

        Dim ctrlXLoc As Integer = 100
        Dim xbase As Integer = ctrlXLoc
        Dim deltaX As Integer = 350
        Dim ctrlYLoc As Integer = 250
        Dim deltaY As Integer = 150
        'Row 1
        'DetailsList(1) used for the Name details and was configured in the code above
        DetailsList(1).Text = "Name"                '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(1).Checked = wrkDetails(1)
        DetailsList(1).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(1).Visible = True

        ctrlXLoc += deltaX
        DetailsList(2).Text = "Club"                '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(2).Checked = wrkDetails(2)
        DetailsList(2).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(2).Visible = True

        ctrlXLoc += deltaX
        DetailsList(3).Text = "Licence"                '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(3).Checked = wrkDetails(3)
        DetailsList(3).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(3).Visible = True

        'Row 2
        ctrlXLoc = xbase
        ctrlYLoc += deltaY
        DetailsList(4).Text = "Age/Year"               '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(4).Checked = wrkDetails(4)
        DetailsList(4).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(4).Visible = True

        ctrlXLoc += deltaX
        DetailsList(5).Text = "Phone"               '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(5).Checked = wrkDetails(5)
        DetailsList(5).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(5).Visible = True

        ctrlXLoc += deltaX
        DetailsList(6).Text = "Email"               '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(6).Checked = wrkDetails(6)
        DetailsList(6).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(6).Visible = True

    End Sub

    ''' <summary>
    ''' Two boxes placed 400 px apart, at X = 100 and 500.
    ''' </summary>
    Private Sub ConfigureControlsParty()

        Dim ctrlXLoc As Integer = 100
        Dim deltaX As Integer = 400
        Dim ctrlYLoc As Integer = 250
        'DetailsList(1) used for the Name details and was configured in the code above
        'Row 1
        DetailsList(1).Text = "Name"                '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(1).Checked = wrkDetails(1)
        DetailsList(1).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(1).Visible = True

        ctrlXLoc += deltaX
        DetailsList(2).Text = "Club"                '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(2).Checked = wrkDetails(2)
        DetailsList(2).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(2).Visible = True

    End Sub

    ''' <summary>
    ''' Four boxes in one row using the 265 px step, at X = 100, 365, 630 and 895.
    ''' </summary>
    Private Sub ConfigureControlsAssRef()

        Dim ctrlXLoc As Integer = 100
        Dim deltaX As Integer = 265             'to squeeze in an extra control 
        Dim ctrlYLoc As Integer = 250
        'DetailsList(1) used for the Name details and was configured in the code above
        'Row 1
        DetailsList(1).Text = "Name"                '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(1).Checked = wrkDetails(1)
        DetailsList(1).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(1).Visible = True

        ctrlXLoc += deltaX
        DetailsList(2).Text = "Club"                '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(2).Checked = wrkDetails(2)
        DetailsList(2).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(2).Visible = True

        ctrlXLoc += deltaX
        DetailsList(3).Text = "Grade"               '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(3).Checked = wrkDetails(3)
        DetailsList(3).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(3).Visible = True

        ctrlXLoc += deltaX
        DetailsList(4).Text = "Age/Year"                '- - - - - - - - - - - - - - - - - - - - - - - - 
        DetailsList(4).Checked = wrkDetails(4)
        DetailsList(4).Location = New Drawing.Point(ctrlXLoc, ctrlYLoc)
        DetailsList(4).Visible = True

    End Sub

    Private Sub PostControlLocations()
    End Sub

    ''' <summary>
    ''' This is the only code that writes to wrkDetails, so the caller's array changes only when
    ''' Close is clicked.
    ''' </summary>
    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        'store the checkbox values for checkboxes two to nine.
        'note that Name (checkbox one) cannot be disabled, so only checkboxes two to nine are stored.      
        Try
            ' Each copy has its own Try, so a failure on one index, such as an array with fewer
            ' than ten entries, does not stop the later copies. Indexes 2 to 9 are copied whatever
            ' the section, including boxes left hidden, whose Checked value stays False because no
            ' layout set it.
            wrkDetails(2) = DetailsList(2).Checked
        Catch ex As Exception
            ' Only clears the local reference; the exception is discarded and nothing is shown or
            ' logged.
            ex = Nothing
        Finally
        End Try

        Try
            wrkDetails(3) = DetailsList(3).Checked
        Catch ex As Exception
            ex = Nothing
        Finally
        End Try

        Try
            wrkDetails(4) = DetailsList(4).Checked
        Catch ex As Exception
            ex = Nothing
        Finally
        End Try

        Try
            wrkDetails(5) = DetailsList(5).Checked
        Catch ex As Exception
            ex = Nothing
        Finally
        End Try

        Try
            wrkDetails(6) = DetailsList(6).Checked
        Catch ex As Exception
            ex = Nothing
        Finally
        End Try

        Try
            wrkDetails(7) = DetailsList(7).Checked
        Catch ex As Exception
            ex = Nothing
        Finally
        End Try

        Try
            wrkDetails(8) = DetailsList(8).Checked
        Catch ex As Exception
            ex = Nothing
        Finally
        End Try

        Try
            wrkDetails(9) = DetailsList(9).Checked
        Catch ex As Exception
            ex = Nothing
        Finally
        End Try

        ' A caller using ShowDialog gets OK back and can then read the updated array it passed in.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    '=======================================================
    '-      BEGIN CHECKBOX HANDLERS
    '========================================================================
    Private Sub ComHandler_chbox_Name_MouseDown(sender As Object, e As MouseEventArgs)
        ' Marks the next CheckedChanged on the Name box as a user change.
        chbox_ExecuteCode = True
    End Sub

    Private Sub ComHandler_chbox_Name_KeyDown(sender As Object, e As KeyEventArgs)
        ' Any key press on the box sets the flag, so toggling it from the keyboard also counts as
        ' a user change.
        chbox_ExecuteCode = True
    End Sub

    Private Sub ComHandler_chbox_Name_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)

        ' Changes made in code, such as the initial Checked assignment in a layout method, arrive
        ' with the flag False and are ignored.
        If chbox_ExecuteCode Then               'yes it's changed by the user MouseDown or KeyDown
            ' Cleared before Checked is set below, so the CheckedChanged raised by that assignment
            ' does nothing and the handler does not run again.
            chbox_ExecuteCode = False           'turn the flag off

            'Name is mandentory and cannot be unchecked.
            CType(sender, CheckBox).Checked = True
            ' Shown after the box has been set back to checked, so the Name option is already
            ' enabled again while the message is on screen.
            gpMsgBox("The Name is mandentory and cannot be disabled.", "Mandentory Option",
                     gpMsgBoxButtons.OK, gpMsgBoxIcon.Information, 1)
        End If

    End Sub

End Class
