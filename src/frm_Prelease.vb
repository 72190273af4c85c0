''' <summary>
''' Shows a pre-release warning window. The constructor stores a day count, and the Load handler
''' sets fonts and borders on six text boxes and the button, then fills them with fixed warning text
''' and that count. Clicking the button closes the form.
''' </summary>
Public Class frm_Prelease
    ''' <summary>
    ''' Day count shown in the expiry sentence. It is set only in the constructor and is never
    ''' negative once stored.
    ''' </summary>
    Dim wrkDays As Integer

    Public Sub New(ByVal newDays As Integer)
        InitializeComponent()
        ' Math.Abs turns a negative count positive, so -5 shows "expire in 5 days".
        ' Integer.MinValue makes Math.Abs throw an OverflowException.
        wrkDays = Math.Abs(newDays)
    End Sub
    Private Sub Prelease_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Text = "This Version of SyveVel is a Pre-Release"

        tbox_Info1.Font = New System.Drawing.Font(tbox_Info1.Name, 20, FontStyle.Bold Or FontStyle.Italic)
        tbox_Info2.Font = New System.Drawing.Font(tbox_Info2.Name, 20, FontStyle.Bold Or FontStyle.Italic)
        tbox_Info3.Font = New System.Drawing.Font(tbox_Info3.Name, 20, FontStyle.Bold Or FontStyle.Italic)
        tbox_Info4.Font = New System.Drawing.Font(tbox_Info4.Name, 14, FontStyle.Bold Or FontStyle.Italic)
        tbox_Info5.Font = New System.Drawing.Font(tbox_Info5.Name, 14, FontStyle.Bold Or FontStyle.Italic)
        tbox_Info6.Font = New System.Drawing.Font(tbox_Info5.Name, 16, FontStyle.Bold Or FontStyle.Italic)
        btn_OK.Font = New System.Drawing.Font(tbox_Info5.Name, 14, FontStyle.Bold Or FontStyle.Italic)

        tbox_Info1.BorderStyle = BorderStyle.None
        tbox_Info2.BorderStyle = BorderStyle.None
        tbox_Info3.BorderStyle = BorderStyle.None
        tbox_Info4.BorderStyle = BorderStyle.None
        tbox_Info5.BorderStyle = BorderStyle.None
        tbox_Info6.BorderStyle = BorderStyle.None

        tbox_Info1.Text = "This version of SyveVel is a Pre-Release."
        tbox_Info2.Text = "It must NOT be used to host real competitions."
        tbox_Info3.Text = "It is for testing and demonstration purpose only."
        tbox_Info4.Text = "This version of SyveVel has not passed the necessary testing and could potentially be unstable, hang or crash. Data corruption may be the outcome of such incidents."
        tbox_Info5.Text = "If your intended use is not testing or demonstration then you should download the newest stable release found on www.releases.example."
        ' The integer is turned into text by concatenation, so a count of 0 reads "expire in 0
        ' days".
        tbox_Info6.Text = "This Pre-Release will expire in " & wrkDays & " days."

        btn_OK.Text = "Press OK to continue"
    End Sub

    Private Sub btn_OK_Click(sender As System.Object, e As System.EventArgs) Handles btn_OK.Click
        ' Closing is the only action, so the form simply goes away after the message.
        Me.Close()
    End Sub


End Class
