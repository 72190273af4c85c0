''' <summary>
''' Asks the user to confirm a correction, using a caller-supplied list of lines, and reports the
''' answer through DialogResult. The constructor stores the lines and a caller-owned one-element
''' flag array. Load sizes and centres the window. Shown then counts the lines, builds one read-only
''' text box per line after the first, and stacks the fixed labels, buttons and checkbox below them.
''' Yes copies the checkbox into element 0 of the shared flag array, so the caller can skip later
''' prompts.
''' </summary>
Public Class frm_ChOssConf2
    ' This PopUpWindow asks the user for a confirmation Y/N to a potential irreversable change in the DB

    Private wrkMsgLine() As String
    Private wrkDisFutureSaveMsgs(0) As Boolean
    Private NumMsgLines As Integer
    Private tbox_MsgLine() As TextBox

    Public Sub New(ByVal newMsgLine() As String, _
                   ByRef newDisFutureSaveMsgs() As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        wrkMsgLine = newMsgLine
        ' The array reference is shared with the caller, so the write in the Yes handler is seen
        ' by the caller after the dialog closes.
        wrkDisFutureSaveMsgs = newDisFutureSaveMsgs

    End Sub

    Private Sub ChOssConf2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Runs before Shown, so size and position are set before any lines are laid out.
        ComfigurePopUpWindow()

    End Sub

    Private Sub ChOssConf2_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Element 0 is used only as the window title; the body text starts at index 1.
        Me.Text = wrkMsgLine(0)

        ' Now create a number of text boxes according to the length of wrkMsgLine()
        NumMsgLines = 0
        ' Entries that are Nothing are skipped, so NumMsgLines counts only the assigned lines. For
        ' {"Title","A","B"} it is 3.
        For Each Item As String In wrkMsgLine
            If Item Is Nothing Then
            Else
                NumMsgLines = NumMsgLines + 1
            End If
        Next Item

        ' ReDim to NumMsgLines gives indices 0 through NumMsgLines. Slot 0 is never filled,
        ' because boxes are only created for indices 1 and up.
        ReDim tbox_MsgLine(NumMsgLines)
        ' Must come after the count above, because the layout loop and the array size both depend
        ' on NumMsgLines.
        ConfigureFormLayout()
        
    End Sub
    Private Sub ComfigurePopUpWindow()

        ' The width is F0's client width minus 100, which leaves a margin inside it.
        Me.Width = F0.ClientRectangle.Width - 100    ' ---> To set a distance from F0 border

        ' Now place centered
        Me.Location = New Point(CInt(F0.ClientRectangle.Width / 2) _
                                  - CInt(Me.ClientRectangle.Width / 2), _
                                  (CInt(F0.ClientRectangle.Height / 2) _
                                  - CInt(Me.ClientRectangle.Height / 2)))
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(20, 10)
        Me.MinimizeBox = False ' --> Turns off the minimise button
        Me.MaximizeBox = False
    End Sub
    Private Sub ConfigureFormLayout()

        Dim I As Integer

        ' Heading
        lbl_Heading.Text = "Please confirm this Correction"
        lbl_Heading.Font = New Font("Arial", 30, FontStyle.Bold Or FontStyle.Italic)
        lbl_Heading.Location = New Point(25, 25)

        ' InfoLines
        '           First line
        Dim NextY As Integer = lbl_Heading.Location.Y + lbl_Heading.Height + 20

        ' Each body line gets its own box, 25 pixels below the previous one. With three lines,
        ' boxes 1 and 2 are created, and NextY ends 50 past its start.
        For I = 1 To NumMsgLines - 1
            tbox_MsgLine(I) = New TextBox
            tbox_MsgLine(I).Text = wrkMsgLine(I)
            tbox_MsgLine(I).Font = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
            tbox_MsgLine(I).Location = New Point(25, NextY)
            tbox_MsgLine(I).Width = 1000
            ' TabStop off, ReadOnly, no border and the form's back colour make each box behave as
            ' selectable plain text.
            tbox_MsgLine(I).TabStop = False
            tbox_MsgLine(I).ReadOnly = True
            tbox_MsgLine(I).BackColor = Me.BackColor
            tbox_MsgLine(I).BorderStyle = BorderStyle.None
            Me.Controls.Add(tbox_MsgLine(I))
            NextY = NextY + 25
        Next I

        'LblLine[Last] Question: 'Do you want to proceed with this action?'
        NextY = NextY + 25
        lbl_Proceed.Text = "Do you want to proceed with this action?"
        lbl_Proceed.Font = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        lbl_Proceed.Location = New Point(25, NextY)
        NextY = NextY + 25
        lbl_OkCancel.Text = "To confirm press 'Yes - OK'. Press 'No - Cancel' to abort"
        lbl_OkCancel.Font = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        lbl_OkCancel.Location = New Point(25, NextY)

        ' btn_OK and btn_Cancel - coordinates
        btn_OK.Text = "Yes - OK"
        btn_OK.Font = New Font("Arial", 14, FontStyle.Bold)
        ' Both buttons sit 50 pixels below the instruction label. They are placed at x 50 and x
        ' 350 and are each 200 wide, which leaves a 100 pixel gap between them.
        btn_OK.Location = New Point(50, lbl_OkCancel.Location.Y + _
                                               lbl_OkCancel.Height + 50)
        btn_OK.Size = New System.Drawing.Size(200, 50)

        btn_Cancel.Text = "No - Cancel"
        btn_Cancel.Font = New Font("Arial", 16, FontStyle.Bold)
        btn_Cancel.Location = New Point(350, lbl_OkCancel.Location.Y + _
                                               lbl_OkCancel.Height + 50)
        btn_Cancel.Size = New System.Drawing.Size(200, 50)

        ' Checkbox - coordinates
        chbox_DisFutureSaveMsgs.Text = "Disable these Confirm Correction messages for the rest of this session of SyveVel"
        chbox_DisFutureSaveMsgs.Location = New Point(25, btn_OK.Location.Y + _
                                                         btn_OK.Height + 50)

        ' ReadMore line placement and text
        lbl_InfoLine3.Text = "Please see more info about how SyveVel process and save the data that is entered by using the <Read more...> link below."
        lbl_InfoLine3.Location = New Point(25, chbox_DisFutureSaveMsgs.Location.Y + _
                                              chbox_DisFutureSaveMsgs.Height + 20)

        ' ReadMore link and textbox placement and text
        lbl_LinkReadMore.Text = "Read more..."
        lbl_LinkReadMore.Location = New Point(25, lbl_InfoLine3.Location.Y + _
                                                    lbl_InfoLine3.Height + 20)

        ' textbox for hidden infotext - text
        tbox_ReadMore.Text = "Corrections to the Score Sheet must always be done with special attention." & vbCrLf & vbCrLf
        tbox_ReadMore.Text = tbox_ReadMore.Text & "This pop-up confirmation window is meant to remaind you of this. It can however be disabled by selecting the checkbox above." & vbCrLf & vbCrLf
        tbox_ReadMore.Text = tbox_ReadMore.Text & "The corrections are not saved at this stage, but later when you leave the Score Sheets Corrections page." & vbCrLf & vbCrLf
        tbox_ReadMore.Multiline = True
        tbox_ReadMore.TabStop = False
        tbox_ReadMore.ReadOnly = True
        tbox_ReadMore.Height = 100

        ' textbox for hidden infotext - location
        tbox_ReadMore.Location = New Point(25, lbl_LinkReadMore.Location.Y + _
                                                lbl_LinkReadMore.Height + 20)
        ' The explanatory box is placed now but kept hidden, so the height set next stops below
        ' the Read more link.
        tbox_ReadMore.Visible = False

        ' Adjust the size of the window
        Me.Height = lbl_LinkReadMore.Location.Y + lbl_LinkReadMore.Height + 20 + 40

    End Sub
   
    Private Sub lbl_ReadMore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_LinkReadMore.Click

        tbox_ReadMore.Visible = True

        ' Adjust the size of the window
        Me.Height = tbox_ReadMore.Location.Y + tbox_ReadMore.Height + 20 + 35
    End Sub
    Private Sub Handler_btn_OK_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' The flag is written only on Yes; Cancel leaves the caller's previous value untouched.
        wrkDisFutureSaveMsgs(0) = chbox_DisFutureSaveMsgs.Checked
        Me.DialogResult = DialogResult.Yes
        Me.Close()
    End Sub
    Private Sub Handler_btn_Cancel_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        ' Returning Cancel instead of Yes lets the caller tell the two answers apart after the
        ' dialog closes.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub chbox_DisFutureSaveMsgs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        wrkDisFutureSaveMsgs(0) = chbox_DisFutureSaveMsgs.Checked
    End Sub

    Private Sub frm_ChOssConf2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

    End Sub
End Class
