<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Race
    Inherits System.Windows.Forms.Form


#Region " DECLARATIONS "

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Read once when the form is constructed, before the constructor body runs, so a later change
    ''' to Comp.ID is not seen by an open form.
    ''' </summary>
    Private CompID As String = Comp.ID
    Public PublicTestVar As Int32
    Private PrivateTestVar As Int32
    Private DimTestVar As Int32

#End Region
#Region " FORM SPECIFIC DEFINITIONS "

    ' Number of sessions
    Private TotSessions As Integer = Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals

    ' Specify races team and strucured event
    Private SpecifyRacesIndividualy As Boolean

    ' Race label controls
    Private lbl_RaceColumnHeading(6) As Label

    ' Race label for autotest
    Private lbl_AutoTestMarker(6) As Label

    ' Combo box which specifies which race for what session
    Private cbox_NumRacesIndividualy(6) As ComboBox

    ' Check boxes for even heats (spesific levels, team events)
    Private chbox_SwapRacesInEvenHeats(6) As CheckBox

    ' Group box with radio buttons controlling which races is used for level matches
    ''' <summary>
    ''' Four labels, indices 0-3.
    ''' </summary>
    Private lbl_TieBreakRaceSub(3) As Label

    ' Enable / Disable automatic race heading generation
    Private btn_AHK1 As Button
    Private btn_AHK2 As Button

    ''' <summary>
    ''' Layout values for the race boxes, in pixels.
    ''' </summary>
    Private FirstRaceBoxIndentX As Integer = 20 ' 1st race cbox X pos
    Private FirstRaceBoxIndentY As Integer = 60 ' 1st race cbox y pos
    Private RaceBoxLength As Integer = 165      ' Length of the race box combobox
    Private RaceBoxInterval As Integer = 40     ' Y-dist between race cboxes
    Private RaceboxChboxInterval As Integer = 10  ' x-dist between boxes
    Private AfinalChboxLength As Integer = 28   ' length of the Afinal checkbox

    ' Temporary races array
    Private TmpRacesF() As String

    ' Control booleans for execute code in all steps
    Private rbtn_RaceType_Dom_ExecuteCode2 As Boolean = False
    Private rbtn_RaceType_Int_ExecuteCode2 As Boolean = False
    Private rbtn_RaceType_Cust_ExecuteCode2 As Boolean = False
    Private rbtn_RaceType_Pony_ExecuteCode2 As Boolean = False
    ''' <summary>
    ''' Upper bounds are inclusive, giving 7 by 15 flags (indices 0-6 and 0-14, 105 in all); any
    ''' index outside throws IndexOutOfRangeException.
    ''' </summary>
    Private cbox_Race_ExecuteCode2(6, 14) As Boolean
    ''' <summary>
    ''' Four flags, indices 0-3.
    ''' </summary>
    Private cbox_RaceTB_ExecuteCode2(3) As Boolean
    ''' <summary>
    ''' Same 7 by 15 shape as cbox_Race_ExecuteCode2, indices 0-6 and 0-14.
    ''' </summary>
    Private chbox_AfinalOnly_ExecuteCode2(6, 14) As Boolean
    ''' <summary>
    ''' Five flags, indices 0-4.
    ''' </summary>
    Private rbtn_NumTBRaces_ExecuteCode2(4) As Boolean
    ''' <summary>
    ''' Seven flags, indices 0-6, one per slot of chbox_SwapRacesInEvenHeats.
    ''' </summary>
    Private chbox_SwapRacesInEvenHeats_ExecuteCode2(6) As Boolean
    Private cbox_ChooseRaceList_ExecuteCode2 As Boolean = False
    Private cbox_NumRaceSes_ExecuteCode2 As Boolean = False
    Private cbox_NumRaceSemiFin_ExecuteCode2 As Boolean = False
    Private cbox_NumRaceFin_ExecuteCode2 As Boolean = False
    Private chbox_SpecifyIndividualy_ExecuteCode2 As Boolean = False
    ''' <summary>
    ''' Seven flags, indices 0-6, one per slot of cbox_NumRacesIndividualy.
    ''' </summary>
    Private cbox_NumRacesIndividualy_ExecuteCode2(6) As Boolean
    Private rbtnArrowPressedMsg As Boolean = True

    ' An array containing the current raceListStore filenames and the current

    Private AnyMissingRaces As Boolean = False
    Private MissingRaces As String = ""

#End Region
#Region " FORM TIMER DECLARATION "

    ' Countdown timer
    Private tmr_MoveDataPanelUp As New System.Windows.Forms.Timer
    Private tmr_MoveDataPanelDown As New System.Windows.Forms.Timer
    ''' <summary>
    ''' Shared, so one timer serves every frm_Race instance and outlives any single form.
    ''' </summary>
    Public Shared tmr_Blink As New System.Windows.Forms.Timer  ' This let's us look up the timer, in a different form

#End Region

    ''' <summary>
    ''' Field initializers such as CompID and TotSessions have already run here, so Comp must be set
    ''' up before this form is created.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base class disposes even if disposing the components throws.
        Try
            ' When disposing is False the call comes from finalization, and managed components
            ' must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
