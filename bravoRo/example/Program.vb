''' <summary>
''' Plays the cash register: reads lines "AKTION [Parameter]" from standard input, runs each on one
''' READELTACOM and prints the result code and the parameter up to its first NUL. With the argument
''' DelCom it uses the DelCom_ members instead of the V2 members.
''' </summary>
Module Program

    Sub Main(args As String())
        Dim terminal As New READELTACOM
        Dim useDelCom = args.Length > 0 AndAlso args(0) = "DelCom"
        Dim line = Console.ReadLine()
        Do While line IsNot Nothing
            Dim parts = line.Split(New Char() {" "c}, 2)
            If useDelCom Then
                terminal.DelCom_Funktion = parts(0)
                If parts.Length > 1 Then terminal.DelCom_Parameter = parts(1).PadRight(336, ChrW(0))
                terminal.DelCom_Aktion()
                Console.WriteLine(terminal.DelCom_Funktionsergebnis & " " & terminal.DelCom_Parameter.Split(ChrW(0))(0))
            Else
                terminal.Rea_Funktion_V2 = parts(0)
                If parts.Length > 1 Then terminal.Rea_Parameter_V2 = parts(1).PadRight(336, ChrW(0))
                terminal.REA_Aktion_V2()
                Console.WriteLine(terminal.Rea_Funktionsergebnis_V2 & " " & terminal.Rea_Parameter_V2.Split(ChrW(0))(0))
            End If
            line = Console.ReadLine()
        Loop
    End Sub

End Module
