Partial Public Class frm_ChOss1

#Region " Module or Form Variables "

    ''' <summary>
    ''' Both maxima are read once, when the form is created, because field initializers run before
    ''' the constructor body. A later change in ChOss does not reach these fields unless they are
    ''' assigned again.
    ''' </summary>
    Private MaxUsedControlRows As Integer = ChOss.MaxUsedLines() ' Highest LineNum displayed
    Private MaxUsedHeatControls As Integer = ChOss.MaxUsedHeats()

    Private ThisFormHavePendingChanges As Boolean = False
    Private ThisFormHaveSavedChanges As Boolean = False
    Private ComboBoxExecute As Boolean
    Private wrk_TBeFPos(,) As String ' TpiBeingFunctioned.Pos
    Private wrk_TBeFGroup(,) As String ' TpiBeingFunctioned.Group Must be set by Function, not read
    Private pnl_Heat As System.Windows.Forms.Panel
    Private lbl_LineNum() As System.Windows.Forms.Label
    Private lbl_SessionHeading() As System.Windows.Forms.Label
    Private lbl_HeatHeading(,) As System.Windows.Forms.Label
    Private pnl_TPIName() As System.Windows.Forms.Panel
    Private btn_DelTPI() As Button
    Private btn_MoveTPItoHeat() As Button
    Private btn_CancelMoveTPItoHeat() As Button
    Private lbl_MoveToHeatLeadText() As Label
    Private cbox_NewHeatNum() As ComboBox
    Private btn_MoveTPItoLine() As Button
    Private btn_CancelMoveTPItoLine() As Button
    Private lbl_MoveToLineLeadText() As Label
    Private cbox_NewLineNum() As ComboBox
    Private lbl_TPIName() As Label
    Private ActiveSession As Integer
    Private ActiveHeat As Integer
    ' Format consists of a variable consisting of the Used objects in the Panel and the Margins.
    Private XX As Integer ' Horizontal Format Cursor
    Private MarginXX As Integer = 7 ' Used to adjust width of Panel (and Used objects) by halving it each side
    Private XXX As Integer ' Horizontal Format Cursor
    Private MarginXXX As Integer = 14 ' Used to adjust width of Panel (and Used objects) by halving it each side
    Private RaceNamePanelWidth As Integer = 800
    Private SpaceBetweenControlsXXX As Integer = 20
    Private StartAddDelLineButton As Integer = 300
    Private XXXX As Integer ' Horizontal Format Cursor
    Private tmpXXXX As Integer
    Private MarginXXXX As Integer = 21 ' Used to adjust width of Panel (and Used objects) by halving it each side
    Private LengthLabelLineNum As Integer ' Main Numeric Label at left margin to left of TPI Name
    Private DeleteButtonWidth As Integer
    Private MoveToHeatButtonWidth As Integer
    Private MoveToLineButtonWidth As Integer
    Private CancelMoveToHeatButtonWidth As Integer
    Private CancelMoveToLineButtonWidth As Integer
    Private MoveLeadTextWidth As Integer
    Private ComboBoxHeatNumWidth As Integer = 30
    Private ComboBoxLineNumWidth As Integer = 30
    Private ComboBoxTPINameWidth As Integer = 200
    Private SpaceBetweenControlsXXXX As Integer = 20
    Private MarginYY As Integer = 300 ' Vertical Distance between top margin of Panel and Text/Button (Used to adjust width of Panel (and Used objects by halving it each side)
    Private YY As Integer
    Private YYY As Integer
    Private MarginYYY As Integer = 10
    Private SpaceBetweenControlsYYY As Integer = 10
    Private SpaceBetweenTpiPanels As Integer = 10
    Private SpaceAboveSessionHeading As Integer = 30
    Private SpaceAboveHeatHeading As Integer = 50
    Private SpaceUnderHeatHeading As Integer = 10

    Private YYYY As Integer
    Private MarginYYYY As Integer = 5

    Private FontSizeSessionHeading As Integer = 20
    Private FontSizeHeatHeading As Integer = 14
    Private FontSizeLineNum As Integer = 12
    Private FontSizeTPIName As Integer = 12
    Private FontSizeButtonText As Integer = 8
    Private FontSizeMoveLeadText As Integer = 12
    Private PanelBackColor As System.Drawing.Color = System.Drawing.Color.LightGoldenrodYellow

    Private ButtonTextAdd As String = "Add new " + ButtonWord + " to this Heat"
    Private ButtonTextMoveToHeat As String = "Move this " + ButtonWord + " to another Heat"
    Private ButtonTextMoveToLine As String = "Move this " + ButtonWord + " to another Line"
    Private ButtonTextDelete As String = "Delete this " + ButtonWord
    Private ButtonTextCancelMoveToHeat As String = "Cancel Move to Heat"
    Private ButtonTextCancelMoveToLine As String = "Cancel Move to Line"

    Private btn_Session() As System.Windows.Forms.Button
    Private btn_Heat(,) As System.Windows.Forms.Button
    Private SHBPMargin As Integer = 5
    Private SHBPSesButWidth As Integer
    ''' <summary>
    ''' The bound is the highest index, so this holds TotNumSessions + 1 widths. With 4 sessions,
    ''' indexes run from 0 to 4. The size is fixed once, when the form is created.
    ''' </summary>
    Private SHBPHeatButWidth(Comp.TotNumSessions()) As Integer
    Private Msg1L1 As String
    Private Msg1L2 As String
    Private Msg1L2a As String
    Private Msg1L2b As String
    Private Msg1L2c As String
    Private Msg1L3 As String
    Private Msg1L3a As String
    Private Msg1L3b As String
    Private Msg1L3c As String
    Private Msg1L4 As String
    Private Msg1L4a As String
    Private Msg1L5 As String
    Private Msg1L6 As String

    Private FirstNotStartedSession As Integer
    Private SessionPopulated() As Boolean
    Private SessionHavePoints() As Boolean
    Private Errors As New ArrayList
    Private Warnings As New ArrayList
    Private ButtonWord As String
    Private TpiUnitP As String ' "Team" or "Runner"
    Private VScrollPos As Integer
    Private UserResponce As DialogResult
    Private MsgLine() As String
    ''' <summary>
    ''' This holds a single flag, at index 0.
    ''' </summary>
    Private tmpDisFutureSaveMsgs(0) As Boolean
    Private NumSessionsToDisplay As Integer
    Private tmpReSeed As Boolean = False
    ''' <summary>
    ''' An upper bound of 3 gives four flags, at indexes 0 to 3.
    ''' </summary>
    Private PendingUpdatesInUnit(3) As Boolean
    Private PendingUpdatesInFinal() As Boolean
    Private RecalcFinal() As Boolean
    Private EnabledButtonForeColor As System.Drawing.Color = System.Drawing.Color.Black
    Private DisabledButtonForeColor As System.Drawing.Color = System.Drawing.Color.Gray

    Private EnabledFunctionGroup1() As Boolean
    Private EnabledFunctionGroup2(,) As Boolean
    Private EnabledFunctionGroup3(,) As Boolean
    Private EnabledFunctionGroup4() As Boolean
    Private EnabledFunctionGroup5(,) As Boolean
    Private EnabledFunctionGroup6(,) As Boolean
    Private EnabledFunctionGroup7(,) As Boolean
    Private EnabledFunctionGroup8(,) As Boolean
    Private EnabledFunctionGroup9(,) As Boolean
    Private EnabledFunctionGroup10(,) As Boolean
    ''' <summary>
    ''' This holds two entries, at indexes 0 and 1.
    ''' </summary>
    Private newSpecificText(1) As String

#End Region

    ''' <summary>
    ''' By this point every field initializer above, including the ChOss and Comp calls, has already
    ''' run. A failure in any of them stops the form from being created before any control exists.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
