<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Worker
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run before any code here touches a control, because the WithEvents
    ''' fields stay Nothing until it creates them.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' MyBase.Dispose sits in the Finally block so the form itself is still disposed even if
        ' disposing the component container throws.
        Try
            ' The components container is only disposed when disposing is True. When disposing is
            ' False the call comes from the finalizer, and other managed objects must not be
            ' touched then. The container may also be Nothing if the designer never created one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Class Variables"

#Region "Set when creating the form"
    Private FormNum As Integer
    Private FormType As String
    Private Const FormTypeArenaParty As String = "AP"   'FormType of form 12, Arena Party
    Private Const FormTypeAssRef As String = "AR"       'FormType of form 13, Assistant Referees

    Private FirstTime As Boolean = False        'Flag when the form is launched.
    Private TypeMsg As Boolean = False

#End Region
#Region "Set during loading of the form to max value of all lines in the Oss"

    Private wwNumHeats() As Integer                 'Total number of heats in individual sessions in the Oss
    Private wwNumUsedTextBoxLines(,) As Integer     'number of lines actually being used in each heat
    ''' <summary>
    ''' Starting at 0 means no team text box lines exist until they are built.
    ''' </summary>
    Private wwNumCreatedTextBoxLines As Integer = 0     'number of text box lines currently created
    Private wwMaxNumOssLines As Integer             'max number of lines required for any heat

#End Region
#Region "Creation values"

    Private MaxNumHeats As Integer                  'max number of heats in any Session
    Private MaxNumLines As Integer                  'max number of lines in any heat section

    Private MaxNumLinesSes As Integer               'control values when creating the form
    Private MaxNumLinesSF As Integer
    Private MaxNumLinesFin As Integer

    Private FontSessionLabel As New Font("Arial", 25, FontStyle.Bold Or FontStyle.Italic)
    Private FontHeatLabel As New Font("Arial", 20, FontStyle.Bold Or FontStyle.Italic)
    Private TextBoxWidth As Integer = 200
    Private TextBoxHeight As Integer = 30

    Private BulkAdd As Boolean = False
    Private DisableReset As Boolean = False         'Used to disable reset buttons when doing auto-populate

#End Region
#Region "Dynamic creation of controls"

    ''' <summary>
    ''' These arrays are declared without bounds, so they are Nothing until the dynamic controls are
    ''' allocated. Reading them before that fails.
    ''' </summary>
    Private lbl_Session() As Label
    Private lbl_Heat(,) As Label
    Private tbox_Team(,,) As TextBox
#End Region
#Region "Final Letters for different heats"

    Private FinalLetter() As String
    Private FinalLetterR() As String
    ''' <summary>
    ''' VB array bounds are upper bounds, so this array has 31 elements, indexed 0 to 30.
    ''' </summary>
    Private HeatDescriptionArray(30) As String
#End Region
#Region "Animating panel movements"

    Private tmr_MoveDataPanelUp As New Timer
    Private tmr_MoveDataPanelDown As New Timer

#End Region

#End Region

End Class
