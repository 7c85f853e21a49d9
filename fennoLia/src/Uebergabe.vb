''' <summary>
''' Turns a text action code into one call into the terminal DLL. Callers set REA_AKTION and
''' REA_PARAM, call reaaktion, then read REA_FKT_ERG and, if needed, REA_PARAM again. All three
''' properties read and write the module globals G_AKTION, G_PARAMETER and G_FERGEBNIS, so every
''' instance shares one state, and the setters must run before reaaktion.
''' </summary>
Public Class Uebergabe
    Public Function reaaktion()
        'Bei G_PARAMETER bleibt das Umladen des Strings?
        Select Case G_AKTION
            Case "ANM"
                G_FERGEBNIS = Anmelden(G_PARAMETER)
            Case "ABM"
                G_FERGEBNIS = Abmelden(G_PARAMETER)
            Case "AUT"
                G_FERGEBNIS = Autorisieren(G_PARAMETER)
            Case "GUT"
                G_FERGEBNIS = Gutschrift(G_PARAMETER)
            Case "STO"
                G_FERGEBNIS = Storno(G_PARAMETER)
            Case "DUP"
                G_FERGEBNIS = Beleg_Dup(G_PARAMETER)
            Case "DIA"
                G_FERGEBNIS = DFUE_Diagnose(G_PARAMETER)
            Case "INIT"
                G_FERGEBNIS = ECInitialisieren(G_PARAMETER)
            Case "ABSCHL"
                G_FERGEBNIS = Kassenabschluss(G_PARAMETER)
            Case "VERS"
                G_FERGEBNIS = READ_DLLVERS(G_PARAMETER)
            Case Else
                ' An unrecognised code, including an empty one, gives the result 1 and clears the
                ' parameter, so REA_PARAM then reads as an empty string.
                G_FERGEBNIS = 1
                G_PARAMETER = ""
        End Select
    End Function

    Public WriteOnly Property REA_AKTION() As String
        Set(ByVal Value As String)
            G_AKTION = Value
        End Set
    End Property

    Public Property REA_PARAM() As String
        Get
            REA_PARAM = G_PARAMETER
        End Get
        Set(ByVal Value As String)
            G_PARAMETER = Value
        End Set
    End Property

    Public ReadOnly Property REA_FKT_ERG() As String
        Get
            ' The Short result as text: -3 gives "-3", and 0 before any call.
            REA_FKT_ERG = CStr(G_FERGEBNIS)
        End Get
    End Property
End Class
