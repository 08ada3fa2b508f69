Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Diagnostics

Namespace Util.Variado
''' <summary>
''' Clase que me permite lanzar diversos hipervinculos - Pagina WEB, correo etc y Cuadro de calculo del sistema 
''' </summary>
''' <remarks></remarks>
Friend NotInheritable Class LanzarLink 
#Region " Constructor(es) "
    ''' <summary>
    ''' The constructor is private because the class holds only shared members and is never
    ''' instantiated.
    ''' </summary>
    Private Sub New()
        MyBase.New()
    End Sub

#End Region
#Region " Propiedades "

#End Region
#Region " Métodos Publicos "
    ''' <summary>
    ''' Este Metodo recibe una ruta o un nombre de Documento con su extension correspondiente y realiza una llamada a una pagina web/ word/ excel etc
    ''' </summary>
    ''' <param name="RecursoALanzar"></param>
    ''' <remarks></remarks>
    Public Shared Sub DobleClick(ByVal RecursoALanzar As String)
        ' A null or empty resource does nothing: no message, no log entry and no exception.
        If (Not (String.IsNullOrEmpty(RecursoALanzar))) Then
            ' A local file needs no network. Any other resource, a page or a mail link, gets the
            ' warning and is not launched when no network is available.
            If My.Computer.Network.IsAvailable = False AndAlso Not File.Exists(RecursoALanzar) Then
                MessageBox.Show("No he podido cargar la página", "Problema - No hay conexión con Internet", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                Return
            End If
            Try

                ' Disposing the Process object releases only this process handle; the launched
                ' program keeps running.
                Using proceso As New Process()
                    With proceso
                        .StartInfo.FileName = RecursoALanzar
                        ' UseShellExecute must stay True so the shell opens a URL, mail link or
                        ' document with its registered handler. On .NET 8 the default is False,
                        ' and the name would then be started as an executable and fail.
                        .StartInfo.UseShellExecute = True
                        ' CreateNoWindow has no effect when UseShellExecute is True.
                        .StartInfo.CreateNoWindow = True
                        .Start()
                    End With
                End Using
            Catch ex As Exception
                ' The failure is logged and then rethrown with its original stack, so callers
                ' still have to handle it.
                Using sw As New StringWriter(CultureInfo.CurrentCulture)
                    sw.WriteLine("ERROR EN: >" & MethodBase.GetCurrentMethod().Module.Name & ">" & MethodBase.GetCurrentMethod().DeclaringType.Name & ">" & MethodBase.GetCurrentMethod().Name)
                    ' This is the current time converted to UTC, formatted with the current
                    ' culture.
                    sw.WriteLine("FECHA (UTC)  : " & DateTime.Now.ToUniversalTime.ToString(CultureInfo.CurrentCulture))
                    sw.WriteLine("DESCRIPCION  : ")
                    sw.WriteLine("Problemas al cargar la página " & RecursoALanzar)
                    sw.WriteLine("MENSAJE DEL SISTEMA : ")
                    sw.WriteLine(ex.Message)
                    sw.Flush()
                    My.Application.Log.WriteEntry(sw.ToString, TraceEventType.Error)
                    Throw
                End Using
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Lanza el programa calculadora del Sistema
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function LanzarCalculadora() As Boolean
        ' This value is never set to False; a failure reaches the caller only as an exception.
        Dim resul As Boolean = True

        Dim strFicheroCalculadora As String = String.Empty
        Dim rutaDirectorioSistema As String = String.Empty
        rutaDirectorioSistema = Environment.GetFolderPath(Environment.SpecialFolder.System)
        ' The path is built from the system folder, for example System32 plus "calc.exe", so a
        ' calc.exe elsewhere on the PATH is not used.
        strFicheroCalculadora = System.IO.Path.Combine(rutaDirectorioSistema, "calc.exe")
        Try

            Using proceso As New Process()
                With proceso
                    .StartInfo.FileName = strFicheroCalculadora
                    .StartInfo.UseShellExecute = True
                    .StartInfo.CreateNoWindow = True
                    .Start()
                End With
            End Using
        Catch ex As Exception
            Using sw As New StringWriter(CultureInfo.CurrentCulture)
                sw.WriteLine("No encuentro la calculadora del sistema")
                sw.WriteLine("La he buscado en el directorio del sistema ")
                sw.WriteLine("En el directorio .. [" & rutaDirectorioSistema & "]")
                sw.WriteLine("Buscando el fichero [" & strFicheroCalculadora & "]")
                sw.WriteLine("MENSAJE DEL SISTEMA : ")
                sw.WriteLine(ex.Message)
                sw.Flush()
                ' The user sees this dialog, the text is logged at Verbose, and the exception is
                ' still rethrown below.
                MessageBox.Show(sw.ToString, "Problema busscho gordo", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                My.Application.Log.WriteEntry(sw.ToString, TraceEventType.Verbose)
                Throw
            End Using
        End Try
        Return resul
    End Function
    ''' <summary>
    ''' Lanza el programa notepad.exe con el Fichero indicado. ES necesario que el fichero exista, es un bloc de notas nuevo (vacio)
    ''' </summary>
    ''' <returns>True si el bloc de noats ha sido lanzado</returns>
    ''' <remarks></remarks>
    Public Shared Function LanzarNotepad() As Boolean
        ' An empty name opens a blank Notepad and skips the file existence check.
        Return LanzarNotepad(String.Empty)
    End Function
    ''' <summary>
    ''' Lanza el programa notepad.exe con el Fichero indicado. ES necesario que el fichero exista
    ''' </summary>
    ''' <param name="NombreFicheroCompleto">Nombre del fichero a abrir</param>
    ''' <returns>True si el bloc de noats ha sido lanzado</returns>
    ''' <remarks>ES necesario que el fichero exista</remarks>
    Public Shared Function LanzarNotepad(ByVal NombreFicheroCompleto As String) As Boolean
        Dim resul As Boolean = True
        Dim rutaDelFichero As String = String.Empty
        Dim rutaDirectorioSistema As String = String.Empty
        rutaDirectorioSistema = Environment.GetFolderPath(Environment.SpecialFolder.System)
        rutaDelFichero = Path.Combine(rutaDirectorioSistema, "notepad.exe")
        ' If Notepad is missing from the system folder, this throws FileNotFoundException with the
        ' logged text as its message.
        If Not File.Exists(rutaDelFichero) Then
            Using sw As New StringWriter(CultureInfo.CurrentCulture)
                sw.WriteLine("El fichero [NotePad.exe] no existe en la carpeta ")
                sw.WriteLine("La he buscado en el directorio del sistema ")
                sw.WriteLine("En el directorio .. [" & rutaDirectorioSistema & "]")
                sw.WriteLine("MENSAJE DEL SISTEMA : ")
                sw.Flush()
                My.Application.Log.WriteEntry(sw.ToString, TraceEventType.Error)
                Throw New FileNotFoundException(sw.ToString)
            End Using
        End If
        ' In Visual Basic, Nothing compares equal to String.Empty, so a null name is also treated
        ' as "open blank".
        If (NombreFicheroCompleto <> String.Empty) Then
            ' For a missing file the user is warned and the method returns False. The name is
            ' still passed to Notepad below.
            If Not (File.Exists(NombreFicheroCompleto)) Then
                Using sw As New StringWriter(CultureInfo.CurrentCulture)
                    sw.WriteLine("El fichero [" & NombreFicheroCompleto & "] no existe ")
                    sw.WriteLine("SOLUCIÓN: se presenta [notepad.exe] en blanco")
                    sw.Flush()
                    MessageBox.Show(sw.ToString, "Problema busscho gordo", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                    My.Application.Log.WriteEntry(sw.ToString, TraceEventType.Verbose)
                End Using
                resul = False
            End If
        End If
        Try

            ' The file name is the only command-line argument.
            System.Diagnostics.Process.Start(rutaDelFichero, NombreFicheroCompleto)
        Catch ex As Exception
            Using sw As New StringWriter(CultureInfo.CurrentCulture)
                sw.WriteLine("ERROR EN: >" & MethodBase.GetCurrentMethod().Module.Name & ">" & MethodBase.GetCurrentMethod().DeclaringType.Name & ">" & MethodBase.GetCurrentMethod().Name)
                sw.WriteLine("FECHA (UTC)  : " & DateTime.Now.ToUniversalTime.ToString(CultureInfo.CurrentCulture))
                sw.WriteLine("DESCRIPCION  : ")
                sw.WriteLine("Ni idea ")
                sw.WriteLine("MENSAJE DEL SISTEMA : ")
                sw.WriteLine(ex.Message)
                sw.Flush()
                My.Application.Log.WriteEntry(sw.ToString, TraceEventType.Verbose)
                Throw
            End Using
        End Try
        ' False only means the requested file did not exist; launch errors are thrown instead.
        Return resul
    End Function
    ''' <summary>
    ''' Lanza el programa notepad.exe  Car
    ''' </summary>
    ''' <param name="unTexto">Texto a mostrar en la ventana de NotePad</param>
    ''' <returns>True si todo ha ido bien</returns>
    ''' <remarks></remarks>
    Public Shared Function MostarTextoToNotePad(ByVal unTexto As String) As Boolean
        Try

            '[BLOCK 1]
            'Crear directorio temporal (si no existe)

            Dim ficheroTemp As String = String.Empty
            ' GetTempFileName creates an empty file with a unique name, so the file already exists
            ' before it is written.
            ficheroTemp = System.IO.Path.GetTempFileName()
            Dim dirTemp As String = System.IO.Path.GetDirectoryName(ficheroTemp)
            If Directory.Exists(dirTemp) = False Then
                Directory.CreateDirectory(dirTemp)
            End If

            '[BLOCK 4]
            'Write the String to the StreamWriter
            Dim ficheroWriter As StreamWriter = File.CreateText(ficheroTemp)

            ' A null text writes this placeholder; an empty string writes nothing and leaves an
            ' empty file.
            If IsNothing(unTexto) Then
                ficheroWriter.Write("Texto con valor Nothing")
            Else
                ficheroWriter.Write(unTexto)
            End If

            '[BLOCK 5]
            'Flush & Close the StreamWriter
            ficheroWriter.Flush()
            ' The writer must be closed before Notepad opens the file and before the file is
            ' deleted.
            ficheroWriter.Close()
            ficheroWriter.Dispose()
            ficheroWriter = Nothing

            ' The result of LanzarNotepad is ignored; this method returns True unless something
            ' throws.
            Call LanzarNotepad(ficheroTemp)

            '[BLOCK 2]
            'Esperar 2 segundos a que abra la ventana
            Dim esperar As DateTime = DateTime.Now.AddSeconds(2)
            ' This waits about 2 seconds while pumping messages, so Notepad can read the file
            ' before it is deleted. Other UI events run during the wait and can re-enter this
            ' code.
            Do
                Application.DoEvents()
            Loop While DateTime.Now < esperar

            '[BLOCK 3]
            'Borrar el fichero
            File.Delete(ficheroTemp)
        Catch ex As Exception
            ' On any failure the temporary file is left in place.
            Throw
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Muestra el texto en una ventana de Internet Explorer(Pantalla de Windows 8 o Windows Explorer) 
    ''' </summary>
    ''' <param name="unTexto">Texto a visualizar en el navegador</param>
    ''' <returns>True si todo ha ido bien</returns>
    ''' <remarks></remarks>
    Public Shared Function MostarTextoToNavegador(ByVal unTexto As String) As Boolean
        Try
            '[BLOCK 1]
            Dim ficheroTemp As String = String.Empty
            ficheroTemp = System.IO.Path.GetTempFileName()
            ' Only the extension is changed, for example "tmp3F2A.tmp" becomes "tmp3F2A.html", so
            ' the shell opens the file with the browser registered for .html.
            Dim ficheroTempSinExt As String = System.IO.Path.GetFileNameWithoutExtension(ficheroTemp)
            Dim dirTemp As String = System.IO.Path.GetDirectoryName(ficheroTemp)
            If Directory.Exists(dirTemp) = False Then
                Directory.CreateDirectory(dirTemp)
            End If
            ' Only the name is wanted; the empty .tmp file that made it is removed.
            File.Delete(ficheroTemp)

            '[BLOCK 2]
            ficheroTempSinExt = ficheroTempSinExt + ".html"
            ficheroTemp = System.IO.Path.Combine(dirTemp, ficheroTempSinExt)

            Dim ficheroWriter As StreamWriter = File.CreateText(ficheroTemp)
            ficheroWriter.WriteLine("<html>")
            ficheroWriter.WriteLine("<head>")
            ficheroWriter.WriteLine("<title> Sin titulo (conocido) </title> ")
            ficheroWriter.WriteLine("</head>")
            ficheroWriter.WriteLine("<body>")

            ' The text is HTML encoded, so "<" and "&" in it are shown and not read as markup. The
            ' <pre> block keeps spaces and line breaks.
            ficheroWriter.WriteLine("<pre>")
            If IsNothing(unTexto) Then
                ficheroWriter.WriteLine("Texto con valor Nothing")
            Else
                ficheroWriter.WriteLine(System.Net.WebUtility.HtmlEncode(unTexto))
            End If
            ficheroWriter.WriteLine("</pre>")

            ficheroWriter.WriteLine("</body>")
            ficheroWriter.WriteLine("</html>")


            '[BLOCK 4]
            'Flush & Close the StreamWriter
            ficheroWriter.Flush()
            ficheroWriter.Close()
            ficheroWriter.Dispose()
            ficheroWriter = Nothing

            ' This goes through DobleClick, which opens a local page with or without a network.
            Call DobleClick(ficheroTemp)

            '[BLOCK 5]
            'Esperar 20 segundos a que abra la ventana
            Dim esperar As DateTime = DateTime.Now.AddSeconds(20)
            Do
                Application.DoEvents()
            Loop While DateTime.Now < esperar

            '[BLOCK 6]
            'Borrar el fichero
            File.Delete(ficheroTemp)
        Catch ex As Exception
            Throw
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Lanza la página web del autor en el navegador por defecto.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub LanzarMiWebHome()
        ' This goes through DobleClick, so errors are logged and rethrown and the network check
        ' applies.
        DobleClick("http://pablo.ruiz.example")
    End Sub
    ''' <summary>
    ''' Lanza el correo electrónico al autor. ES necesario que esté alguna definida en el Sistema Operativo para que funcione el envio. 
    ''' ES necesario tener un servidor de mensajería definido (correo electrónico) y bien configurado esto se puede comprobar en Outlook 
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub LanzarMiMail()
        ' The mail link is opened by the default mail client through the shell. The network check
        ' in DobleClick still applies.
        DobleClick("MailTo:pablo@ruiz.example")
    End Sub

    ''' <summary>
    ''' Lanza el navegador por defecto de V.I. about:blank
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub LanzarNavegadorPorDefecto()
        ' This does not go through DobleClick, so no network check is made; errors are logged and
        ' rethrown.
        Try

            Using proceso As New Process()
                With proceso
                    .StartInfo.FileName = "about:blank"
                    .StartInfo.UseShellExecute = True
                    .StartInfo.CreateNoWindow = True
                    .Start()
                End With
            End Using
        Catch ex As Exception
            Using sw As New StringWriter(CultureInfo.CurrentCulture)
                sw.WriteLine("ERROR EN: >" & MethodBase.GetCurrentMethod().Module.Name & ">" & MethodBase.GetCurrentMethod().DeclaringType.Name & ">" & MethodBase.GetCurrentMethod().Name)
                sw.WriteLine("FECHA (UTC)  : " & DateTime.Now.ToUniversalTime.ToString(CultureInfo.CurrentCulture))
                sw.WriteLine("DESCRIPCION  : ")
                sw.WriteLine("Problemas al cargar la página about:blank")
                sw.WriteLine("MENSAJE DEL SISTEMA : ")
                sw.WriteLine(ex.Message)
                sw.Flush()
                My.Application.Log.WriteEntry(sw.ToString, TraceEventType.Error)
                Throw
            End Using
        End Try
    End Sub

#End Region
End Class
End Namespace
