' Writes a plain-text snapshot of the TPI form when tpAutoTest is on. It first turns the action
' code into a readable sentence and then turns Comp.Type into a tag for the file name. It then
' writes two sections to a new file. The first holds what the form's text boxes show now. The
' second walks every stored TPI and reads its values back from Comp through its unit ID. Comparing
' the two sections shows whether the displayed entry matches what Comp holds after the action.
Imports System.IO
Imports System.Math
Imports GemBox.Spreadsheet

Partial Public Class frm_TPI
 Inherits Form

 '-------------------------------------------------------------------------------------------------------
 Private Sub DumpSnapShotFormInfo(ByVal ActionType As String)

  ' This sub dumps a snapshot of the current form's data when one of its crucial buttons is clicked.

  If tpAutoTest = False Then Exit Sub


  ' The description is fixed before any file is opened, so an unknown action code returns without
  ' leaving an empty dump behind.
  Dim actLine As String = ""
  Select Case ActionType
   Case "ReconfLayout" : actLine = "Reconfigure Input Panel Layout"
   Case "AddRegForms" : actLine = "TPIs where Added from Reg Forms."
   Case "AddBulk" : actLine = "TPIs where Added from Bulk Excel."
   Case "DeleteAll" : actLine = "All TPIs where Deleted."
   Case "DeleteDisplayed" : actLine = "A TPI was Deleted."
   Case "AddOne" : actLine = "A TPI was Added."
   Case "RiderStartNum" : actLine = "Enable or Disable use of Rider Start Numbers"
   Case "ReconfStartNum" : actLine = "Reconfigure Rider Start Numbers"
   Case "UseFlag" : actLine = "Use National Flags"
   Case "Attach1Flag" : actLine = "Manually Attached 1 National Flag"
   Case "MoveOneTPI" : actLine = "A TPI was moved."
   Case "Rename" : actLine = "A TPI was Renamed."
   Case "AddSubData" : actLine = "Some SubData where added or modified."
   Case "DisplayNew" : actLine = "Another TPI was Displayed."
   ' A code that none of the cases matches shows a message box and returns, and no file is
   ' written.
   Case Else
    MsgBox("Internal error in DumpSnapShotFormInfo." + vbCrLf +
    "ActionType = " & ActionType & " not defined.")
    Exit Sub
  End Select

  ' The tag goes into the file name, so dumps from individual, pair and team competitions can be
  ' told apart. For example, "Pair" gives "TypeP".
  Dim typeStr As String = ""
  ' Any Comp.Type other than these three leaves the tag unset. The later Select blocks on
  ' Comp.Type then write no TPI details, only headers.
  Select Case Comp.Type
   Case "Ind" : typeStr = "TypeI"
   Case "Pair" : typeStr = "TypeP"
   Case "Team" : typeStr = "TypeT"
  End Select


  ' The Using block closes and flushes the writer even if a write throws. For Comp.Type "Pair" and
  ' ActionType "AddOne", the first argument is "SnapShotDump 3TpiForm TypeP" and the second is
  ' "AddOne".
  Using sw1 As New StreamWriter(NextFileName("SnapShotDump 3TpiForm " & typeStr, ActionType, 1))

   sw1.WriteLine("This file containes a snapshot of the Data currently Displayed on the TPI Form.")
   sw1.WriteLine()
   sw1.WriteLine("The User Action that triggered this dump was: " & actLine)

   sw1.WriteLine()
   sw1.WriteLine("DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA  --  DATA")
   sw1.WriteLine()

   ' The count comes from Comp, not from the form, and it bounds the loop over stored TPIs below.
   sw1.WriteLine("Number of TPIs = " & Comp.TotNumTPIs)

   sw1.WriteLine()
   sw1.WriteLine("Displayed TPI.")

   ' The form section reads the tbox2_ controls directly, so it records unsaved edits exactly as
   ' they are typed.
   Select Case Comp.Type
    Case "Ind"
     sw1.WriteLine("  - Rider Name:   " & tbox2_UnitName.Text)
     sw1.WriteLine("  - Riding Color: " & tbox2_UnitColor.Text)

     ' The rider controls are indexed from 1. An individual entry uses only slot 1.
     sw1.WriteLine("  - Rider Name:   " & tbox2_RiderName(1).Text)
     sw1.WriteLine("  - Rider Age:    " & tbox2_RiderAge(1).Text)
     sw1.WriteLine("  - Pony Name:    " & tbox2_PonyName(1).Text)
     sw1.WriteLine("  - Rider Phone:  " & tbox2_RiderPhone(1).Text)
     sw1.WriteLine("  - Rider Email:  " & tbox2_RiderEmail(1).Text)
     sw1.WriteLine("  - Parent Name:  " & tbox2_ParentName(1).Text)
     sw1.WriteLine("  - Parent Phone: " & tbox2_ParentPhone(1).Text)
     sw1.WriteLine("  - Parent Email: " & tbox2_ParentEmail(1).Text)
     sw1.WriteLine("  - Add Info:     " & tbox2_AddInfo.Text)

    Case "Pair"
     sw1.WriteLine("  - Pair Name:      " & tbox2_UnitName.Text)
     sw1.WriteLine("  - Riding Color:   " & tbox2_UnitColor.Text)
     ' A pair reads rider slots 1 and 2 and labels them with the same numbers.
     For r As Integer = 1 To 2
      sw1.WriteLine("  - Rider " & r & " Name:   " & tbox2_RiderName(r).Text)
      sw1.WriteLine("  - Rider " & r & " Age:    " & tbox2_RiderAge(r).Text)
      sw1.WriteLine("  - Pony " & r & " Name:    " & tbox2_PonyName(r).Text)
      sw1.WriteLine("  - Rider " & r & " Phone:  " & tbox2_RiderPhone(r).Text)
      sw1.WriteLine("  - Rider " & r & " Email:  " & tbox2_RiderEmail(r).Text)
      sw1.WriteLine("  - Parent " & r & " Name:  " & tbox2_ParentName(r).Text)
      sw1.WriteLine("  - Parent " & r & " Phone: " & tbox2_ParentPhone(r).Text)
      sw1.WriteLine("  - Parent " & r & " Email: " & tbox2_ParentEmail(r).Text)
     Next
     sw1.WriteLine("  - Add Info:       " & tbox2_AddInfo.Text)

    Case "Team"
     sw1.WriteLine("  - Team Name:      " & tbox2_UnitName.Text)
     sw1.WriteLine("  - Riding Color:   " & tbox2_UnitColor.Text)
     sw1.WriteLine("  - Trainer Name:   " & tbox2_TrainerName.Text)
     sw1.WriteLine("  - Trainer Age:    " & tbox2_TrainerAge.Text)
     sw1.WriteLine("  - Trainer Phone:  " & tbox2_TrainerPhone.Text)
     sw1.WriteLine("  - Trainer Email:  " & tbox2_TrainerEmail.Text)
     ' A team reads rider slots 1 to 5 but labels each one r - 1. Slot 1 is written as "Rider 0"
     ' and slot 5 as "Rider 4".
     For r As Integer = 1 To 5
      sw1.WriteLine("  - Rider " & r - 1 & " Name:   " & tbox2_RiderName(r).Text)
      sw1.WriteLine("  - Rider " & r - 1 & " Age:    " & tbox2_RiderAge(r).Text)
      sw1.WriteLine("  - Pony " & r - 1 & " Name:    " & tbox2_PonyName(r).Text)
      sw1.WriteLine("  - Rider " & r - 1 & " Phone:  " & tbox2_RiderPhone(r).Text)
      sw1.WriteLine("  - Rider " & r - 1 & " Email:  " & tbox2_RiderEmail(r).Text)
      sw1.WriteLine("  - Parent " & r - 1 & " Name:  " & tbox2_ParentName(r).Text)
      sw1.WriteLine("  - Parent " & r - 1 & " Phone: " & tbox2_ParentPhone(r).Text)
      sw1.WriteLine("  - Parent " & r - 1 & " Email: " & tbox2_ParentEmail(r).Text)
     Next
     sw1.WriteLine("  - Add Info:       " & tbox2_AddInfo.Text)
   End Select

   sw1.WriteLine()
   sw1.WriteLine("ADDITIONAL INFO  --  ADDITIONAL INFO  --  ADDITIONAL INFO  --  ADDITIONAL INFO  --  ADDITIONAL INFO  --  ADDITIONAL INFO  --  ADDITIONAL INFO")
   sw1.WriteLine()

   ' Each pass sets this from the TPI's position, and every Comp lookup in that pass then uses it.
   Dim unitID As String

   ' TPIs are numbered from 1. When TotNumTPIs is 0 the loop does not run, and the file ends after
   ' the ADDITIONAL INFO header.
   For t As Integer = 1 To Comp.TotNumTPIs
    ' The position t is mapped to a unit ID because the Comp getters below are keyed by unit ID,
    ' not by position.
    unitID = Comp.UnitIdFromIndex(t, 1)

    sw1.WriteLine()
    sw1.WriteLine("TPI # " & t & ".")

    Select Case Comp.Type
     Case "Ind"

      ' The stored section uses the same labels as the form section, so the two can be compared
      ' line by line.
      sw1.WriteLine("  - Rider Name:   " & Comp.RiderName(unitID, 1))
      sw1.WriteLine("  - Riding Color: " & Comp.RidingColor(unitID))

      sw1.WriteLine("  - Rider Age:    " & Comp.RiderAge(unitID, 1))
      sw1.WriteLine("  - Pony Name:    " & Comp.PonyName(unitID, 1))
      sw1.WriteLine("  - Rider Phone:  " & Comp.RiderPhone(unitID, 1))
      sw1.WriteLine("  - Rider Email:  " & Comp.RiderEmail(unitID, 1))
      sw1.WriteLine("  - Parent Name:  " & Comp.GuardianName(unitID, 1))
      sw1.WriteLine("  - Parent Phone: " & Comp.GuardianPhone(unitID, 1))
      sw1.WriteLine("  - Parent Email: " & Comp.GuardianEmail(unitID, 1))
      sw1.WriteLine("  - Add Info:     " & Comp.AddInfo(unitID))

     Case "Pair"
      sw1.WriteLine("  - Pair Name:      " & Comp.UnitName(unitID))
      sw1.WriteLine("  - Riding Color:   " & Comp.RidingColor(unitID))
      ' The rider index r is passed straight to Comp as the slot number, and it matches the
      ' control index used in the form section.
      For r As Integer = 1 To 2
       sw1.WriteLine("  - Rider " & r & " Name:   " & Comp.RiderName(unitID, r))
       sw1.WriteLine("  - Rider " & r & " Age:    " & Comp.RiderAge(unitID, r))
       sw1.WriteLine("  - Pony " & r & " Name:    " & Comp.PonyName(unitID, r))
       sw1.WriteLine("  - Rider " & r & " Phone:  " & Comp.RiderPhone(unitID, r))
       sw1.WriteLine("  - Rider " & r & " Email:  " & Comp.RiderEmail(unitID, r))
       sw1.WriteLine("  - Parent " & r & " Name:  " & Comp.GuardianName(unitID, r))
       sw1.WriteLine("  - Parent " & r & " Phone: " & Comp.GuardianPhone(unitID, r))
       sw1.WriteLine("  - Parent " & r & " Email: " & Comp.GuardianEmail(unitID, r))
      Next
      sw1.WriteLine("  - Add Info:       " & Comp.AddInfo(unitID))

     Case "Team"
      ' Team-level trainer fields come from Comp without a rider slot, like the name, color and
      ' add-info fields.
      sw1.WriteLine("  - Team name:      " & Comp.UnitName(unitID))
      sw1.WriteLine("  - Riding Color:   " & Comp.RidingColor(unitID))
      sw1.WriteLine("  - Trainer Name:   " & Comp.TrainerName(unitID))
      sw1.WriteLine("  - Trainer Age:    " & Comp.TrainerAge(unitID))
      sw1.WriteLine("  - Trainer Phone:  " & Comp.TrainerPhone(unitID))
      sw1.WriteLine("  - Trainer Email:  " & Comp.TrainerEmail(unitID))
      ' The same r - 1 labelling as the form section keeps the slot numbers the same in both
      ' sections.
      For r As Integer = 1 To 5
       sw1.WriteLine("  - Rider " & r - 1 & " Name:   " & Comp.RiderName(unitID, r))
       sw1.WriteLine("  - Rider " & r - 1 & " Age:    " & Comp.RiderAge(unitID, r))
       sw1.WriteLine("  - Pony " & r - 1 & " Name:    " & Comp.PonyName(unitID, r))
       sw1.WriteLine("  - Rider " & r - 1 & " Phone:  " & Comp.RiderPhone(unitID, r))
       sw1.WriteLine("  - Rider " & r - 1 & " Email:  " & Comp.RiderEmail(unitID, r))
       sw1.WriteLine("  - Parent " & r - 1 & " Name:  " & Comp.GuardianName(unitID, r))
       sw1.WriteLine("  - Parent " & r - 1 & " Phone: " & Comp.GuardianPhone(unitID, r))
       sw1.WriteLine("  - Parent " & r - 1 & " Email: " & Comp.GuardianEmail(unitID, r))
      Next
      ' Add info is written once per TPI, after all rider slots.
      sw1.WriteLine("  - Add Info:       " & Comp.AddInfo(unitID))
    End Select
   Next

  End Using

 End Sub
 '-------------------------------------------------------------------------------------------------------
End Class
