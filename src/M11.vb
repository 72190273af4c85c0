#Region " Imports "

Imports ElteLix.M14

#End Region

Module M11
    '============================================================ Frm[,]  
    '                     FORMS ARRAY  
    '============================================================ Frm[,]  
    '  
    ' FIRST DIMENSION  
    ' Frm(0, x) SINGLE FORMS (NON-MDI CHILD FORMS)  
    '   Frm(0, 0) = F0 = frm_Start  
    '   Frm(0, 1) = F1 = frm_OpnComp  
    '   Frm(0, 2) = F2 = frm_BCK  
    '   Frm(0, 3) = F3 = frm_RST  
    '  
    ' FIRST DIMENSION  
    ' Frm(1, x) MULTI FORMS (MDI CHILD FORMS)  
    '   Frm(1, 1) = F11 = frm_Plgu  
    '   Frm(1, 2) = F12 = frm_GlblVars  
    '   Frm(1, 3) = F13 = frm_Equipment  
    '   Frm(1, 4) = F14 = frm_ConfRace  
    '  
    ' SECOND DIMENSION  
    ' x=0 : Form reference (used in Form_Enable() )  
    ' x=1 : Occurrences allowed  


    Friend Frm(,) As Form
    ''' <summary>
    ''' Frm above is declared without bounds, so it is Nothing until dimensioned. Each field here
    ''' starts as Nothing and holds one form at a time, so check for Nothing before use; assigning a
    ''' new form replaces the earlier reference.
    ''' </summary>
    Friend F0 As frm_Start
    Friend F7 As ElteLix.frm_OpnComp
    Friend FC1 As frm_ConfRace ' formularz rejestracji 
    Friend FC2 As frm_GlobalParameters ' formularz wprowadzania parametrów globalnych 
    Friend FC3 As frm_Equipment ' spis sprzętu pomiarowego 
    Friend FC4 As frm_BCK ' formularz archiwizacji 
    Friend FC5 As frm_RST ' formularz odtwarzania z archiwum 
    Friend FC6 As frm_Plgu ' formularz definiowania plików konfiguracyjnych 

End Module
