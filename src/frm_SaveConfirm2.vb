''' <summary>
''' A modal confirmation dialog asks the user to confirm a save, shows a caller-supplied message and
''' offers a checkbox to suppress later prompts. The constructor stores the caller name, the message
''' and the caller's one-element Boolean array. ConfigureFormLayout stacks the labels, buttons,
''' checkbox, link and hidden text box from the top down, then calls ComfigurePopUpWindow to size
''' and centre the form. The checkbox and both buttons write element 0 of the shared array, and the
''' buttons set DialogResult so the caller's ShowDialog gets OK or Cancel.
''' </summary>
Public Class frm_SaveConfirm2
    ''' <summary>
    ''' This is compared by exact string against a fixed set of form names in ConfigureFormLayout to
    ''' choose a title suffix.
    ''' </summary>
    Dim wrkCallerName As String
    Dim wrkMsgType As String
    Dim wrkMsg As String
    ''' <summary>
    ''' Single-element array so the caller's array can be shared. Element 0 is the flag for
    ''' disabling further save prompts.
    ''' </summary>
    Dim wrkDisFutureSaveMsgs(0) As Boolean

    ''' <summary>
    ''' The event handlers index element 0 of newDisFutureSaveMsgs, so the caller must pass an array
    ''' with at least one element; passing Nothing leads to a NullReferenceException on the first
    ''' write.
    ''' </summary>
    Public Sub New(ByVal newCallerName As String, ByVal newMsgType As String, ByVal newMsg As String, ByRef newDisFutureSaveMsgs() As Boolean)
        InitializeComponent()

        'Initialise local global arguments
        wrkCallerName = newCallerName
        wrkMsg = newMsg
        ' Arrays are reference types, so this stores the caller's array, not a copy. Writes to
        ' element 0 are seen by the caller after the dialog closes.
        wrkDisFutureSaveMsgs = newDisFutureSaveMsgs


    End Sub

    Private Sub frm_SaveConfirm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MsgBox("frm_SaveConfirm2 should never be called!!")
        End
        Call ConfigureFormLayout()

    End Sub

    Private Sub ComfigurePopUpWindow()
        ' The width is always 100 pixels less than F0's client width, for example 1000 gives 900.
        Width = F0.ClientRectangle.Width - 100
        ' This must follow the width change, because ClientRectangle.Width now reflects the new
        ' width. Example: F0's client area is 1000 by 700 and the form's client area is 884 by
        ' 400, so X = 500 - 442 = 58 and Y = 350 - 200 = 150. The vertical centring uses the
        ' height the form has at this moment, not the height ConfigureFormLayout sets afterwards.
        Location = New Point(CInt(F0.ClientRectangle.Width / 2) - CInt(ClientRectangle.Width / 2), CInt(F0.ClientRectangle.Height / 2) - CInt(ClientRectangle.Height / 2))
        AutoScroll = True
        AutoScrollMargin = New Size(20, 20)
        MinimizeBox = False
        MaximizeBox = False
    End Sub

    Private Sub ConfigureFormLayout()
        Text = "Confirm Update"
        ' The caller suffix is added only when tpAutoTest is set. A caller name not listed below
        ' leaves the plain title.
        If tpAutoTest Then
            ' Only one of these checks can match, so at most one suffix is appended.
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
                Text = Text & " (Draw)"
            End If
            If wrkCallerName = "frm_OSS" Then
                Text = Text & " (OSS)"
            End If
            If wrkCallerName = "frm_Label" Then
                Text = Text & " (Signs)"
            End If
            If wrkCallerName = "frm_WorkerAP" Then
                Text = Text & " (Party)"
            End If
            If wrkCallerName = "frm_WorkerAR" Then
                Text = Text & " (AssRef)"
            End If
        End If

        ' Each control below takes its Y from the bottom of the control above plus a gap, so the
        ' order of these blocks matters. Example: if lbl_InfoLine1 is 46 high at Y 25,
        ' lbl_InfoLine2 goes to 25 + 46 + 20 = 91.
        lbl_InfoLine1.Text = "Please confirm this update."
        lbl_InfoLine1.Font = New System.Drawing.Font("Arial", 30, FontStyle.Bold Or FontStyle.Italic)
        lbl_InfoLine1.Location = New Point(25, 25)

        lbl_InfoLine2.Text = wrkMsg
        lbl_InfoLine2.Font = New System.Drawing.Font("Arial", 12, FontStyle.Regular)
        lbl_InfoLine2.Location = New Point(25, lbl_InfoLine1.Location.Y + lbl_InfoLine1.Height + 20)

        lbl_InfoLine3.Text = "Please see more info about how SyveVel process and save the data that is entered by using the <Read more...> link below."
        lbl_InfoLine3.Location = New Point(25, lbl_InfoLine2.Location.Y + lbl_InfoLine2.Height + 20)

        btn_OK.Text = "Yes - Save"
        btn_OK.Font = New System.Drawing.Font("Arial", 14, FontStyle.Bold)
        ' Both buttons share this Y value, so they sit on one row, with Cancel 300 pixels to the
        ' right of OK.
        btn_OK.Location = New Point(50, lbl_InfoLine3.Location.Y + lbl_InfoLine3.Height + 50)
        btn_OK.Size = New Size(200, 50)

        btn_Cancel.Text = "No - Cancel"
        btn_Cancel.Font = New System.Drawing.Font("Arial", 16, FontStyle.Bold)
        btn_Cancel.Location = New Point(350, lbl_InfoLine3.Location.Y + lbl_InfoLine3.Height + 50)
        btn_Cancel.Size = New Size(200, 50)

        chbox_DisFutureSaveMsgs.Text = "Disable these Save Confirm messages for the rest of this session of SyveVel"
        ' The checkbox is placed from btn_OK alone, which works because both buttons have the same
        ' Y and height.
        chbox_DisFutureSaveMsgs.Location = New Point(25, btn_OK.Location.Y + btn_OK.Height + 50)

        lbl_LinkReadMore.Text = "Read more..."
        lbl_LinkReadMore.Location = New Point(25, chbox_DisFutureSaveMsgs.Location.Y + chbox_DisFutureSaveMsgs.Height + 20)

        tbox_ReadMore.Text = "The data structure in a Mounted Games competition is quite complex. As a consequence of this, SyveVel requires that all changes are saved as they are entered." & vbNewLine & vbNewLine
        tbox_ReadMore.Text = tbox_ReadMore.Text & "This pop-up confirmation window is meant to remaind you of this. It can however be disabled by checking the checkbox above." & vbNewLine & vbNewLine
        tbox_ReadMore.Text = tbox_ReadMore.Text & "If you are revisiting a screen your updates may be in conflict with existing data entered on other screens. The general rules that apply for this are as follows:" & vbNewLine & vbNewLine
        tbox_ReadMore.Text = tbox_ReadMore.Text & "- Updating data on the Races screen will invalidate the Online Score Sheets." & vbNewLine
        tbox_ReadMore.Text = tbox_ReadMore.Text & "- Updating data on the Participant screen may invalidate the Draw and Online Score Sheets." & vbNewLine
        tbox_ReadMore.Text = tbox_ReadMore.Text & "- Updates on the Participant screen may in some cases be brought forward to the Draw." & vbNewLine
        tbox_ReadMore.Text = tbox_ReadMore.Text & "- Updating data on the Draw screen will invalidate the Online Score Sheets." & vbNewLine & vbNewLine
        tbox_ReadMore.Text = tbox_ReadMore.Text & "If any of the above applies for an update you do, you will always be prompted to select the correct action."
        tbox_ReadMore.Multiline = True
        tbox_ReadMore.TabStop = False
        tbox_ReadMore.ReadOnly = True
        ' Matching the form colour and removing the border makes the box read as plain text.
        tbox_ReadMore.BackColor = BackColor
        tbox_ReadMore.BorderStyle = BorderStyle.None
        ' The text box sits below the link, but the form height set at the end of this method
        ' stops just under the link, so the box stays out of view until the link is clicked.
        tbox_ReadMore.Location = New Point(25, lbl_LinkReadMore.Location.Y + lbl_LinkReadMore.Height + 20)
        tbox_ReadMore.Visible = False

        Call ComfigurePopUpWindow()

        ' The height is set after ComfigurePopUpWindow, so it replaces any height set there.
        Height = lbl_LinkReadMore.Location.Y + lbl_LinkReadMore.Height + 20 + 40
    End Sub

    Private Sub lbl_ReadMore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_LinkReadMore.Click
        tbox_ReadMore.Visible = True
        ' The form grows to end 55 pixels below the text box; clicking again recomputes the same
        ' height.
        Height = tbox_ReadMore.Location.Y + tbox_ReadMore.Height + 20 + 35

    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' By now CheckedChanged has already written the checkbox state, so this line can only
        ' raise the flag and never clears it.
        If chbox_DisFutureSaveMsgs.Checked Then
            wrkDisFutureSaveMsgs(0) = True
        End If

        ' Setting DialogResult closes a modal form and returns this value from ShowDialog.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Cancel records the checkbox the same way as OK, so the choice to disable prompts is kept
    ''' whether or not the user saves.
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        If chbox_DisFutureSaveMsgs.Checked Then
            wrkDisFutureSaveMsgs(0) = True
        End If
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub chbox_DisFutureSaveMsgs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbox_DisFutureSaveMsgs.CheckedChanged
        ' This writes the flag on every change, so unchecking the box sets it back to False.
        wrkDisFutureSaveMsgs(0) = chbox_DisFutureSaveMsgs.Checked
    End Sub

End Class
