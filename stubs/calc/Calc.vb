' Stand-in for Windows' calc.exe (stubs/, see README). The program only starts it: this one says
' that it started and ends.
Module Calc

    Sub Main()
        Console.WriteLine("calc.exe (stand-in): started")
    End Sub

End Module
