Imports System.IO

Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

    Private Sub ProcessUserInputAttachFlags(ByVal newValue As Boolean)

        '------------------------------------------------------------------------------------------------
        'This routine switches the use of National Flags on or off.
        '   1) It first displays a save confirmation message unless it has been suppressed
        '   2) Then shows or hides the National Flag controls and asks if existing flags should be deleted
        '------------------------------------------------------------------------------------------------


        'DESCRIPTION OF VARIABLE USE:
        'UserResponce - The User's response to Save Warning Message:
        'SaveMsgSuppress - The user has suppressed the Save Warning Message
        'FormsClosed - True if the Sub has closed OR false if it has not been closed.
        'PteFormClosed - Logic value indicating if the Sub has the potential to close one or more forms.
        'FormsOpened - Logic value indicating if a Sub has opened one or more forms. If it has the FormsOpend = True. Otherwise if FormsOpened = False
        'GrandPrixSaveFlag - Logic value indicating if Grand Prix data has been changed requiring a save.
        'GrandPrixFormOpen - Logic value indicating if the Grand Prix Form is open waiting for a save.
        'LadderSaveFlag - Logic value indicating if Grand Prix data has been changed requiring a save.
        'LadderFormOpen - Logic value indicating if the Grand Prix Form is open waiting for a save.
        'SourceSaveFlag - Logic value indicating if Grand Prix data has been changed requiring a save.
        'SourceFormOpen - Logic value indicating if the Grand Prix Form is open waiting for a save.
        'PreviousSlotNum - The pervious slot number before any save


        'DECLARE GENERAL PURPOSE VARAIBLES
        Dim UserResponce As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None
        Dim PteFormClosed As Boolean
        Dim FormsOpened As Boolean
        Dim GrandPrixSaveFlag As Boolean
        Dim GrandPrixFormOpen As Boolean
        Dim LadderSaveFlag As Boolean
        Dim LadderFormOpen As Boolean
        Dim SourceSaveFlag As Boolean
        Dim SourceFormOpen As Boolean
        ' An upper bound in VB gives sp_TotNumFormsInSlot + 1 slots, starting at 0. Slots 1 to 3
        ' are the ones passed to BringForewardChangesToDraw.
        Dim PreviousSlotNum(M12.sp_TotNumFormsInSlot) As String
        Dim MsgText As String


        'SET DEFAULT VARAIBLE VALUES
        MsgText = "Use National Flags"


        'CHECK IF A PARENT OR CHILD FORM DICTATES IF THIS PROCEDURE CAN BE INITIATED
        If M4.PreFormsClosed(1) Then
            M4.PreFormsClosedMsg()
            ' Forcing Cancel skips every later step except the snapshot and the refocus. In this
            ' routine it also reverts the check box.
            UserResponce = Windows.Forms.DialogResult.Cancel
        Else

        End If


        'IF THE PROCEDURE CAN BE RUN THEN CHECK IF ANY OPEN DRAW FORMS NEED TO BE UPDATED AND IF DATA NEEDS TO BE SAVED 
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then
            'FIRST CHECK IF OTHER FORMS NEED TO BE UPDATED

            If PteFormClosed = False AndAlso FormsOpened = False Then

                'CHECK IF CHANGES HAVE BEEN MADE THAT NEED SAVING.
                If M12.spDisSaveMsg1 = True Then
                    'Save Message Disabled
                    UserResponce = System.Windows.Forms.DialogResult.OK
                Else
                    'Save Message Enabled Display Save Dialog Form
                    Dim UserSuppress(0) As Boolean
                    ' A one-element array is passed so the dialog can report the suppress choice
                    ' through element 0, which is read after ShowDialog returns.
                    Dim CurrentData As New frm_SaveConfirm2(Me.Name, "N/A", MsgText, UserSuppress)
                    UserResponce = CurrentData.ShowDialog()
                    ' A form shown with ShowDialog is not disposed when it closes, so it is
                    ' disposed here once its result has been read.
                    CurrentData.Dispose()
                    'Save users choice to suppress future validation InfoBoxs
                    If UserSuppress(0) = True Then
                        ' Once set, all the routines that test spDisSaveMsg1 skip the dialog and
                        ' treat the answer as OK.
                        M12.spDisSaveMsg1 = True
                    End If
                End If

            End If
        End If


        ' Only OK goes on to change and save data. When the save message is suppressed, OK is
        ' assumed without showing a dialog.
        If UserResponce = Windows.Forms.DialogResult.OK Then
            'PROCEED WITH DRAW

            If newValue = True Then 'If value is changing to True then...

                'Set Logic Flag to indicate National flags will be used
                Comp.UseNationalFlags = True

                'Label and textbox for 1 flag set to visable
                lbl2_NationalFlag.Visible = True
                ' Member 1 controls are shown for every competition type.
                tbox2_NationalFlag(1).Visible = True
                pbox2_NationalFlag(1).Visible = True

                'If Pair then display Label and textbox for 2 flags set to visable
                If Comp.Type = "Pair" Then tbox2_NationalFlag(2).Visible = True : pbox2_NationalFlag(2).Visible = True

                'If Team then display the button to attach flags automatically
                If Comp.Type = "Team" Then btn_AttachFlagsAutomatically.Visible = True

                'Button to attach a flag manually set to visable
                btn_AttachFlagManually.Visible = True

                'Set Flag for testing if any flags have been assigned.
                Dim NoFlags As Boolean = True

                'Check if any flags exist 
                For Each UnitId In Comp.AllUnitIDs
                    ' Only member 1 is tested, so a pair with a flag on member 2 alone counts as
                    ' having no flags.
                    If String.IsNullOrEmpty(Comp.Nationality(UnitId, 1)) = False Then NoFlags = False
                Next

                'If flags exist check if the user want to delete them.
                If NoFlags = False Then

                    'Set message title
                    Dim msgtitle As String = "Delete Existing Flags"

                    'Set first line of message with facts
                    Dim line1 As String = "some or all of the teams have been previously allocated a national flag." & vbCrLf & vbCrLf

                    'Set second line of message with action options
                    Dim line2 = "delete all national flags before allocating new ones?"

                    'If user wants to delete all national flags
                    If MessageBox.Show(line1 & line2, msgtitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                        Select Case Comp.Type

                            'If Individual then
                            Case "Ind"
                                Comp.ClearDict("Nationality")

                                'If Pair then
                            Case "Pair"
                                Comp.ClearDict("Nationality")

                                'If Team then
                            Case "Team"
                                Comp.ClearDict("Nationality")

                        End Select

                        'Show the displayed participant without flags
                        PopulateIndPairTeam(Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1))

                    End If

                End If

            ElseIf newValue = False Then 'If value is changing to False then...

                'Set Logic Flag to indicate National flags will not be used
                Comp.UseNationalFlags = False

                'Label and textbox for 1 flag set to invisable
                lbl2_NationalFlag.Visible = False
                ' Both buttons are hidden whatever the type, although the automatic button is
                ' shown only for Team.
                tbox2_NationalFlag(1).Visible = False
                pbox2_NationalFlag(1).Visible = False

                'If Pair then display Label and textbox for 2 flags sets to invisable
                If Comp.Type = "Pair" Then tbox2_NationalFlag(2).Visible = False : pbox2_NationalFlag(2).Visible = False

                'Button to attach flags automatically set to invisable
                btn_AttachFlagsAutomatically.Visible = False

                'Button to attach a flag manually set to invisable
                btn_AttachFlagManually.Visible = False

            End If



            'BRING FORWARD CHANGES TO VARIOUS FORMS THAT HAVE BEEN UPDATED
            'Bring forward change to Drawing
            If LadderSaveFlag AndAlso LadderFormOpen Then BringForewardChangesToDraw(PreviousSlotNum(1), PreviousSlotNum(2), PreviousSlotNum(3))
            'Bring forward change to Source Definitions
            If SourceSaveFlag AndAlso SourceFormOpen Then BringForewardChangesToOSS()

            'VERIFY FILE SYSTEM AND UPDATE STATUS

            VerifyData()

            'SAVE DATA
            M3.WriteCompFile(M12.sp_CompFileName)

            M11.F0.UpdateMainMenuItems9()

        ElseIf UserResponce = Windows.Forms.DialogResult.Cancel Then
            ' Cancelling puts the check box back to the state it had before the request, without
            ' raising CheckedChanged, which would run this routine again.
            ' Comp.UseNationalFlags was not touched on this path, so the two stay in step.
            RemoveHandler chbox_UseNationality.CheckedChanged, AddressOf chbox_UseNationality_CheckedChanged
            chbox_UseNationality.Checked = Not newValue
            AddHandler chbox_UseNationality.CheckedChanged, AddressOf chbox_UseNationality_CheckedChanged

        Else
            ' Any result other than OK or Cancel saves nothing and only reports the numeric
            ' DialogResult. The snapshot and refocus below still run.
            MsgBox("Internal Error! Invalid UserResponce in <" & MsgText & ">" & vbCrLf & _
                   vbCrLf & "UserResponce = " & CType(UserResponce, Integer))
        End If


        'CREATE A SNAPSHOT OF FORM
        DumpSnapShotFormInfo("AttachFlagToAll")
        ' The snapshot runs after every outcome, including Cancel and the internal-error branch.
        DumpNewUserInputControlInfoTPI("AFTER")

        'REFOCUS FORM
        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()

    End Sub

    Private Sub chbox_UseNationality_MouseClick(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub chbox_UseNationality_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chbox_UseNationality.KeyDown

    End Sub

    Private Sub ProcessUserInputAttachFlags_OLD(ByVal newValue As Boolean)
        '------------------------------------------------------------------------------------------------
        'This routine switches the use of National Flags on or off.
        '   1) It first displays a save confirmation message unless it has been suppressed
        '   2) Then shows or hides the National Flag controls and asks if existing flags should be deleted
        '------------------------------------------------------------------------------------------------


        'DESCRIPTION OF VARIABLE USE:
        'UserResponce - The User's response to Save Warning Message:
        'SaveMsgSuppress - The user has suppressed the Save Warning Message
        'FormsClosed - True if the Sub has closed OR false if it has not been closed.
        'PteFormClosed - Logic value indicating if the Sub has the potential to close one or more forms.
        'FormsOpened - Logic value indicating if a Sub has opened one or more forms. If it has the FormsOpend = True. Otherwise if FormsOpened = False
        'GrandPrixSaveFlag - Logic value indicating if Grand Prix data has been changed requiring a save.
        'GrandPrixFormOpen - Logic value indicating if the Grand Prix Form is open waiting for a save.
        'LadderSaveFlag - Logic value indicating if Grand Prix data has been changed requiring a save.
        'LadderFormOpen - Logic value indicating if the Grand Prix Form is open waiting for a save.
        'SourceSaveFlag - Logic value indicating if Grand Prix data has been changed requiring a save.
        'SourceFormOpen - Logic value indicating if the Grand Prix Form is open waiting for a save.
        'PreviousSlotNum - The pervious slot number before any save


        'DECLARE GENERAL PURPOSE VARAIBLES
        Dim UserResponce As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None
        Dim PteFormClosed As Boolean
        Dim FormsOpened As Boolean
        Dim GrandPrixSaveFlag As Boolean
        Dim GrandPrixFormOpen As Boolean
        Dim LadderSaveFlag As Boolean
        Dim LadderFormOpen As Boolean
        Dim SourceSaveFlag As Boolean
        Dim SourceFormOpen As Boolean
        Dim PreviousSlotNum(M12.sp_TotNumFormsInSlot) As String
        Dim MsgText As String


        'SET DEFAULT VARAIBLE VALUES
        MsgText = "Use National Flags"
        ' Slots 1 to 3 start as empty strings rather than Nothing.
        PreviousSlotNum(1) = ""
        PreviousSlotNum(2) = ""
        PreviousSlotNum(3) = ""


        'CHECK IF A PARENT OR CHILD FORM DICTATES IF THIS PROCEDURE CAN BE INITIATED
        If M4.PreFormsClosed(1) Then
            M4.PreFormsClosedMsg()
            UserResponce = Windows.Forms.DialogResult.Cancel
        Else

        End If


        'IF THE PROCEDURE CAN BE RUN THEN CHECK IF ANY OPEN DRAW FORMS NEED TO BE UPDATED AND IF DATA NEEDS TO BE SAVED 
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then
            'FIRST CHECK IF OTHER FORMS NEED TO BE UPDATED

            If PteFormClosed = False AndAlso FormsOpened = False Then

                'CHECK IF CHANGES HAVE BEEN MADE THAT NEED SAVING.
                If M12.spDisSaveMsg1 = True Then
                    'Save Message Disabled
                    UserResponce = System.Windows.Forms.DialogResult.OK
                Else
                    'Save Message Enabled Display Save Dialog Form
                    Dim UserSuppress(0) As Boolean
                    Dim CurrentData As New frm_SaveConfirm2(Me.Name, "N/A", MsgText, UserSuppress)
                    UserResponce = CurrentData.ShowDialog()
                    CurrentData.Dispose()
                    'Save users choice to suppress future validation InfoBoxs
                    If UserSuppress(0) = True Then
                        M12.spDisSaveMsg1 = True
                    End If
                End If

            End If
        End If


        If UserResponce = Windows.Forms.DialogResult.OK Then
            'PROCEED WITH DRAW

            If newValue = True Then 'If value is changing to True then...

                'Set Logic Flag to indicate National flags will be used
                Comp.UseNationalFlags = True

                'Label and textbox for 1 flag set to visable
                lbl2_NationalFlag.Visible = True
                tbox2_NationalFlag(1).Visible = True
                pbox2_NationalFlag(1).Visible = True

                'If Pair then display Label and textbox for 2 flags set to visable
                If Comp.Type = "Pair" Then tbox2_NationalFlag(2).Visible = True : pbox2_NationalFlag(2).Visible = True

                'If Team then display the button to attach flags automatically
                If Comp.Type = "Team" Then btn_AttachFlagsAutomatically.Visible = True

                'Button to attach a flag manually set to visable
                btn_AttachFlagManually.Visible = True

                'Set Flag for testing if any flags have been assigned.
                Dim NoFlags As Boolean = True

                'Check if any flags exist
                For Each UnitId In Comp.AllUnitIDs
                    If String.IsNullOrEmpty(Comp.Nationality(UnitId, 1)) = False Then NoFlags = False
                Next

                'If flags exist check if the user want to delete them.
                If NoFlags = False Then

                    'Set message title
                    Dim msgtitle As String = "Delete Existing Flags"

                    'Set first line of message with facts
                    Dim line1 As String = "some or all of the teams have been previously allocated a national flag." & vbCrLf & vbCrLf

                    'Set second line of message with action options
                    Dim line2 = "delete all national flags before allocating new ones?"

                    'If user wants to delete all national flags
                    If MessageBox.Show(line1 & line2, msgtitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                        Select Case Comp.Type

                            'If Individual then
                            Case "Ind"

                                'If Pair then
                            Case "Pair"

                                'If Team then
                            Case "Team"

                        End Select

                    End If

                End If

            ElseIf newValue = False Then 'If value is changing to False then...

                'Set Logic Flag to indicate National flags will not be used
                Comp.UseNationalFlags = False

                'Label and textbox for 1 flag set to invisable
                lbl2_NationalFlag.Visible = False
                tbox2_NationalFlag(1).Visible = False
                pbox2_NationalFlag(1).Visible = False


                'If Pair then display Label and textbox for 2 flags sets to invisable
                If Comp.Type = "Pair" Then tbox2_NationalFlag(2).Visible = False : pbox2_NationalFlag(2).Visible = False

                'Button to attach flags automatically set to invisable
                btn_AttachFlagsAutomatically.Visible = False

                'Button to attach a flag manually set to invisable
                btn_AttachFlagManually.Visible = False
            End If


            'BRING FORWARD CHANGES TO VARIOUS FORMS THAT HAVE BEEN UPDATED

            'Bring forward change to Drawing
            If LadderSaveFlag AndAlso LadderFormOpen Then BringForewardChangesToDraw(PreviousSlotNum(1), PreviousSlotNum(2), PreviousSlotNum(3))
            'Bring forward change to Source Definitions
            If SourceSaveFlag AndAlso SourceFormOpen Then BringForewardChangesToOSS()


            'VERIFY FILE SYSTEM AND UPDATE STATUS

            VerifyData()

            'SAVE DATA
            M3.WriteCompFile(M12.sp_CompFileName)

            M11.F0.UpdateMainMenuItems9()

        ElseIf UserResponce = Windows.Forms.DialogResult.Cancel Then
            chbox_UseNationality.Checked = Not newValue

        Else
            MsgBox("Internal Error! Invalid UserResponce in <" & MsgText & ">" & vbCrLf & _
                   vbCrLf & "UserResponce = " & CType(UserResponce, Integer))
        End If


        'CREATE A SNAPSHOT OF FORM
        DumpSnapShotFormInfo("AttachFlagToAll")
        DumpNewUserInputControlInfoTPI("AFTER")

        'REFOCUS FORM
        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()

    End Sub

    Private Sub chbox_UseNationality_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chbox_UseNationality.MouseClick

    End Sub

    Private Sub btn_AttachFlagsAutomatically_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AttachFlagsAutomatically.Click

        '------------------------------------------------------------------------------------------------
        'This routine automatically attaches National Flags to the Teams.
        '   1) It first displays a save confirmation message unless it has been suppressed
        '   2) Then asks if existing flags should be overwritten and assigns the flags whose names match the team names
        '------------------------------------------------------------------------------------------------


        'DESCRIPTION OF VARIABLE USE:
        'UserResponce - The User's response to Save Warning Message:
        'SaveMsgSuppress - The user has suppressed the Save Warning Message
        'FormsClosed - True if the Sub has closed OR false if it has not been closed.
        'PteFormClosed - Logic value indicating if the Sub has the potential to close one or more forms.
        'FormsOpened - Logic value indicating if a Sub has opened one or more forms. If it has the FormsOpend = True. Otherwise if FormsOpened = False
        'GrandPrixSaveFlag - Logic value indicating if Grand Prix data has been changed requiring a save.
        'GrandPrixFormOpen - Logic value indicating if the Grand Prix Form is open waiting for a save.
        'LadderSaveFlag - Logic value indicating if Grand Prix data has been changed requiring a save.
        'LadderFormOpen - Logic value indicating if the Grand Prix Form is open waiting for a save.
        'SourceSaveFlag - Logic value indicating if Grand Prix data has been changed requiring a save.
        'SourceFormOpen - Logic value indicating if the Grand Prix Form is open waiting for a save.
        'PreviousSlotNum - The pervious slot number before any save


        'DECLARE GENERAL PURPOSE VARAIBLES
        Dim UserResponce As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None
        Dim UserResponceFlag As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None
        Dim PteFormClosed As Boolean
        Dim FormsOpened As Boolean
        Dim GrandPrixSaveFlag As Boolean
        Dim GrandPrixFormOpen As Boolean
        Dim LadderSaveFlag As Boolean
        Dim LadderFormOpen As Boolean
        Dim SourceSaveFlag As Boolean
        Dim SourceFormOpen As Boolean
        ' Slots 1 to 3 are written below when FormIsSaved(4) is True, so sp_TotNumFormsInSlot must
        ' be at least 3.
        Dim PreviousSlotNum(M12.sp_TotNumFormsInSlot) As String
        Dim MsgText As String


        'SET DEFAULT VARAIBLE VALUES
        MsgText = "Automatically attach National Flags"


        'CHECK IF A PARENT OR CHILD FORM DICTATES IF THIS PROCEDURE CAN BE INITIATED
        If M4.PreFormsClosed(1) Then
            M4.PreFormsClosedMsg()
            UserResponce = Windows.Forms.DialogResult.Cancel
        Else

            '------------------------------------------------------------------------------------------------
            'THIS TEST NEEDS TO SEE IF A PCD IS UPDATED FOR THIS PRC
            If Comp.FormIsSaved(4) = True Then
                ' Slot 1 carries "AddFlags" and slots 2 and 3 are blank. These become the three
                ' arguments of BringForewardChangesToDraw.
                PreviousSlotNum(1) = "AddFlags"
                PreviousSlotNum(2) = ""
                PreviousSlotNum(3) = ""
            End If
            If Comp.FormIsSaved(6) = True Then
            End If
            '------------------------------------------------------------------------------------------------

        End If


        'IF THE PROCEDURE CAN BE RUN THEN CHECK IF ANY OPEN DRAW FORMS NEED TO BE UPDATED AND IF DATA NEEDS TO BE SAVED 
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then
            'FIRST CHECK IF OTHER FORMS NEED TO BE UPDATED

            If PteFormClosed = False AndAlso FormsOpened = False Then

                'CHECK IF CHANGES HAVE BEEN MADE THAT NEED SAVING.
                If M12.spDisSaveMsg1 = True Then
                    'Save Message Disabled
                    UserResponce = System.Windows.Forms.DialogResult.OK
                Else
                    'Save Message Enabled Display Save Dialog Form
                    Dim UserSuppress(0) As Boolean
                    Dim CurrentData As New frm_SaveConfirm2(Me.Name, "N/A", MsgText, UserSuppress)
                    UserResponce = CurrentData.ShowDialog()
                    CurrentData.Dispose()
                    'Save users choice to suppress future validation InfoBoxs
                    If UserSuppress(0) = True Then
                        M12.spDisSaveMsg1 = True
                    End If
                End If

            End If
        End If


        ' Flags are assigned only in Team competitions. For other types the data is still verified
        ' and saved.
        If UserResponce = Windows.Forms.DialogResult.OK Then
            'PROCEED WITH DRAW


            If Comp.Type = "Team" Then


                'BUILD DIRECTORY TREE
                Dim FlagDirectory() As String
                ' Holds full paths of the files directly in the flags folder, with subfolders not
                ' searched. Directory.GetFiles throws if the folder does not exist.
                FlagDirectory = Directory.GetFiles(M12.spNationalFlagsFolder)


                'STEP THROUGH TEAMS AND DELETE EXISTING FLAGS IF REQUIRED
                Dim TeamName As String = Nothing
                Dim NoFlags As Boolean = True
                Dim d2 As Integer = 1
                'Check if any flags exist 
                For Each UnitId In Comp.AllUnitIDs
                    ' Only member 1 is tested. If no team has a flag, the user is not asked and
                    ' every team is matched.
                    If String.IsNullOrEmpty(Comp.Nationality(UnitId, 1)) = False Then NoFlags = False
                    d2 += 1
                Next
                'If flags exist check if the user want to delete them.
                If NoFlags = False Then

                    'Set message title
                    Dim msgtitle As String = "Overwrite Existing Flags"

                    'Set first line of message with facts
                    Dim line1 As String = "This is a Team competition and new flags will be automatically assigned if the team names are identical to the official nation names." & vbCrLf & vbCrLf

                    'Set second line of message with action options
                    Dim line2 = "Automatically overwrite existing national flags?"

                    'User response
                    UserResponceFlag = MessageBox.Show(line1 & line2, msgtitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

                Else
                    ' With no existing flags there is nothing to overwrite, so this behaves as a
                    ' Yes.
                    UserResponceFlag = Windows.Forms.DialogResult.Yes

                End If


                'ATTACH FLAGS
                Dim NewStr As String = ""
                ' d1 is the 1-based position in Comp.AllUnitIDs order. Each unmatched team adds an
                ' entry such as "3) Wales, ". The trailing ", " is cut off with LSet before
                ' display, so "1) A, 3) C, " (12 characters) becomes "1) A, 3) C".
                Dim d1 As Integer = 1
                For Each u2 In Comp.AllUnitIDs

                    'Get team name
                    TeamName = Comp.UnitName(u2)

                    'Try and find the flags for each team name
                    If UserResponceFlag = Windows.Forms.DialogResult.Yes Or _
                    UserResponceFlag = Windows.Forms.DialogResult.No AndAlso String.IsNullOrEmpty(Comp.Nationality(u2, 1)) = True Then
                        ' The If above reads as Yes Or (No AndAlso no flag yet), because AndAlso
                        ' binds tighter than Or. On Yes every team is matched again; on No only
                        ' teams with an empty member 1 nationality are matched. A team with no
                        ' matching file keeps whatever flag it already had, even after a Yes.
                        For Each F As String In FlagDirectory
                            ' Matching ignores case and the file extension, and the team name has
                            ' its spaces turned into underscores first, as the flag files are named.
                            ' For example, team "New Zealand" matches "New_Zealand.png". The first
                            ' match in GetFiles order wins.
                            If Path.GetFileNameWithoutExtension(F).ToLower = Replace(TeamName, " ", "_").ToLower Then
                                ' Stores the file name as it appears in the folder, case included,
                                ' with underscores turned into spaces, as the manual route does.
                                Comp.Nationality(u2, 1) = Replace(Path.GetFileNameWithoutExtension(F), "_", " ")
                                Exit For
                            End If
                        Next
                    End If

                    'List teams that were not assigned a flag
                    If Comp.Nationality(u2, 1) = "" Then _
                    NewStr &= d1 & ") " & TeamName & ", "

                    'Increment variable
                    d1 += 1

                Next

                ' Redisplays the current TPI so its flag box shows any flag assigned above.
                PopulateIndPairTeam(Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1))


                'Display Messagebox when complete

                If NewStr = "" Then

                    'Set message title
                    Dim msgtitle As String = "All Teams were assigned a Flag"

                    'Set first line of message with facts
                    Dim line1 As String = "All the Teams where automatically assigned a National Flag." & vbCrLf & vbCrLf

                    'Set second line of message with action options
                    Dim line2 = "However, you should step through all the Teams to ensure they all have been assigned the correct National Flag."

                    'User response
                    MessageBox.Show(line1 & line2, msgtitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

                Else

                    'Set message title
                    Dim msgtitle As String = "Some Teams where not assigned a Flag"

                    'Set first line of message with facts
                    Dim line1 As String = "The following Participants where not automatically assigned a National Flag." & vbCrLf & vbCrLf

                    'Set second line of message with action options
                    Dim line2 = LSet(NewStr, Len(NewStr) - 2) & vbCrLf & vbCrLf

                    'User response
                    Dim line3 = "Please step through these Partisipants and use the button labelled 'Attach Flag Manually' to ensure all Participants are assigned a National Flag."

                    'User response
                    MessageBox.Show(line1 & line2 & line3, msgtitle, MessageBoxButtons.OK, MessageBoxIcon.Information)


                End If

            End If


            'BRING FORWARD CHANGES TO VARIOUS FORMS THAT HAVE BEEN UPDATED

            'Bring forward change to Drawing
            If GrandPrixSaveFlag AndAlso GrandPrixFormOpen Then BringForewardChangesToDraw(PreviousSlotNum(1), PreviousSlotNum(2), PreviousSlotNum(3))
            'Bring forward change to Source Definitions
            If SourceSaveFlag AndAlso SourceFormOpen Then BringForewardChangesToOSS()


            'VERIFY FILE SYSTEM AND UPDATE STATUS
            VerifyData()


            'SAVE DATA
            M3.WriteCompFile(M12.sp_CompFileName)
            M11.F0.UpdateMainMenuItems9()


        ElseIf UserResponce = Windows.Forms.DialogResult.Cancel Then


        Else
            ' Any result other than OK or Cancel saves nothing. The snapshot and refocus still
            ' run.
            MsgBox("Internal Error! Invalid UserResponce in <" & MsgText & ">" & vbCrLf & _
                   vbCrLf & "UserResponce = " & CType(UserResponce, Integer))
        End If


        'CREATE A SNAPSHOT OF FORM
        DumpSnapShotFormInfo("AttachFlagToAll")
        DumpNewUserInputControlInfoTPI("AFTER")

        'REFOCUS FORM
        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()

    End Sub

    Private Sub btn_AttachFlagManually_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AttachFlagManually.Click
        ' 0 means no particular flag box was used. For a pair the user is then asked which member
        ' receives the flag.
        ProcessUserInputAttachFlagManually(0)
    End Sub

    Public Sub CommonHandler_tbox_Nationality_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If M4.PreFormsClosed(1) Then
            M4.PreFormsClosedMsg()
        Else
            ' Each flag text box is named with its member index, "1" or "2". CInt throws if a box
            ' has a non-numeric name.
            Dim tbId As Integer = CInt(CType(sender, TextBox).Name)
            ProcessUserInputAttachFlagManually(tbId)
        End If

    End Sub

    Public Sub CommonHandler_tbox_Nationality_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If M4.PreFormsClosed(1) Then
            M4.PreFormsClosedMsg()
            e.KeyChar = ""
        Else
            ' Same naming rule as the MouseDown handler: the box name is the member index.
            Dim tbId As Integer = CInt(CType(sender, TextBox).Name)
            ProcessUserInputAttachFlagManually(tbId)
        End If

    End Sub

    ''' <summary>
    ''' cX is 0 from the button, or 1 or 2 from a flag text box. It matters only for pairs.
    ''' </summary>
    Private Sub ProcessUserInputAttachFlagManually(ByVal cX As Integer)

        '------------------------------------------------------------------------------------------------
        'This procedure attaches a national flag to a participant when done manually.
        '   1) It first presents the form where the user selects a National Flag
        '   2) Then attaches the selected flag to the currently displayed participant
        '------------------------------------------------------------------------------------------------


        'DESCRIPTION OF VARIABLE USE:
        'UserResponce - The User's response to Save Warning Message:
        'SaveMsgSuppress - The user has suppressed the Save Warning Message
        'FormsClosed - True if the Sub has closed OR false if it has not been closed.
        'closeRace - passed to ReleaseOpenForms1: True closes the Race form.
        'closeTpi - passed to ReleaseOpenForms1: True closes the TPI form.
        'GrandPrixSaveFlag - Logic value indicating if Grand Prix data has been changed requiring a save.
        'GrandPrixFormOpen - Logic value indicating if the Grand Prix Form is open waiting for a save.
        'closeFinals - passed to ReleaseOpenForms1: True closes the Finals form.
        'LadderFormOpen - Logic value indicating if the Grand Prix Form is open waiting for a save.
        'closeOss - passed to ReleaseOpenForms1: True closes the OSS form.
        'SourceFormOpen - Logic value indicating if the Grand Prix Form is open waiting for a save.
        'PreviousSlotNum - The pervious slot number before any save
        'closeSigns - passed to ReleaseOpenForms1: True closes the Signs form.
        'closeWorkers - passed to ReleaseOpenForms1: True closes the AP and AR worker forms.
        'closeTimeArena - passed to ReleaseOpenForms1: True closes the TimeArena form.


        'DECLARE GENERAL PURPOSE VARAIBLES
        Dim UserResponce As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None
        Dim closeRace As Boolean
        Dim closeTpi As Boolean
        Dim GrandPrixSaveFlag As Boolean
        Dim GrandPrixFormOpen As Boolean
        Dim closeFinals As Boolean
        Dim LadderFormOpen As Boolean
        Dim closeOss As Boolean
        Dim SourceFormOpen As Boolean
        Dim closeSigns As Boolean
        Dim closeWorkers As Boolean
        Dim closeTimeArena As Boolean
        Dim PreviousSlotNum(M12.sp_TotNumFormsInSlot) As String
        Dim MsgText As String
        Dim Flag As String


        'SET DEFAULT VARAIBLE VALUES
        MsgText = "Manually Attach 1 National Flag"
        Flag = Nothing


        'CHECK IF A PARENT OR CHILD FORM DICTATES IF THIS PROCEDURE CAN BE INITIATED
        If M4.PreFormsClosed(1) Then
            M4.PreFormsClosedMsg()
            UserResponce = Windows.Forms.DialogResult.Cancel
        End If


        'SELECT A NATIONAL FLAG
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then
            Dim CurrentData As New frm_Flags
            UserResponce = CurrentData.ShowDialog()
            ' The selected flag name is taken from AccessibleName before the dialog is disposed.
            Flag = CurrentData.AccessibleName
            CurrentData.Dispose()
        End If


        'BEFORE VERIFYING AND SAVING DATA, CHECK IF ANY OTHER APPLICAPLE FORMS NEED TO BE BOUGHT FORWARD
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then


            '..no flags to bring forward


            If Comp.FormIsSaved(14) = True Then
                PreviousSlotNum(1) = "AddFlags"
            End If


        End If


        'CHECK IF THE USER WANTS TO MAKE CHANGES OR CANCEL THE PROCEDURE
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then
            If GrandPrixSaveFlag = True Then
                Dim CurrentData As New frm_SaveConfirm1a(Me.Name, GrandPrixSaveFlag, False, False, False, False, PreviousSlotNum)
                UserResponce = CurrentData.ShowDialog()
                CurrentData.Dispose()
            End If
        End If


        'UPDATE PARTICIPANTS WITH FLAGS
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then

            ' The participant is always the currently displayed TPI. cX only chooses which pair
            ' member receives the flag.
            Dim IntUnitId = Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1)

            Try

                'UPDATE THE RESULTS
                Select Case Comp.Type
                    Case "Ind"

                        ' Underscores in the chosen flag name become spaces before storing, so
                        ' "United_Kingdom" is saved as "United Kingdom", as the automatic route
                        ' does.
                        Comp.Nationality(IntUnitId, 1) = Replace(Flag, "_", " ")
                        PopulateIndPairTeam(IntUnitId)

                    Case "Pair"

                        Dim tbObjName As String
                        Dim frmNationalFlag As New frm_03TPIb
                        If cX = 0 Then
                            ' With cX = 0 the user picks the member in frm_03TPIb, whose
                            ' AccessibleName comes back as "B" for both, or "1" or "2". Any other
                            ' value leaves both nationalities unchanged.
                            frmNationalFlag.ShowDialog()
                            tbObjName = frmNationalFlag.AccessibleName
                        Else
                            ' The Integer is converted implicitly to the string "1" or "2", so it
                            ' can be compared with the answers frm_03TPIb gives.
                            tbObjName = cX
                        End If

                        If tbObjName = "B" Then
                            Comp.Nationality(IntUnitId, 1) = Replace(Flag, "_", " ")
                            Comp.Nationality(IntUnitId, 2) = Replace(Flag, "_", " ")
                        ElseIf tbObjName = "1" Then
                            Comp.Nationality(IntUnitId, 1) = Replace(Flag, "_", " ")
                        ElseIf tbObjName = "2" Then
                            Comp.Nationality(IntUnitId, 2) = Replace(Flag, "_", " ")
                        End If

                        ' Disposed on both paths, including when the form was created but never
                        ' shown.
                        frmNationalFlag.Dispose()

                        PopulateIndPairTeam(IntUnitId)

                    Case "Team"

                        Comp.Nationality(IntUnitId, 1) = Replace(Flag, "_", " ")
                        PopulateIndPairTeam(IntUnitId)

                End Select


            Catch ex As Exception
                ' An exception leaves the nationalities as they were at that point. The message
                ' appears only in auto-test mode, and the verify and save steps below still run.
                If M12.tpAutoTest = True Then MsgBox("Internal error in btn_AttachFlagManually_Click - Could not attach Flag.")

            End Try

        End If


        If UserResponce <> Windows.Forms.DialogResult.Cancel Then

            'FLAGS WERE CHANGED (NO NEED TO CHECK IF A FLAG ALREADY EXISTS)

            'RELEASE WINDOWS CLOSED BY this ROUTINE
            M4x.ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, GrandPrixSaveFlag, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)

            'RELEASE WINDOWS THAT THIS ROUTINE OPENED
            '..no Forms to open


            'BRING FORWARD CHANGES TO VARIOUS FORMS THAT HAVE BEEN UPDATED
            If GrandPrixSaveFlag = True AndAlso GrandPrixFormOpen = True Then BringForewardChangesToGrandPrix(PreviousSlotNum(2))


            'VERIFY FILE SYSTEM AND UPDATE STATUS
            VerifyData()


            'SAVE DATA
            M3.WriteCompFile(M12.sp_CompFileName)
            M11.F0.UpdateMainMenuItems9()


        ElseIf UserResponce = Windows.Forms.DialogResult.Cancel Then


        End If


        'CREATE A SNAPSHOT OF FORM
        DumpSnapShotFormInfo("Attach1Flag")
        DumpNewUserInputControlInfoTPI("AFTER")

        'REFOCUS FORM
        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()

    End Sub

    Private Sub ProcessUserInputAttachFlagManually_OLD(ByVal cX As Integer)

        '------------------------------------------------------------------------------------------------
        'This procedure attaches a national flag to a participant when done manually.
        '------------------------------------------------------------------------------------------------

    End Sub

    Private Sub Handler_btn_TpiNum_MouseClick(ByVal sender As Object, ByVal e As EventArgs)
        'Change current focus if it was not already changed
        'When you click on this button but you are over another button the event lose focus is not captured 
        'so the lblCurrentFocus is not changed and is still pointing to the previouly selected empty box.

        'UPDATE TEST FILE
        If M12.tpAutoTest = True Then
            ' True opens the log in append mode. Using closes the file even if WriteLine throws.
            Using sw As StreamWriter = New StreamWriter("D:\AutoTestTemp\LogCodeFlow.txt", True)
                sw.WriteLine("Executing Event: CommonHandler_tbox_SubData_MouseDown")
            End Using
        End If

        Me.Refresh()
    End Sub

    Private Sub Handler_btn_TpiNum_RightClick(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        '------------------------------------------------------------------------------------------------
        'Moves the TPI whose number button was right-clicked.
        '------------------------------------------------------------------------------------------------

        'UPDATE TEST FILE
        If M12.tpAutoTest = True Then
            ' Written only in auto-test mode, and appended to the same log as the other handlers.
            Using sw As StreamWriter = New StreamWriter("D:\AutoTestTemp\LogCodeFlow.txt", True)
                sw.WriteLine("Executing Event: Handler_btn_TpiNum_RightClick")
            End Using
        End If

        'IF RIGHT BUTTON PRESSED
        If e.Button = System.Windows.Forms.MouseButtons.Right Then

            'GET BUTTON ID NUM
            Dim t1 As Integer
            ' Each number button is named with its TPI index, which is also its index in
            ' btn_TpiNum.
            t1 = CInt(CType(Sender, Button).Name)

            'CHANGE FOCUS TO THE CLICK BUTTON
            btn_TpiNum(t1).Focus()
            ' Focus is moved to the clicked button first, so the move acts on the TPI the user
            ' right-clicked.
            ProcessUserInputMoveTPI(t1)
        End If

    End Sub

    Private Sub Handler_btn_TpiNum_KeyDown(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' PageDown moves focus from a number button to the unit name box.
        If e.KeyCode = Keys.PageDown Then
            tbox2_UnitName.Focus()
        End If
    End Sub

    Private Sub ProcessUserInputMoveTPI(ByVal cX As Integer)

        '------------------------------------------------------------------------------------------------
        'This procedure allows the user to move a tpi.
        '   1) It first presents the form where the user selects the new position
        '   2) Then moves the tpi and saves the data
        '------------------------------------------------------------------------------------------------


        'DESCRIPTION OF VARIABLE USE:
        'UserResponce - The User's response to Save Warning Message:
        'SaveMsgSuppress - The user has suppressed the Save Warning Message
        'FormsClosed - True if the Sub has closed OR false if it has not been closed.
        'closeRace - passed to ReleaseOpenForms1: True closes the Race form.
        'closeTpi - passed to ReleaseOpenForms1: True closes the TPI form.
        'GrandPrixSaveFlag - Logic value indicating if Grand Prix data has been changed requiring a save.
        'GrandPrixFormOpen - Logic value indicating if the Grand Prix Form is open waiting for a save.
        'closeFinals - passed to ReleaseOpenForms1: True closes the Finals form.
        'LadderFormOpen - Logic value indicating if the Grand Prix Form is open waiting for a save.
        'closeOss - passed to ReleaseOpenForms1: True closes the OSS form.
        'SourceFormOpen - Logic value indicating if the Grand Prix Form is open waiting for a save.
        'PreviousSlotNum - The pervious slot number before any save
        'closeSigns - passed to ReleaseOpenForms1: True closes the Signs form.
        'closeWorkers - passed to ReleaseOpenForms1: True closes the AP and AR worker forms.
        'closeTimeArena - passed to ReleaseOpenForms1: True closes the TimeArena form.


        'DECLARE GENERAL PURPOSE VARAIBLES
        Dim UserResponce As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None
        Dim closeRace As Boolean
        Dim closeTpi As Boolean
        Dim GrandPrixSaveFlag As Boolean
        Dim GrandPrixFormOpen As Boolean
        Dim closeFinals As Boolean
        Dim LadderFormOpen As Boolean
        Dim closeOss As Boolean
        Dim SourceFormOpen As Boolean
        Dim closeSigns As Boolean
        Dim closeWorkers As Boolean
        Dim closeTimeArena As Boolean
        Dim PreviousSlotNum(M12.sp_TotNumFormsInSlot) As String
        ' This text labels the user activity entry recorded at the end, whatever the outcome.
        Dim MsgText As String = "Move a " & Comp.DisplayTypeSingel(False)
        ' The move dialog writes the new position into F1(1), which is read after the dialog
        ' closes.
        Dim F1(1) As Integer


        'SET DEFAULT VARAIBLE VALUES
        Dim tpiName As String
        Dim tpiNum As Integer
        Dim UnitId As Integer


        'CHECK IF A PARENT OR CHILD FORM DICTATES IF THIS PROCEDURE CAN BE INITIATED
        If M4.PreFormsClosed(1) Then
            M4.PreFormsClosedMsg()
            UserResponce = Windows.Forms.DialogResult.Cancel
        End If


        'OPEN FORM TO MOVE TPI
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then

            'Get values for frm_MoveTPI
            tpiName = Comp.UnitName(Comp.UnitIdFromIndex(cX, 1))
            tpiNum = cX
            ' The value passed as the fourth argument is the TPI count, despite the name UnitId.
            UnitId = Comp.TotNumTPIs

            'Open move form
            Dim CurrentData As New frm_MoveTPI(F1, tpiName, tpiNum, UnitId)
            UserResponce = CurrentData.ShowDialog()
            CurrentData.Dispose()

        End If


        'BEFORE VERIFYING AND SAVING DATA, CHECK IF ANY OTHER APPLICAPLE FORMS NEED TO BE BOUGHT FORWARD
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then

            If closeRace = False AndAlso closeTpi = False Then


                '------------------------------------------------------------------------------------------------
                'THIS TEST NEEDS TO SEE IF ANY PCD's THAT THIS PRC UPDATES IS OPEN
                If Comp.FormIsSaved(14) = True Then
                    ' Setting both flags makes the confirm dialog below appear when form 14 is
                    ' saved.
                    GrandPrixSaveFlag = True : GrandPrixFormOpen = True
                End If
                '------------------------------------------------------------------------------------------------


                'CHECK IF THE USER WANTS TO MAKE CHANGES OR CANCEL THE PROCEDURE
                If GrandPrixSaveFlag Then
                    Dim CurrentData As New frm_SaveConfirm1a(Me.Name, GrandPrixSaveFlag, False, False, False, False, PreviousSlotNum)
                    UserResponce = CurrentData.ShowDialog()
                    CurrentData.Dispose()
                End If

            End If

        End If


        If UserResponce <> Windows.Forms.DialogResult.Cancel Then

            If UserResponce = Windows.Forms.DialogResult.Cancel Then
                'DO NOTHING
            Else

                '------------------------------------------------------------------------------------------------
                Comp.MoveUnitId(cX, F1(1), 1)
                ' The display follows the moved TPI. For example, moving 3 to 7 sets this to 7,
                ' and the final focus goes to btn_TpiNum(7).
                lcCurrentlyDisplayedTPI = F1(1)
            End If

        End If


        If UserResponce <> Windows.Forms.DialogResult.Cancel Then

            'RELEASE WINDOWS CLOSED BY this ROUTINE
            M4x.ReleaseOpenForms1(Me.Name, 1, closeRace, closeTpi, GrandPrixSaveFlag, closeFinals, closeOss, closeSigns, closeWorkers, closeTimeArena)

            'RELEASE WINDOWS THAT THIS ROUTINE OPENED
            '..no Forms to open


            'VERIFY FILE SYSTEM AND UPDATE STATUS

            VerifyData()


            'SAVE DATA
            M3.WriteCompFile(M12.sp_CompFileName)
            M11.F0.UpdateMainMenuItems9()

        End If

        'Add new value to user activity string
        M3b.UA.AddNewUserActivity(MsgText, UserResponce)

        ' Runs after every outcome, including a cancelled move.
        VerifyUnitNamesIntegrity()

        'RESET FOCUS
        btn_TpiNum(lcCurrentlyDisplayedTPI).Focus()

    End Sub

    Private Sub ProcessUserInputMoveTPI_OLD(ByVal cX As Integer)

        '------------------------------------------------------------------------------------------------
        'This procedure allows the user to move a tpi.
        '------------------------------------------------------------------------------------------------

    End Sub

    Private Sub Handler_btn_TpiNum_LostFocus(ByVal Sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Handler_btn_TpiNum_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)

        'UPDATE TEST FILE
        If M12.tpAutoTest = True Then
            Using sw As StreamWriter = New StreamWriter("D:\AutoTestTemp\LogCodeFlow.txt", True)
                sw.WriteLine("Executing Event: Handler_btn_TpiNum_DoubleClick")
            End Using
        End If

    End Sub

    Public Sub Handler_tbox_Unit_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If M4.PreFormsClosed(1) Then
            M4.PreFormsClosedMsg()
        Else
            ' All execute flags are cleared first, so only the unit name box is marked when the
            ' rename runs.
            ResetAllExecuteCode2()
            tbox2_UnitName_ExecuteCode2 = True
            ProcessUserInputRenameTPI()
        End If

    End Sub

    Public Sub Handler_tbox_Unit_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If M4.PreFormsClosed(1) Then
            M4.PreFormsClosedMsg()
            e.KeyChar = ""
        Else
            ResetAllExecuteCode2()
            ' Same order as the MouseDown handler: reset first, then mark this box, then rename.
            tbox2_UnitName_ExecuteCode2 = True
            ProcessUserInputRenameTPI()
        End If

    End Sub

End Class
