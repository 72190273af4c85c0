Option Strict On
Option Explicit On

''' <summary>
''' wrkDictionary is the caller's own object, not a copy. Each selection or clear writes to it at
''' once, and Save or Cancel only sets DialogResult for the caller to act on.
''' </summary>
Public Class frm_NumDrawAlloc

   '   The main purpose of this sub routine is to keep the dictionary passed by the caller.
   '════════════════════════════════════════════════════════════════════════════════════════════════════
   Public Sub New(ByRef newDictionary As SortedDictionary(Of Integer, String))

      ' This call is required by the designer.
      InitializeComponent()

      ' Add any initialization after the InitializeComponent() call.

      wrkDictionary = newDictionary

   End Sub
   '════════════════════════════════════════════════════════════════════════════════════════════════════

   '   The main purpose of this sub routine is to decide if the form should be replaced 
   '   with a popup window.
   '════════════════════════════════════════════════════════════════════════════════════════════════════
   Private Sub frm_NumDrawAlloc_Load(sender As Object, e As EventArgs) Handles MyBase.Load

      Call ConfigurePopupWindow(Me, 95, 95)
   End Sub
   '════════════════════════════════════════════════════════════════════════════════════════════════════

   '════════════════════════════════════════════════════════════════════════════════════════════════════
   '  The main purpose of this sub routine is to 
   '       1.   Create a list of all the candidates that should appear
   '            in the drop down list(s).
   '════════════════════════════════════════════════════════════════════════════════════════════════════
   Private wrkDictionary As New SortedDictionary(Of Integer, String)

   ''' <summary>
   ''' Index 0 is unused. Indices 1 to 3 are the headers of the three columns.
   ''' </summary>
   Private lbl_DrawNumber(3) As Label
   Private lbl_DrawName(3) As Label
   Private tbox_Number() As TextBox
   Private cbox_TPIName() As ComboBox
   Private tbox_TPIName() As TextBox
   Private btn_Clear() As Button

   Private Saved As Boolean = False

   ''' <summary>
   ''' One flag per draw number, set by MouseDown and read by SelectedIndexChanged.
   ''' </summary>
   Private cbox_TPIName_UserFocus() As Boolean

   Private UnitNamesNotSelected As New List(Of String)
   Private DrawNumbers As New List(Of Integer)

   Private Sub frm_NumDrawAlloc_Shown(sender As Object, e As EventArgs) Handles Me.Shown
      '3  ░░░░░  Concerning the wrkDictionary.  If a number has already been assigned a team then
      '          remove that unit name from the list.

      'I need a list of the draw numbers. 
      For h = 1 To Comp.NumHeats(1)
         For L = 1 To Comp.NumLines(1, h)
            DrawNumbers.Add(Comp.DrawNumber(1, h, L))
         Next
      Next
      ' Sorting makes the numbers run down each column and then across, in ascending order.
      DrawNumbers.Sort()

      ' CreateControls runs later and sets the heading and the three button texts again, so only
      ' the window title from here remains.
      Call ApplyLanguage()

      ' These arrays are indexed directly by draw number, so they are sized to reach at least the
      ' largest draw number.
      Dim MaxIndex As Integer = Comp.TotNumTPIs + 50
      For Each DrawNum As Integer In DrawNumbers
         MaxIndex = Math.Max(MaxIndex, DrawNum)
      Next
      ReDim tbox_Number(MaxIndex)
      ReDim cbox_TPIName(MaxIndex)
      ReDim tbox_TPIName(MaxIndex)
      ReDim btn_Clear(MaxIndex)

      ReDim cbox_TPIName_UserFocus(MaxIndex)

      '1  ░░░░░  Create a list of all the candidates that should appear
      '          in the drop down list(s).  We start with a list of all 
      '          approved candidates and then remove any that might already
      '          be in the tabulation list.

      For Each UnitName As String In Comp.AllUnitIDs

         ' The list holds unit IDs, not display names. Comp.UnitName converts an ID when it is
         ' shown.
         UnitNamesNotSelected.Add(UnitName)
      Next
      For Each KeyValuePair In wrkDictionary
         If KeyValuePair.Value <> "" Then
            ' List.Remove drops only the first match and does nothing if the ID is absent.
            UnitNamesNotSelected.Remove(KeyValuePair.Value)
         End If
      Next

      ' Controls must exist before PositionControls reads their widths and heights.
      Call CreateControls()
      Call PositionControls()

      For Each DrawNum As Integer In DrawNumbers
         ' Every draw number must be a key in wrkDictionary, or this lookup throws
         ' KeyNotFoundException. Values are unit IDs, and VB's string "=" treats Nothing as "", so
         ' entries cleared with vbNullString count as unassigned.
         If wrkDictionary(DrawNum) <> "" Then
            cbox_TPIName(DrawNum).SendToBack()
            tbox_TPIName(DrawNum).BringToFront()
            ' The dictionary holds the ID, while the text box shows the display name. The combo
            ' box stays underneath, hidden.
            tbox_TPIName(DrawNum).Text = Comp.UnitName(wrkDictionary(DrawNum))
            btn_Clear(DrawNum).Visible = True
         End If
      Next

      ' Every drop-down list gets the same names in the same order, which later inserts and
      ' removals depend on.
      Dim CountUnitName As Integer = UnitNamesNotSelected.Count

      '2  ░░░░░  This populates the cbox_TPIName which are the drop down lists.
      For Each DrawNum As Integer In DrawNumbers
         For UnitCount As Integer = 0 To CountUnitName - 1
            cbox_TPIName(DrawNum).Items.Add(Comp.UnitName(UnitNamesNotSelected.Item(UnitCount)))
         Next
      Next

      If spDevelopmentPhase = True Then
         btn_FillAll.Visible = True
      End If

   End Sub
   '════════════════════════════════════════════════════════════════════════════════════════════════════
   Private Sub ApplyLanguage()
      Me.Text = txtF33T101
      lbl_Heading.Text = txtF33T102
      btn_Save.Text = txtComT001  'Save
      btn_Cancel.Text = txtComT011  'Cancel
      btn_ClearAll.Text = txtF33T111       'Clear All
   End Sub
   '════════════════════════════════════════════════════════════════════════════════════════════════════

   '════════════════════════════════════════════════════════════════════════════════════════════════════
   '════════════════════════════════════════════════════════════════════════════════════════════════════
   Private Sub CreateControls()

      Dim fntTitle20Bold As New Font(spScreenFontName, 20, FontStyle.Bold)
      Dim fntTitle12BoldItalic As New Font(spScreenFontName, 12, CType(FontStyle.Bold Or FontStyle.Italic, FontStyle))
      Dim fntTitle14BoldItalic As New Font(spScreenFontName, 16, CType(FontStyle.Bold Or FontStyle.Italic, FontStyle))
      Dim fntForm12Bold As New Font(spScreenFontName, 12, FontStyle.Bold)
      Dim fntForm14Bold As New Font(spScreenFontName, 16, FontStyle.Bold)
      Dim fntForm12Regular As New Font(spScreenFontName, 12, FontStyle.Bold)
      Dim fntForm12BoldItalic As New Font(spScreenFontName, 12, CType(FontStyle.Bold Or FontStyle.Italic, FontStyle))

      For Index As Integer = 1 To 3

         lbl_DrawNumber(Index) = New Label
         lbl_DrawNumber(Index).Font = fntForm12Bold
         lbl_DrawNumber(Index).Text = "Draw" & vbNewLine & "Num."
         lbl_DrawNumber(Index).AutoSize = True
         lbl_DrawNumber(Index).TextAlign = ContentAlignment.BottomRight
         Me.Controls.Add(lbl_DrawNumber(Index))

         lbl_DrawName(Index) = New Label
         lbl_DrawName(Index).Font = fntForm12Bold
         lbl_DrawName(Index).Text = "Draw Name"
         lbl_DrawName(Index).AutoSize = True
         Me.Controls.Add(lbl_DrawName(Index))

      Next Index

      For Each DrawNum As Integer In DrawNumbers

         tbox_Number(DrawNum) = New TextBox
         tbox_Number(DrawNum).ReadOnly = True
         tbox_Number(DrawNum).TabStop = False
         tbox_Number(DrawNum).Text = CStr(DrawNum) & ")"
         tbox_Number(DrawNum).BorderStyle = BorderStyle.None
         tbox_Number(DrawNum).BackColor = Me.BackColor
         tbox_Number(DrawNum).TextAlign = HorizontalAlignment.Right
         tbox_Number(DrawNum).Font = fntForm14Bold
         Me.Controls.Add(tbox_Number(DrawNum))

         cbox_TPIName(DrawNum) = New ComboBox
         cbox_TPIName(DrawNum).Text = ""
         ' The Name holds the draw number, so the handlers recover the array index with
         ' CInt(Name).
         cbox_TPIName(DrawNum).Name = CStr(DrawNum)
         cbox_TPIName(DrawNum).Font = fntForm12Regular
         ' DropDownList blocks typed text, so Text is always one of the listed names or empty.
         cbox_TPIName(DrawNum).DropDownStyle = ComboBoxStyle.DropDownList
         cbox_TPIName(DrawNum).MaxDropDownItems = 30
         AddHandler cbox_TPIName(DrawNum).MouseDown, AddressOf Handler_cbox_TPIName_MouseDown
         AddHandler cbox_TPIName(DrawNum).SelectedIndexChanged, AddressOf Handler_cbox_TPIName_SelectedIndexChanged
         Me.Controls.Add(cbox_TPIName(DrawNum))

         '8  ░░░░░ A text box to that container in which we will put the
         '          name of the person selected in the combo box.
         tbox_TPIName(DrawNum) = New TextBox
         tbox_TPIName(DrawNum).Font = fntForm12Regular
         tbox_TPIName(DrawNum).Visible = True
         tbox_TPIName(DrawNum).ReadOnly = True
         tbox_TPIName(DrawNum).TabStop = False
         tbox_TPIName(DrawNum).BackColor = Color.White
         Me.Controls.Add(tbox_TPIName(DrawNum))

         btn_Clear(DrawNum) = New Button
         btn_Clear(DrawNum).Font = fntForm12BoldItalic
         btn_Clear(DrawNum).Text = txtComT052
         ' In auto-test mode each Clear button gets distinct text.
         If tpAutoTest = True Then btn_Clear(DrawNum).Text = "Clear " & CStr(DrawNum)
         btn_Clear(DrawNum).Name = CStr(DrawNum)
         btn_Clear(DrawNum).AutoSize = True
         Call ApplyButtonStyle(btn_Clear(DrawNum))
         AddHandler btn_Clear(DrawNum).Click, AddressOf Handler_btn_Clear_Click
         Me.Controls.Add(btn_Clear(DrawNum))
         btn_Clear(DrawNum).Visible = False

      Next DrawNum

      '13 ░░░░░ The user is going to be asked to provide some information; the instructions
      '          for what we want the user to do.
      '          I decided to use TextBox for the instructions because it appeared to provide 
      '          better control of where the linebreaks occured.  This will be 
      '          sized in PositionControls.
      lbl_Heading.Text = "Populate the BRADANEX Draw Numbers with " & Comp.DisplayTypeSingel(False) & " Names"
      lbl_Heading.Font = fntTitle20Bold

      tbox_Info.Font = fntTitle12BoldItalic
      tbox_Info.ReadOnly = True
      tbox_Info.TabStop = False
      tbox_Info.BackColor = Me.BackColor
      tbox_Info.Size = New Size(Me.ClientRectangle.Width - 20 - 20, tbox_Info.Height)

      Dim txtLine1, txtLine2, txtLine3, txtLine4 As String

      txtLine1 = "Select the correct " & Comp.DisplayTypeSingel(False) & " names from the drop down lists to the right of each drawn number." & vbNewLine
      txtLine2 = "Press Save when finished and you want to save your choices." & vbNewLine
      txtLine3 = "Press Cancel if you do not want to save your choices." & vbNewLine
      txtLine4 = "You may return to this screen as many times you want and make changes."

      tbox_Info.Text = txtLine1 & txtLine2 & txtLine3 & txtLine4

      Dim btnWidth As Integer = 190
      Dim btnHeight As Integer = 55
      Dim btnSize As New Size(btnWidth, btnHeight)

      btn_Save.Font = fntTitle14BoldItalic
      btn_Cancel.Font = fntTitle14BoldItalic
      btn_ClearAll.Font = fntTitle14BoldItalic

      btn_Save.Size = btnSize
      btn_Cancel.Size = btnSize
      btn_ClearAll.Size = btnSize

      ' A doubled ampersand shows one literal "&" instead of marking a mnemonic key.
      btn_Save.Text = "Save && Close"
      btn_Cancel.Text = "Cancel && Close"
      btn_ClearAll.Text = "Clear All"

      Call ApplyButtonStyle(btn_Save)
      Call ApplyButtonStyle(btn_Cancel)
      Call ApplyButtonStyle(btn_ClearAll)
   End Sub
   '════════════════════════════════════════════════════════════════════════════════════════════════════

   '░░░░░  Any change to the positioning or sizing of any control usually happens here.
   '════════════════════════════════════════════════════════════════════════════════════════════════════
   Private Sub PositionControls()
      Dim btnWidth As Integer = 190
      Dim btnHeight As Integer = 55
      Dim XPosition As Integer
      Dim LeftAdjust = 0
      Dim YPosition As Integer
      Dim Space20 As Integer = 20
      Dim Space10 As Integer = 10
      Dim Space50 As Integer = 50

      Dim Wid_Number As Integer = 0
      Dim Wid_Name As Integer = 0
      Dim Wid_Clear As Integer = 0
      Dim My_Space20 As Integer = 20

      Dim Col As Integer = 0
      Dim MaxRow As Integer = 0

      ' The width is measured on the three-digit sample so every number column fits, then the
      ' label is restored. The controls of the first draw number in the list are used here.
      tbox_Number(DrawNumbers(0)).Text = "188)"
      Wid_Number = ControlTextWidth(tbox_Number(DrawNumbers(0)))
      tbox_Number(DrawNumbers(0)).Text = CStr(DrawNumbers(0)) & ")"

      Wid_Clear = btn_Clear(DrawNumbers(0)).Width

      ' This splits the width left after margins and gaps among three name columns. With client
      ' width 728, Wid_Number 40 and Wid_Clear 60: (728 - 120 - 180 - 40 - 100 - 60) / 3 = 76.
      Wid_Name = CInt((ClientRectangle.Width - (3 * Wid_Number) - (3 * Wid_Clear) - (2 * Space20) - (2 * Space50) - (6 * Space10)) / 3)

      lbl_Heading.Location = New Point(20, 20)

      tbox_Info.Size = New Size(ClientRectangle.Width - (2 * Space20) - Space50 - btnWidth, tbox_Info.Height)

      btn_Save.Size = New Size(btnWidth, btnHeight)
      btn_Cancel.Size = New Size(btnWidth, btnHeight)
      btn_ClearAll.Size = New Size(btnWidth, btnHeight)

      btn_Save.Location = New Point((ClientRectangle.Width - btnWidth - Space20), 20)
      btn_Cancel.Location = New Point((ClientRectangle.Width - btnWidth - Space20), (btn_Save.Location.Y + btn_Save.Height + 10))
      btn_ClearAll.Location = New Point((ClientRectangle.Width - btnWidth - Space20), (btn_Cancel.Location.Y + btn_Cancel.Height + 10))

      XPosition = Space20
      YPosition = tbox_Info.Location.Y + tbox_Info.Height + 20

      For Index As Integer = 1 To 3
         lbl_DrawNumber(Index).Location() = New Point(XPosition, YPosition)
         ' The name header is bottom-aligned with the two-line number header.
         lbl_DrawName(Index).Location() = New Point((XPosition + lbl_DrawNumber(Index).Width + 50), (lbl_DrawNumber(Index).Location.Y + lbl_DrawNumber(Index).Height - lbl_DrawName(Index).Height))
         XPosition = XPosition + (Wid_Number + Space10 + Wid_Name + Space10 + Wid_Clear + Space50)
      Next Index

      ' "/" is floating division here, so Ceiling rounds up. 10 draw numbers give 4 rows, and the
      ' columns hold 4, 4 and 2.
      MaxRow = CInt(Math.Ceiling(DrawNumbers.Count / 3))   'The max row count.

      LeftAdjust = Space20
      XPosition = LeftAdjust
      YPosition = lbl_DrawNumber(1).Location.Y + lbl_DrawNumber(1).Height + My_Space20
      Col = 1        'The column count.
      For Each DrawNum As Integer In DrawNumbers
         tbox_Number(DrawNum).Width = Wid_Number
         tbox_Number(DrawNum).Location = New Point(XPosition, YPosition + 2)

         XPosition = XPosition + Wid_Number + Space10
         cbox_TPIName(DrawNum).Width = Wid_Name
         cbox_TPIName(DrawNum).Location = New Point(XPosition, YPosition)

         '10 ░░░░░ Put the name in the textbox.
         tbox_TPIName(DrawNum).Width = Wid_Name
         tbox_TPIName(DrawNum).Location = New Point(XPosition, YPosition)
         ' The name box is sent behind, so the combo box in the same spot shows until a name is
         ' chosen.
         tbox_TPIName(DrawNum).SendToBack()

         XPosition = XPosition + Wid_Name + Space10
         btn_Clear(DrawNum).AutoSize = True
         btn_Clear(DrawNum).Width = Wid_Clear
         btn_Clear(DrawNum).Location = New Point(XPosition, YPosition)

         Col += 1
         ' Once a column holds MaxRow entries, the next entry starts a new column at the top row,
         ' 50 pixels right of the last Clear button.
         If Col <= MaxRow Then
            YPosition = YPosition + tbox_TPIName(DrawNum).Height + My_Space20
         ElseIf Col > MaxRow Then
            Col = 1
            LeftAdjust = XPosition + Wid_Clear + Space50
            YPosition = lbl_DrawNumber(1).Location.Y + lbl_DrawNumber(1).Height + My_Space20
         End If
         XPosition = LeftAdjust
      Next DrawNum

   End Sub
   '════════════════════════════════════════════════════════════════════════════════════════════════════

   '5  ░░░░░ This handler removes the focus from the tbox_Number textbox if it
   '          receives focus.
   Private Sub Handler_tbox_Number_GotFocus(ByVal Sender As System.Object, ByVal e As System.EventArgs)
      lbl_Heading.Focus()
   End Sub
   '════════════════════════════════════════════════════════════════════════════════════════════════════

   '4  ░░░░░ This handles the event of changing the index. It removes the name
   '          selected in the combobox from the the cbox_TPIName.  
   '════════════════════════════════════════════════════════════════════════════════════════════════════
   Private Sub Handler_cbox_TPIName_SelectedIndexChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
      '1  ░░░░░  Determine which control caused this event and determine
      '          the name of the selected index.
      Dim index As Integer = CInt(CType(Sender, ComboBox).Name)
      Dim NameString As String
      ' A mouse press on this box sets the flag, and a keyboard change needs the box focused with
      ' an item selected, so item changes made by code are ignored
      ' here. The flag is cleared before the items are removed, because removing the selected item
      ' raises this event again for the same box, and that second call then exits.
      If cbox_TPIName_UserFocus(index) = True OrElse (cbox_TPIName(index).Focused AndAlso cbox_TPIName(index).SelectedIndex >= 0) Then
         cbox_TPIName_UserFocus(index) = False
      Else
         Exit Sub
      End If
      '2  ░░░░░  Remove the name from the combobox drop down list.
      NameString = cbox_TPIName(index).Text
      ' NameString was read before this loop because removing the selected item from its own box
      ' clears that box's selection and Text. This loop also removes it from every other list, so
      ' all drop-down lists keep holding the same items.
      For Each DrawNumber As Integer In DrawNumbers
         cbox_TPIName(DrawNumber).Items.Remove(NameString)
      Next DrawNumber
      '3  ░░░░░  Make the clear button visible.
      btn_Clear(index).Visible = True

      '4  ░░░░░ Flip the controls cbox_TPIName() and tbox_TPIName so that the tbox_TPIName 
      '         text box is on top.
      '         You can only do this because they occupy the same space.
      cbox_TPIName(index).SendToBack()
      tbox_TPIName(index).BringToFront()
      tbox_TPIName(index).Text = NameString

      '4  ░░░░░  Place the name in the correct container within the wrkDictionary.
      wrkDictionary(index) = Comp.UnitIdFromUnitName(NameString)

      ' Focus leaves the combo box, which is now hidden behind the read-only name box.
      tbox_Number(index).Focus()
      tbox_Number(index).Select(0, 0)

   End Sub
   '════════════════════════════════════════════════════════════════════════════════════════════════════

   '4  ░░░░░ This handles the event of clicking the clear button.  This brings the combobox 
   '          back into view and alphabetically insterts the name removed from the tbox_TPIName
   '          back into the combobox list.
   Private Sub Handler_btn_Clear_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
      '1  ░░░░░  Determine which control caused this event and determine
      '          the name of the selected index.
      Dim index As Integer = CInt(CType(Sender, Button).Name)
      ' The name is read before the text box is emptied below.
      Dim HumanName As String = tbox_TPIName(index).Text

      '2  ░░░░░  Make the clear button invisible.
      btn_Clear(index).Visible = False

      '3  ░░░░░  Flip the controls cbox_TPIName() and tbox_TPIName so that the cbox_TPIName 
      '          combo box is on top.
      '          You can only do this because they occupy the same space.
      cbox_TPIName(index).BringToFront()
      ' With DropDownList, an empty Text clears the selection. The SelectedIndexChanged this
      ' raises is ignored because the mouse flag is not set.
      cbox_TPIName(index).Text = ""
      tbox_TPIName(index).SendToBack()
      tbox_TPIName(index).Text = ""

      '4  ░░░░░  The following is re-adding the person's name back into the drop down list.
      '          This could be done by adding the name to the end of the list and the list
      '          will get sorted on the next screen paint.  The problem is that the name does
      '          not look completly removed until the next screen paint.
      Dim ElementsInList As Integer = cbox_TPIName(index).Items.Count

      Dim EntryMade As Boolean

      For Each DrawNumber As Integer In DrawNumbers
         EntryMade = False
         ' ElementsInList is counted on this box but used for every box. That holds because
         ' selection, clear and clear-all change all lists alike, so they always have the same
         ' count.
         For i = 0 To (ElementsInList - 1)
            ' The name is inserted before the first item that compares greater, otherwise it is
            ' appended. With Ann and Cara listed, Bob goes in at position 1. The order is kept
            ' only if the list was already in order.
            If HumanName < CStr(cbox_TPIName(DrawNumber).Items(i)) Then
               cbox_TPIName(DrawNumber).Items.Insert(i, HumanName)
               EntryMade = True
               Exit For
            End If
         Next i
         If EntryMade = False Then
            cbox_TPIName(DrawNumber).Items.Add(HumanName)
         End If
      Next DrawNumber

      '7  ░░░░░ Adjust the available and tabulation lists, set the focus and exit.

      wrkDictionary(index) = vbNullString

      tbox_Number(index).Focus()
      tbox_Number(index).Select(0, 0)

   End Sub
   '════════════════════════════════════════════════════════════════════════════════════════════════════

   '4  ░░░░░ This handles the event of clicking the clear all button.  Every combobox is brought
   '          back into view with the full list of names and the wrkDictionary is emptied.
   Private Sub btn_ClearAll_Click(sender As Object, e As EventArgs) Handles btn_ClearAll.Click

      For Each DrawNum As Integer In DrawNumbers
         tbox_TPIName(DrawNum).Text = ""
         cbox_TPIName(DrawNum).BringToFront()
         btn_Clear(DrawNum).Visible = False
         ' Clearing the items also clears each selection. The lists are refilled from
         ' Comp.UnitIdFromIndex rather than from UnitNamesNotSelected.
         cbox_TPIName(DrawNum).Items.Clear()
         For Index As Integer = 1 To Comp.TotNumTPIs
            cbox_TPIName(DrawNum).Items.Add(Comp.UnitName(Comp.UnitIdFromIndex(Index, 1)))
         Next Index
      Next DrawNum

      For Each DrawNum As Integer In DrawNumbers
         wrkDictionary(DrawNum) = vbNullString
      Next DrawNum

   End Sub
   '════════════════════════════════════════════════════════════════════════════════════════════════════

   '4  ░░░░░  This handler sets the UserFocus array so the SelectedIndexChanged
   '          event handler includes only user selected changes to the box.
   '          In other words, we do not want random changes to the cbox_TPIName
   '          caused by the computer.
   Private Sub Handler_cbox_TPIName_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

      Dim index As Integer

      index = CInt(CType(sender, ComboBox).Name)

      cbox_TPIName_UserFocus(index) = True

   End Sub
   '════════════════════════════════════════════════════════════════════════════════════════════════════

   '4  ░░░░░ This handles the event of clicking the save button.
   Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click

      '1  ░░░░░  Tell the calling sub that the choices in the wrkDictionary should be saved.
      Me.DialogResult = DialogResult.OK

   End Sub
   '════════════════════════════════════════════════════════════════════════════════════════════════════

   '4  ░░░░░ This handler handles the event of clicking the cancel or close button.
   '          This indicated the user wants to make not change to the wrkDictionary.
   Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click

      '3  ░░░░░ Tell the calling sub that no changes were made.  The calling subroutine
      '          should not make any changes to spTPIDrawNos.
      Me.DialogResult = DialogResult.Cancel


   End Sub
   '════════════════════════════════════════════════════════════════════════════════════════════════════

   '░░░░░  This handler was useful during the coding phase; the button is shown only
   '       in the development phase.
   Private Sub btn_FillAll_Click(sender As Object, e As EventArgs) Handles btn_FillAll.Click

   End Sub

   '░░░░░  The main purpose of this handler is to remove the focus from the tbox_Info
   '       control so it will not accept any characters from the keyboard.
   Private Sub tbox_Info_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbox_Info.GotFocus
      lbl_Heading.Focus()
   End Sub

   '░░░░░  This displays the contents of the dictionary; used for troubleshooting.
   Private Sub DisplayWrkDictionary()
      ' strWrkDictionary starts as Nothing, which concatenation treats as "".
      Dim strWrkDictionary As String
      For Each KeyValuePair In wrkDictionary
         strWrkDictionary = strWrkDictionary & "Key = " & KeyValuePair.Key & ", Value = " & KeyValuePair.Value & vbNewLine
      Next
      MsgBox(strWrkDictionary)
   End Sub

End Class
