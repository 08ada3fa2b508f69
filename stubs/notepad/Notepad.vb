' Stand-in for Windows' notepad.exe (stubs/, see README). The program starts "notepad.exe <file>"
' to show a text and deletes the file about 2 s later: this one writes the text of the file to
' standard output at once and ends. Started without a file, it says so.
Module Notepad

    Function Main(args As String()) As Integer
        If args.Length = 0 OrElse args(0).Length = 0 Then
            Console.WriteLine("notepad.exe (stand-in): started without a file")
            Return 0
        End If
        Console.Write(IO.File.ReadAllText(args(0)))
        Console.Out.Flush()
        Return 0
    End Function

End Module
