Public Module M14

    '====================================================== TYPY WYLICZENIOWE


    Public Enum CompetitionType
        ''' <summary>
        ''' Members number 0, 1, 2 in declaration order, as in every enum here, so inserting or
        ''' reordering members shifts the values of later ones.
        ''' </summary>
        Team
        Pair
        Individual
    End Enum

    Public Enum LayoutForm3
        ''' <summary>
        ''' Brackets let the keyword Default serve as a member name; [Error] and [Stop] below do the
        ''' same.
        ''' </summary>
        [Default]
        Norwegian
        All
        Minimum
        None
    End Enum

    Public Enum RaceStatus
        NotOpenedYet
        Open
        Closed
        Disabled
    End Enum

    Public Enum SFPopulationMethod
        Draw
        Seeding
        NotUsed
    End Enum

    Public Enum SessionType
        ''' <summary>
        ''' None is 0, so the shared ST starts as None until it is set.
        ''' </summary>
        None
        S1
        S234
        SF
        FS
        F1
        F2
    End Enum

    Public Enum TBStatus
        NotOpenedYet
        Active
        Closed
    End Enum

    Public Enum xLUCaction
        '  -use of this enums allows me to be more OOP
        InsertNewEntryAtTop
        RenameTopEntry
        DeleteEntry
        DoNothing
        DeleteAllNewUnsaved
    End Enum

    Public Enum RaceType
        Inernational
        Domestic
        Custom
        PonyGames
    End Enum

    Public Enum HeatStatus
        NotOpenedYet
        Active
        Closed
        ClosedSorted
        Disabled
        NotLoaded
    End Enum

    '====================================================== ZMIENNE

    Public ST As SessionType


    '====================================================== XLUC structures & methods - actions on drop down content

    Public xLUC2() As xLUCaction


    Public Enum gpMsgBoxButtons
        OK
        OKCancel
        YesNo
    End Enum

    Public Enum gpMsgBoxIcon
        [Error]
        Information
        Question
        [Stop]
        Warning
    End Enum

    ''' <summary>
    ''' The values are the button numbers that gpMsgBox takes as its default button.
    ''' </summary>
    Public Enum gpMsgBoxDefaultButton
        Button1 = 1
        Button2 = 2
    End Enum

    ''' <summary>
    ''' Form numbers as used by Frm(1, n), FormIsSaved(n) and sp_ActiveFormNum: 2 is the races form,
    ''' 6 the online score sheets form.
    ''' </summary>
    Public Enum eForm
        Form6 = 6
    End Enum

    Public Enum FormNum
        Race = 2
    End Enum

    ''' <summary>
    ''' UPA_Setup is the online score sheets form, whose save sets up the race results.
    ''' </summary>
    Public Enum cfn
        UPA_Setup = 6
    End Enum

    Public Enum OSSTPIIDTypes
        TPI = 1
    End Enum

    ''' <summary>
    ''' The value is the number of rules that frm_ChOssMsg shows for the message.
    ''' </summary>
    Public Enum eMsgType
        AccessRestricted = 1
    End Enum
End Module
