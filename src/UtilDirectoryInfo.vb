Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Linq
Imports System.Windows.Forms
Imports System.IO
Imports System.Globalization


Imports BorradoSeguro2024.Util.Enumeraciones

''' <summary>
''' Holds one folder and two queues filled once, at construction: every folder of its tree and
''' every file of its tree. Nothing is reloaded later, so counts and sizes reflect the disk as
''' it was when the object was built.
''' </summary>
Friend Class UtilDirectoryInfo
    Implements IDisposable

#Region "CONSTRUCTORES"


    ''' <summary>
    ''' Every exception is caught here, including the failed cast when a FileInfo is passed. The
    ''' fields then stay Nothing and both count properties return 0. If enumeration fails
    ''' partway, the folder queue keeps what was added before the failure and the file queue
    ''' stays Nothing.
    ''' </summary>
    Public Sub New(ByVal objFileSystemInfo As FileSystemInfo)

        'Instanciar los datos del objeto
        Try
            Dim _dirInfo As DirectoryInfo = CType(objFileSystemInfo, DirectoryInfo)
            AuxiliarConstructores(_dirInfo)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' This overload lets exceptions from GetDirectories or GetFiles reach the caller.
    ''' </summary>
    Public Sub New(ByVal objDirectorio As DirectoryInfo)

        'Instanciar los datos del objeto
        AuxiliarConstructores(objDirectorio)
    End Sub



#End Region

#Region "METODOS PRIVADOS"
    Private Sub AuxiliarConstructores(ByVal objDirectorio As DirectoryInfo)

        'Guardar el Directorio para trabajar con él
        _directorioExaminado = objDirectorio

        ' Folders are loaded before files. Each load walks the whole tree on its own, so every
        ' folder is read from disk twice.
        DirectoriosCarga(objDirectorio)

        FicherosCarga(objDirectorio)

    End Sub

#End Region

#Region "PROPIEDADES PRIVADAS"

    Private _directorioExaminado As DirectoryInfo = Nothing


    Protected _queueDirectoryInfo As Queue(Of DirectoryInfo)

    Protected _queueFileInfo As Queue(Of FileInfo)


#End Region

#Region "PROPIEDADES PUBLICAS"

    ReadOnly Property DirectorioExaminado() As DirectoryInfo
        Get
            Return _directorioExaminado
        End Get

    End Property

    ReadOnly Property DirectoriosQueue() As Queue(Of DirectoryInfo)
        Get
            Return _queueDirectoryInfo
        End Get
    End Property


    ReadOnly Property FicherosQueue() As Queue(Of FileInfo)
        Get
            Return _queueFileInfo
        End Get
    End Property


#End Region

