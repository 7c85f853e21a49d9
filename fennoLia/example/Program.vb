''' <summary>
''' Plays the cash register: reads lines "AKTION [Parameter]" from standard input, runs each on one
''' Uebergabe and prints the result code and the parameter up to its first NUL.
''' </summary>
Module Program

    Sub Main()
        Dim transfer As New Uebergabe
        Dim line = Console.ReadLine()
        Do While line IsNot Nothing
            Dim parts = line.Split(New Char() {" "c}, 2)
            transfer.REA_AKTION = parts(0)
            ' Uebergabe passes no buffer of its own, so the driver's 336 characters are set on every line.
            transfer.REA_PARAM = If(parts.Length > 1, parts(1), "").PadRight(336, ChrW(0))
            transfer.reaaktion()
            Console.WriteLine(transfer.REA_FKT_ERG & " " & transfer.REA_PARAM.Split(ChrW(0))(0))
            line = Console.ReadLine()
        Loop
    End Sub

End Module
