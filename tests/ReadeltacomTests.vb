''' <summary>
''' Tests READELTACOM through its V2 and DelCom members: which driver export each action name
''' reaches, and what result code and parameter come back. Each test logs in first, sets action and
''' parameter, calls the Aktion method and compares the result as a String and the whole
''' 336-character parameter. On success the parameter is expected to come back as the export's name,
''' a space and the text sent, padded with NULs.
''' </summary>
Public Class ReadeltacomTests

    ''' <summary>
    ''' Pairs each accepted action name with the driver export it must reach; each Theory runs once
    ''' per pair.
    ''' </summary>
    Public Shared ReadOnly Actions As Object()() = {
        New Object() {"ANMELDEN", "Anmelden"}, New Object() {"ABMELDEN", "Abmelden"},
        New Object() {"AUTORISIEREN", "Autorisieren"}, New Object() {"GUTSCHRIFT", "Gutschrift"},
        New Object() {"STORNO", "Storno"}, New Object() {"BELEGDUPLIKAT", "Beleg_Dup"},
        New Object() {"DIAGNOSE", "DFUE_Diagnose"}, New Object() {"INIT", "ECInitialisieren"},
        New Object() {"ABSCHLUSS", "Kassenabschluss"}, New Object() {"VERSION", "READ_DLLVERS"}}

    ''' <summary>The parameter as callers hand it over: the text, then NULs up to 336 characters.</summary>
    Friend Shared Function Pad(text As String) As String
        ' PadRight only lengthens, so a text over 336 characters would come back unchanged.
        Return text.PadRight(336, ChrW(0))
    End Function

    ''' <summary>
    ''' ANMELDEN goes first so later actions run after a login; the driver error test shows an
    ''' action after ABMELDEN fails with -1.
    ''' </summary>
    Private Shared Function LoggedIn() As READELTACOM
        Dim terminal As New READELTACOM
        terminal.Rea_Funktion_V2 = "ANMELDEN"
        terminal.REA_Aktion_V2()
        Return terminal
    End Function

    <Theory, MemberData(NameOf(Actions))>
    Public Sub EachActionReachesItsDriverFunctionThroughTheV2Members(action As String, export As String)
        Dim terminal = LoggedIn()
        terminal.Rea_Funktion_V2 = action
        terminal.Rea_Parameter_V2 = Pad("1250")
        terminal.REA_Aktion_V2()
        Assert.Equal("0", terminal.Rea_Funktionsergebnis_V2)
        Assert.Equal(Pad(export & " 1250"), terminal.Rea_Parameter_V2)
    End Sub

    <Theory, MemberData(NameOf(Actions))>
    Public Sub EachActionReachesItsDriverFunctionThroughTheDelComMembers(action As String, export As String)
        Dim terminal = LoggedIn()
        terminal.DelCom_Funktion = action
        terminal.DelCom_Parameter = Pad("1250")
        terminal.DelCom_Aktion()
        Assert.Equal("0", terminal.DelCom_Funktionsergebnis)
        Assert.Equal(Pad(export & " 1250"), terminal.DelCom_Parameter)
    End Sub

    <Fact>
    Public Sub V2AndDelComMembersShareActionParameterAndResult()
        Dim terminal = LoggedIn()
        terminal.DelCom_Funktion = "STORNO"
        terminal.Rea_Parameter_V2 = Pad("7")
        ' The action came in through the DelCom member and the parameter through the V2 member,
        ' yet this call sees both, because both write the same module fields.
        terminal.DelCom_Aktion()
        Assert.Equal(Pad("Storno 7"), terminal.DelCom_Parameter)
        terminal.Rea_Funktion_V2 = "ABMELDEN"
        terminal.DelCom_Parameter = Pad("8")
        terminal.REA_Aktion_V2()
        Assert.Equal(Pad("Abmelden 8"), terminal.Rea_Parameter_V2)
        ' A second ABMELDEN right after the first is expected to fail with -1, read here through
        ' the DelCom result.
        terminal.REA_Aktion_V2()
        Assert.Equal("-1", terminal.DelCom_Funktionsergebnis)
    End Sub

    <Fact>
    Public Sub WithoutAParameterTheDriverGetsTheEmptyBufferAlsoAfterACallThatSetOne()
        Dim terminal = LoggedIn()
        Assert.Equal(Pad("Anmelden "), terminal.Rea_Parameter_V2)
        terminal.Rea_Funktion_V2 = "AUTORISIEREN"
        terminal.Rea_Parameter_V2 = Pad("1250")
        terminal.REA_Aktion_V2()
        ' No parameter is set for this call, so the driver must get the empty buffer rather than
        ' the previous call's result; this holds only if a supplied parameter counts for one call.
        terminal.DelCom_Aktion()
        Assert.Equal(Pad("Autorisieren "), terminal.Rea_Parameter_V2)
    End Sub

    <Fact>
    Public Sub AnUnknownActionGivesOneAndAnEmptyParameterWithoutReachingTheDriver()
        Dim terminal = LoggedIn()
        ' Action names match case-sensitively, so the lowercase name is unknown.
        terminal.Rea_Funktion_V2 = "abmelden"
        terminal.Rea_Parameter_V2 = Pad("99")
        terminal.REA_Aktion_V2()
        Assert.Equal("1", terminal.Rea_Funktionsergebnis_V2)
        Assert.Equal("", terminal.Rea_Parameter_V2)
        terminal.Rea_Funktion_V2 = "AUTORISIEREN"
        ' Success without a new ANMELDEN shows that the unknown action left the login in place.
        terminal.REA_Aktion_V2()
        Assert.Equal("0", terminal.Rea_Funktionsergebnis_V2)
    End Sub

    <Fact>
    Public Sub ADriverErrorComesOutAsItsTextInBothLibraries()
        Dim terminal = LoggedIn()
        terminal.Rea_Funktion_V2 = "ABMELDEN"
        terminal.REA_Aktion_V2()
        terminal.Rea_Funktion_V2 = "GUTSCHRIFT"
        terminal.Rea_Parameter_V2 = Pad("500")
        terminal.REA_Aktion_V2()
        Assert.Equal("-1", terminal.Rea_Funktionsergebnis_V2)
        Assert.Equal(Pad("500"), terminal.Rea_Parameter_V2)

        Dim transfer As New Uebergabe
        transfer.REA_AKTION = "GUT"
        transfer.REA_PARAM = Pad("500")
        transfer.reaaktion()
        Assert.Equal("-1", transfer.REA_FKT_ERG)
    End Sub

End Class
