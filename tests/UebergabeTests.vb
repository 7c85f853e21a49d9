''' <summary>
''' Tests Uebergabe with its short action codes. Each code must reach its driver export and hand
''' back that export's name, a space and the text sent. An unknown code must give result 1 and an
''' empty parameter.
''' </summary>
Public Class UebergabeTests

    Public Shared ReadOnly ShortCodes As Object()() = {
        New Object() {"ANM", "Anmelden"}, New Object() {"ABM", "Abmelden"},
        New Object() {"AUT", "Autorisieren"}, New Object() {"GUT", "Gutschrift"},
        New Object() {"STO", "Storno"}, New Object() {"DUP", "Beleg_Dup"},
        New Object() {"DIA", "DFUE_Diagnose"}, New Object() {"INIT", "ECInitialisieren"},
        New Object() {"ABSCHL", "Kassenabschluss"}, New Object() {"VERS", "READ_DLLVERS"}}

    <Theory, MemberData(NameOf(ShortCodes))>
    Public Sub EachShortCodeReachesItsDriverFunction(code As String, export As String)
        Dim transfer As New Uebergabe
        ' Logs in with ANM on this same instance before the action under test.
        transfer.REA_AKTION = "ANM"
        transfer.REA_PARAM = ReadeltacomTests.Pad("")
        transfer.reaaktion()
        transfer.REA_AKTION = code
        transfer.REA_PARAM = ReadeltacomTests.Pad("1250")
        transfer.reaaktion()
        Assert.Equal("0", transfer.REA_FKT_ERG)
        Assert.Equal(ReadeltacomTests.Pad(export & " 1250"), transfer.REA_PARAM)
    End Sub

    <Fact>
    Public Sub AnUnknownActionGivesOneAndAnEmptyParameter()
        Dim transfer As New Uebergabe
        ' XYZ matches no short code; the result is 1 even though no login was sent.
        transfer.REA_AKTION = "XYZ"
        transfer.REA_PARAM = ReadeltacomTests.Pad("99")
        transfer.reaaktion()
        Assert.Equal("1", transfer.REA_FKT_ERG)
        Assert.Equal("", transfer.REA_PARAM)
    End Sub

End Class
