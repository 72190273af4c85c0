''' <summary>
''' Dialog that lets the user pick one unit (rider, pair or team), race or heat entry to add or
''' rename, and passes the choice back through arrays the caller supplies. The constructor stores
''' the action type and the caller's arrays, Load fills the dropdowns, the selection handler writes
''' the chosen ID or race name into element 0 of wrkValues, and OK writes the chosen heat into
''' wrkToHeat(0). Because arrays are reference types, these writes reach the caller's own arrays,
''' which it reads after the dialog closes.
''' </summary>
Public Class frm_ChOss1Add
    'Variables For frm_ChOSS1Add
    Dim wrkActionType As Integer
    ' 1 - Add a Unit
    ' 2 - Add a Race
    ' 3 - Rename
    Dim wrkValues As String()
    ' [0]   - ID from DropDown1
    Dim wrkCompType As String
    ''' <summary>
    ''' Element 0 carries the heat number in both directions: it sets the preselected final on load
    ''' and receives the user's 1-based choice on OK.
    ''' </summary>
    Dim wrkToHeat As Integer()
    Dim wrkcS As Integer
    Dim wrkNumHeats As Integer

    ' 1 - Heat
    ' 2 - Semi Final
    ' 3 - Final


    Sub New(ByVal newActionType As Integer, ByRef newValues As String(), _
            ByVal newCompType As String, Optional ByRef newToHeat As Integer() = Nothing, _
            Optional ByRef newcS As Integer = Nothing, Optional ByRef newNumHeats As Integer = Nothing)
        ' This function -
        ' (a) Mandatory to finish the definition of New Form

        InitializeComponent()

        ' Action types 1 and 3 treat wrkValues(1..) as unit IDs, while type 2 treats them as race
        ' names. Element 0 is always kept for the result.
        wrkActionType = newActionType
        wrkValues = newValues
        wrkCompType = newCompType
        ' Only action type 1 reads this array, so callers of that type must pass one with at least
        ' one element.
        wrkToHeat = newToHeat
        wrkcS = newcS
        wrkNumHeats = newNumHeats
    End Sub

    Private Sub frm_ChOss1Add_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Place form in the middle of F1
        Me.Location = New Point(F0.Width / 2 - Me.Width / 2, 50)

        ApplyLanguage()
        lbl_Info1.AutoSize = True
        Dim FileCount As Integer

        ' Both the add-unit and rename actions list units by name, so they share the same sorted
        ' fill.
        If wrkActionType = 1 Or wrkActionType = 3 Then

            ' Fill Combo Box with items (Rider Names)
            Dim TempNames(wrkValues.Length) As String

            ' Names start at index 1 and slot 0 stays empty. With a wrkValues of length 4,
            ' TempNames has 5 slots and 3 names, leaving 2 Nothing entries.
            For FileCount = 1 To (wrkValues.Length() - 1)
                TempNames(FileCount) = UnitName(wrkValues(FileCount))
            Next

            ' The default comparer sorts Nothing entries first, and the loop below skips them so
            ' no blank items appear.
            Array.Sort(TempNames)
            Dim SortItem As String

            For Each SortItem In TempNames
                If Not IsNothing(SortItem) Then
                    cbox_Values1.Items.Add(SortItem)
                End If
            Next

        ElseIf wrkActionType = 2 Then

            ' Fill Combo Box with items (Race Names)
            For FileCount = 1 To (wrkValues.Length() - 1)
                ' Race names go in unchanged and unsorted, in the caller's order.
                cbox_Values1.Items.Add(wrkValues(FileCount))
            Next

        Else
            If tpAutoTest Then MsgBox("Internal Error in frm_ChOss1Add_Load!")
        End If

        If wrkActionType = 1 Then

            lbl_Info2.Visible = True
            cbox_Values2.Visible = True

            ' Fill Heats
            If isSession(wrkcS) Then

                ' The number of heats comes from the caller, and the items are numbered from 1 to
                ' match the 1-based value stored on OK.
                For FileCount = 1 To (wrkNumHeats)
                    cbox_Values2.Items.Add("Heat " & FileCount)
                Next
                cbox_Values2.Text = "Heat 1"
            ElseIf isSemiFinal(wrkcS) Then

                For FileCount = 1 To (wrkNumHeats)
                    cbox_Values2.Items.Add("Semi-Final " & FileCount)
                Next
                cbox_Values2.Text = "Semi-Final 1"
            ElseIf isFinal(wrkcS) Then
                ' The leading blank lets FileCount index the array directly, so 1 maps to
                ' "A-final". More than 26 finals would run past the end.
                Dim wrkFinalName As String() = _
                          {"", "A-final", "B-final", "C-final", "D-final", "E-final", "F-final", _
                           "G-final", "H-final", "I-final", "J-final", "K-final", "L-final", "M-final", _
                           "N-final", "O-final", "P-final", "Q-final", "R-final", "S-final", "T-final", _
                           "U-final", "V-final", "W-final", "X-final", "Y-final", "Z-final"}
                For FileCount = 1 To (wrkNumHeats)
                    cbox_Values2.Items.Add(wrkFinalName(FileCount))
                Next

                ' The caller's heat is 1-based, so wrkToHeat(0)=2 selects Items(1), "B-final". The
                ' value must lie between 1 and wrkNumHeats.
                cbox_Values2.Text = cbox_Values2.Items(wrkToHeat(0) - 1)
            Else
                If tpAutoTest Then MsgBox("ERROR")
            End If

        ElseIf wrkActionType = 2 Or wrkActionType = 3 Then
            ' Races and renames need no heat, so the second dropdown is hidden.
            lbl_Info2.Visible = False
            cbox_Values2.Visible = False

        End If

    End Sub

    Private Sub ApplyLanguage()
        ' This module addresses:
        ' frm_ChOss1Add
        btn_OK.Text = txtComT010
        btn_Cancel.Text = txtComT011

        Select Case wrkActionType

            Case 1  ' Adding a Rider

                Select Case wrkCompType

                    ' If wrkCompType is none of the three values, the captions keep their designer
                    ' text.
                    Case "Ind"  ' Individual
                        Me.Text = txtF24T301 ' "Adding a new Rider"
                        lbl_Heading.Text = txtF24T301  ' "Adding a new Rider" 
                        lbl_Info1.Text = txtF24T311 ' "Chose the rider you want to add from the dropdown list below."
                    Case "Pair" ' Pairs
                        Me.Text = txtF24T302 ' "Adding a new Pair"
                        lbl_Heading.Text = txtF24T302   ' "Adding a new Pair"
                        lbl_Info1.Text = txtF24T312 ' "Chose the pair you want to add from the dropdown list below."
                    Case "Team" ' Team

                        Me.Text = txtF24T303 ' "Adding a new Team"
                        lbl_Heading.Text = txtF24T303  ' "Adding a new Team"
                        lbl_Info1.Text = txtF24T313  ' "Chose the team you want to add from the dropdown list below."
                End Select

            Case 2  ' Race

                ' Unlike the add-unit captions, these are fixed English strings rather than
                ' language variables.
                Me.Text = "Adding a new Race"
                lbl_Heading.Text = "Adding a new Race"
                lbl_Info1.Text = "Chose the Race you want to add from the dropdown list below."

            Case 3  ' Rename

                Select Case wrkCompType
                    Case "Ind"  ' Individual
                        Me.Text = "Renaming a Rider"
                        lbl_Heading.Text = "Renaming a Rider"
                        lbl_Info1.Text = "Chose the rider you want to rename from the dropdown list below."
                    Case "Pair" ' Pairs
                        Me.Text = "Renaming a Pair"
                        lbl_Heading.Text = "Renaming a Pair"
                        lbl_Info1.Text = "Chose the pair you want to rename from the dropdown list below."
                    Case "Team" ' Team
                        Me.Text = "Renaming a Team"
                        lbl_Heading.Text = "Renaming a Team"
                        lbl_Info1.Text = "Chose the team you want to rename from the dropdown list below."
                End Select

            Case Else
                ' Unlike the checks in Load, this message appears even when tpAutoTest is off.
                MsgBox("Internal Error")
        End Select
    End Sub

    Private Sub cbox_Values1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbox_Values1.SelectedIndexChanged

        If wrkActionType = 1 Then
            ' The combo shows names, so the name is mapped back to the unit ID that the caller
            ' reads from element 0.
            wrkValues(0) = UnitIdFromUnitName(cbox_Values1.Text)
        End If
        If wrkActionType = 2 Then
            wrkValues(0) = cbox_Values1.Text
        End If
        If wrkActionType = 3 Then
            wrkValues(0) = UnitIdFromUnitName(cbox_Values1.Text)
        End If
    End Sub

    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click
        ' If element 0 is still empty, meaning nothing was chosen, OK acts as Cancel.
        If wrkValues(0) <> "" Then
            If wrkActionType = 1 Then
                ' SelectedIndex is 0-based, so the first heat is stored as 1. With no selection,
                ' -1 becomes 0.
                wrkToHeat(0) = cbox_Values2.SelectedIndex + 1
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel

        End If
        Me.Close()
    End Sub

    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        ' Cancel leaves the caller's arrays as they are, apart from any ID already written when
        ' the selection changed.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
