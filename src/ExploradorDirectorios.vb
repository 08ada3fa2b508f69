Imports System.IO
Imports System.Linq

Friend Class ExploradorDirectorios

    Inherits UtilDirectoryInfo

    Private _sistemaDeBorrado As SistemasDeBorrado = SistemasDeBorrado.None
    Private _directoriosCountValorInicial As Integer = 0
    Private _ficherosCountValorInicial As Integer = 0
    Private _disposedValueDerivada As Boolean

    Public ReadOnly Property SistemaBorrado As SistemasDeBorrado
        Get
            Return _sistemaDeBorrado
        End Get
    End Property

    ''' <summary>
    ''' Inicia el directorio raiz donde tenemos que pasar el borrado seguro
    ''' </summary>
    Public Sub New(objDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar)
        MyBase.New(objDatosFicheroCarpetaABorrar.ObjetoFileSystemInfo)
        _sistemaDeBorrado = objDatosFicheroCarpetaABorrar.SistemaDeBorradoUsado
        ' For a single file there is nothing to walk: the directory queue is cleared and the file
        ' queue holds only that file, so the counts start at 0 directories and 1 file.
        If UtilFileSystemInfo.IsArchive(objDatosFicheroCarpetaABorrar.ObjetoFileSystemInfo) Then
            _queueDirectoryInfo = Nothing
            _directoriosCountValorInicial = 0
            Dim fileInfo As FileInfo = CType(objDatosFicheroCarpetaABorrar.ObjetoFileSystemInfo, FileInfo)
            _queueFileInfo = New Queue(Of FileInfo)
            _queueFileInfo.Enqueue(fileInfo)
            _ficherosCountValorInicial = _queueFileInfo.Count
        End If
    End Sub

    ''' <summary>
    ''' retornamos el numero de sub directorios contador en la cola para pasar borrado
    ''' </summary>
    ''' <returns></returns>
    Public Function DirectoriosCountValorInicial() As Integer
        ' The first nonzero count is kept and returned on later calls even as the queue drains.
        ' For example, 12 directories seen first still returns 12 later. While the count stays 0
        ' it is checked again on each call.
        If _directoriosCountValorInicial = 0 AndAlso DirectoriosCount > 0 Then
            _directoriosCountValorInicial = DirectoriosCount
        End If
        Return _directoriosCountValorInicial
    End Function

    ''' <summary>
    ''' Retorna el directorio raiz
    ''' </summary>
    ''' <returns></returns>
    Public Function Root() As DirectoryInfo
        Return DirectorioRoot()
    End Function

    ''' <summary>
    ''' Retorna la DriveInfo donde se encuentra el directorio raiz
    ''' </summary>
    ''' <returns></returns>
    Public Function Dive() As DriveInfo
        ' Returns Nothing when no directory has been examined.
        If DirectorioExaminado Is Nothing Then
            Return Nothing
        Else
            Return UtilDriveInfo.ConvertToDriveInfo(DirectorioExaminado.Root)
        End If
    End Function

    ''' <summary>
    ''' retornamos el numero de ficheros contador en la lista para pasar borrado
    ''' </summary>
    ''' <returns></returns>
    Public Function FicherosCountValorInicial() As Integer
        If _ficherosCountValorInicial = 0 AndAlso FicherosCount > 0 Then
            _ficherosCountValorInicial = FicherosCount
        End If
        Return _ficherosCountValorInicial
    End Function

    Protected Overrides Sub Dispose(disposing As Boolean)
        ' The guard makes the resets and the base Dispose run only once; the flag is set on every
        ' call.
        If Not _disposedValueDerivada Then
            _directoriosCountValorInicial = 0
            _ficherosCountValorInicial = 0
            _sistemaDeBorrado = SistemasDeBorrado.None
            MyBase.Dispose(disposing)
        End If
        _disposedValueDerivada = True
    End Sub
End Class
