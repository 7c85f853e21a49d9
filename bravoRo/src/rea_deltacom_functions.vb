' Declares the entry points of REA_ZVT.dll and holds the shared state that READELTACOM reads and
' writes. Each export is declared twice, under a REA_ name and a DelCom_ name with the same Alias.
' Each declaration takes one string and returns a Short code. TestIt runs one ANMELDEN round trip
' through the COM class.
Imports System

Module rea_deltacom_functions
    'Deklaration der API-Funktionen

    Public Ret As Short
    Public Parameter As String
    ''' <summary>
    ''' The action methods pad this buffer to 336 NUL characters when no parameter was set, and
    ''' later calls reuse it.
    ''' </summary>
    Public Buffer As String = ""
    Public PosNull As Integer
    Public Ergebnis As String

    'An- und Abmeldung
    Public Declare Function REA_Anmelden Lib "REA_ZVT.dll" Alias "Anmelden" (ByVal UBuffer As String) As Short
    Public Declare Function REA_Autorisieren Lib "REA_ZVT.dll" Alias "Autorisieren" (ByVal UBuffer As String) As Short
    Public Declare Function REA_Abmelden Lib "REA_ZVT.dll" Alias "Abmelden" (ByVal UBuffer As String) As Short
    'Transaktionen
    Public Declare Function REA_Beleg_Dup Lib "REA_ZVT.dll" Alias "Beleg_Dup" (ByVal UBuffer As String) As Short
    Public Declare Function REA_DFUE_Diagnose Lib "REA_ZVT.dll" Alias "DFUE_Diagnose" (ByVal UBuffer As String) As Short
    Public Declare Function REA_ECInitialisieren Lib "REA_ZVT.dll" Alias "ECInitialisieren" (ByVal UBuffer As String) As Short
    Public Declare Function REA_Storno Lib "REA_ZVT.dll" Alias "Storno" (ByVal UBuffer As String) As Short
    Public Declare Function REA_Gutschrift Lib "REA_ZVT.dll" Alias "Gutschrift" (ByVal UBuffer As String) As Short
    Public Declare Function REA_Kassenabschluss Lib "REA_ZVT.dll" Alias "Kassenabschluss" (ByVal UBuffer As String) As Short
    'DLL-Version
    Public Declare Function REA_READ_DLLVERS Lib "REA_ZVT.dll" Alias "READ_DLLVERS" (ByVal UBuffer As String) As Short


    'An- und Abmeldung
    Public Declare Function DelCom_Anmelden Lib "REA_ZVT.dll" Alias "Anmelden" (ByVal UBuffer As String) As Short
    ''' <summary>
    ''' This second set binds to the same exports as the REA_ set above. For example,
    ''' DelCom_Anmelden and REA_Anmelden both resolve to Anmelden in REA_ZVT.dll.
    ''' </summary>
    Public Declare Function DelCom_Autorisieren Lib "REA_ZVT.dll" Alias "Autorisieren" (ByVal UBuffer As String) As Short
    Public Declare Function DelCom_Abmelden Lib "REA_ZVT.dll" Alias "Abmelden" (ByVal UBuffer As String) As Short
    'Transaktionen
    Public Declare Function DelCom_Beleg_Dup Lib "REA_ZVT.dll" Alias "Beleg_Dup" (ByVal UBuffer As String) As Short
    Public Declare Function DelCom_DFUE_Diagnose Lib "REA_ZVT.dll" Alias "DFUE_Diagnose" (ByVal UBuffer As String) As Short
    Public Declare Function DelCom_ECInitialisieren Lib "REA_ZVT.dll" Alias "ECInitialisieren" (ByVal UBuffer As String) As Short
    Public Declare Function DelCom_Storno Lib "REA_ZVT.dll" Alias "Storno" (ByVal UBuffer As String) As Short
    Public Declare Function DelCom_Gutschrift Lib "REA_ZVT.dll" Alias "Gutschrift" (ByVal UBuffer As String) As Short
    Public Declare Function DelCom_Kassenabschluss Lib "REA_ZVT.dll" Alias "Kassenabschluss" (ByVal UBuffer As String) As Short
    'DLL-Version
    Public Declare Function DelCom_READ_DLLVERS Lib "REA_ZVT.dll" Alias "READ_DLLVERS" (ByVal UBuffer As String) As Short

    ''' <summary>
    ''' These module fields are shared by every READELTACOM instance. Two clients that set a
    ''' function or parameter between each other's action calls overwrite each other's values.
    ''' </summary>
    Public G_AKTION As String
    Public G_PARAMETER As String
    Public G_FERGEBNIS As Short
    Public G_PARAM_SET As Boolean

    Public Function TestIt() As Integer

        Dim DelCom As New READELTACOM
        ' This local Buffer shadows the module field, so padding it does not change the buffer
        ' that the action method substitutes.
        Dim Buffer As String = ""
        Dim Ergebnis As Integer
        Buffer = Buffer.PadRight(336, Convert.ToChar(0))

        'An- und Abmeldung
        DelCom.DelCom_Funktion = "ANMELDEN"
        'nur zum Testen
        DelCom.DelCom_Aktion()
        ' The result property's string, for example "0", is converted implicitly to the Integer
        ' that this method returns.
        Ergebnis = DelCom.DelCom_Funktionsergebnis
        Buffer = DelCom.DelCom_Parameter
        Return Ergebnis

    End Function

End Module
