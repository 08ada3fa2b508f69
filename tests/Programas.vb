Imports System.Runtime.InteropServices
Imports System.Threading

''' <summary>
''' The stand-ins of stubs/ as the program finds them (notepad.exe and calc.exe in the current
''' folder), and what the programs it starts write to standard output.
''' </summary>
Friend NotInheritable Class Programas

    <DllImport("libc")>
    Private Shared Function dup(fd As Integer) As Integer
    End Function

    <DllImport("libc")>
    Private Shared Function dup2(fd As Integer, fd2 As Integer) As Integer
    End Function

    <DllImport("libc")>
    Private Shared Function close(fd As Integer) As Integer
    End Function

    ''' <summary>
    ''' Runs the action from the stubs/ folder with standard output (descriptor 1) sent to a file,
    ''' which the programs it starts inherit, and returns that output once it holds the expected
    ''' text (or after 20 s).
    ''' </summary>
    Public Shared Function SalidaDe(accion As Action, esperado As String) As String
        Dim carpeta As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until File.Exists(Path.Combine(carpeta.FullName, "stubs", "notepad.exe"))
            carpeta = carpeta.Parent
        Loop
        Dim fichero As String = Path.GetTempFileName()
        Dim anterior As String = Environment.CurrentDirectory
        Try
            Using salida As New FileStream(fichero, FileMode.Open, FileAccess.Write, FileShare.ReadWrite)
                Dim copia As Integer = dup(1)
                dup2(salida.SafeFileHandle.DangerousGetHandle().ToInt32(), 1)
                Try
                    Environment.CurrentDirectory = Path.Combine(carpeta.FullName, "stubs")
                    accion()
                Finally
                    Environment.CurrentDirectory = anterior
                    dup2(copia, 1)
                    close(copia)
                End Try
            End Using
            Dim texto As String = File.ReadAllText(fichero)
            Dim limite As Date = Date.Now.AddSeconds(20)
            Do Until texto.Contains(esperado) OrElse Date.Now > limite
                Thread.Sleep(100)
                texto = File.ReadAllText(fichero)
            Loop
            Return texto
        Finally
            File.Delete(fichero)
        End Try
    End Function

End Class
