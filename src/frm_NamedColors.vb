' Lists every known color that is not a system color and not Transparent as a clickable
' swatch-and-name pair in a scrolling panel, and hands the clicked color back through the arrays
' passed to the constructor. Load builds the colour lists and text boxes. ResiseColorPanel then
' works out how many columns fit, and RepositionControls places the boxes column by column. Resize
' reruns the sizing, and also the placement once FinishedLoaded is set. A click writes slot 0 of
' the caller's arrays and closes with OK, while Cancel closes without touching them.
Option Strict Off

Public Class frm_NamedColors

    Dim TotNumColors As Integer
    Dim tbox_ColName() As TextBox
    Dim tbox_ColColor() As TextBox
    Dim wrk_SelectedColName() As String
    Dim wrk_SelectedColColor() As System.Drawing.Color
    Dim Xstart As Integer = 0
    Dim Ystart As Integer = 0
    Dim XColColorWidth As Integer = 50
    Dim XColNameWidth As Integer
    Dim XColNameWidthMax As Integer = 200
    Dim Xspace As Integer = 50
    Dim NumRows As Integer
    Dim NumColumns As Integer
    Dim MaxColorPanelWidth As Integer
    Dim FinishedLoaded As Boolean = False

    ''' <summary>
    ''' Arrays are reference types, so keeping them here lets the click handler's writes reach the
    ''' caller, which reads element 0 after an OK result.
    ''' </summary>
    Public Sub New(ByVal new_SelectedColName() As String, ByVal new_SelectedColColor() As System.Drawing.Color)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        wrk_SelectedColName = new_SelectedColName
        wrk_SelectedColColor = new_SelectedColColor

    End Sub

    Private Sub NamedColors_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim known As Color
        Dim i As Integer = 0
        Dim ls_ColName As New List(Of String)()
        ' Fixed room for 1000 entries; filling starts at index 1, so index 0 stays unused
        ' throughout.
        Dim ColorName(999) As String
        Dim ColorColor(999) As System.Drawing.Color

        rtbox_UserInfo.ReadOnly = True
        rtbox_UserInfo.TabStop = False
        Dim wrk_1 As String = "The Named Colours shown below are those you can choose as your Predefined Colours in the previous screen." & vbNewLine & vbNewLine
        Dim wrk_2 As String = "You add a new Named Colour as a Predefined Colour by clicking on the colour itself or the colours name." & vbNewLine & vbNewLine
        Dim wrk_3 As String = "Then the chosen colour will replace the Predefined Colour you clicked on in the first place."
        rtbox_UserInfo.Text = wrk_1 & wrk_2 & wrk_3

        ' Find all the Named Colors
        For Each wrk_KnownColor As KnownColor In [System].Enum.GetValues(GetType(KnownColor))
            known = System.Drawing.Color.FromKnownColor(wrk_KnownColor)
            If (Not known.IsSystemColor AndAlso wrk_KnownColor.ToString <> "Transparent") Then
                i = i + 1
                ColorName(i) = wrk_KnownColor.ToString
                ColorColor(i) = known
            End If
        Next
        ' After the loop, i is the count found, and the arrays are shrunk to upper bound
        ' TotNumColors.
        TotNumColors = i
        ReDim Preserve ColorName(TotNumColors)
        ReDim Preserve ColorColor(TotNumColors)

        ReDim tbox_ColName(TotNumColors)
        ReDim tbox_ColColor(TotNumColors)
        Me.WindowState = FormWindowState.Normal

        Me.Location = New System.Drawing.Point(10, 10)
        ' Sized 20 pixels smaller than the client area of M11.F0 in each direction.
        Me.Width = M11.F0.ClientRectangle.Width - 20
        Me.Height = M11.F0.ClientRectangle.Height - 20

        XColNameWidth = XColNameWidthMax
        ResiseColorPanel()
        pnl_Colors.BorderStyle = BorderStyle.None

        Dim RowNum As Integer = 1
        Dim ColNum As Integer = 1
        For i = 1 To TotNumColors
            tbox_ColColor(i) = New TextBox()
            tbox_ColColor(i).Width = XColColorWidth
            tbox_ColColor(i).ReadOnly = True
            ' The index is stored as text in Name (Option Strict Off converts it) so the click
            ' handler can find the matching pair.
            tbox_ColColor(i).Name = i
            tbox_ColColor(i).BackColor = ColorColor(i)
            AddHandler tbox_ColColor(i).MouseMove, AddressOf Handler_SetMouse
            AddHandler tbox_ColColor(i).Click, AddressOf Handler_ChoseHatColor_Click
            pnl_Colors.Controls.Add(tbox_ColColor(i))

            tbox_ColName(i) = New TextBox()
            tbox_ColName(i).Width = XColNameWidth
            tbox_ColName(i).ReadOnly = True
            tbox_ColName(i).Name = i
            tbox_ColName(i).Text = ColorName(i)
            tbox_ColName(i).BackColor = Color.White
            AddHandler tbox_ColName(i).MouseMove, AddressOf Handler_SetMouse
            AddHandler tbox_ColName(i).Click, AddressOf Handler_ChoseHatColor_Click
            pnl_Colors.Controls.Add(tbox_ColName(i))

            If RowNum = NumRows Then
                ColNum = ColNum + 1
                RowNum = 1
            Else
                RowNum = RowNum + 1
            End If
        Next
        ' FinishedLoaded is set only after the boxes exist, so Resize events raised by setting
        ' Width and Height above do not try to position missing boxes.
        RepositionControls()
        FinishedLoaded = True
    End Sub

    Private Sub NamedColors_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        pnl_Colors.Focus()
    End Sub
    Private Sub frm_NamedColors_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ResiseColorPanel()
    End Sub
    Private Sub ResiseColorPanel()
        MaxColorPanelWidth = Me.Width() - 20
        ' Xspace is added on top because the last column needs no trailing gap. Example: Width
        ' 1000 gives 980, and (980+50)/(50+200+50) = 3.43, so 3 columns; if 140 colors were found,
        ' NumRows = ceiling(140/3) = 47.
        NumColumns = Math.Floor((MaxColorPanelWidth + Xspace) / (XColColorWidth + XColNameWidth + Xspace))
        If NumColumns = 0 Then NumColumns = 1
        NumRows = Math.Ceiling(TotNumColors / NumColumns)

        ' With 3 columns: 3*300-50+35 = 885.
        pnl_Colors.Width = NumColumns * (XColColorWidth + XColNameWidth + Xspace) - Xspace + 35
        ' Left offset is 30% of the spare width, e.g. (1000-885)*0.3 = 34.5, which CInt rounds to
        ' 34.
        pnl_Colors.Location = New System.Drawing.Point(CInt(0.3 * (Me.Width - pnl_Colors.Width)), rtbox_UserInfo.Location.Y + rtbox_UserInfo.Height)
        pnl_Colors.Height = Me.Height - 200
        btn_Cancel.Location = New System.Drawing.Point(Me.Width - btn_Cancel.Width - 30, btn_Cancel.Location.Y)

        If FinishedLoaded = True Then
            RepositionControls()
        End If

    End Sub
    Private Sub RepositionControls()
        ' Scrolls back to the top-left so the Locations set below are measured from the panel's
        ' unscrolled origin.
        pnl_Colors.AutoScrollPosition = New System.Drawing.Point(0, 0)
        Dim ColNum As Integer = 1
        Dim RowNum As Integer = 1
        For i = 1 To TotNumColors
            ' RowNum drives x and ColNum drives y. Example: RowNum 2, ColNum 3 gives x = 300*2-300
            ' = 300 and y = 3*30-30 = 60; the name box sits 50 pixels further right.
            tbox_ColColor(i).Location = New System.Drawing.Point(Xstart + (XColColorWidth + XColNameWidth + Xspace) * RowNum - (XColColorWidth + XColNameWidth + Xspace), Ystart + ColNum * 30 - 30)
            tbox_ColName(i).Location = New System.Drawing.Point(Xstart + XColColorWidth + (XColColorWidth + XColNameWidth + Xspace) * RowNum - (XColColorWidth + XColNameWidth + Xspace), Ystart + ColNum * 30 - 30)
            ' Fills one column down to NumRows boxes before moving one column right.
            If ColNum = NumRows Then
                RowNum = RowNum + 1
                ColNum = 1
            Else
                ColNum = ColNum + 1
            End If
        Next
    End Sub

    Private Sub Handler_ChoseHatColor_Click(ByVal Sender As Object, ByVal e As EventArgs)

        ' Recovers the index that was stored in Name, for either box of the pair.
        Dim ColNum As Integer = CType(Sender, System.Windows.Forms.TextBox).Name
        ' The caller's arrays must have at least one element.
        wrk_SelectedColName(0) = tbox_ColName(ColNum).Text
        wrk_SelectedColColor(0) = tbox_ColColor(ColNum).BackColor
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        ' The caller's arrays are left as they were.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub
    Private Sub Handler_SetMouse(ByVal Sender As Object, ByVal e As EventArgs)
        ' Forces the arrow cursor while the mouse is over a swatch or name box.
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
    End Sub
    Private Sub pnl_Colors_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnl_Colors.MouseMove
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
    End Sub
    Private Sub rtbox_UserInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbox_UserInfo.Click
        ' Keeps focus off the read-only info box and on the colour panel.
        pnl_Colors.Focus()
    End Sub
End Class
