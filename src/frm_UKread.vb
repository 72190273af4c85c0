''' <summary>
''' A modal dialog that lets the user choose which information columns to read from an Excel sheet,
''' which column letter holds each one, and which rows to read. On load it builds one checkbox and
''' one column-letter combo per information type, with the count and labels chosen by Comp.Type. Row
''' 1 (the name) is always on and fixed to column A, while checking any other row shows its combo
''' and fills in a default letter. OK runs the validation checks in order and stops at the first
''' failure; only if all pass does it write the choices into the three arrays given to the
''' constructor and close with OK.
''' </summary>
Public Class frm_UKread
    ''' <summary>
    ''' These three arrays are the caller's own array objects, so the writes made in btn_OK_Click
    ''' are what the caller reads back after the dialog closes.
    ''' </summary>
    Private wrk_DataType() As Boolean
    Private wrk_ColunmLetter() As String
    Private wrk_WhatRowsToRead() As Integer
    Private chbox_DataType() As CheckBox
    Private cbox_ColunmLetter() As ComboBox
    ''' <summary>
    ''' The entry at index 0 lines the letters up with the 1-based box numbers, so ArrayLetter(1) is
    ''' A, ArrayLetter(2) is B and ArrayLetter(13) is M.
    ''' </summary>
    Private ArrayLetter() As String = "x.A.B.C.D.E.F.G.H.I.J.K.L.M.N.O.P.Q.R.S.T.U.V.W.X.Y.Z".Split(".")
    ''' <summary>
    ''' Number of information rows for the current competition type: 3, 6 or 13. Both control arrays
    ''' are used from index 1 to this value, and index 0 stays empty.
    ''' </summary>
    Private NumBoxes As Integer

    Dim StartX1 As Integer
    Dim StartX2 As Integer
    Dim StartY As Integer
    ''' <summary>
    ''' Layout in pixels: checkboxes sit at x=StartX1 and combos at x=StartX2, and row i is placed
    ''' at y = StartY + IndexY*i, so row 3 sits at 75+90=165.
    ''' </summary>
    Dim IndexY As Integer

    Public Sub New(ByVal new_DataType() As Boolean, _
                   ByVal new_ColunmLetter() As String, _
                   ByVal new_WhatRowsToRead() As Integer)

        InitializeComponent()
        wrk_DataType = new_DataType
        wrk_ColunmLetter = new_ColunmLetter
        wrk_WhatRowsToRead = new_WhatRowsToRead

    End Sub


    Private Sub UKread_Load(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
            Handles MyBase.Load

        Dim i As Integer
        Dim j As Integer

        StartX1 = 100
        StartX2 = 250
        StartY = 75
        IndexY = 30

        Select Case Comp.Type
            Case "Ind"
                NumBoxes = 3
            Case "Pair"
                NumBoxes = 6
            Case "Team"
                NumBoxes = 13
        End Select

        ' ReDim gives NumBoxes+1 slots, so indices 1..NumBoxes are available.
        ReDim chbox_DataType(NumBoxes)
        ReDim cbox_ColunmLetter(NumBoxes)

        lbl_InfoType.Location = New System.Drawing.Point(StartX1, StartY - 10)
        lbl_ColumnLetter.Location = New System.Drawing.Point(StartX2, lbl_InfoType.Location.Y)


        For i = 1 To NumBoxes
            'DataType checkboxes - column A
            chbox_DataType(i) = New CheckBox

            chbox_DataType(i).Location = New System.Drawing.Point(StartX1, StartY + IndexY * i)
            ' Both controls in a row get the row number as their Name, and the shared handlers
            ' turn it back into the array index with CInt.
            chbox_DataType(i).Name = CStr(i)
            AddHandler chbox_DataType(i).CheckedChanged, AddressOf Handler_chbox_DataType_CheckedChanged
            Controls.Add(chbox_DataType(i))

            'combo boxes to define the column letter in Excel
            cbox_ColunmLetter(i) = New ComboBox

            cbox_ColunmLetter(i).Location = New System.Drawing.Point(StartX2, StartY + IndexY * i)
            cbox_ColunmLetter(i).Name = CStr(i)
            cbox_ColunmLetter(i).Width = 45
            AddHandler cbox_ColunmLetter(i).SelectedIndexChanged, AddressOf Handler_cbox_ColunmLetter_SelectedIndexChanged
            Controls.Add(cbox_ColunmLetter(i))

            'combo contents
            cbox_ColunmLetter(i).Items.Clear()
            ' Combos for rows 2 and up offer the letters B up to ArrayLetter(NumBoxes), for
            ' example B to F when NumBoxes is 6. DropDown style still allows typing any other
            ' letter.
            If i > 1 Then
                For j = 2 To NumBoxes
                    cbox_ColunmLetter(i).Items.Add(ArrayLetter(j))
                Next

                cbox_ColunmLetter(i).DropDownStyle = ComboBoxStyle.DropDown
            End If


        Next

        ' Row 1 is forced on and AutoCheck is turned off so the user cannot clear it, and its
        ' combo is a DropDownList whose only item is A.
        chbox_DataType(1).Checked = True
        chbox_DataType(1).AutoCheck = False

        cbox_ColunmLetter(1).Items.Add("A")
        cbox_ColunmLetter(1).Text = "A"
        cbox_ColunmLetter(1).DropDownStyle = ComboBoxStyle.DropDownList

        Select Case Comp.Type
            Case "Ind"
                chbox_DataType(1).Text = "Rider Name"
            Case "Pair"
                chbox_DataType(1).Text = "Pair Name"
            Case "Team"
                chbox_DataType(1).Text = "Team Name"
        End Select
        chbox_DataType(2).Text = "Riding Colour"
        Select Case Comp.Type
            Case "Ind"
                chbox_DataType(3).Text = "Pony Name"
            Case "Pair"
                chbox_DataType(3).Text = "1. Rider Name"
                chbox_DataType(4).Text = "1. Pony Name"
                chbox_DataType(5).Text = "2. Rider Name"
                chbox_DataType(6).Text = "2. Pony Name"
            Case "Team"
                chbox_DataType(3).Text = "Trainer Name"
                chbox_DataType(4).Text = "1. Rider Name"
                chbox_DataType(5).Text = "1. Pony Name"
                chbox_DataType(6).Text = "2. Rider Name"
                chbox_DataType(7).Text = "2. Pony Name"
                chbox_DataType(8).Text = "3. Rider Name"
                chbox_DataType(9).Text = "3. Pony Name"
                chbox_DataType(10).Text = "4. Rider Name"
                chbox_DataType(11).Text = "4. Pony Name"
                chbox_DataType(12).Text = "5. Rider Name"
                chbox_DataType(13).Text = "5. Pony Name"
        End Select

        ' New checkboxes already start unchecked, so CheckedChanged does not fire here, which is
        ' why the combos are hidden explicitly.
        For i = 2 To NumBoxes
            chbox_DataType(i).Checked = False
            cbox_ColunmLetter(i).Visible = False
        Next

        ' Selecting this radio button sets the initial visibility of the row-range and header
        ' controls through its CheckedChanged handler.
        rbtn_ReadUntilEmpty.Checked = True

    End Sub

    ''' <summary>
    ''' Keeps a row's combo in step with its checkbox. Checking shows the combo and resets it to the
    ''' row's default letter, so row 3 gets C. Unchecking hides it and clears its text, and a hidden
    ''' combo is skipped by every check in btn_OK_Click.
    ''' </summary>
    Private Sub Handler_chbox_DataType_CheckedChanged(ByVal Sender As System.Object, _
                                                      ByVal e As System.EventArgs)
        Dim num As Integer = CInt(DirectCast(Sender, CheckBox).Name)

        If chbox_DataType(num).Checked = True Then
            cbox_ColunmLetter(num).Visible = True
            cbox_ColunmLetter(num).Text = ArrayLetter(num)
        Else
            cbox_ColunmLetter(num).Visible = False
            cbox_ColunmLetter(num).Text = ""
        End If

    End Sub

    Private Sub Handler_cbox_ColunmLetter_SelectedIndexChanged(ByVal Sender As System.Object, _
                                                      ByVal e As System.EventArgs)
        ' After a letter is picked from the list, focus goes back to that row's checkbox.
        Dim num As Integer = CInt(DirectCast(Sender, ComboBox).Name)
        chbox_DataType(num).Focus()
    End Sub

    Private Sub Handler_cbox_ColunmLetter_TextChanged(ByVal Sender As System.Object, _
                                                      ByVal e As System.EventArgs)
        Dim num As Integer = CInt(DirectCast(Sender, ComboBox).Name)

    End Sub

    ''' <summary>
    ''' The loops in both buttons start at 2 because row 1 must stay checked.
    ''' </summary>
    Private Sub btn_SelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SelectAll.Click
        Dim i As Integer

        For i = 2 To NumBoxes
            chbox_DataType(i).Checked = True
        Next
    End Sub

    Private Sub btn_DeselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DeselectAll.Click
        Dim i As Integer

        For i = 2 To NumBoxes
            chbox_DataType(i).Checked = False
        Next

    End Sub

    ''' <summary>
    ''' The checks run in order: missing letter, more than one character, not a letter from A to Z,
    ''' duplicate letter, then the row range. The first failure shows a message and exits without
    ''' setting DialogResult, so the dialog stays open and none of the caller's arrays change.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles btn_OK.Click

        Dim i As Integer
        Dim j As Integer

        Dim Header As String
        Dim Line2 As String
        Dim Line3 As String
        Header = "Invalid Column Identifier"
        Line2 = "Please verify and correct the column identifiers that you have entered." & vbCrLf
        Line3 = "All column identifiers must be single letters from A to Z."

        'Has a column identifier been entered for every box that has been checked ?
        For i = 1 To NumBoxes
            If cbox_ColunmLetter(i).Visible Then
                If Len(cbox_ColunmLetter(i).Text) = 0 Then
                    MsgBox("Info Type <" & chbox_DataType(i).Text & "> has no column identifier." & vbCrLf & vbCrLf & _
                            Line2 & Line3 _
                            , MsgBoxStyle.Information, Header)
                    Exit Sub
                End If
            End If
        Next

        'Verify only one character is entered in the combobox
        For i = 1 To NumBoxes
            If cbox_ColunmLetter(i).Visible Then
                If Len(cbox_ColunmLetter(i).Text) > 1 Then
                    MsgBox("Column identifier for Info Type <" & chbox_DataType(i).Text & "> has more than one character." & vbCrLf & vbCrLf & _
                           Line2 & Line3 _
                           , MsgBoxStyle.Information, Header)
                    Exit Sub
                End If
            End If
        Next

        'Verify the character enterered is a letter
        For i = 1 To NumBoxes
            If cbox_ColunmLetter(i).Visible Then
                ' At this point the text is exactly one character. CChar takes it after
                ' upper-casing, so a typed b passes as B.
                If CChar(cbox_ColunmLetter(i).Text.ToUpperInvariant()) < "A"c Or CChar(cbox_ColunmLetter(i).Text.ToUpperInvariant()) > "Z"c Then
                    MsgBox("Column identifier for Info Type <" & chbox_DataType(i).Text & "> is not a letter." & vbCrLf & vbCrLf & _
                           Line2 & Line3 _
                           , MsgBoxStyle.Information, Header)
                    Exit Sub
                End If
            End If
        Next

        'Verify that each letter entered is unique
        For i = 1 To NumBoxes
            ' Every pair of visible rows is compared in both directions, ignoring case, so "c" and
            ' "C" count as the same column. The message names the first clash found.
            For j = 1 To NumBoxes
                If (cbox_ColunmLetter(i).Visible And cbox_ColunmLetter(j).Visible) Then
                    If i <> j Then
                        If String.Equals(cbox_ColunmLetter(i).Text, cbox_ColunmLetter(j).Text, StringComparison.OrdinalIgnoreCase) Then
                            MsgBox("The column letter " & cbox_ColunmLetter(i).Text & " is selected more than once." & vbCrLf & vbCrLf & _
                                   Line2 & Line3 _
                                   , MsgBoxStyle.Information, Header)
                            Exit Sub
                        End If
                    End If
                End If
            Next j
        Next i

        'Are the 2 fields in Read these rows, not empty and not inversed ?
        If rbtn_ReadTheseLines.Checked Then

            ' Both row numbers must be greater than zero according to GPC_StrToInt, and the start
            ' row must not be greater than the end row, so a range from 5 to 3 is rejected.
            If GPC_StrToInt(tbox_RowFrom.Text) <= 0 Or GPC_StrToInt(tbox_RowTo.Text) <= 0 Then
                MsgBox("Et av feltenne er tomme")
                Exit Sub
            End If

            If GPC_StrToInt(tbox_RowFrom.Text) > GPC_StrToInt(tbox_RowTo.Text) Then
                MsgBox("<>")
                Exit Sub
            End If
        End If


        ' Only rows 2..NumBoxes are copied. Row 1 is fixed to column A. A letter is stored only
        ' when the combo text is not empty, so an unchecked row keeps whatever letter the caller's
        ' array already held.
        For i = 2 To NumBoxes
            wrk_DataType(i) = chbox_DataType(i).Checked
            If cbox_ColunmLetter(i).Text <> "" Then
                wrk_ColunmLetter(i) = cbox_ColunmLetter(i).Text
            End If
        Next

        ' wrk_WhatRowsToRead(1) holds the mode: 1 means read until an empty row, and then (2) is 1
        ' or 0 for the header option. Mode 2 means a fixed range, with (2) as the start row and
        ' (3) as the end row.
        If rbtn_ReadUntilEmpty.Checked Then
            wrk_WhatRowsToRead(1) = 1
            If chbox_UseHeader.Checked Then
                wrk_WhatRowsToRead(2) = 1
            Else
                wrk_WhatRowsToRead(2) = 0
            End If
        End If


        If rbtn_ReadTheseLines.Checked Then
            wrk_WhatRowsToRead(1) = 2
            wrk_WhatRowsToRead(2) = CInt(tbox_RowFrom.Text)
            wrk_WhatRowsToRead(3) = CInt(tbox_RowTo.Text)
        End If

        ' Setting DialogResult closes a form shown with ShowDialog and passes OK back to the
        ' caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles btn_Cancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' Switching options raises CheckedChanged on both radio buttons. Each handler sets the full
    ''' set of visibility flags, so the last one to run decides what is shown.
    ''' </summary>
    Private Sub rbtn_ReadUntilEmpty_CheckedChanged(ByVal sender As System.Object, _
                                                   ByVal e As System.EventArgs) _
                                                   Handles rbtn_ReadUntilEmpty.CheckedChanged
        chbox_UseHeader.Visible = True
        lbl_From.Visible = False
        lbl_To.Visible = False
        tbox_RowFrom.Visible = False
        tbox_RowTo.Visible = False
    End Sub

    Private Sub rbtn_ReadTheseLines_CheckedChanged(ByVal sender As System.Object, _
                                                   ByVal e As System.EventArgs) _
                                                   Handles rbtn_ReadTheseLines.CheckedChanged
        lbl_From.Visible = True
        lbl_To.Visible = True
        tbox_RowFrom.Visible = True
        tbox_RowTo.Visible = True
        chbox_UseHeader.Visible = False
    End Sub
End Class
