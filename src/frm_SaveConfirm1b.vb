''' <summary>
''' Modal warning shown before saving edited data. The caller reads DialogResult: Yes means save and
''' bring forward, OK means save and delete the draw after a second confirmation, and Cancel means
''' do nothing.
''' </summary>
Public Class frm_SaveConfirm1b

    ' Parameters
    'SlotNum  : Slot where the data is to be saved
    'FormToSave  : Form from which the data comes that must be saved
    'ActionType  : The following case statement shows what these actions are


    ' Working Storage
    Dim wrk_SlotNum As Integer
    Dim wrk_FormToSave As Integer
    ''' <summary>
    ''' Expected to be 1 to 5 as listed below. Any other value reaches Case Else, which shows an
    ''' error message instead of building the info text.
    ''' </summary>
    Dim wrk_ActionType As Integer
    Dim wrk_OSSExists As Boolean
    Const FORM_ID_OSS As Integer = 6

    '===================================================================================================================================================

    ' ActionTypes
    '------------
    '1	The data you are saving has been validated and are OK.
    '    These changes can be Brought Forward to the draw.
    '    If you choose NOT to Bring these changes Forward the draw will be deleted.
    '    Please note. If you choose to bring forward the updates to the Draw then the Online Score Sheets must be discarded, but they can easily be rebuild from the new updated Draw.

    '2	The data you are saving has been validated and are OK.
    '    These changes are not relevant to the Draw or the Online Score Sheets.
    '    If you cancel no changes will be saved.

    '3	The data you are saving has been validated and are OK.
    '    These changes are not relevant to the Draw.
    '    If you choose to save the updates then the Online Score Sheets must be discarded, but they can easily be rebuild from the existing Draw.

    '4	The data you are saving has been validated and are OK, but they will invalidate the Draw.
    '	These changes can therefore NOT be Brought Forward to the draw.
    '     If you choose to Save these changes then the draw will be deleted.
    '     Please note. If you choose to save the updates then the Online Score Sheets must also be discarded, but they can easily be rebuild from the new Draw.

    '5  The data you are saving has been validated and are not OK.
    '   These changes can therefore NOT be Brought Forward to the draw.
    '      If you choose to Save these changes then the draw will be deleted.
    '      Please note. If you choose to save the updates then the Online Score Sheets will also be discarded along with the Draw.

    '===================================================================================================================================================


    Sub New(ByVal new_SlotNum As Integer, _
            ByVal new_FormToSave As Integer, _
            ByVal new_ActionType As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Setup the working vars.
        wrk_SlotNum = new_SlotNum
        wrk_FormToSave = new_FormToSave
        wrk_ActionType = new_ActionType

        ' Read once, here in the constructor. The score sheet paragraph therefore reflects whether
        ' that form was saved when the dialog was built, not when it is shown.
        wrk_OSSExists = FormIsSaved(FORM_ID_OSS)
    End Sub


    Private Sub frm_SaveConfirm1b_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' End stops the whole application at once, so the form is never shown and no later line in
        ' this handler runs.
        MsgBox("frm_SaveConfirm1b should never be called!!")
        End

        ' Setup the form heading
        lbl_Heading.Location = New Point(50, 50)
        lbl_Heading.Font = New Font("Arial", 20, FontStyle.Bold Or FontStyle.Italic)
        lbl_Heading.Text = "Before saving please note..."

        ' Setup the form text area width
        rtbox_Info.Location = New Point(25, 100)
        ' A left edge of 25 plus a width of Me.Width - 50 leaves 25 pixels at the right; a 1000
        ' pixel form gives a 950 pixel text area.
        rtbox_Info.Width = Me.Width - 50

        ' Setup and position the action buttons
        btn_SaveBringForward.Width = 250
        btn_SaveBringForward.Height = 50
        btn_SaveDispose.Width = 250
        btn_SaveDispose.Height = 50
        btn_Cancel.Width = 250
        btn_Cancel.Height = 50

        btn_SaveBringForward.Text = "Save and Bring Forward"
        btn_Cancel.Text = "Cancel - Do nothing"

        '-- DEV AID AUTOTEST START
        If (tpAutoTest = True) Then
            ' The test line is visible only in auto-test mode. Its text states the outcome flags
            ' expected for each action type.
            tbox_TestInfo.Visible = True
        Else
            tbox_TestInfo.Visible = False
        End If
        '-- DEV AID AUTOTEST END

        Dim strP61 As String
        Dim strP63 As String
        Dim strP64 As String
        Dim strP65 As String
        Dim strP67 As String

        ' Each case fills only the paragraphs it needs. An unassigned string is Nothing, which +
        ' treats as empty, so skipped paragraphs add nothing. Case 2 never sets strP64 or strP67,
        ' and case 3 never sets strP64.
        Select Case wrk_ActionType
            Case 1 ' 1	The data you are saving has been validated and are OK. These changes can be Brought Forward to the draw. If you choose NOT to Bring these changes Forward the draw will be deleted. 

                strP61 = "The data you are saving has been validated and are OK." & vbCrLf & vbCrLf
                strP63 = "These changes can be Brought Forward to the draw." & vbCrLf & vbCrLf
                strP64 = "If you choose NOT to Bring these changes Forward the draw will be deleted." & vbCrLf & vbCrLf
                strP65 = "If you cancel no changes will be saved and the Draw will be unchanged." & vbCrLf & vbCrLf

                ' The score sheet note is added only when the Online Score Sheet form has been
                ' saved.
                If wrk_OSSExists Then
                    strP67 = "Please note. If you choose to bring forward the updates to the Draw then the Online Score Sheets must be discarded, but they can easily be rebuild from the new updated Draw."
                End If

                ' Setup the form text area
                rtbox_Info.Text = strP61 + strP63 + strP64 + strP65 + strP67

                ' Case 1 is the only action type that offers Save and Bring Forward. Every other
                ' case hides it, leaving btn_SaveDispose as the single saving choice with
                ' case-specific text.
                btn_SaveBringForward.Visible = True
                btn_SaveDispose.Text = "Save and Delete Draw"

                '-- DEV AID AUTOTEST START
                If (tpAutoTest = True) Then
                    tbox_TestInfo.Text = "Action Type = " + CType(wrk_ActionType, String) _
                            + ", DataOK = TRUE, BringChangesForwardToDraw = TRUE, SaveTPIFormOnly = FALSE, OnlyDisposeOSS = FALSE"
                End If
                '-- DEV AID AUTOTEST END

            Case 2 ' 2	The data you are saving has been validated and are OK.  The changes made are not relevant to the Draw or the Online Score Sheets.  If you cancel no changes will be saved.

                strP61 = "The data you are saving has been validated and are OK." & vbCrLf & vbCrLf
                strP63 = "These changes are not relevant to the Draw or the Online Score Sheets." & vbCrLf & vbCrLf

                strP65 = "If you cancel no changes will be saved."

                ' Setup the form text area
                rtbox_Info.Text = strP61 + strP63 + strP64 + strP65 + strP67

                btn_SaveBringForward.Visible = False
                btn_SaveDispose.Text = "Save"

                '-- DEV AID AUTOTEST START
                If (tpAutoTest = True) Then
                    tbox_TestInfo.Text = "Action Type = " + CType(wrk_ActionType, String) _
                            + ", DataOK = TRUE, BringChangesForwardToDraw = FALSE, SaveTPIFormOnly = TRUE, OnlyDisposeOSS = FALSE"
                End If
                '-- DEV AID AUTOTEST END

            Case 3 ' 3	The data you are saving has been validated and are OK.  These changes are not relevant to the Draw.  
                '  If you choose to Save these changes then the Online Score Sheets must be discarded, but they can easily be rebuild from the existing Draw.

                strP61 = "The data you are saving has been validated and are OK." & vbCrLf & vbCrLf
                strP63 = "These changes are not relevant to the Draw." & vbCrLf & vbCrLf
                strP65 = "If you cancel no changes will be saved." & vbCrLf & vbCrLf

                If wrk_OSSExists Then
                    strP67 = "Please note. If you choose to save the updates then the Online Score Sheets must be discarded, but they can easily be rebuild from the existing Draw."
                End If

                ' Setup the form text area
                rtbox_Info.Text = strP61 + strP63 + strP64 + strP65 + strP67

                btn_SaveBringForward.Visible = False
                btn_SaveDispose.Text = "Save"

                '-- DEV AID AUTOTEST START
                If (tpAutoTest = True) Then
                    tbox_TestInfo.Text = "Action Type = " + CType(wrk_ActionType, String) _
                            + ", DataOK = TRUE, BringChangesForwardToDraw = FALSE, SaveTPIFormOnly = FALSE, OnlyDisposeOSS = TRUE"
                End If
                '-- DEV AID AUTOTEST END

            Case 4 ' 4  The data you are saving has been validated and are OK, but they will invalidate the Draw.
                '	These changes can therefore NOT be Brought Forward to the draw.
                '  If you choose to Save these changes then the draw will be deleted.
                '  Please note. If you choose to save the updates then the Online Score Sheets must also be discarded, but they can easily be rebuild from the new Draw.

                strP61 = "The data you are saving has been validated and are OK, but they will invalidate the Draw." & vbCrLf & vbCrLf
                strP63 = "These changes can therefore NOT be Brought Forward to the draw." & vbCrLf & vbCrLf

                strP64 = "If you choose to Save these changes then the draw will be deleted." & vbCrLf & vbCrLf

                strP65 = "If you cancel no changes will be saved and the Draw will be unchanged." & vbCrLf & vbCrLf

                If wrk_OSSExists Then
                    strP67 = "Please note. If you choose to save the updates then the Online Score Sheets must also be discarded, but they can easily be rebuild from the new Draw."
                End If

                ' Setup the form text area
                rtbox_Info.Text = strP61 + strP63 + strP64 + strP65 + strP67

                btn_SaveBringForward.Visible = False
                btn_SaveDispose.Text = "Save and Delete Draw"

                '-- DEV AID AUTOTEST START
                If (tpAutoTest = True) Then
                    tbox_TestInfo.Text = "Action Type = " + CType(wrk_ActionType, String) _
                            + ", DataOK = TRUE, BringChangesForwardToDraw = FALSE, SaveTPIFormOnly = FALSE, OnlyDisposeOSS = FALSE"
                End If
                '-- DEV AID AUTOTEST END

            Case 5 ' 5  The data you are saving has been validated and are not OK.
                '	These changes can therefore NOT be Brought Forward to the draw.
                '  If you choose to Save these changes then the draw will be deleted.
                '  Please note. If you choose to save the updates then the Online Score Sheets will also be discarded along with the Draw.

                strP61 = "The data you are saving has been validated and are not OK." & vbCrLf & vbCrLf
                strP63 = "These changes can NOT be Brought Forward to the draw." & vbCrLf & vbCrLf

                strP64 = "If you choose to Save these changes then the draw will be deleted." & vbCrLf & vbCrLf

                strP65 = "If you cancel no changes will be saved and the Draw will be unchanged." & vbCrLf & vbCrLf

                If wrk_OSSExists Then
                    strP67 = "Please note. If you choose to save the updates then the Online Score Sheets will also be discarded along with the Draw."
                End If

                ' Setup the form text area
                rtbox_Info.Text = strP61 + strP63 + strP64 + strP65 + strP67

                btn_SaveBringForward.Visible = False
                btn_SaveDispose.Text = "Save and Delete Draw"

                '-- DEV AID AUTOTEST START
                If (tpAutoTest = True) Then
                    tbox_TestInfo.Text = "Action Type = " + CType(wrk_ActionType, String) _
                            + ", DataOK = FALSE, BringChangesForwardToDraw = FALSE, SaveTPIFormOnly = FALSE, OnlyDisposeOSS = FALSE"
                End If
                '-- DEV AID AUTOTEST END

            Case Else
                MsgBox("Internal Error")
        End Select

        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Beep)


    End Sub

    ''' <summary>
    ''' Builds the info text from txtF72T141 to txtF72T144 with a blank line between each. Unlike
    ''' the Load text, it does not vary by action type or by whether the score sheets exist.
    ''' </summary>
    Private Sub ApplyLanguage()

        ' Setup the form heading
        lbl_Heading.Text = "Before saving please note..."

        ' Two line breaks give one blank line between paragraphs.
        Dim ln_Linespace As String = vbCrLf + vbCrLf

        Dim ln_txtF72T141 As String = txtF72T141
        Dim ln_txtF72T142 As String = txtF72T142
        Dim ln_txtF72T143 As String = txtF72T143
        Dim ln_txtF72T144 As String = txtF72T144

        rtbox_Info.Text = ln_txtF72T141 + ln_Linespace + ln_txtF72T142 + ln_Linespace + ln_txtF72T143 + ln_Linespace + ln_txtF72T144

    End Sub

    Private Sub btn_SaveBringForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SaveBringForward.Click

        ' Setting DialogResult closes a dialog opened with ShowDialog. Yes tells the caller to
        ' save and bring the changes forward to the draw.
        Me.DialogResult = Windows.Forms.DialogResult.Yes

    End Sub

    Private Sub btn_SaveDispose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SaveDispose.Click

        Dim wrk_answer As DialogResult

        ' Button2, which is No, is the default, so pressing Enter does not confirm deleting the
        ' draw.
        wrk_answer = MessageBox.Show _
            ("Please confirm that you also intend to delete the current Draw.", _
            "Delete the Draw", MessageBoxButtons.YesNo, _
            MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        ' Any answer other than Yes leaves DialogResult unset, so the dialog stays open for
        ' another choice.
        If wrk_answer = System.Windows.Forms.DialogResult.Yes Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click

        ' Cancel tells the caller that nothing is to be saved and the draw stays unchanged.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub rtbox_Info_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtbox_Info.TextChanged

    End Sub

End Class
