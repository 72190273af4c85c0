' Holds the state of a Windows Forms window: controls bound with WithEvents, plus many panels,
' labels and text boxes declared in code and grouped by section (unit, trainer, riders, ponies,
' parents, grooms, arena party, AssRef, additional info, national flag). Repeated entries sit in
' parallel arrays, so one index names the same row across every array in a section, and most text
' box kinds have a matching Boolean array of ExecuteCode2 flags. The constructor runs
' InitializeComponent, and Dispose releases the designer's component container before handing off
' to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses, and
    ''' assigning a new instance to one of these fields moves those handlers onto the new object.
    ''' </summary>
    Friend WithEvents lbl_CompPlaceDate As System.Windows.Forms.Label
    Friend WithEvents lbl_CompName As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btn_ReadUKForm As System.Windows.Forms.Button
    Friend WithEvents ofd_ReadUKSheet As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ttip_CtrlButton As System.Windows.Forms.ToolTip
    Friend WithEvents chbox_UseNationality As System.Windows.Forms.CheckBox
    Friend WithEvents btn_AttachFlagsAutomatically As System.Windows.Forms.Button
    Friend WithEvents btn_ReconfigureInputPanels As System.Windows.Forms.Button
    Friend WithEvents btn_PrintStartList As System.Windows.Forms.Button
    Friend WithEvents btn_PrintMasterList As System.Windows.Forms.Button
    Friend WithEvents chbox_UseStartNumbers As System.Windows.Forms.CheckBox
    Friend WithEvents btn_ReconfigureStartNumbers As System.Windows.Forms.Button
    Friend WithEvents lbl_FormID As System.Windows.Forms.Label
    Friend WithEvents btn_CtrlLow As Button
    Friend WithEvents btn_CtrlHigh As Button

    ''' <summary>
    ''' Both counters start at 0, because Integer fields are zeroed when the form object is created.
    ''' </summary>
    Private lcCurrentlyDisplayedTPI As Integer
    Private NumTpisBeforeBulkRead As Integer
    ''' <summary>
    ''' At class level, Dim declares a Private field, so this bitmap is visible only inside the
    ''' form, and it is Nothing until something assigns it.
    ''' </summary>
    Dim BitMapNationalFlag As Bitmap
    ''' <summary>
    ''' These arrays are declared without a size, so they are Nothing until ReDim or an assignment
    ''' gives them elements.
    ''' </summary>
    Private btn_TpiNum() As Button
    Private lbl_InfoHeader() As Label

    ''' <summary>
    ''' Every flag here and in the arrays below starts False, the Boolean default.
    ''' </summary>
    Private tbox2_UnitName_ExecuteCode2 As Boolean
    Private tbox2_UnitClub_ExecuteCode2 As Boolean
    Private tbox2_UnitColor_ExecuteCode2 As Boolean
    Private tbox2_UnitPhone_ExecuteCode2 As Boolean
    Private tbox2_UnitEmail_ExecuteCode2 As Boolean
    Private tbox2_TrainerName_ExecuteCode2 As Boolean
    Private tbox2_TrainerClub_ExecuteCode2 As Boolean
    Private tbox2_TrainerLicence_ExecuteCode2 As Boolean
    Private tbox2_TrainerAge_ExecuteCode2 As Boolean
    Private tbox2_TrainerPhone_ExecuteCode2 As Boolean
    Private tbox2_TrainerEmail_ExecuteCode2 As Boolean
    ''' <summary>
    ''' In VB the bound is the highest index, so (6) gives seven slots (0 to 6), while the TextBox
    ''' arrays declared with (5) have six (0 to 5); any loop that walks both must stay within 0 to
    ''' 5.
    ''' </summary>
    Private tbox2_RiderName_ExecuteCode2(6) As Boolean
    Private tbox2_RiderClub_ExecuteCode2(6) As Boolean
    Private tbox2_RiderLicence_ExecuteCode2(6) As Boolean
    Private tbox2_RiderAge_ExecuteCode2(6) As Boolean
    Private tbox2_RiderPhone_ExecuteCode2(6) As Boolean
    Private tbox2_RiderEmail_ExecuteCode2(6) As Boolean
    Private tbox2_RiderHeight_ExecuteCode2(6) As Boolean
    Private tbox2_RiderWeight_ExecuteCode2(6) As Boolean
    Private tbox2_PonyName_ExecuteCode2(6) As Boolean
    Private tbox2_PonyLicence_ExecuteCode2(6) As Boolean
    Private tbox2_PonyAge_ExecuteCode2(6) As Boolean
    Private tbox2_PonyHeight_ExecuteCode2(6) As Boolean
    Private tbox2_PonySex_ExecuteCode2(6) As Boolean
    Private tbox2_PonyOwner_ExecuteCode2(6) As Boolean
    Private tbox2_ParentName_ExecuteCode2(6) As Boolean
    Private tbox2_ParentPhone_ExecuteCode2(6) As Boolean
    Private tbox2_ParentEmail_ExecuteCode2(6) As Boolean
    Private tbox2_GroomName_ExecuteCode2(6) As Boolean
    Private tbox2_GroomPhone_ExecuteCode2(6) As Boolean
    Private tbox2_GroomEmail_ExecuteCode2(6) As Boolean
    ''' <summary>
    ''' The bound (2) gives three slots, the same count as tbox2_ArenaPartyName and
    ''' tbox2_ArenaPartyClub.
    ''' </summary>
    Private tbox2_ArenaPartyName_ExecuteCode2(2) As Boolean
    Private tbox2_ArenaPartyClub_ExecuteCode2(2) As Boolean
    Private tbox2_AssRefName_ExecuteCode2(6) As Boolean
    Private tbox2_AssRefClub_ExecuteCode2(6) As Boolean
    Private tbox2_AssRefLevel_ExecuteCode2(6) As Boolean
    Private tbox2_AssRefAge_ExecuteCode2(6) As Boolean
    Private tbox2_Nationality_ExecuteCode2(6) As Boolean

    Private tbox2_AddInfo_ExecuteCode2 As Boolean

    ''' <summary>
    ''' Fields declared As New are built when the form object is created, before the constructor
    ''' body runs, so they already exist when InitializeComponent is called.
    ''' </summary>
    Private pnl2_Unit As New Panel
    Private lbl2_UnitName As New Label
    Private lbl2_UnitClub As New Label
    Private lbl2_UnitColor As New Label
    Private lbl2_UnitPhone As New Label
    Private lbl2_UnitEmail As New Label
    Private tbox2_UnitName As New TextBox
    Private tbox2_UnitClub As New TextBox
    Private tbox2_UnitColor As New TextBox
    Private tbox2_UnitPhone As New TextBox
    Private tbox2_UnitEmail As New TextBox

    Private pnl2_Trainer As New Panel
    Private lbl2_Trainer As New Label
    Private lbl2_TrainerName As New Label
    Private lbl2_TrainerClub As New Label
    Private lbl2_TrainerLicence As New Label
    Private lbl2_TrainerAge As New Label
    Private lbl2_TrainerPhone As New Label
    Private lbl2_TrainerEmail As New Label
    ''' <summary>
    ''' These trainer text boxes have no New, unlike the unit text boxes above, so each stays
    ''' Nothing until some code assigns it, and touching a member first throws
    ''' NullReferenceException.
    ''' </summary>
    Private tbox2_TrainerName As TextBox
    Private tbox2_TrainerClub As TextBox
    Private tbox2_TrainerLicence As TextBox
    Private tbox2_TrainerAge As TextBox
    Private tbox2_TrainerPhone As TextBox
    Private tbox2_TrainerEmail As TextBox

    Private pnl2_Riders As New Panel
    Private lbl2_Riders As New Label
    Private lbl2_RiderStartNum As New Label
    Private lbl2_RiderName As New Label
    Private lbl2_RiderClub As New Label
    Private lbl2_RiderLicence As New Label
    Private lbl2_RiderAge As New Label
    Private lbl2_RiderPhone As New Label
    Private lbl2_RiderEmail As New Label
    Private lbl2_RiderHeight As New Label
    Private lbl2_RiderWeight As New Label
    ''' <summary>
    ''' Each array holds six TextBox references, all Nothing at first; index i in every rider array
    ''' refers to the same row.
    ''' </summary>
    Private tbox2_RiderStartNum(5) As TextBox
    Private tbox2_RiderName(5) As TextBox
    Private tbox2_RiderClub(5) As TextBox
    Private tbox2_RiderLicence(5) As TextBox
    Private tbox2_RiderAge(5) As TextBox
    Private tbox2_RiderPhone(5) As TextBox
    Private tbox2_RiderEmail(5) As TextBox
    Private tbox2_RiderHeight(5) As TextBox
    Private tbox2_RiderWeight(5) As TextBox

    Private pnl2_Ponies As New Panel
    Private lbl2_Ponies As New Label
    Private lbl2_PonyName As New Label
    Private lbl2_PonyLicence As New Label
    Private lbl2_PonyAge As New Label
    Private lbl2_PonySex As New Label
    Private lbl2_PonyHeight As New Label
    Private lbl2_PonyOwner As New Label
    Private tbox2_PonyName(5) As TextBox
    Private tbox2_PonyLicence(5) As TextBox
    Private tbox2_PonyAge(5) As TextBox
    Private tbox2_PonySex(5) As TextBox
    Private tbox2_PonyHeight(5) As TextBox
    Private tbox2_PonyOwner(5) As TextBox

    Private pnl2_Parents As New Panel
    Private lbl2_Parents As New Label
    Private lbl2_ParentName As New Label
    Private lbl2_ParentPhone As New Label
    Private lbl2_ParentEmail As New Label
    Private tbox2_ParentName(5) As TextBox
    Private tbox2_ParentPhone(5) As TextBox
    Private tbox2_ParentEmail(5) As TextBox
    Private tbox2_ParentPos(5) As TextBox

    Private pnl2_Grooms As New Panel
    Private lbl2_Grooms As New Label
    Private lbl2_GroomName As New Label
    Private lbl2_GroomPhone As New Label
    Private lbl2_GroomEmail As New Label
    Private tbox2_GroomName(5) As TextBox
    Private tbox2_GroomPhone(5) As TextBox
    Private tbox2_GroomEmail(5) As TextBox

    Private pnl2_ArenaParty As New Panel
    Private lbl2_ArenaParty As New Label
    Private lbl2_ArenaPartyName As New Label
    Private lbl2_ArenaPartyClub As New Label
    Private tbox2_ArenaPartyName(2) As TextBox
    Private tbox2_ArenaPartyClub(2) As TextBox


    Private pnl2_AssRef As New Panel
    Private lbl2_AssRef As New Label
    Private lbl2_AssRefName As New Label
    Private lbl2_AssRefClub As New Label
    Private lbl2_AssRefLevel As New Label
    Private lbl2_AssRefAge As New Label
    Private tbox2_AssRefName(5) As TextBox
    Private tbox2_AssRefClub(5) As TextBox
    Private tbox2_AssRefLevel(5) As TextBox
    Private tbox2_AssRefAge(5) As TextBox

    Private pnl2_AddInfo As New Panel
    Private lbl2_AddInfo As New Label
    Private tbox2_AddInfo As New TextBox

    Private pnl2_NationalFlag As New Panel
    Private lbl2_NationalFlag As New Label
    Private btn2_AttachFlagManually As New Button
    ''' <summary>
    ''' tbox2_NationalFlag and pbox2_NationalFlag each have three slots (0 to 2), and index i of one
    ''' pairs with index i of the other.
    ''' </summary>
    Private tbox2_NationalFlag(2) As TextBox
    Private pbox2_NationalFlag(2) As PictureBox
    ''' <summary>
    ''' Declared without New, so both buttons are Nothing until assigned.
    ''' </summary>
    Private btn_AHK1 As Button
    Private btn_AHK2 As Button

    ''' <summary>
    ''' These two flags are set to False explicitly, which matches the Boolean default.
    ''' </summary>
    Private LoadingNewUnitInProgres As Boolean = False
    Private ClearingUnitInProgres As Boolean = False
    Private tmpHandlerCounter As Integer

    ''' <summary>
    ''' Both timers are created along with the form.
    ''' </summary>
    Private tmr_MoveDataPanelUp As New Timer
    Private tmr_MoveDataPanelDown As New Timer
    Private BringForward As Boolean
    Private FirstTimeLoad As Boolean
    Private Const iTPI As Integer = 3             ' Form (menu) number of frm_TPI
    ''' <summary>
    ''' The three race-type strings are constants, so each spelling is written in one place only.
    ''' </summary>
    Private Const raceTypeInd As String = "Ind"
    Private Const raceTypePair As String = "Pair"
    Private Const raceTypeTeam As String = "Team"

    ''' <summary>
    ''' Field initializers run before this body, so InitializeComponent can add the designer
    ''' controls to a form whose code-created panels and labels already exist.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure MyBase.Dispose still runs if disposing the components throws.
        Try
            ' disposing is True when the call comes from Dispose() and not from a finalizer; only
            ' then is it valid to release other managed objects, and components is Nothing when
            ' the designer created no container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form releases its window handle and its child controls here, whether
            ' disposing is True or False.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
