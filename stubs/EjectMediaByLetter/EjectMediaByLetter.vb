' Stand-in for EjectMediaByLetter.exe, the companion tool that ejects the Pacemaker's drive, whose
' letter it is given. There is no such drive on this machine: it takes the letter and exits.
' Usage: EjectMediaByLetter LETTER
Module EjectMediaByLetter
    Sub Main(args As String())
        Console.WriteLine("EjectMediaByLetter stand-in: no drive {0} to eject here", args(0))
    End Sub
End Module
