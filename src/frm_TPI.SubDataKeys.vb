' Routes a keystroke in any of the form's sub-data text boxes to one ExecuteCode2 flag, chosen by
' the box's name. In auto-test mode it first appends a trace line to a log file, and then
' M4.PreFormsClosed(1) can veto the key. Otherwise it splits the box name into a field name and a
' row index, calls ResetAllExecuteCode2, and raises the flag for that field. Fields that repeat
' per row use array flags indexed by the row, while the others use single Boolean flags. These
' flags are state shared with the rest of the frm_TPI partial class.
Option Strict Off
Option Explicit On
Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form
#Region "Local Vars"
#End Region

    ''' <summary>
    ''' Shared KeyPress handler for the sub-data text boxes; apart from the veto below it leaves the
    ''' keystroke alone and only records which box is being edited.
    ''' </summary>
    Private Sub CommonHandler_tbox_SubData_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        If M12.tpAutoTest Then
            ' The True argument opens the log in append mode, so each keystroke adds one trace
            ' line.
            Using c As New System.IO.StreamWriter("D:\AutoTestTemp\LogCodeFlow.txt", True)
                c.WriteLine("Executing: CommonHandler_tbox_SubData_KeyPress")
            End Using
        End If
        If M4.PreFormsClosed(1) Then
            M4.PreFormsClosedMsg()
            ' Replacing the character with Chr(0) discards the keystroke, and the early exit
            ' leaves every ExecuteCode2 flag as it was.
            e.KeyChar = Chr(0)
            Exit Sub
        End If
        ' Box names must have the form Field.Index, e.g. "RiderName.3" gives cName "RiderName" and
        ' cIndex 3; even single-instance fields such as UnitName need a numeric suffix, because
        ' the CInt runs before the Select.
        Dim nameParts() As String = CType(sender, TextBox).Name.Split("."c)
        Dim cName As String = nameParts(0)
        Dim cIndex As Integer = CInt(nameParts(1))
        ' Called before any flag is raised, so the reset cannot clear the flag set below.
        ResetAllExecuteCode2()
        Select Case cName
            Case "UnitName"
                tbox2_UnitName_ExecuteCode2 = True
            Case "UnitColor"
                tbox2_UnitColor_ExecuteCode2 = True
            Case "UnitClub"
                tbox2_UnitClub_ExecuteCode2 = True
            Case "UnitPhone"
                tbox2_UnitPhone_ExecuteCode2 = True
            Case "UnitEmail"
                tbox2_UnitEmail_ExecuteCode2 = True
            Case "TrainerName"
                tbox2_TrainerName_ExecuteCode2 = True
            Case "TrainerClub"
                tbox2_TrainerClub_ExecuteCode2 = True
            Case "TrainerLicence"
                tbox2_TrainerLicence_ExecuteCode2 = True
            Case "TrainerAge"
                tbox2_TrainerAge_ExecuteCode2 = True
            Case "TrainerPhone"
                tbox2_TrainerPhone_ExecuteCode2 = True
            Case "TrainerEmail"
                tbox2_TrainerEmail_ExecuteCode2 = True
            ' From here on the fields repeat per row and use cIndex to pick their element; the
            ' Unit and Trainer fields above and AddInfo below ignore it.
            Case "RiderName"
                tbox2_RiderName_ExecuteCode2(cIndex) = True
            Case "RiderClub"
                tbox2_RiderClub_ExecuteCode2(cIndex) = True
            Case "RiderLicence"
                tbox2_RiderLicence_ExecuteCode2(cIndex) = True
            Case "RiderAge"
                tbox2_RiderAge_ExecuteCode2(cIndex) = True
            Case "RiderPhone"
                tbox2_RiderPhone_ExecuteCode2(cIndex) = True
            Case "RiderEmail"
                tbox2_RiderEmail_ExecuteCode2(cIndex) = True
            Case "RiderHeight"
                tbox2_RiderHeight_ExecuteCode2(cIndex) = True
            Case "RiderWeight"
                tbox2_RiderWeight_ExecuteCode2(cIndex) = True
            Case "PonyName"
                tbox2_PonyName_ExecuteCode2(cIndex) = True
            Case "PonyLicence"
                tbox2_PonyLicence_ExecuteCode2(cIndex) = True
            Case "PonyAge"
                tbox2_PonyAge_ExecuteCode2(cIndex) = True
            Case "PonyHeight"
                tbox2_PonyHeight_ExecuteCode2(cIndex) = True
            Case "PonySex"
                tbox2_PonySex_ExecuteCode2(cIndex) = True
            Case "PonyOwner"
                tbox2_PonyOwner_ExecuteCode2(cIndex) = True
            ' Guardian boxes raise the Parent flag arrays.
            Case "GuardianName"
                tbox2_ParentName_ExecuteCode2(cIndex) = True
            Case "GuardianPhone"
                tbox2_ParentPhone_ExecuteCode2(cIndex) = True
            Case "GuardianEmail"
                tbox2_ParentEmail_ExecuteCode2(cIndex) = True
            Case "GroomName"
                tbox2_GroomName_ExecuteCode2(cIndex) = True
            Case "GroomPhone"
                tbox2_GroomPhone_ExecuteCode2(cIndex) = True
            Case "GroomEmail"
                tbox2_GroomEmail_ExecuteCode2(cIndex) = True
            Case "ArenaPartyName"
                tbox2_ArenaPartyName_ExecuteCode2(cIndex) = True
            Case "ArenaPartyClub"
                tbox2_ArenaPartyClub_ExecuteCode2(cIndex) = True
            Case "AssRefName"
                tbox2_AssRefName_ExecuteCode2(cIndex) = True
            Case "AssRefClub"
                tbox2_AssRefClub_ExecuteCode2(cIndex) = True
            Case "AssRefLevel"
                tbox2_AssRefLevel_ExecuteCode2(cIndex) = True
            Case "AssRefAge"
                tbox2_AssRefAge_ExecuteCode2(cIndex) = True
            Case "Nationality"
                tbox2_Nationality_ExecuteCode2(cIndex) = True
            Case "AddInfo"
                tbox2_AddInfo_ExecuteCode2 = True
            ' Outside auto-test mode an unrecognised name is ignored silently and no flag is
            ' raised.
            Case Else
                If M12.tpAutoTest Then
                    MsgBox("CommonHandler_tbox_SubData_KeyPress: Unknown cName = <" & cName & ">", MsgBoxStyle.OkOnly)
                End If
        End Select
    End Sub
End Class
