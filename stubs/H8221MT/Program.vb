' Stand-in for H8221MT.exe, another program of the suite (売価変更, price change), which can't be had.
' It prints the arguments it was given on one line and ends.
Module Program
    Sub Main(args As String())
        Console.WriteLine(String.Join(" ", args))
    End Sub
End Module
