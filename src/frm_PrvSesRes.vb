' Lists one session's entries, each with a name, points and a GT value taken from caller-supplied
' 2-D arrays. The user can swap neighbouring entries whose points are equal. The arrays are stored
' by reference, and the session number selects the row used. Columns 1 to numTPIs hold the
' entries. On Load, NumTPI gives the entry count, CreateDynamicControls builds one row of buttons
' and labels per entry, and ConfigureUpDownButtons decides which buttons show. Each click swaps
' label texts and array cells together, so the caller's arrays change as soon as a button is
' pressed.
Option Strict On

Public Class frm_PrvSesRes

    ''' <summary>
    ''' These control arrays are indexed 1 to numTPIs in step with the array columns; element 0 is
    ''' never filled.
    ''' </summary>
    Dim btn_Down() As System.Windows.Forms.Button
    Dim btn_Up() As System.Windows.Forms.Button
    Dim wrkSesPreResName(,) As String
    Dim wrkSesPreResPoint(,) As Double
    Dim wrkSesPreResGT(,) As Double
    Dim wrkSessionNumber As Integer
    Dim lbl_Name() As System.Windows.Forms.Label
    Dim lbl_Point() As System.Windows.Forms.Label
    Dim lbl_GT() As System.Windows.Forms.Label
    Dim numTPIs As Integer

    Public Sub New(ByRef newSesPreResName(,) As String, ByRef newSesPreResPoint(,) As Double, ByRef newSesPreResGT(,) As Double, newSessionNumber As Integer)
        InitializeComponent()
        wrkSesPreResName = newSesPreResName
        wrkSesPreResPoint = newSesPreResPoint
        wrkSesPreResGT = newSesPreResGT
        wrkSessionNumber = newSessionNumber

    End Sub
    Private Sub frm_PrvSesRes_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Configure the form's appearance
        Me.WindowState = FormWindowState.Maximized
        Me.AutoScroll = True
        Me.AutoScrollMargin = New Size(0, 20)

        ' This must be set before CreateDynamicControls, which sizes the arrays and loops from it.
        numTPIs = NumTPI(wrkSessionNumber)

        ' The controls must exist before ConfigureUpDownButtons reads the point labels.
        Call CreateDynamicControls()
        Call ConfigureUpDownButtons()

    End Sub

    Private Sub CreateDynamicControls()
        ' The upper bound numTPIs allows 1-based indexing; if numTPIs is 0 the loop below does not
        ' run and no rows appear.
        ReDim Me.btn_Down(0 To numTPIs)
        ReDim Me.btn_Up(0 To numTPIs)
        ReDim Me.lbl_Name(0 To numTPIs)
        ReDim Me.lbl_Point(0 To numTPIs)
        ReDim Me.lbl_GT(0 To numTPIs)

        For count As Integer = 1 To numTPIs Step 1
            'Specific initialisation of the control
            btn_Down(count) = New System.Windows.Forms.Button()
            btn_Down(count).Text = "Down"
            ' Each row sits 40 pixels lower than the one before: row 1 is at y=60 and row 3 at
            ' y=140. Down, Up, name, points and GT sit at x=20, 100, 200, 400 and 500.
            btn_Down(count).Location = New System.Drawing.Point(20, 20 + (count * 40))
            btn_Down(count).AutoSize = True
            ' The row index is stored in AccessibleName so the shared click handlers can tell
            ' which row was pressed.
            btn_Down(count).AccessibleName = CStr(count)
            ' Add the control to the form as normal
            AddHandler btn_Down(count).Click, AddressOf Handler_btn_Down_Click
            Me.Controls.Add(btn_Down(count))

            'Specific initialisation of the control
            btn_Up(count) = New System.Windows.Forms.Button()
            btn_Up(count).Text = "Up"
            btn_Up(count).Location = New System.Drawing.Point(100, 20 + (count * 40))
            btn_Up(count).AutoSize = True
            btn_Up(count).AccessibleName = CStr(count)
            ' Add the control to the form as normal
            AddHandler btn_Up(count).Click, AddressOf Handler_btn_Up_Click
            Me.Controls.Add(btn_Up(count))


            'Specific initialisation of the control
            lbl_Name(count) = New System.Windows.Forms.Label()
            lbl_Name(count).Text = wrkSesPreResName(wrkSessionNumber, count)
            lbl_Name(count).Location = New System.Drawing.Point(200, 20 + (count * 40))
            lbl_Name(count).AutoSize = True
            ' Add the control to the form as normal
            Me.Controls.Add(lbl_Name(count))

            'Specific initialisation of the control
            lbl_Point(count) = New System.Windows.Forms.Label()
            lbl_Point(count).Text = CStr(wrkSesPreResPoint(wrkSessionNumber, count))
            lbl_Point(count).Location = New System.Drawing.Point(400, 20 + (count * 40))
            lbl_Point(count).AutoSize = True
            ' Add the control to the form as normal
            Me.Controls.Add(lbl_Point(count))

            'Specific initialisation of the control
            lbl_GT(count) = New System.Windows.Forms.Label()
            lbl_GT(count).Text = CStr(wrkSesPreResGT(wrkSessionNumber, count))
            lbl_GT(count).Location = New System.Drawing.Point(500, 20 + (count * 40))
            lbl_GT(count).AutoSize = True
            ' Add the control to the form as normal
            Me.Controls.Add(lbl_GT(count))

        Next

    End Sub

    ''' <summary>
    ''' Down shows only when the next row has the same point text, and Up only when the previous row
    ''' does. For points 10, 8, 8, 5, only Down on row 2 and Up on row 3 are visible. Because
    ''' swapped rows have equal points, each position keeps the same point text after a swap, so
    ''' visibility stays correct without recomputing.
    ''' </summary>
    Private Sub ConfigureUpDownButtons()
        For count As Integer = 1 To numTPIs

            If count < numTPIs Then
                ' The comparison uses the displayed text, so equality depends on how CStr formats
                ' each Double.
                If lbl_Point(count).Text = lbl_Point(count + 1).Text Then
                    btn_Down(count).Visible = True
                Else
                    btn_Down(count).Visible = False
                End If
            Else
                btn_Down(numTPIs).Visible = False
            End If

            If count > 1 Then
                If lbl_Point(count - 1).Text = lbl_Point(count).Text Then
                    btn_Up(count).Visible = True
                Else
                    btn_Up(count).Visible = False
                End If
            Else
                btn_Up(1).Visible = False
            End If

        Next

    End Sub

    Private Sub Handler_btn_Down_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim count As Integer
        Dim wrkString As String

        ' The row comes back from the AccessibleName set in CreateDynamicControls.
        count = CInt(CType(sender, System.Windows.Forms.Button).AccessibleName)

        ' The last entry has nothing below it
        If count >= numTPIs Then Exit Sub

        ' Update Name
        wrkString = lbl_Name(count + 1).Text
        ' The swap holds the lower row's text, copies the upper row down, then puts the held text
        ' up. Each label and its array cell are updated together so the display and the data stay
        ' aligned.
        lbl_Name(count + 1).Text = lbl_Name(count).Text
        wrkSesPreResName(wrkSessionNumber, count + 1) = lbl_Name(count).Text
        lbl_Name(count).Text = wrkString
        wrkSesPreResName(wrkSessionNumber, count) = wrkString

        ' update Point
        wrkString = lbl_Point(count + 1).Text
        lbl_Point(count + 1).Text = lbl_Point(count).Text
        ' Points and GT are stored as Double, so the label text is converted back with
        ' GPC_StrToDbl.
        wrkSesPreResPoint(wrkSessionNumber, count + 1) = GPC_StrToDbl(lbl_Point(count).Text)
        lbl_Point(count).Text = wrkString
        wrkSesPreResPoint(wrkSessionNumber, count) = GPC_StrToDbl(wrkString)

        ' update GT
        wrkString = lbl_GT(count + 1).Text
        lbl_GT(count + 1).Text = lbl_GT(count).Text
        wrkSesPreResGT(wrkSessionNumber, count + 1) = GPC_StrToDbl(lbl_GT(count).Text)
        lbl_GT(count).Text = wrkString
        wrkSesPreResGT(wrkSessionNumber, count) = GPC_StrToDbl(wrkString)

    End Sub
    Private Sub Handler_btn_Up_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim count As Integer
        Dim wrkString As String

        ' The Up handler mirrors the Down handler, swapping row count with row count-1.
        count = CInt(CType(sender, System.Windows.Forms.Button).AccessibleName)

        ' The first entry has nothing above it
        If count <= 1 Then Exit Sub

        ' Update Name
        wrkString = lbl_Name(count - 1).Text
        lbl_Name(count - 1).Text = lbl_Name(count).Text
        wrkSesPreResName(wrkSessionNumber, count - 1) = lbl_Name(count).Text
        lbl_Name(count).Text = wrkString
        wrkSesPreResName(wrkSessionNumber, count) = wrkString

        ' update Point
        wrkString = lbl_Point(count - 1).Text
        lbl_Point(count - 1).Text = lbl_Point(count).Text
        wrkSesPreResPoint(wrkSessionNumber, count - 1) = GPC_StrToDbl(lbl_Point(count).Text)
        lbl_Point(count).Text = wrkString
        wrkSesPreResPoint(wrkSessionNumber, count) = GPC_StrToDbl(wrkString)

        ' update GT
        wrkString = lbl_GT(count - 1).Text
        lbl_GT(count - 1).Text = lbl_GT(count).Text
        wrkSesPreResGT(wrkSessionNumber, count - 1) = GPC_StrToDbl(lbl_GT(count).Text)
        lbl_GT(count).Text = wrkString
        wrkSesPreResGT(wrkSessionNumber, count) = GPC_StrToDbl(wrkString)

    End Sub
    Private Sub btn_OK_Click(sender As Object, e As EventArgs) Handles btn_OK.Click
        ' OK and Cancel only set the DialogResult; swaps were already written into the caller's
        ' arrays, so Cancel does not reverse them.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
