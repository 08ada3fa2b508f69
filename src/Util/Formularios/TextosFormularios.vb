Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Diagnostics
Imports System.Security
Imports System.Windows
Imports System.Security.Principal


Namespace Util.Formularios
''' <summary>
''' Clase sencilla para añadir los Títulos e información a las aplicacion. 
''' </summary>
''' <remarks></remarks>
Friend NotInheritable Class TextosFormularios
    ''' <summary>
    ''' The constructor is private because the class holds only shared members.
    ''' </summary>
    Private Sub New()
        MyBase.New()
    End Sub
#Region " Métodos "
    ''' <summary>
    ''' Devuelve el texto estandar para la información de las aplicaciones 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function TextoParaBarraEstado() As String
        Dim resul As String = String.Empty
        Try


            Using sw As New StringWriter(CultureInfo.CurrentCulture)
                ' The text starts with a space and uses the fixed year 2024. In a later year the
                ' current year is appended, for example " ..., 2024-2026 " with a trailing space;
                ' in 2024 there is no trailing space.
                sw.Write(String.Format(CultureInfo.CurrentCulture, " © Pablo 'pgr77' Ruiz Gómez, {0}", 2024.ToString(CultureInfo.CurrentCulture)))
                If DateTime.Now.Year > 2024 Then
                    sw.Write(String.Format(CultureInfo.CurrentCulture, "-{0} ", DateTime.Now.Year.ToString(CultureInfo.CurrentCulture)))
                End If
                sw.Flush()
                resul = sw.ToString
            End Using
        Catch ex As Exception
            ' Any failure yields an empty string instead of an exception.
            My.Application.Log.WriteException(ex, TraceEventType.Warning, ex.Message)
            resul = String.Empty
        End Try
        Return resul
    End Function
    ''' <summary>
    ''' Devuelve el texto para el caption de los formularios primarios. 2.- Que puede coincidir con el título final de la aplicación
    ''' </summary> 
    ''' <returns></returns><remarks></remarks>
    Public Shared Function TextoParaBarraTitulo() As String
        Return TextosFormularios.TextoParaBarraTitulo(False)
    End Function
    ''' <summary>
    ''' Devuelve el texto para el caption de los formularios primarios. 2.- Que puede coincidir con el título final de la aplicación
    ''' </summary> 
    ''' <param name="añadirLaVesion">Añade la versión al texto para visualización</param>
    ''' <returns></returns><remarks></remarks>
    Public Shared Function TextoParaBarraTitulo(ByVal añadirLaVesion As Boolean) As String
        Dim resul As String = String.Empty
        Dim nombre As String = String.Empty
        Dim version As String = String.Empty
        Try
            Dim culturaActual As CultureInfo = CultureInfo.CurrentCulture
            nombre = TextosFormularios.GetNombreAplicacion
            ' The version is read even when it is not appended, so a failure there throws whatever
            ' the flag is.
            version = TextosFormularios.GetVersionAplicacionDosCifras

            If añadirLaVesion Then
                ' The version text begins with " - V.", so it is appended directly, for example
                ' "App - V.01.02".
                nombre = nombre & version
            End If
            ' The name is used as the format string, so braces in it are read as format items.
            resul = String.Format(culturaActual, nombre)
            Return resul
        Catch ex As Exception
            My.Application.Log.WriteException(ex, TraceEventType.Warning, ex.Message)
            Throw
        Finally
            nombre = Nothing
            version = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Devuelbe la version del ensamblado de la App en Formato  - V.XX.XX 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetVersionAplicacionDosCifras() As String
        Dim resul As String
        Dim veArchivo As System.Version
        Dim formatoVersion As String
        Try
            veArchivo = TextosFormularios.GetVersionAplicacion
            formatoVersion = " - V.{0:00}.{1:00}"
            resul = String.Format(CultureInfo.CurrentCulture, formatoVersion, veArchivo.Major, veArchivo.Minor)
            Return resul
        Catch ex As Exception
            My.Application.Log.WriteException(ex, TraceEventType.Warning, ex.Message)
            Throw
        Finally
            formatoVersion = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Devuelbe la version del ensamblado de la App en Formato  - V.XX.XX.XX.XX 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetVersionAplicacionCuatroCifras() As String
        Dim resul As String
        Dim veArchivo As System.Version = Nothing
        Dim formatoVersion As String
        Try
            veArchivo = TextosFormularios.GetVersionAplicacion
            formatoVersion = " - V.{0:00}.{1:00}.{2:00}.{3:00}"
            resul = String.Format(CultureInfo.CurrentCulture, formatoVersion, veArchivo.Major, veArchivo.Minor, veArchivo.Build, veArchivo.Revision)
            Return resul
        Catch ex As Exception
            My.Application.Log.WriteException(ex, TraceEventType.Warning, ex.Message)
            Throw
        Finally
            formatoVersion = Nothing
            veArchivo = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Devuelve la versión de la App
    ''' </summary>
    ''' <returns>Versión de la Application</returns>
    ''' <remarks></remarks>
    Public Shared Function GetVersionAplicacion() As System.Version
        Try
            Dim currAssembly As Assembly
            ' GetEntryAssembly returns Nothing when there is no managed entry point; the version
            ' is then 0.0.0.0.
            currAssembly = System.Reflection.Assembly.GetEntryAssembly
            If currAssembly Is Nothing Then
                Return New System.Version(0, 0, 0, 0)
            End If
            Dim currAssemblyName As System.Reflection.AssemblyName
            currAssemblyName = currAssembly.GetName
            If currAssemblyName Is Nothing Then
                Return New System.Version(0, 0, 0, 0)
            End If
            Return currAssemblyName.Version
        Catch ex As Exception
            My.Application.Log.WriteException(ex, TraceEventType.Error, ex.Message)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Devuelve la versión del actual Ensamblado
    ''' </summary>
    ''' <returns>Versión del ensablado actual</returns> 
    Public Shared Function GetVersionEnsamblado() As System.Version
        Try
            Dim currAssembly As Assembly
            ' This is the assembly containing this class, which can differ from the entry assembly
            ' used by GetVersionAplicacion.
            currAssembly = System.Reflection.Assembly.GetExecutingAssembly
            If currAssembly Is Nothing Then
                Return New System.Version(0, 0, 0, 0)
            End If
            Dim currAssemblyName As System.Reflection.AssemblyName
            currAssemblyName = currAssembly.GetName
            If currAssemblyName Is Nothing Then
                Return New System.Version(0, 0, 0, 0)
            End If
            Return currAssemblyName.Version
        Catch ex As Exception
            My.Application.Log.WriteException(ex, TraceEventType.Error, ex.Message)
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Devuelve el nombre de la Aplicación. El nombre compilado con Visual Studio
    ''' </summary>
    ''' <returns>Nombre de la Application como string formateado</returns>
    ''' <remarks></remarks>
    Public Shared Function GetNombreAplicacion() As String
        Try
            Dim nombre As String
            ' This text is returned instead of an exception when the assembly or its name is
            ' unavailable.
            nombre = "Problema al obtener el nombre (1) [GetNombreAplicacion]"
            Dim currAssembly As Assembly
            currAssembly = System.Reflection.Assembly.GetEntryAssembly

            If currAssembly Is Nothing Then
                Return nombre
            End If
            Dim currAssemblyName As System.Reflection.AssemblyName
            currAssemblyName = currAssembly.GetName
            If currAssemblyName Is Nothing Then
                Return nombre
            End If
            Return currAssemblyName.Name
        Catch ex As Exception
            My.Application.Log.WriteException(ex, TraceEventType.Error, ex.Message)
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Devuelve el nombre del Ensamblado Actual
    ''' </summary>
    ''' <returns>Nombre del ensablado actual como un string formateado </returns>
    ''' <remarks></remarks>
    Public Shared Function GetNombreEnsamblado() As String
        Try

            Dim nombre As String
            nombre = "Problema al obtener el nombre (2) [GetNombreEnsamblado]"
            Dim currAssembly As Assembly
            currAssembly = System.Reflection.Assembly.GetExecutingAssembly

            If currAssembly Is Nothing Then
                Return nombre
            End If
            Dim currAssemblyName As System.Reflection.AssemblyName
            currAssemblyName = currAssembly.GetName
            If currAssemblyName Is Nothing Then
                Return nombre
            End If
            Return currAssemblyName.Name
        Catch ex As Exception
            My.Application.Log.WriteException(ex, TraceEventType.Error, ex.Message)
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Devuelve el nombre de Usuario del Sistema actual
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetNombreUsuario() As String
        ' This is the user name of the current thread, without the domain.
        Return SystemInformation.UserName
    End Function
    ''' <summary>
    ''' Devuelve el nombre de la Máquina en la que se esta ejecutando 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetNombreMaquina() As String
        Return SystemInformation.ComputerName
    End Function

    ''' <summary>
    ''' Devuelve si la actual aplicación esta siendo ejecutada por el Administrador del sistema
    ''' </summary>
    ''' <returns>Si está o no corriendo con Privilegios elevados</returns>
    ''' <remarks></remarks>
    Public Shared Function IsRunningAsLocalAdmin() As Boolean
        Dim resul As Boolean = False


        Try
            Dim identity As WindowsIdentity = WindowsIdentity.GetCurrent()

            ' Loop through the group memberships associated with the current user context.
            For Each group As Security.Principal.IdentityReference In identity.Groups
                ' The result is True as soon as one group maps to the local Administrator account
                ' or the builtin Administrators group, and False if none does.
                If group.IsValidTargetType(GetType(SecurityIdentifier)) Then
                    Dim groupSID As SecurityIdentifier = TryCast(group.Translate(GetType(SecurityIdentifier)), SecurityIdentifier)
                    If groupSID.IsWellKnown(WellKnownSidType.AccountAdministratorSid) OrElse groupSID.IsWellKnown(WellKnownSidType.BuiltinAdministratorsSid) Then
                        resul = True
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            ' Translation errors reach the caller unchanged.
            Throw
        End Try
        Return resul
    End Function


#End Region


End Class

End Namespace
