Imports System.IO

''' <summary>
''' Wraps one FileSystemInfo. Its type is worked out once, while attributes are read fresh on
''' each call.
''' </summary>
Friend Class UtilFileSystemInfo

    ''' <summary>Recibe la instancia de un [IO.FileSystemInfo] a administrar</summary>
    ''' <param name="fsi"></param>
    Public Sub New(ByVal fsi As FileSystemInfo)
        Me._fsi = fsi
        ' Fixed here; TipoRecurso does not follow later changes on disk.
        Me._tipoRecurso = GetTipoRecurso(fsi)


    End Sub

    Private _tipoRecurso As TipoRecursoE = TipoRecursoE.None

    Private _fsi As FileSystemInfo = Nothing

    Public ReadOnly Property TipoRecurso() As TipoRecursoE
        Get
            Return _tipoRecurso
        End Get
    End Property

    Public ReadOnly Property Fsi() As FileSystemInfo
        Get
            'Hace refresh de los datos internos de [FileSystemInfo]
            _fsi.Refresh()

            ' Every read of Fsi reloads from disk first, so the instance attribute methods see
            ' current values.
            Return _fsi

        End Get

    End Property


    Public Function AttributesExist(ByVal atributoAComprobar As FileAttributes) As Boolean
        Return AttributesExist(Me.Fsi, atributoAComprobar)
    End Function

    Public Function AttributesAdd(ByVal atributoAñadir As FileAttributes) As Boolean
        Return AttributesAdd(Me.Fsi, atributoAñadir)
    End Function

    Public Function AttributesDelete(ByVal atributoABorrar As FileAttributes) As Boolean
        Return AttributesDelete(Me.Fsi, atributoABorrar)

    End Function



#Region "METODOS ESTATICOS"

    ''' <summary>
    ''' Devuelve un valor del tipo de recurso representado por el [IO.FileSystemInfo]
    ''' </summary>
    ''' <param name="fsi">FileSystemInfo a administrar</param>
    ''' <returns>TipoRecursoE</returns>
    Public Shared Function GetTipoRecurso(ByVal fsi As FileSystemInfo) As TipoRecursoE
        'Debe ser un fichero o una carpeta
        If fsi Is Nothing Then
            Throw New ArgumentNullException("fsi", "El objeto [IO.FileSystemInfo] tiene un valor [Nothing]")
        End If

        'Averiguar el tipo de Recurso es el [IO.FileSystemInfo]
        ' - Si contienen el atributo "[IO.FileAttributes.Directory] = Carpeta (Directorio)
        ' - Si contienen el atributo "[IO.FileAttributes.Archive] = Fichero (File)

        Dim _tipo As TipoRecursoE = TipoRecursoE.None

        'Condicuión de Excepción:
        '  - El fichero /Carpeta puede NO EXISTIR en el disco. En esta situación la lectura o interrogar por las propiedades [Fsi.Attributes] no
        '    es posible. En este caso enviamos
        If AttributesExist(fsi, FileAttributes.Directory) = False OrElse AttributesExist(fsi, FileAttributes.Archive) = False Then

            ' This block runs only when the two bits are not both set. An entry with both bits
            ' or neither bit set falls to the path test; for example, a file whose Archive bit
            ' was cleared is typed by File.Exists.
            If (fsi.Attributes And FileAttributes.Directory) = FileAttributes.Directory Then
                _tipo = TipoRecursoE.Directory
            End If

            If (fsi.Attributes And FileAttributes.Archive) = FileAttributes.Archive Then
                _tipo = TipoRecursoE.Archive
            End If

        End If

        If _tipo = TipoRecursoE.None Then
            'Opción alternativa
            _tipo = GetTipoRecurso(fsi.FullName)

        End If

        Return _tipo
    End Function


    Public Shared Function GetTipoRecurso(unDirectorioOFichero As String) As TipoRecursoE
        Dim _tipo As TipoRecursoE = TipoRecursoE.None


        ' Null or empty returns None without touching the disk.
        If String.IsNullOrEmpty(unDirectorioOFichero) = False Then

            If IO.File.Exists(unDirectorioOFichero) = True Then
                _tipo = TipoRecursoE.Archive
            End If


            If IO.Directory.Exists(unDirectorioOFichero) = True Then
                _tipo = TipoRecursoE.Directory
            End If


        End If

        Return _tipo


    End Function

    Public Shared Function IsArchive(ByVal fsi As FileSystemInfo) As Boolean

        ' False also when the type resolves to None.
        If GetTipoRecurso(fsi) = TipoRecursoE.Archive Then
            Return True
        Else
            Return False
        End If

    End Function


    Public Shared Function IsDiretory(fsi As FileSystemInfo) As Boolean

        If GetTipoRecurso(fsi) = TipoRecursoE.Directory Then
            Return True
        Else
            Return False
        End If

    End Function


    Public Shared Function AttributesExist(ByVal fsi As FileSystemInfo, ByVal atributoAComprobar As FileAttributes) As Boolean
        If fsi Is Nothing Then
            Throw New ArgumentNullException("fsi", "El objeto [IO.FileSystemInfo] tiene un valor [Nothing]")
        End If

        'Preparamos los datos del objeto instanciado
        fsi.Refresh()

        'Comprobamos si aparece con atributo
        If (fsi.Attributes And atributoAComprobar) = atributoAComprobar Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Shared Function AttributesAdd(ByVal fsi As FileSystemInfo, ByVal atributoAñadir As FileAttributes) As Boolean
        Dim _cambio As Boolean = False

        'Preparamos los datos del objeto instanciado
        fsi.Refresh()

        ' Since AttributesExist needs every flag, a write happens when any flag is missing and
        ' sets them all. Returns True only when it wrote.
        If AttributesExist(fsi, atributoAñadir) = False Then

            fsi.Attributes = fsi.Attributes Or atributoAñadir
            _cambio = True
        End If

        Return _cambio

    End Function

    Public Shared Function AttributesDelete(ByVal fsi As FileSystemInfo, ByVal atributoABorrar As FileAttributes) As Boolean
        Dim _cambio As Boolean = False

        'Preparamos los datos del objeto instanciado
        fsi.Refresh()

        If AttributesExist(fsi, atributoABorrar) = True Then

            ' Runs only when every flag in atributoABorrar is set, so the Xor clears exactly
            ' those bits. If only some are set, nothing changes and False is returned.
            fsi.Attributes = fsi.Attributes Xor atributoABorrar

            _cambio = True
        End If

        Return _cambio

    End Function
#End Region

End Class
