Imports System.IO
Imports System.Globalization
Imports BorradoSeguro2024.Util.Enumeraciones

''' <summary>
''' Only shared members; the private constructor prevents instances.
''' </summary>
Public Class UtilDriveInfo

    Private Sub New()
    End Sub


    ''' <summary>Calcula el tiempo estimado en el que se puede realizar el Borrado Seguro en una unidad de disco determinada (DriveInfo)</summary>
    ''' <remarks>Se utiliza el Bus-Type de la unidad física para establecer un tiempo estimado de escritura (Bytes/Seg)</remarks>
    ''' <param name="numeroBytesABorrar">Cantidad de Bytes que se van a Borrar</param>
    ''' <param name="unidadDisco">Objeto unidad de disco</param>
    ''' <returns>System.TimeStamp</returns>
    ''' <remarks>
    ''' 
    ''' - DriveType.	Description	Typical bus type
    ''' ----------------------------------------------
    ''' CDRom	        An optical disc drive	e.g. USB, SATA, IDE
    ''' Fixed	        A hard disk drive	SATA, IDE, SCSI
    ''' Unknown	        Drive type cannot be determined	
    ''' RAMDisk	        A block of RAM	on-board RAM used like a HDD
    ''' Removable	    USB stick, a floppy disk drive, flash card	    USB, MMC, CF, SD
    ''' NoRootDirectory	Has no root directory	
    ''' Network	        A network share	    Typically NFS, SMB/CIFS
    ''' </remarks>
    Public Shared Function CalculoEstimadoTiempoBorrado(numeroBytesABorrar As Long, unidadDisco As DriveInfo) As TimeSpan

        ' Speeds in bytes per second: Fixed 150 × 16,384 = 2,457,600; CDRom 150 × 2,048 =
        ' 307,200; Removable 4,096; any other type 1. Example: 1,073,741,824 bytes on Fixed
        ' gives ≈ 436.9 s, plus 1 s, about 7 min 18 s.
        Dim _Velocidad As Integer = 1
        Select Case unidadDisco.DriveType
            Case DriveType.Fixed
                _Velocidad = 150 * 16384
            Case DriveType.CDRom
                _Velocidad = 150 * 2048
            Case DriveType.Removable
                _Velocidad = 4096
            Case Else
                _Velocidad = 1
        End Select

        Dim _tiempoTotal As TimeSpan = TimeSpan.Zero
        ' "/" is floating division, so nothing is truncated. At 1 byte/s the seconds equal the
        ' byte count, and counts above about 9.2 × 10^11 exceed TimeSpan and throw
        ' OverflowException.
        _tiempoTotal = TimeSpan.FromSeconds(numeroBytesABorrar / _Velocidad)

        'Añadimos 1 segundo que pierde el formateador de "Timespan"
        _tiempoTotal = _tiempoTotal.Add(New TimeSpan(0, 0, 1))

        Return _tiempoTotal


    End Function


    ''' <summary>Calcula el tiempo estimado de Borrado Seguro de un ficehro. La Unidad de Disco de partida es un objeto [FileInfo]</summary>
    ''' <remarks >Se utiliza el Bus-Type de la unidad física para establecer un tiempo estimado de escritura (Bytes/Seg)</remarks>
    ''' <param name="fichero">Objeto [FileInfo] que se va a borrar</param>
    ''' <returns>System.TimeStamp</returns>
    ''' <remarks>
    ''' 
    ''' - DriveType.	Description	Typical bus type
    ''' ----------------------------------------------
    '''  CDRom	        An optical disc drive	e.g. USB, SATA, IDE
    '''  Fixed	    A hard disk drive	    SATA, IDE, SCSI
    '''  Unknown	    Drive type cannot be determined	
    '''  RAMDisk	    A block of RAM	        on-board RAM used like a HDD
    '''  Removable	    USB stick, a floppy disk drive, flash card	    USB, MMC, CF, SD
    ''' NoRootDirectory	Has no root directory	
    '''  Network	    A network share	        Typically NFS, SMB/CIFS
    ''' </remarks>
    Public Shared Function CalculoEstimadoTiempoBorrado(ByVal fichero As FileInfo) As TimeSpan

        Dim _unidadDisco As DriveInfo

        Try
            ' FullName is a String, so the String overload runs. It keeps only the first three
            ' characters, so only drive-letter paths (or paths from the root "/") pass, and a
            ' drive not in GetDrives throws ArgumentException.
            _unidadDisco = ConvertToDriveInfo(fichero.FullName)
        Catch ex As Exception
            Throw
        End Try

        ' Only the file's own length is counted; the drive type alone sets the speed.
        Return CalculoEstimadoTiempoBorrado(fichero.Length, _unidadDisco)


    End Function


    ''' <summary>Calcula el tiempo estimado de Borrado Seguro de un ficehro o directorio</summary>
    ''' <remarks>Se utiliza el Bus-Type de la unidad física para establecer un tiempo estimado de escritura (Bytes/Seg)</remarks>
    ''' <param name="objFileSystemInfo">Objeto [FileSystemInfo] que se va a borrar, directo o como contenedora de objetos: carpetas y ficheros</param>
    ''' <returns>System.TimeStamp</returns>
    ''' <remarks>
    ''' 
    ''' - DriveType.	Description	Typical bus type
    ''' ----------------------------------------------
    '''  CDRom	        An optical disc drive	e.g. USB, SATA, IDE
    '''  Fixed	    A hard disk drive	    SATA, IDE, SCSI
    '''  Unknown	    Drive type cannot be determined	
    '''  RAMDisk	    A block of RAM	        on-board RAM used like a HDD
    '''  Removable	    USB stick, a floppy disk drive, flash card	    USB, MMC, CF, SD
    ''' NoRootDirectory	Has no root directory	
    '''  Network	    A network share	        Typically NFS, SMB/CIFS
    ''' </remarks>
    Public Shared Function CalculoEstimadoTiempoBorrado(ByVal objFileSystemInfo As FileSystemInfo) As TimeSpan


        ' Binds to the String overload, with the same drive-letter and existence rules as the
        ' FileInfo version.
        Dim _unidadDisco As DriveInfo = ConvertToDriveInfo(objFileSystemInfo.FullName)

        Dim _NumeroBytesABorrar As Long = 0
        Dim _tipoRecurso As TipoRecursoE = TipoRecursoE.None

        _tipoRecurso = UtilFileSystemInfo.GetTipoRecurso(objFileSystemInfo)
        Select Case _tipoRecurso
            Case TipoRecursoE.None
                '!!!Lanzar excepcion !!!.....................
                Throw New EnumeracionInvalidOperationException(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, _tipoRecurso.GetType.Name, _tipoRecurso.ToString, String.Empty)
            Case TipoRecursoE.Archive
                ' Throws InvalidCastException if the object is not a FileInfo.
                Dim _fichero As New UtilFileInfo(objFileSystemInfo)
                _NumeroBytesABorrar = _fichero.FicheroLength
            Case TipoRecursoE.Directory
                ' The whole tree is enumerated here, so cost grows with its size. This
                ' constructor catches enumeration errors, so an unreadable tree counts only
                ' files gathered before the failure, possibly none.
                Dim _directorio As New UtilDirectoryInfo(objFileSystemInfo)
                _NumeroBytesABorrar = _directorio.FicherosLength

            Case Else
                '!!!Lanzar excepcion !!!.....................
                Throw New EnumeracionElseException(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, _tipoRecurso.GetType.Name, _tipoRecurso.ToString, String.Empty)
        End Select

        Return CalculoEstimadoTiempoBorrado(_NumeroBytesABorrar, _unidadDisco)


    End Function

    ''' <summary>
    ''' Calcula el tiempo estimado en el que se puede realizar el Borrado Seguro en una unidad de disco determinada (DriveInfo)
    ''' </summary>
    ''' <param name="fichero"></param>
    ''' <returns></returns>
    Public Shared Function CalculoEstimadoTiempoBorradoToString(ByVal fichero As FileInfo) As String
        Return FormatearTimespan(CalculoEstimadoTiempoBorrado(fichero))

    End Function


    ''' <summary>Calcula el tiempo estimado en el que se puede realizar el Borrado Seguro en una unidad de disco determinada (DriveInfo)</summary>
    ''' <param name="objFileSystemInfo"></param>
    ''' <returns></returns>
    Public Shared Function CalculoEstimadoTiempoBorradoToString(ByVal objFileSystemInfo As FileSystemInfo) As String

        Return FormatearTimespan(CalculoEstimadoTiempoBorrado(objFileSystemInfo))


    End Function

    ''' <summary>Calcula el tiempo estimado en el que se puede realizar el Borrado Seguro en una unidad de disco determinada (DriveInfo)</summary>
    ''' <param name="numeroBytes">System.Bytes-->Long</param>
    ''' <param name="unidadDisco">unidad de disco (DriveInfo) a aplicar el borrado</param>
    ''' <returns>System.String</returns>
    Public Shared Function CalculoEstimadoTiempoBorradoToString(ByVal numeroBytes As Long, unidadDisco As DriveInfo) As String

        Return FormatearTimespan(CalculoEstimadoTiempoBorrado(numeroBytes, unidadDisco))


    End Function

    Private Shared Function FormatearTimespan(tiempo As TimeSpan) As String
        ' The 1 s always added keeps non-negative byte counts out of this branch.
        If tiempo.TotalSeconds < 0 Then
            Return "Tiempo (estimado) de duración del porceso: < 1 seg."
        ElseIf tiempo.TotalSeconds < 9 Then
            ' Prints whole Seconds. For example, 0 bytes gives 1 s and "< 1 seg.".
            Return String.Format(System.Globalization.CultureInfo.CurrentCulture, "Tiempo (estimado) de duración del porceso: < {0,1:0} seg.", tiempo.Seconds)
        Else

            ' The hours are the whole hours of the span, so a 25 h estimate shows as 25:00:00.
            Return String.Format(System.Globalization.CultureInfo.CurrentCulture, "Tiempo (estimado) de duración del porceso: {0,2:00}:{1,2:00}:{2,2:00}",
                                 Math.Truncate(tiempo.TotalHours), tiempo.Minutes, tiempo.Seconds)

        End If

    End Function

    ''' <summary>Crea el informe donde detalla la información referente a la Unidad de Disco Examinada</summary>
    ''' <param name="unidad">Objeto Systeml.IO.Drive (DriveInfo), que se desa examinar</param>
    ''' <returns>System.String</returns>
    ''' <remarks>Informe primario</remarks>
    Public Shared Function GenerarInformeDisco(ByVal unidad As DriveInfo) As String

        '(0) Comprobamos que la unidad de Disco existe en el ordenador Objeto en ejecución
        Const PRM_strMensajeDError As String = "Unidad [{0}],  no existe en este ordenador (2) "

        ' Names are compared uppercased, so "c:\" matches "C:\". A missing drive returns a
        ' message string rather than throwing.
        Dim _uniades() As DriveInfo = DriveInfo.GetDrives

        '(0) Comprobamos que es una letra de unidad que cumple con los requisitos
        Dim _haydiscoSeleccionadoEnOrdenador As Boolean = False

        For Each _ud As DriveInfo In _uniades
            If _ud.Name.ToString(System.Globalization.CultureInfo.CurrentCulture).ToUpper(System.Globalization.CultureInfo.CurrentCulture) = unidad.Name.ToString(System.Globalization.CultureInfo.CurrentCulture).ToUpper(System.Globalization.CultureInfo.CurrentCulture) Then
                _haydiscoSeleccionadoEnOrdenador = True
                Exit For
            End If
        Next

        If _haydiscoSeleccionadoEnOrdenador = False Then
            Dim _msg As String = String.Format(System.Globalization.CultureInfo.CurrentCulture, PRM_strMensajeDError, unidad.Name.ToString(System.Globalization.CultureInfo.CurrentCulture))
            Return _msg
        End If

        '(1) Generamos el informe y lo enviamos
        ' Tipo de Drive (ej: CDROM,fixed...)
        ' Nombre del Volumen
        ' Formato  

        '  - Capacidad TotalN         Total de Bytes
        '  - Espacio Usado 
        '  - Bytes Libres

        Using sw As New StringWriter(System.Globalization.CultureInfo.CurrentCulture)
            With unidad
                sw.WriteLine("Drive:              {0}", .Name)
                sw.WriteLine("Tipo de Drive:      {0}", .DriveType.ToString())
                ' Label, format and sizes are read only on a ready drive; DriveInfo throws
                ' IOException for them on a drive that is not ready, such as a removable drive
                ' without media.
                If .IsReady = True Then
                    sw.WriteLine("Volumen:            [{0}]", .VolumeLabel.ToString().TrimEnd())
                    sw.WriteLine("Sistema de archivos:{0}", .DriveFormat.ToString(CultureInfo.CurrentCulture))
                    ' Raw numbers with no group separators, right-aligned in 15 characters.
                    sw.WriteLine("Capacidad:          {0, 15}", .TotalSize.ToString(CultureInfo.CurrentCulture))
                    ' AvailableFreeSpace honours per-user quotas, so free space hidden by a
                    ' quota is counted here as used.
                    sw.WriteLine("Espacio utilizado:  {0, 15}", .TotalSize - .AvailableFreeSpace)  'usado
                    sw.WriteLine("Bytes libres:       {0, 15}", .AvailableFreeSpace.ToString(CultureInfo.CurrentCulture))
                Else
                    sw.WriteLine("El dispositivo no esta disponible")
                End If
            End With

            sw.Flush()

            'Devolvemos el informe
            Return sw.ToString

        End Using

    End Function

    ''' <summary>Genera un listado de las unidades de disco instaladas en el ordenador de trabajo</summary>
    ''' <returns>System.String</returns>
    ''' <remarks>Debe general toda la lista de unidades instaladas en el ordenador (tenga o no volumen insertado los</remarks>
    Public Shared Function GenerarInformeTodosLosDiscos() As String

        Dim _uniades() As DriveInfo = DriveInfo.GetDrives

        Using sw As New StringWriter(System.Globalization.CultureInfo.CurrentCulture)

            Try
                ' One failing drive stops the loop. Drives already written stay in the
                ' returned report, and the error is shown in a message box instead of being
                ' thrown.
                For Each _unidad As DriveInfo In _uniades

                    sw.WriteLine(UtilDriveInfo.GenerarInformeDisco(_unidad))
                    sw.WriteLine("----------------------------------- >>")
                    sw.Flush()

                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message, "PROBLEMAS", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)
            End Try

            'Volocamos el Buffer
            sw.Flush()

            'Devolvemos el informe
            Return sw.ToString
        End Using

    End Function

    ''' <summary>Crea el informe donde detalla la información referente a la Unidad de Disco Examinada</summary>
    ''' <param name="unidad">Unidad de Disco a examinar</param>
    ''' <returns>System.String</returns>
    ''' <remarks></remarks>
    Public Shared Function GenerarInformeDisco(ByVal unidad As String) As String

        'Acondicionamos la cadena de entrada
        unidad = unidad.Trim.ToUpper(CultureInfo.CurrentCulture)

        'Filtrar el formato de entrada para validar la cadena y posibilitar la conversión a (System.IO.DriveInfo) en caso de ser necesario
        If unidad Is Nothing Then
            Return "No se admiten cadenas nulas (Nothing) como nombre de unidad "
        Else
            ' Input has already been trimmed, so whitespace-only input gets the empty-string
            ' message. "c" and "c:" become "C:\". Any three-character input passes unchecked,
            ' and input that stays malformed reaches the DriveInfo constructor, which may
            ' throw.
            Select Case unidad.Length
                Case 0
                    Return "No se admiten cadenas vacias (Empry) como nombre de unidad "
                Case 1
                    If Char.IsLetter(unidad(0)) = True Then
                        unidad = unidad & ":\"   'Añadimos los caracteres de ":\"
                    End If
                Case 2
                    If Char.IsLetter(unidad(0)) = True AndAlso unidad(1) = ":" Then
                        unidad = unidad & "\"   'Añadimos los caracteres de ":\"
                    End If
                Case 3
                    '"C:\"
                    'OK
                Case Else
                    ' Format errors come back as message strings, not exceptions.
                    Return String.Format(System.Globalization.CultureInfo.CurrentCulture, "La cadena [{0}], no tiene el fomato correcto de una unidad de disco (ejemplo [C:\])", unidad)
            End Select
        End If


        Return GenerarInformeDisco(New DriveInfo(unidad))

    End Function


    ''' <summary>Devuelve un objeto [DriveInfo] si la cadena string representa a una unidad de disco. 
    ''' En caso de recibir un nombre de unidad se añaden los caracteres de "\" al final, de forma que es siempre el nombre canónico de la unidad de disco</summary>
    ''' <param name="unidad">Nombre de Unidad Admitido: "C" o "d" o "d:" o "e:\" </param>
    ''' <returns>Devuelve el objeto [System.IO.DriveInfo] que representa a la unidad de disco</returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertToDriveInfo(ByVal unidad As String) As DriveInfo
        Dim _strUnidad As String = String.Empty

        'Acondicionamos la unidad de disco
        _strUnidad = unidad.Trim.ToUpper(CultureInfo.CurrentCulture)

        ' Where paths start at the root "/" (Mono on Linux) that root is the only drive.
        If Path.GetPathRoot(_strUnidad) = "/" Then Return New DriveInfo("/")

        'Generamos los errores pertinentes
        If (_strUnidad Is Nothing) Then
            Throw New ArgumentNullException("unidad", "La letra de la unidad no puede ser Nothing.")
        End If

        ' Cutting to three characters lets full paths in: "d:\datos\a.txt" becomes "D:\". A
        ' drive-relative form such as "d:a.txt" becomes "D:A" and fails the Case 3 check.
        If _strUnidad.Length > 3 Then
            _strUnidad = _strUnidad.Substring(0, 3)
        End If

        Select Case _strUnidad.Length
            Case 0
                Throw New ArgumentException("La letra de la unidad no puede ser una cadenas vacia (Empry)")
            Case 1
                If Not Char.IsLetter(_strUnidad(0)) Then
                    Throw New ArgumentException("La primera letra de la unidad no es una letra mayúscula o minúscula de la 'a' a la 'z'")
                End If
                'Correcto
                _strUnidad = _strUnidad & ":\"   'Añadimos los caracteres de ":\"

            Case 2
                If Char.IsLetter(_strUnidad(0)) AndAlso _strUnidad(1) = ":" Then
                    _strUnidad = _strUnidad & "\"   'Añadimos los caracteres de ":\"
                Else
                    Throw New ArgumentException(String.Format(System.Globalization.CultureInfo.CurrentCulture, "La cadena [{0}], no tiene el fomato correcto de una unidad de disco (ejemplo [C:\])", unidad))
                End If

            Case 3
                '"C:\"

                Dim _correcto As Boolean = False
                If Char.IsLetter(_strUnidad(0)) = True AndAlso _strUnidad(1) = ":" AndAlso _strUnidad(2) = "\" Then
                    _correcto = True
                End If
                If _correcto = False Then
                    Throw New ArgumentException(String.Format(System.Globalization.CultureInfo.CurrentCulture, "La cadena [{0}], no tiene el fomato correcto de una unidad de disco (ejemplo [C:\])", unidad))
                End If

            Case Else ' Is > 3
                Throw New ArgumentException(String.Format(System.Globalization.CultureInfo.CurrentCulture, "La cadena [{0}], no tiene el fomato correcto de una unidad de disco (ejemplo [C:\])", unidad))

        End Select


        '(5) Validar que la Unidad de Disco existe en este ordenador
        Dim _ud As New DriveInfo(_strUnidad)

        ' The drive must also appear in GetDrives. The error message quotes the caller's
        ' original string, not the normalized one.
        Dim _uniades() As DriveInfo = DriveInfo.GetDrives
        Dim _ok As Boolean = False

        For Each _Unidad As DriveInfo In _uniades
            If _Unidad.Name.ToString(CultureInfo.CurrentCulture).ToUpper(CultureInfo.CurrentCulture) = _ud.Name.ToString(CultureInfo.CurrentCulture).ToUpper(CultureInfo.CurrentCulture) Then
                _ok = True
                Exit For
            End If
        Next

        If _ok = False Then
            Throw New ArgumentException(String.Format(System.Globalization.CultureInfo.CurrentCulture, "La unidad [{0}], No existe en los discos de este ordenador", unidad))
        End If

        Return _ud

    End Function

    ''' <summary>Convierte un objeto [FileInfo] o [DriveInfo] a un objeto [DriveInfo]</summary>
    ''' <param name="ficheroOCarpeta">Objeto [FileSystemInfo] que representa al objeto directorio o Fichero objetivo</param>
    ''' <returns>System.IO.DriveInfo</returns>
    ''' <remarks>
    ''' La unidad del [FileSystemInfo] debe existir en el ordenador, en nuevo [DriveInfo] debe tener una de unidad existente.
    ''' <para> Aunque se suministre una unidad inexistente el objeto [DriveInfo] tendra ubicación correcta</para></remarks>
    Public Shared Function ConvertToDriveInfo(ByVal ficheroOCarpeta As FileSystemInfo) As DriveInfo

        ' Accepted only if the resulting Name matches a drive from GetDrives; otherwise
        ' ArgumentException quotes the full path.
        Dim _ud As New DriveInfo(ficheroOCarpeta.FullName)
        '(2) Validar que la Unidad de Disco existe en este ordenador

        Dim _uniades() As DriveInfo = DriveInfo.GetDrives
        Dim _ok As Boolean = False

        For Each _Unidad As DriveInfo In _uniades
            If _Unidad.Name.ToString(CultureInfo.CurrentCulture).ToUpper(CultureInfo.CurrentCulture) = _ud.Name.ToString(CultureInfo.CurrentCulture).ToUpper(CultureInfo.CurrentCulture) Then
                _ok = True
                Exit For
            End If
        Next

        If _ok = False Then
            Throw New ArgumentException(String.Format(System.Globalization.CultureInfo.CurrentCulture, "La cadena [{0}], No existe en los discos de este ordenador", ficheroOCarpeta.FullName))
        End If

        Return _ud

    End Function


    ''' <summary>Devuelve un string de 11 caracteres tomando la fecha UtcNow</summary>
    ''' <returns>Cadena de 11 caracteres</returns>
    ''' <remarks>La nomenclatura utilizada es la siguiente:
    ''' <para> - AADDDHHmmSS</para>
    ''' <para> - AA: últimos dos dígitos de el Año.</para>
    ''' <para>- ejem: 2023 -->  23</para>
    ''' <para>- DDD: Día del año (1..365). //1..366 en bisiesto)</para>
    ''' <para>- ejem: 001: 1 de Enero, 365: 31 de Diciembre.</para>
    ''' <para> - HH: Hora en dos dígitos (00...23)</para>
    ''' <para> - mm: minutos  en dos dígitos (00...59)</para>
    ''' <para> - SS: Segundos en dos dígitos (00...59)</para>
    ''' <para>Ejemplo: "23351225847"</para>
    ''' <para>La información se encuentra en el GMT+0 y se puede convertir a HLPV facilmente</para></remarks>
    Public Shared Function GenerarDriveVolumenLabel() As String
        Dim _fechaActual As DateTime = DateTime.UtcNow

        ' UTC, so the label does not depend on the local time zone. Example: 1 Feb 2024
        ' 09:05:03 UTC gives "24032090503". The result is 11 characters only for years 2000 to
        ' 2099; from 2100 the year part has three digits.
        Return String.Format(System.Globalization.CultureInfo.CurrentCulture, "{0,2:00}{1,3:000}{2,2:00}{3,2:00}{4,2:00}", _fechaActual.Year - 2000, _fechaActual.DayOfYear, _fechaActual.Hour, _fechaActual.Minute, _fechaActual.Second)

    End Function
End Class
