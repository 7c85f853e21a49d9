''' <summary>
''' Binds ten exported functions of REA_ZVT.dll, each taking one string buffer and returning a Short
''' status, and holds the globals through which Uebergabe passes the action code, that buffer and
''' the status.
''' </summary>
Module reafunctions
    Public Ret As Short
    Public Parameter As String
    Public Buffer As String
    Public PosNull As Integer
    Public Ergebnis As String
    '***********************************************************************
    ' Funktionen: Anmelden, Abmelden, Autorisieren, Gutschrift
    ' Parameter : UBuffer
    ' Rückgabe  : Fehlernummer bei Rücknahme des Auftrags durch den Application-Host
    '************************************************************************
    Declare Function Anmelden Lib "REA_ZVT.dll" (ByVal UBuffer As String) As Short
    ''' <summary>
    ''' Each declaration is reached through exactly one code in Uebergabe.reaaktion, for example AUT
    ''' calls Autorisieren and VERS calls READ_DLLVERS.
    ''' </summary>
    Declare Function Autorisieren Lib "REA_ZVT.dll" (ByVal UBuffer As String) As Short
    Declare Function Abmelden Lib "REA_ZVT.dll" (ByVal UBuffer As String) As Short
    Declare Function Beleg_Dup Lib "REA_ZVT.dll" (ByVal UBuffer As String) As Short
    Declare Function DFUE_Diagnose Lib "REA_ZVT.dll" (ByVal UBuffer As String) As Short
    Declare Function ECInitialisieren Lib "REA_ZVT.dll" (ByVal UBuffer As String) As Short
    Declare Function Storno Lib "REA_ZVT.dll" (ByVal UBuffer As String) As Short
    Declare Function Gutschrift Lib "REA_ZVT.dll" (ByVal UBuffer As String) As Short
    Declare Function Kassenabschluss Lib "REA_ZVT.dll" (ByVal UBuffer As String) As Short
    Declare Function READ_DLLVERS Lib "REA_ZVT.dll" (ByVal UBuffer As String) As Short

    '***********************************************************************
    ' Veränderbare Variable
    '***********************************************************************
    Public G_AKTION As String 'Steuert die REA-Komands.(siehe "REA ISC" Aktuell.doc)
    ''' <summary>
    ''' Passed to whichever DLL function the action selects and read back through REA_PARAM; set to
    ''' an empty string when the action code is unknown.
    ''' </summary>
    Public G_PARAMETER As String 'Uebergabeparam an Dll!
    ''' <summary>
    ''' Holds 0 until the first dispatch, 1 after an unknown code, and otherwise the DLL function's
    ''' own return value.
    ''' </summary>
    Public G_FERGEBNIS As Short  'Rückgabe der Funktionen
End Module
