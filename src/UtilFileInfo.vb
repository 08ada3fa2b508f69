Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO
Imports System.Globalization

''' <summary>
''' Wraps one FileInfo and only reads its length and dates; nothing here writes to the file.
''' </summary>
Public Class UtilFileInfo
    Implements IDisposable

    ''' <summary>Constructor que recibe un objeto [FileSystemInfo]</summary>
    ''' <param name="objFileSystemInfo">Objeto de tipo FileInfo</param>        
    Public Sub New(ByVal objFileSystemInfo As FileSystemInfo)
        Dim _objFileInfo As FileInfo

        'Instanciar los datos del objeto
        _objFileInfo = CType(objFileSystemInfo, FileInfo)

        ' The cast above throws InvalidCastException for a DirectoryInfo, and this constructor
        ' does not catch it.
        Me._objFileExaminado = _objFileInfo

    End Sub

    ''' <summary>Constructor que recibe un objeto [FileInfo]</summary>
    ''' <param name="objFileInfo">Objeto de tipo FileInfo</param>
    Public Sub New(ByVal objFileInfo As FileInfo)

        Me._objFileExaminado = objFileInfo

    End Sub

    Private _objFileExaminado As FileInfo


    ''' <summary> Devuelve un objeto que representa al fichero examinado</summary>
    Public ReadOnly Property FicheroExaminado() As FileInfo
        Get
            Return _objFileExaminado
        End Get

    End Property

    Public ReadOnly Property FicheroLength() As Long
        Get
            ' FileInfo caches its data and nothing here calls Refresh, so the length can be
            ' older than the disk.
            Return _objFileExaminado.Length
        End Get
    End Property


    Public Function GenerarInformeFile() As String
        ' After Dispose the field is Nothing, so the report is the single "Nothing" line
        ' rather than an exception.
        Return GenerarInformeFile(_objFileExaminado)
    End Function

    ''' <summary>Realiza un informe con los datos del fichero suministrado</summary>
    ''' <param name="objFileInfo">Objeto[FileInfo] que se desa analizar  </param>
    ''' <returns></returns>
    Public Shared Function GenerarInformeFile(ByVal objFileInfo As FileInfo) As String

        'Admitido el objeto [FileInfo] puede existir, o ser nulo. 
        'En caso de NULO, reflejar está información como parte del informe.

        '(1) Datos Generales:  extensión, Nombre
        Dim _Culture As System.IFormatProvider

        _Culture = CultureInfo.CurrentCulture

        Using sw As New StringWriter(System.Globalization.CultureInfo.CurrentCulture)

            If objFileInfo Is Nothing Then
                sw.WriteLine("¡¡¡PROBLEMA !!! Valor del Objeto [IO.FileInfo]  es Nothing")
            ElseIf Not objFileInfo.Exists Then
                ' A missing file has no length to read, so the report says so instead.
                sw.WriteLine("¡¡¡PROBLEMA !!! El fichero [{0}] no existe en el disco", objFileInfo.FullName)
            Else
                '(2) Si [objFileInfo] es Nulo o existe el instante de ejecución
                sw.WriteLine("Tipo .....: {0} ", "Fichero")
                sw.WriteLine("Nombre ...: {0}", objFileInfo.FullName)

                'Calculo de tamaño
                Dim _tamaño As Long = objFileInfo.Length
                ' Mb is bytes / 1,048,576 rounded to two decimals; for example, 1,572,864
                ' bytes prints as 1.50 Mb.
                sw.WriteLine(String.Format(_Culture, "Tamaño ...: {0} Mb  [{1} Bytes] ", Math.Round(_tamaño / (1024 * 1024), 2).ToString("N", _Culture), _tamaño.ToString("N0", _Culture)))

                sw.WriteLine(" ---Fechas interesantes ---- ")
                ' The "u" pattern converts nothing and appends Z, so the UTC times are written.
                sw.WriteLine("Creación:        {0,20}  ", objFileInfo.CreationTimeUtc.ToString("u", _Culture))
                sw.WriteLine("Último acceso:   {0,20}  ", objFileInfo.LastAccessTimeUtc.ToString("u", _Culture))
                sw.WriteLine("Última escritura {0,20}  ", objFileInfo.LastWriteTimeUtc.ToString("u", _Culture))

            End If

            sw.Flush()
            Return sw.ToString
        End Using

    End Function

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
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Field cleared and Disposed raised only on the first call.
        If Not _disposedValue Then

            _objFileExaminado = Nothing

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
