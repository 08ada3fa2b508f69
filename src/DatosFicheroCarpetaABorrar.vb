' Pairs one FileSystemInfo, which may be a file or a directory, with the SistemasDeBorrado value
' chosen for it, so both travel together to the deletion code. ToFileInfo and ToDirectoryInfo
' return typed views only when UtilFileSystemInfo classifies the entry as that kind, and Length is
' nonzero only for files. Dispose drops both values and raises Disposed the first time it runs.
Imports System.IO

Public Class DatosFicheroCarpetaABorrar

    Implements IDisposable

    ''' <summary>
    ''' Set in the constructor and cleared only by Dispose, after which readers see Nothing here.
    ''' </summary>
    Private _objFileSystemInfo As FileSystemInfo
    Private _sistemaDeBorradoUsado As SistemasDeBorrado = SistemasDeBorrado.None

    Public ReadOnly Property ObjetoFileSystemInfo As FileSystemInfo
        Get
            Return _objFileSystemInfo
        End Get
    End Property

    Public ReadOnly Property SistemaDeBorradoUsado As SistemasDeBorrado
        Get
            Return _sistemaDeBorradoUsado
        End Get
    End Property
    ''' <summary>
    ''' Rejects a missing entry up front, so the members below can use the field without their own
    ''' null check until Dispose clears it.
    ''' </summary>
    Public Sub New(objetoFileSystem As FileSystemInfo, sistemaDeBorradoUsado As SistemasDeBorrado)
        If (objetoFileSystem Is Nothing) Then
            Throw New ArgumentNullException("objetoFileStream", "*ArgumentException* El objeto objetoFileStream tiene un valor 'Nothing'")
        End If
        _objFileSystemInfo = objetoFileSystem
        _sistemaDeBorradoUsado = sistemaDeBorradoUsado
    End Sub

    ''' <summary>
    ''' Copies field by field, so the new instance refers to the same FileSystemInfo object rather
    ''' than a new one.
    ''' </summary>
    Public Sub New(copia As DatosFicheroCarpetaABorrar)

        _objFileSystemInfo = copia.ObjetoFileSystemInfo
        _sistemaDeBorradoUsado = copia._sistemaDeBorradoUsado

    End Sub
    Public Function Clone() As DatosFicheroCarpetaABorrar
        ' Goes through the validating constructor, so a clone is checked for Nothing again and
        ' shares the same FileSystemInfo reference.
        Return New DatosFicheroCarpetaABorrar(_objFileSystemInfo, _sistemaDeBorradoUsado)
    End Function

#Region "Métodos para mostrar la información de _objFileSystemInfo"

    ''' <summary>
    ''' Corresponde a la dirección completa del objeto FileSystemInfo pasado como argumento en el Constructor
    ''' </summary>
    Public ReadOnly Property FullName As String
        Get
            Return _objFileSystemInfo.FullName
        End Get
    End Property
    ''' <summary>
    '''  FileInfo.Length si es un fichero; 0 en otro caso
    ''' </summary>
    Public ReadOnly Property Length As Long
        Get
            Dim resultado As Long = 0

            ' A directory falls through with resultado still 0, so a folder reports Length 0
            ' whatever it contains.
            If UtilFileSystemInfo.IsArchive(_objFileSystemInfo) Then
                resultado = Me.ToFileInfo.Length
            End If
            Return resultado
        End Get
    End Property
    Public Function ToFileInfo() As FileInfo

        Dim resultado As FileInfo = Nothing

        ' The Nothing test makes this return Nothing instead of throwing once Dispose has cleared
        ' the field.
        If (Not _objFileSystemInfo Is Nothing AndAlso UtilFileSystemInfo.IsArchive(_objFileSystemInfo)) Then

            ' If the IsArchive result and the runtime type disagree, the failed cast is caught and
            ' Nothing is returned.
            Try
                resultado = DirectCast(_objFileSystemInfo, FileInfo)
            Catch ex As Exception
                resultado = Nothing
            End Try
        End If

        Return resultado

    End Function
    Public Function ToDirectoryInfo() As DirectoryInfo

        Dim resultado As DirectoryInfo = Nothing

        If (Not _objFileSystemInfo Is Nothing AndAlso UtilFileSystemInfo.IsDiretory(_objFileSystemInfo)) Then

            Try
                resultado = DirectCast(_objFileSystemInfo, DirectoryInfo)
            Catch ex As Exception
                resultado = Nothing
            End Try
        End If

        Return resultado

    End Function
#End Region

#Region "Dispose"

    Public Event Disposed As EventHandler(Of EventArgs)
    Protected Sub OnDisposed()
        RaiseEvent Disposed(Me, New EventArgs)
    End Sub

    Private _disposedValue As Boolean
    Public ReadOnly Property IsDisposed As Boolean
        Get
            Return _disposedValue
        End Get
    End Property
    ''' <summary>
    ''' The guard turns repeat calls into no-ops, so Disposed is raised at most once, and the
    ''' disposing argument is not consulted.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not _disposedValue Then

            _objFileSystemInfo = Nothing
            _sistemaDeBorradoUsado = SistemasDeBorrado.None
            OnDisposed()

        End If
        _disposedValue = True
    End Sub


    Public Sub Dispose() Implements IDisposable.Dispose
        ' No cambie este código. Coloque el código de limpieza en el método Dispose(disposing As Boolean).
        Dispose(disposing:=True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