#Region "BUCLES DE LOOKING FILES AND FOLDERS"

    ''' <summary>  Carga la lista de directorios que contiene En la propiedad SALIDA </summary>
    ''' 
    Private Sub DirectoriosCarga(ByVal objDirectorio As DirectoryInfo)
        ' The queue is replaced, not appended to, on every load.
        _queueDirectoryInfo = New Queue(Of DirectoryInfo)


        ' Post-order: a folder is enqueued only after all folders below it, and the starting
        ' folder goes in last. For A containing B containing C the queue is C, B, A, so
        ' dequeuing never reaches a folder before its descendants.
        DirectoriosCarga(objDirectorio, _queueDirectoryInfo)

        _queueDirectoryInfo.Enqueue(objDirectorio)

    End Sub


    Private Sub DirectoriosCarga(ByVal objDirectorio As DirectoryInfo, ByRef listaDirectorios As Queue(Of DirectoryInfo))


        For Each _dir As DirectoryInfo In objDirectorio.GetDirectories()

            DirectoriosCarga(_dir, listaDirectorios)           'Carga de lista de directorios

            listaDirectorios.Enqueue(_dir)

        Next
    End Sub

    ''' <summary> Devuelve el numero directorios encontrado</summary>
    ReadOnly Property DirectoriosCount() As Integer
        Get
            If _queueDirectoryInfo Is Nothing Then
                Return 0
            End If
            Return _queueDirectoryInfo.Count
        End Get

    End Property


    ''' <summary> Genera un string con la lista de los nombres de los directorios, contenidos en la propiedad SALIDA. 
    ''' <para>Los nombres van separados por retornos de carro ('vbCrLf')</para>  </summary>
    Public Function DirectoriosQueueToString() As String
        If _queueDirectoryInfo Is Nothing Then
            Return String.Empty
        End If

        ' Writes one full path per line in queue order: deepest folders first, starting folder
        ' last.
        Using sw As New StringWriter(System.Globalization.CultureInfo.CurrentCulture)

            For Each _dir As DirectoryInfo In _queueDirectoryInfo
                sw.WriteLine(_dir.FullName)
            Next

            sw.Flush()

            Return sw.ToString

        End Using


    End Function

    ''' <summary>
    ''' Root of the examined folder, e.g. "C:\" for C:\Datos\x. Returns Nothing when no folder
    ''' is held, including after Dispose.
    ''' </summary>
    Public Function DirectorioRoot() As DirectoryInfo
        If DirectorioExaminado Is Nothing Then
            Return Nothing
        Else
            Return DirectorioExaminado.Root
        End If
    End Function


#Region "FICHEROS"

    Private Sub FicherosCarga(ByVal objDirectorio As DirectoryInfo)
        ' Files of subfolders come first, deepest level first, and the starting folder's own
        ' files come last. With A\f1, A\B\f2 and A\B\C\f3 the queue is f3, f2, f1.
        _queueFileInfo = New Queue(Of FileInfo)

        FicherosCarga(objDirectorio, _queueFileInfo)

        'Los Hijos
        For Each _file As FileInfo In objDirectorio.GetFiles()
            _queueFileInfo.Enqueue(_file)
        Next

    End Sub

    ''' <summary>Llena la colección de objetos FileInfo</summary>
    Private Sub FicherosCarga(ByVal objDirectorio As DirectoryInfo, ByRef _ListaFileInfo As Queue(Of FileInfo))

        'A) Recorremos toda la lista de Directorios
        For Each _dir As DirectoryInfo In objDirectorio.GetDirectories()

            'Carga de lista de ficheros del directorio ACTUAL
            'Los Hermanos
            FicherosCarga(_dir, _ListaFileInfo)
            'Los Hijos
            For Each _file As FileInfo In _dir.GetFiles()
                _ListaFileInfo.Enqueue(_file)
            Next


        Next


    End Sub

    ''' <summary>Cantidad de ficheros en la colección</summary>
    ReadOnly Property FicherosCount() As Integer
        Get
            ' Returns 0 when construction failed or after Dispose.
            If _queueFileInfo Is Nothing Then
                Return 0
            Else
                Return _queueFileInfo.Count
            End If
        End Get
    End Property


    ''' <summary> Devuelve el Tamaño suma de la colección de ficheros</summary>
    ReadOnly Property FicherosLength() As Long
        Get
            ' Returns 0 for an empty tree and when no queue exists. Otherwise it is the Long
            ' sum of every file length in bytes.
            If _queueFileInfo Is Nothing Then
                Return 0
            Else
                Dim _tamaño As Long = 0

                For Each f As FileInfo In _queueFileInfo
                    _tamaño += f.Length
                Next

                Return _tamaño
            End If

        End Get
    End Property


    ''' <summary> Genera un string ocn los nombres de los ficheros, conentbidos en la propiedad SALIDA.
    ''' <para>   Los nombres van separados por retornos de carro ('vbCrLf') </para>     </summary>
    Public Function FicherosQueueToString() As String
        If _queueFileInfo Is Nothing Then
            Return String.Empty
        End If

        Using sw As New StringWriter(System.Globalization.CultureInfo.CurrentCulture)

            For Each _file As FileInfo In _queueFileInfo
                sw.WriteLine(_file.FullName)
            Next

            sw.Flush()

            Return sw.ToString

        End Using


    End Function

    ''' <summary>Realiza un informe con los datos del objeto DirectorioExaminado</summary>
    Public Function GenerarInformeDirectory() As String

        '(1) Datos Generales:  extensión, Nombre
        Dim _Culture As System.IFormatProvider

        _Culture = CultureInfo.CurrentCulture

        Using sw As New StringWriter(_Culture)

            ' As in UtilFileInfo, a missing folder is reported rather than thrown.
            If _directorioExaminado Is Nothing Then
                sw.WriteLine("¡¡¡PROBLEMA !!! Valor del Objeto [IO.DirectoryInfo]  es Nothing")
                Return sw.ToString
            End If
            sw.WriteLine(String.Format(_Culture, "Tipo .....: {0} ", "Directorio"))
            sw.WriteLine(String.Format(_Culture, "Disco ....: {0} ", _directorioExaminado.Root))
            sw.WriteLine(String.Format(_Culture, "Ubicacion : {0} ", DirectorioExaminado.FullName))

            'Calculo de tamaño
            Dim _tamaño As Long = FicherosLength
            ' Mb is bytes / 1,048,576 rounded to two decimals. For example, 5,767,168 bytes
            ' prints as 5.50 Mb beside the exact byte count.
            sw.WriteLine(String.Format(_Culture, "Tamaño ...: {0} Mb  [{1} Bytes] ", Math.Round(_tamaño / (1024 * 1024), 2).ToString("N", _Culture), _tamaño.ToString("N0", _Culture)))

            'Datos sobre los ficheros
            sw.WriteLine(String.Format(_Culture, "Contiene .: {0} Archivos y  {1} Carpetas ", FicherosCount.ToString("N0", _Culture), DirectoriosCount.ToString("N0", _Culture)))

            sw.WriteLine(" ---Fechas interesantes ---- ")
            ' The "u" pattern is yyyy-MM-dd HH:mm:ssZ, exactly 20 characters. It converts
            ' nothing, so the UTC times are written.
            sw.WriteLine("Creación:        {0,20}  ", _directorioExaminado.CreationTimeUtc.ToString("u", _Culture))
            sw.WriteLine("Último acceso:   {0,20}  ", _directorioExaminado.LastAccessTimeUtc.ToString("u", _Culture))
            sw.WriteLine("Última escritura {0,20}  ", _directorioExaminado.LastWriteTimeUtc.ToString("u", _Culture))


            sw.Flush()
            Return sw.ToString
        End Using

    End Function

#End Region

#End Region

#Region "- Implementación de la interface iDisposable -"
    'Nos interesa que nuestra clase permita borrar el elemento (eliminarlo fisicamente) por todos los medios.

    ''' <summary>Evento que se dispara al eliminar el objeto</summary>
    Public Event Disposed As EventHandler(Of EventArgs)

    ''' <summary>Si es Cierto indica que se ha realizado la operación de "eliminar" o "borrar"</summary>
    Public ReadOnly Property IsDisposed As Boolean
        Get
            Return _disposedValue
        End Get
    End Property

    Protected Sub OnDisposed()
        RaiseEvent Disposed(Me, New EventArgs())

    End Sub

    ''' <summary>Procedimiento de limpieza completa de la clase</summary>
    Private _disposedValue As Boolean
    ''' <summary>
    ''' Fields are cleared and Disposed is raised only on the first call. Later calls just set
    ''' the flag again. After this, both counts return 0.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not _disposedValue Then

            _directorioExaminado = Nothing

            _queueDirectoryInfo = Nothing
            _queueFileInfo = Nothing  'Cuando queremos nulear un objeto general

            'DISPARO DE EVENTO : ........................
            OnDisposed()
        End If

        _disposedValue = True
    End Sub

    ''' <summary> Serivicios publicos de borrado de instancia</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
