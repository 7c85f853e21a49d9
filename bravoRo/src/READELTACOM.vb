' Exposes the functions of the native REA_ZVT.dll to COM clients through a property-and-call
' protocol. A client writes a function name, may write a parameter string, calls an action method,
' and then reads back the result code and the parameter. All of this state lives in the module
' globals G_AKTION, G_PARAMETER, G_FERGEBNIS and G_PARAM_SET, so the REA_…_V2 and DelCom_… members
' are two views of the same values. The two action methods differ only in which set of
' declarations they call.
Imports System
Imports System.Environment

Imports System.Runtime.InteropServices

''' <summary>
''' The three fixed GUIDs identify the class, its dispatch interface and its event interface to COM,
''' and registered clients depend on these exact values.
''' </summary>
<ComClass(READELTACOM.ClassId, READELTACOM.InterfaceId, READELTACOM.EventsId)> _
Public Class READELTACOM

    ' Die ClassId sollte für alle Zeiten gleich bleiben, also konstant sein.  
    Public Const ClassId As String = "B3576F34-1564-49bd-A335-05BCD7E0E1DD"
    Public Const InterfaceId As String = "8B6FFF67-05FF-4b54-8C62-055BEFF6F62F"
    Public Const EventsId As String = "406604D5-C48B-4b88-AAB3-5211DEBEFDA1"

    'Aktionen

    ' REA_Aktion () führt die Grundaktionen durch. Dabei wird die Funktionen
    ' durch REA_Funktion vorgegeben. Die Funktion kann folgende Werte be
    ' _______________________________________________________________________
    ' REA_Funktion
    ' _______________________________________________________________________
    ' ANMELDEN      An- und Abmeldung
    ' AUTORISIEREN
    ' ABMELDEN
    ' BELEGDUPLIKAT Aktionen
    ' GUTSCHRIFT
    ' STORNO
    ' DIAGNOSE
    ' ABSCHLUSS
    ' INIT
    ' VERSION       DLL-Version

    '  Rea_Aktion_V2()
    '  Parameter ----
    '  Result REA_Funktionsergebnis_V2
    <DispId(1)> _
    Public Function REA_Aktion_V2()
        ' If no parameter was written since the last action, the shared module Buffer is padded
        ' with NUL characters to 336 and passed instead. Buffer keeps its padded value, so
        ' PadRight leaves it unchanged on later calls.
        If (G_PARAM_SET = False) Then
            Buffer = Buffer.PadRight(336, Convert.ToChar(0))
            G_PARAMETER = Buffer
        End If

        ' Each known name passes G_PARAMETER to the matching DLL export and stores the Short it
        ' returns in G_FERGEBNIS.
        Select Case G_AKTION
            Case "ANMELDEN"
                G_FERGEBNIS = REA_Anmelden(G_PARAMETER)
            Case "ABMELDEN"
                G_FERGEBNIS = REA_Abmelden(G_PARAMETER)
            Case "AUTORISIEREN"
                G_FERGEBNIS = REA_Autorisieren(G_PARAMETER)
            Case "GUTSCHRIFT"
                G_FERGEBNIS = REA_Gutschrift(G_PARAMETER)
            Case "STORNO"
                G_FERGEBNIS = REA_Storno(G_PARAMETER)
            Case "BELEGDUPLIKAT"
                G_FERGEBNIS = REA_Beleg_Dup(G_PARAMETER)
            Case "DIAGNOSE"
                G_FERGEBNIS = REA_DFUE_Diagnose(G_PARAMETER)
            Case "INIT"
                G_FERGEBNIS = REA_ECInitialisieren(G_PARAMETER)
            Case "ABSCHLUSS"
                G_FERGEBNIS = REA_Kassenabschluss(G_PARAMETER)
            Case "VERSION"
                G_FERGEBNIS = REA_READ_DLLVERS(G_PARAMETER)
            ' An unlisted name, including Nothing, calls no export, sets result 1 and empties the
            ' parameter. For example, a function of "TEST" makes Rea_Funktionsergebnis_V2 read
            ' "1".
            Case Else : G_FERGEBNIS = 1
                G_PARAMETER = ""
        End Select
        ' The flag is reset after every action, so each call needs its parameter written again or
        ' it gets the padded buffer.
        G_PARAM_SET = False
    End Function

    ' Rea_Funktion
    '
    ' _______________________________________________________________________
    ' REA_Funktion  Parameter-DLL
    ' _______________________________________________________________________
    '  REA_Parameter_V2
    <DispId(3)> _
    Public WriteOnly Property Rea_Funktion_V2() As String
        Set(ByVal Value As String)
            ' Only stores the name; nothing runs until an action method is called.
            G_AKTION = Value
        End Set
    End Property

    ' REA_Funktion 
    '    
    ' ___________________________________
    '  REA_Parameter_V2
    <DispId(4)> _
    Public Property Rea_Parameter_V2() As String
        Get
            Rea_Parameter_V2 = G_PARAMETER
        End Get
        Set(ByVal Value As String)
            G_PARAMETER = Value
            ' Marks the value as caller-supplied so that the next action passes it as is instead
            ' of the padded buffer.
            G_PARAM_SET = True
        End Set
    End Property

    ' REA_Funktion 
    '    
    ' ___________________________________
    '  REA_Funktionsergebnis_V2
    <DispId(5)> _
    Public ReadOnly Property Rea_Funktionsergebnis_V2() As String
        Get
            ' The Short result code is returned as a string, so 0 reads as "0".
            Rea_Funktionsergebnis_V2 = G_FERGEBNIS
        End Get
    End Property


    ' DelCom_Funktion
    '
    ' _______________________________________________________________________
    ' DelCom_Funktion  Parameter-DLL
    ' _______________________________________________________________________
    '  DelCom_Parameter
    <DispId(6)> _
    Public WriteOnly Property DelCom_Funktion() As String
        Set(ByVal Value As String)
            ' Writes the same G_AKTION as Rea_Funktion_V2, so either action method sees a name set
            ' through either property.
            G_AKTION = Value
        End Set
    End Property

    ' DelCom_Funktion 
    '    
    ' ___________________________________
    '  DelCom_Parameter
    <DispId(7)> _
    Public Property DelCom_Parameter() As String
        Get
            DelCom_Parameter = G_PARAMETER
        End Get
        Set(ByVal Value As String)
            G_PARAMETER = Value
            G_PARAM_SET = True
        End Set
    End Property

    ' DelCom_Funktion 
    '    
    ' ___________________________________
    '  DelCom_Funktionsergebnis
    <DispId(8)> _
    Public ReadOnly Property DelCom_Funktionsergebnis() As String
        Get
            DelCom_Funktionsergebnis = G_FERGEBNIS
        End Get
    End Property


    ''' <summary>
    ''' Mirrors REA_Aktion_V2 step for step. Because the DelCom_ declarations use the same export
    ''' names, "STORNO" reaches the DLL's Storno export through either method.
    ''' </summary>
    <DispId(2)> _
    Public Function DelCom_Aktion()
        If (G_PARAM_SET = False) Then
            Buffer = Buffer.PadRight(336, Convert.ToChar(0))
            G_PARAMETER = Buffer
        End If
        Select Case G_AKTION
            Case "ANMELDEN"
                G_FERGEBNIS = DelCom_Anmelden(G_PARAMETER)
            Case "ABMELDEN"
                G_FERGEBNIS = DelCom_Abmelden(G_PARAMETER)
            Case "AUTORISIEREN"
                G_FERGEBNIS = DelCom_Autorisieren(G_PARAMETER)
            Case "GUTSCHRIFT"
                G_FERGEBNIS = DelCom_Gutschrift(G_PARAMETER)
            Case "STORNO"
                G_FERGEBNIS = DelCom_Storno(G_PARAMETER)
            Case "BELEGDUPLIKAT"
                G_FERGEBNIS = DelCom_Beleg_Dup(G_PARAMETER)
            Case "DIAGNOSE"
                G_FERGEBNIS = DelCom_DFUE_Diagnose(G_PARAMETER)
            Case "INIT"
                G_FERGEBNIS = DelCom_ECInitialisieren(G_PARAMETER)
            Case "ABSCHLUSS"
                G_FERGEBNIS = DelCom_Kassenabschluss(G_PARAMETER)
            Case "VERSION"
                G_FERGEBNIS = DelCom_READ_DLLVERS(G_PARAMETER)
            Case Else : G_FERGEBNIS = 1
                G_PARAMETER = ""
        End Select
        G_PARAM_SET = False
    End Function


End Class
