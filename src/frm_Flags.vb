' Shows each PNG in spNationalFlagsFolder as a clickable flag tile and hands the chosen flag's
' file name back to the caller. On Load, CreateControls2 builds and places the tiles, and then the
' panel and form are sized from a tile's width. Each tile's index is stored in its AccessibleName,
' so both click handlers can look up the file name through AssignNationalFlag. A selection puts
' that name in the form's AccessibleName and closes with DialogResult OK, while Cancel closes with
' DialogResult Cancel.
Imports System.Drawing.Rectangle
Imports System.Drawing.Imaging
Imports System.IO

Public Class frm_Flags

    ''' <summary>
    ''' These four arrays run in parallel: the same index refers to the same PNG file, in the order
    ''' GetFiles returned it.
    ''' </summary>
    Dim Nation() As GroupBox
    Dim NationalFlag() As PictureBox
    Dim NationName() As String
    Dim FlagFileName() As String

    Private Sub frm_Flags_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.AutoScroll = True
        pnl_Flags.AutoScroll = True
        pnl_Flags.BackColor = Color.Azure
        lbl_MembersOfIMGA.Font = New Font("Arial", 16, FontStyle.Bold Or FontStyle.Italic)
        lbl_NonMembersOfIMGA.Font = New Font("Arial", 16, FontStyle.Bold Or FontStyle.Italic)

        lbl_Heading.Text = "Select a National Flag"
        lbl_Heading.Font = New Font("Microsoft Sans Serif", 20, FontStyle.Bold Or FontStyle.Italic)
        lbl_Heading.Location = New Point(20, 20)

        lbl_InfoText.Text = "Please select a National Flag below by clicking on it. It will then be assigned to the current Team, Pair or Rider."
        lbl_InfoText.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold Or FontStyle.Italic)
        lbl_InfoText.Location = New Point(20, lbl_Heading.Location.Y + lbl_Heading.Height + 10)

        CreateControls2()

        ' All tiles share one size, so any tile's width works here. Six tiles per row with
        ' 30-pixel gaps gives 30 + 6 × (163 + 30) + 30 = 1218.
        pnl_Flags.Width = 30 + 6 * (Nation(1).Width + 30) + 30
        Me.Location = New Point(50, 50)
        Me.Width = pnl_Flags.Width + 20

        Me.Height = F0.Height - 100
        ' The panel takes the form height left below the info text, minus a fixed bottom margin.
        pnl_Flags.Height = Me.Height - lbl_InfoText.Location.Y - lbl_InfoText.Height - 80 - 20
        btn_Cancel.Size = New Size(100, 60)
        btn_Cancel.Location = New Point(Me.Width - btn_Cancel.Width - 40, 20)
        btn_Cancel.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold Or FontStyle.Italic)

        ApplyButtonStyle(btn_Cancel)
    End Sub

    Private Sub frm_Flags_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        lbl_MembersOfIMGA.Focus()
    End Sub
    ''' <summary>
    ''' The flag bitmaps are in-memory copies created in CreateControls2, so they are disposed here
    ''' along with the form.
    ''' </summary>
    Private Sub frm_Flags_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If NationalFlag Is Nothing Then Return
        For Each Pic As PictureBox In NationalFlag
            If Pic IsNot Nothing AndAlso Pic.Image IsNot Nothing Then Pic.Image.Dispose()
        Next
    End Sub
    Private Sub CreateControls2()
        Dim FF0() As String = Directory.GetFiles(spNationalFlagsFolder, "*.png")
        Dim FileCount As Integer = FF0.Count - 1

        Dim CX As Integer
        ReDim Nation(FileCount), NationalFlag(FileCount), NationName(FileCount), FlagFileName(FileCount)

        Dim PercentSize As Integer = 70
        ' "/" yields a Double, and assigning it to an Integer rounds it: 204 × 70 / 100 = 142.8
        ' becomes 143, and 120 × 70 / 100 = 84.
        Dim FlagWidth As Integer = (204 * PercentSize) / 100
        Dim FlagHeight As Integer = (120 * PercentSize) / 100
        Dim L As Integer = 10
        Dim R As Integer = 10
        Dim T As Integer = 40
        Dim B As Integer = 10
        CX = 0
        For Each FullName As String In FF0
            ' Underscores become spaces for the group box caption and the MembersOfIMGA lookup.
            ' FlagFileName keeps the raw name, and that raw name is what the caller receives.
            NationName(CX) = Replace(Path.GetFileNameWithoutExtension(FullName), "_", " ")
            FlagFileName(CX) = Path.GetFileNameWithoutExtension(FullName)

            Nation(CX) = New GroupBox
            ' The index is stored as text, and the click handlers convert it back to an Integer.
            Nation(CX).AccessibleName = CX
            Nation(CX).Size = New Size(L + FlagWidth + R, T + FlagHeight + B)

            Nation(CX).BackColor = Color.Azure
            Nation(CX).TabIndex = CX + 1000
            Nation(CX).Text = NationName(CX)
            Nation(CX).Font = New Font(Nation(CX).Font.FontFamily, 11, FontStyle.Bold Or FontStyle.Italic)
            AddHandler Nation(CX).Click, AddressOf Handler_Nation_Click
            pnl_Flags.Controls.Add(Nation(CX))


            NationalFlag(CX) = New PictureBox
            NationalFlag(CX).AccessibleName = CX
            NationalFlag(CX).Size = New Size(FlagWidth, FlagHeight)
            NationalFlag(CX).Location = New Point(L, T)
            ' Copying into a new Bitmap lets the file-backed Src be disposed at once, so the PNG
            ' file is not held open while the form is shown.
            Using Src As New Bitmap(FullName)
                NationalFlag(CX).Image = New Bitmap(Src)
            End Using
            NationalFlag(CX).BorderStyle = BorderStyle.FixedSingle
            NationalFlag(CX).SizeMode = PictureBoxSizeMode.StretchImage
            NationalFlag(CX).TabIndex = CX
            AddHandler NationalFlag(CX).Click, AddressOf Handler_NationalFlag_Click
            Nation(CX).Controls.Add(NationalFlag(CX))


            CX = CX + 1
        Next FullName

        Dim XOffset As Integer = 30
        Dim YOffset As Integer = 30
        Dim XLoc As Integer = XOffset
        Dim YLoc As Integer = 10
        Dim Wide As Integer = 6
        Dim XCount As Integer = 0
        Dim YCount As Integer = 0

        CX = 0
        XCount = 0
        lbl_MembersOfIMGA.Location = New Point(XLoc, YLoc)
        YLoc = YLoc + lbl_MembersOfIMGA.Height + 20
        ' There are two passes over the names. This one places members and the next places
        ' non-members, each in file order, and a new row starts after six tiles.
        For Each Me0 As String In NationName
            If MembersOfIMGA.ContainsKey(Me0) Then
                XCount = XCount + 1
                If XCount > Wide Then
                    XCount = 1
                    XLoc = XOffset
                    ' The row step is T + FlagHeight + B + YOffset = 40 + 84 + 10 + 30 = 164
                    ' pixels.
                    YLoc = YLoc + T + FlagHeight + B + YOffset
                End If
                Nation(CX).Location = New Point(XLoc, YLoc)
                XLoc = XLoc + L + FlagWidth + R + XOffset

            End If
            CX = CX + 1
        Next Me0

        CX = 0
        XCount = 0
        XLoc = XOffset
        ' YLoc still holds the top of the last member row, so adding a tile height plus 50 moves
        ' below it before the non-member heading.
        YLoc = YLoc + Nation(1).Height + 50
        lbl_NonMembersOfIMGA.Location = New Point(XLoc, YLoc)
        YLoc = YLoc + lbl_NonMembersOfIMGA.Height + 20
        For Each Me0 As String In NationName
            If Not MembersOfIMGA.ContainsKey(Me0) Then
                XCount = XCount + 1
                If XCount > Wide Then
                    XCount = 1
                    XLoc = XOffset
                    YLoc = YLoc + T + FlagHeight + B + YOffset
                End If
                Nation(CX).Location = New Point(XLoc, YLoc)
                XLoc = XLoc + L + FlagWidth + R + XOffset
            End If
            CX = CX + 1
        Next Me0


    End Sub
    Private Sub Handler_Nation_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim CX As Integer
        CX = CType(Sender, GroupBox).AccessibleName
        AssignNationalFlag(CX)

    End Sub
    Private Sub Handler_NationalFlag_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim CX As Integer
        CX = CType(Sender, PictureBox).AccessibleName
        AssignNationalFlag(CX)
    End Sub
    ''' <summary>
    ''' The form's AccessibleName carries the result, and the caller reads it after seeing
    ''' DialogResult OK.
    ''' </summary>
    Private Sub AssignNationalFlag(ByVal cX As Integer)

        Me.AccessibleName = FlagFileName(cX)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
    ''' <summary>
    ''' Cancel leaves the form's AccessibleName unchanged, so only DialogResult tells the caller
    ''' nothing was chosen.
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
