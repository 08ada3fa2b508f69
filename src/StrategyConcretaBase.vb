Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography
Imports BorradoSeguro2024.Util.Log

''' <summary>
''' Base for the erase methods. It pads the file to whole 4096-byte blocks, overwrites it pass
''' by pass with 4096-byte arrays, can read it back to check, checks the pass count and deletes
''' the file. Each instance keeps its own log.
''' </summary>
Public MustInherit Class StrategyConcretaBase
    Implements IStrategySistemaBorrado
    Implements IDatosFicheroCarpetaABorrar
    Implements ILogSencillo
    Implements IStrategyVerInformacion

    ''' <summary>
    ''' One lock object per shared helper, so the padding step and each pattern builder
    ''' serialize separately.
    ''' </summary>
    Private Shared pasosPreviosEscrituraArrayLock As Object = New Object
    Private Shared byteArrayCEROSLock As Object = New Object
    Private Shared byteArrayUNOSLock As Object = New Object
    Private Shared getArrayByteAleatorioLock As Object = New Object
    Private Shared getArrayByteFijoLock As Object = New Object
    Private Shared getUnByteAleatorioLock As Object = New Object
    Private Shared ReadOnly GeneradorAleatorio As RandomNumberGenerator = RandomNumberGenerator.Create()

    ''' <summary>
    ''' Incremented by the concrete methods. ControlFinalDelPorceso checks it against the
    ''' expected total.
    ''' </summary>
    Private _sobreEscriturasRealizadas As Integer

    ''' <summary>
    ''' "Pasada de borrados" realizados hasta llegar a la ultima sobrescritura
    ''' </summary>
    ''' <returns></returns>
    Public Property SobreEscriturasRealizadas As Integer Implements IStrategySistemaBorrado.SobreEscriturasRealizadas
        Get
            Return _sobreEscriturasRealizadas
        End Get
        Protected Set(value As Integer)
            _sobreEscriturasRealizadas = value
        End Set
    End Property
    Private _objDatosFicheroCarpetaBorrar As DatosFicheroCarpetaABorrar = Nothing

    Protected Sub New(ByVal objDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar)
        ' The data object is stored as given. FullName, Length and the file methods all read
        ' from it.
        CrearObjetoDatosFicheroCarpetaBorrar(objDatosFicheroCarpetaABorrar)
    End Sub

    Protected Sub ControlFinalDelPorceso()
        Dim strMensajeLog As String
        Dim strMensajeExcepcion As String

        ' SobreEscriturasRealizadas must be incremented once per completed pass before this
        ' runs. Any difference from the expected total for the erase method in use is logged
        ' and raised as a StrategyException.
        If SobreEscriturasRealizadas <> SistemasDeBorradoInfo.SobreEscriturasNumeroTotal(SistemaDeBorradoUsado) Then
            strMensajeLog = $"*ArgumentOutOfRangeException* {Environment.NewLine}" &
                $"No coinciden los valores de las sobreecrituras {Environment.NewLine}" &
                $"Sobre Escrituras Realizadas = {SobreEscriturasRealizadas}; Previstas = {SistemasDeBorradoInfo.SobreEscriturasNumeroTotal(SistemaDeBorradoUsado)} "

            Me.LogWriteLine("-------------------------------", TipoLogE.Error)
            Me.LogWriteLine(strMensajeLog, TipoLogE.Error)
            strMensajeExcepcion = String.Empty
            Throw New StrategyException(StrategyException.ComponerMensajeError(Me.GetObjetoDatosFicheroCarpetaABorrar.ObjetoFileSystemInfo,
                                                                               Me.SistemaDeBorradoUsado,
                                                                               System.Reflection.MethodBase.GetCurrentMethod().Module.Name,
                                                                               System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                                                                               System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                               strMensajeLog,
                                                                               strMensajeLog))
        End If
    End Sub


    ''' <summary>
    ''' Nombre completo de objeto que representa un fichero en el sistema de ficheros.
    ''' </summary>
    ''' <returns></returns>
    Public Overridable ReadOnly Property FullName As String Implements IStrategySistemaBorrado.FullName, IDatosFicheroCarpetaABorrar.FullName
        Get
            ' Returns an empty string when no file data has been given, so the file methods
            ' then work with an empty path.
            If _objDatosFicheroCarpetaBorrar Is Nothing Then
                Return String.Empty
            Else
                Return _objDatosFicheroCarpetaBorrar.FullName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Indica el tipo de algoritmo de borrado indicado.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property SistemaDeBorradoUsado() As SistemasDeBorrado Implements IStrategySistemaBorrado.SistemaDeBorradoUsado, IDatosFicheroCarpetaABorrar.SistemaDeBorradoUsado
        Get
            Return _objDatosFicheroCarpetaBorrar.SistemaDeBorradoUsado
        End Get
    End Property

    Public ReadOnly Property GetObjetoDatosFicheroCarpetaABorrar() As DatosFicheroCarpetaABorrar Implements IStrategySistemaBorrado.GetObjetoDatosFicheroCarpetaABorrar, IDatosFicheroCarpetaABorrar.GetObjetoDatosFicheroCarpetaABorrar

        Get
            Return _objDatosFicheroCarpetaBorrar
        End Get
    End Property

    Private Sub CrearObjetoDatosFicheroCarpetaBorrar(ByVal objetoFileSystem As FileSystemInfo, ByVal sistemaDeBorradoUsado As SistemasDeBorrado)
        _objDatosFicheroCarpetaBorrar = New DatosFicheroCarpetaABorrar(objetoFileSystem, sistemaDeBorradoUsado)
    End Sub

    Private Sub CrearObjetoDatosFicheroCarpetaBorrar(ByVal objDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar) Implements IDatosFicheroCarpetaABorrar.CrearObjetoDatosFicheroCarpetaBorrar
        _objDatosFicheroCarpetaBorrar = objDatosFicheroCarpetaABorrar
    End Sub


#Region "control liberar objeto"
    ''' <summary>
    ''' Evento para controlar cuando se elimina el objeto. 
    ''' </summary>
    Public Event Disposed As EventHandler(Of EventArgs) Implements IStrategySistemaBorrado.Disposed

    ''' <summary>
    ''' Llamada para lanzar el evento de liberar el objeto
    ''' </summary>
    Protected Sub OnDisposed()
        RaiseEvent Disposed(Me, New EventArgs())
    End Sub

    ''' <summary>
    ''' Indica si se ha liberado el objeto
    ''' </summary>
    Public ReadOnly Property IsDisposed() As Boolean Implements IStrategySistemaBorrado.IsDisposed
        Get
            Return _disposedValue
        End Get
    End Property

    ''' <summary>
    ''' destruye el objeto
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' The Disposed event is raised only on the first call. Later calls only set the flag
        ' again.
        If Not Me._disposedValue Then
            Me.OnDisposed() ' lanza evento de borrado
        End If
        Me._disposedValue = True
    End Sub

    ''' <summary>
    ''' destruye el objeto
    ''' </summary>
    Public Overloads Sub Dispose() Implements IStrategySistemaBorrado.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    Private _disposedValue As Boolean ' Current state of the disposed flag.

#End Region


    ''' <summary>
    ''' Each instance has its own log, so messages from different files never mix.
    ''' </summary>
    Private WithEvents _logProceso As LogSencillo = New LogSencillo
    Public Event LogChanged As EventHandler(Of EventArgs) Implements ILogSencillo.LogChanged
    Private Sub LogProcesoLogChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _logProceso.LogChanged
        ' The log object is passed on as sender, not this instance.
        RaiseEvent LogChanged(sender, e)
    End Sub
    Public Sub LogClear() Implements ILogSencillo.LogClear
        _logProceso.LogClear()
    End Sub
    Public ReadOnly Property LogToString As String Implements ILogSencillo.LogToString
        Get
            Return _logProceso.LogToString
        End Get
    End Property
    Public Function LogWrite(ByVal texto As String) As String Implements ILogSencillo.LogWrite
        Return _logProceso.LogWrite(texto)
    End Function
    Public Function LogWrite(ByVal texto As String, prefijoLog As TipoLogE) As String Implements ILogSencillo.LogWrite
        Return _logProceso.LogWrite(texto, prefijoLog)
    End Function
    Public Function LogWriteLine(ByVal texto As String) As String Implements ILogSencillo.LogWriteLine
        Return _logProceso.LogWriteLine(texto)
    End Function
    Public Function LogWriteLine(ByVal texto As String, prefijoLog As TipoLogE) As String Implements ILogSencillo.LogWriteLine
        Return _logProceso.LogWriteLine(texto, prefijoLog)
    End Function
    Public Function GetObjInformesLog() As LogSencillo Implements IStrategyVerInformacion.GetObjInformesLog
        Return _logProceso
    End Function


    ''' <summary>
    ''' Longitud del fichero
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property Length As Long Implements IStrategySistemaBorrado.Length
        Get
            Return Me.GetObjetoDatosFicheroCarpetaABorrar.Length
        End Get
    End Property
    ''' <summary>
    ''' Returns 0 when no stream is open, or when reading Position throws, so callers never see
    ''' an exception from this property.
    ''' </summary>
    Private ReadOnly Property Posicion As Long
        Get
            Try
                If _FS Is Nothing Then
                    Return 0
                End If
                Return _FS.Position
            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property


    Private _FS As FileStream
    Private _ElFicheroHaSidoBorrado As Boolean
    ''' <summary>
    ''' -99 is the "not yet computed" marker used by NumeroDeVecesQueSeEscribeElArray.
    ''' </summary>
    Private _NumeroDeVecesQueSeEscribeElArrayEnElFichero As Long = -99

    ''' <summary>
    ''' Block size for every pattern array and for the padding of the file to be erased.
    ''' </summary>
    Private Const _CUATO_KB As Integer = 4096

    ''' <summary>
    ''' Built on first use and shared by all instances, so the fixed patterns are created only
    ''' once per process.
    ''' </summary>
    Private Shared ByteArrayCEROS As Byte()
    Private Shared ByteArrayUNOS As Byte()

    Public MustOverride Sub EjecutarBorrado() Implements IStrategySistemaBorrado.EjecutarBorrado

    ' se ejecuta cando éste ha borrado el fichero del disco
    Public Property ElFicheroHaSidoBorrado As Boolean Implements IStrategySistemaBorrado.ElFicheroHaSidoBorrado
        Get
            Return _ElFicheroHaSidoBorrado
        End Get
        Protected Set(value As Boolean)
            _ElFicheroHaSidoBorrado = value
        End Set
    End Property
    Protected Sub AccionBorradoRealDelFicheroDelDisco()
        Dim strMensajeExcepcion As String
        Dim objExcepcion As Exception

        Try
            ' Reset first, so a missing file or a failed delete leaves the flag False.
            ElFicheroHaSidoBorrado = False
            ' A file that is already missing is only logged as a problem, not thrown, and the
            ' flag stays False.
            If File.Exists(Me.FullName) Then
                File.Delete(Me.FullName)
                ElFicheroHaSidoBorrado = True
                Me.LogWriteLine("El fichero se ha borrado del disco")
            Else
                Me.LogWriteLine("El fichero no existe en disco. No ha podido borrarse del disco", TipoLogE.Problema)
            End If
        Catch ex As Exception
            objExcepcion = ex
            Me.LogWriteLine("ERROR EN EL PROCESO DE BORRADO", TipoLogE.Error)
            Me.LogWriteLine(objExcepcion.ToString, TipoLogE.Error)
            strMensajeExcepcion = String.Empty
            ' The original exception is kept as the inner exception. Its message and full text
            ' go into the composed error.
            Throw New StrategyException(StrategyException.ComponerMensajeError(Me.GetObjetoDatosFicheroCarpetaABorrar.ObjetoFileSystemInfo,
                                                                               Me.SistemaDeBorradoUsado,
                                                                               System.Reflection.MethodBase.GetCurrentMethod().Module.Name,
                                                                               System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                                                                               System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                               objExcepcion.Message,
                                                                               objExcepcion.ToString),
                                       objExcepcion)
        End Try
    End Sub


    ''' <summary>
    ''' Indica el numero de veces que se escribe el array en el fichero
    ''' </summary>
    ''' <returns></returns>
    Protected Property NumeroDeVecesQueSeEscribeElArray As Long
        Get
            ' -99 means the count has not been computed yet. The first read runs the padding
            ' steps and caches the result. If the file data is missing, the value stays at
            ' -99, so every read tries again.
            If _NumeroDeVecesQueSeEscribeElArrayEnElFichero = -99 Then
                Me.PasosPreviosEscrituraArray()
            End If
            Return _NumeroDeVecesQueSeEscribeElArrayEnElFichero
        End Get
        Set(value As Long)
            ' Setting -99 brings back the lazy recompute on the next read. Any other value is
            ' used as-is by EscribeUnArrayEnFichero.
            _NumeroDeVecesQueSeEscribeElArrayEnElFichero = value
        End Set
    End Property

    ''' <summary>
    ''' Realiza los pasos previos antes de la escritura
    ''' * Comprobar que existe el fichero a "borrar" 
    '                        * Que tiene tamaño multiplo de 4096. En cao contrario aumentar el tamaño hast alcanzar el multiplo de 4k              
    ''' * Obtener Recsultado de la división redondeada hacia arriba. en un objeto long.
    ''' Esta división me indica el número de veces que hay que escribir el array de bytes en el fichero
    ''' </summary>
    ''' <param name="objDatosFicheroCarpetaABorrar">Objeto de tipo DatosFicheroCarpetaABorrar</param>
    ''' <returns>Un Long.</returns>
    ''' <remarks>Sólo controla posible excepción de tipo: StrategyException</remarks>
    Public Shared Function PasosPreviosEscrituraArray(ByVal objDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar) As Long
        Dim objetoFileIinfo As FileInfo

        objetoFileIinfo = objDatosFicheroCarpetaABorrar.ToFileInfo
        Return StrategyConcretaBase.PasosPreviosEscrituraArray(objetoFileIinfo, objDatosFicheroCarpetaABorrar.SistemaDeBorradoUsado)
    End Function

    ''' <summary>
    ''' Realiza los pasos previos antes de la escritura
    ''' * Comprobar que existe el fichero a "borrar" 
    '                        * Que tiene tamaño multiplo de 4096. En cao contrario aumentar el tamaño hast alcanzar el multiplo de 4k              
    ''' * Obtener Recsultado de la división redondeada hacia arriba. en un objeto long.
    ''' Esta división me indica el número de veces que hay que escribir el array de bytes en el fichero
    ''' </summary>
    ''' <param name="objetoFileInfo">Objeto que representa un fichero en el sistema de ficheros.</param>
    ''' <returns>Un Long.</returns>
    ''' <remarks>Sólo controla posible excepción de tipo: StrategyException</remarks>
    Public Shared Function PasosPreviosEscrituraArray(ByRef objetoFileInfo As FileInfo, sistemaDeBorradoUsado As SistemasDeBorrado) As Long
        Dim lngLongitudFichero As Long
        Dim lngvecesQueSeEscribeElArray As Long
        Dim lngAmpliacionBytesFichero As Long

        ' With no FileInfo the result is the same -99 value used as the "not computed" marker,
        ' and the loop that writes the blocks then runs zero times.
        If objetoFileInfo Is Nothing Then
            Return -99
        End If
        ' The lock is shared by every instance and thread, so measuring, padding and
        ' re-measuring a file never interleave with another call doing the same. Example: a
        ' 10000-byte file gives Ceiling(10000 / 4096) = 3 blocks and is padded to 12288 bytes.
        ' An empty file gives 0 blocks, matches 0 * 4096, skips padding and returns 0, so
        ' nothing is later written to it.
        SyncLock pasosPreviosEscrituraArrayLock
            ' obtenemos la longitud del fichero
            lngLongitudFichero = objetoFileInfo.Length

            ' vamos a ver cuantos cuando	tos de 4k hay para escribir el array. (SOLO HAY LIMITE POR MEMORIA RAM O HASTA QUE SE LLENE EL DISCO)
            lngvecesQueSeEscribeElArray = Convert.ToInt64(Math.Ceiling(lngLongitudFichero / _CUATO_KB))

            ' Stays 0 when the size is already a multiple of 4096, and no padding happens.
            lngAmpliacionBytesFichero = 0
            ' comprobamos que no tenga atributo readonly en caso de que tenga el Readonly Activado lo desactivamos temporalmente

            If UtilFileSystemInfo.AttributesExist(objetoFileInfo, FileAttributes.ReadOnly) Then
                UtilFileSystemInfo.AttributesDelete(objetoFileInfo, FileAttributes.ReadOnly)
            End If
            ' nos aseguramos que el fichero tiene un tamaño multiplo de 4K de esta forma cuando se escribe	el array seguro que no	NOS DEJAMOS conten-idos
            ' Hay un problema del tipo:
            ' Tienes un fichero de 3024 bytes->( 0.7421875 K	)( 0,000724029541015625	G	)
            ' como no llega a 4096 bytes (4k) no lo trata el proceso de escritura	por bloques	No lo borraria. es un sofware que hay unos por ahi y	es bastante famoso que tiene este problema.
            If (lngvecesQueSeEscribeElArray * _CUATO_KB) <> lngLongitudFichero Then
                ' El resultado de la división no es exacto
                ' Logica de control del redondeo

                If lngvecesQueSeEscribeElArray = 0 Then
                    lngvecesQueSeEscribeElArray = 1
                End If
                ' This is the padded size: the block count times 4096. Example: 3024 bytes
                ' gives 1 block and a target of 4096, so 1072 bytes are added.
                lngAmpliacionBytesFichero = _CUATO_KB * lngvecesQueSeEscribeElArray
                Select Case lngAmpliacionBytesFichero
                    Case Is < lngLongitudFichero    ' ERROR IMPOSIBLE DE PRODUCIR
                        Throw New StrategyException(StrategyException.ComponerMensajeError(objetoFileInfo,
                                                           sistemaDeBorradoUsado,
                                                           System.Reflection.MethodBase.GetCurrentMethod().Module.Name,
                                                           System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                                                           System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                           String.Empty,
                                                           $"*IO.InvalidDataException* Problema al cambiar el tamaño del fichero (1)"))

                    Case lngLongitudFichero
                        ' no tengo que ampliar el fichero. 
                        ' Es el caso del cuato justo.
                    Case Is > lngLongitudFichero
                        ' aumento el fichero para que tenga un tamaño multiplo de 4K
                        ' nos aseguramos que el fichero tiene un tamaño multiplo de 4K
                        Dim FS As System.IO.FileStream = Nothing
                        Try
                            FS = New System.IO.FileStream(objetoFileInfo.FullName, FileMode.Append, FileAccess.Write, FileShare.None)
                            ' This branch only runs when the target is larger than the current
                            ' length, so the Append stream only ever grows the file up to the
                            ' next 4096 multiple.
                            FS.SetLength(lngAmpliacionBytesFichero)
                            FS.Flush()
                        Catch ioEx As System.IO.IOException
                            Throw New StrategyIOException(StrategyException.ComponerMensajeError(objetoFileInfo,
                                                           sistemaDeBorradoUsado,
                                                           System.Reflection.MethodBase.GetCurrentMethod().Module.Name,
                                                           System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                                                           System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                           ioEx.Message,
                                                           ioEx.ToString),
                                                           ioEx)
                        Catch ex As Exception
                            Throw New StrategyException(StrategyException.ComponerMensajeError(objetoFileInfo,
                                                           sistemaDeBorradoUsado,
                                                           System.Reflection.MethodBase.GetCurrentMethod().Module.Name,
                                                           System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                                                           System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                           ex.Message,
                                                           ex.ToString),
                                                           ex)
                        Finally
                            If FS IsNot Nothing Then
                                ' The padding stream was opened with FileShare.None. It is
                                ' closed here, on success or failure, so the later Refresh and
                                ' the write and verify streams can open the file.
                                FS.Close()
                                FS.Dispose()
                                FS = Nothing
                            End If
                        End Try

                End Select
                ' compruebo que es multiplo de 4k
                objetoFileInfo.Refresh()
                ' The FileInfo was refreshed just above, so Length now reflects the padded
                ' size and not the value read before SetLength.
                lngLongitudFichero = objetoFileInfo.Length
                ' After padding the division must be exact. Example: 12288 / 4096 = 3. A
                ' remainder means the file did not reach the padded size, and the check below
                ' throws.
                lngvecesQueSeEscribeElArray = Convert.ToInt32(Math.Ceiling(lngLongitudFichero / _CUATO_KB))
                If lngvecesQueSeEscribeElArray * _CUATO_KB <> lngLongitudFichero Then
                    Throw New StrategyException(StrategyException.ComponerMensajeError(objetoFileInfo,
                                                           sistemaDeBorradoUsado,
                                                           System.Reflection.MethodBase.GetCurrentMethod().Module.Name,
                                                           System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                                                           System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                           String.Empty,
                                                           $"*IO.InvalidDataException* Problema al cambiar el tamaño del fichero (2) "))
                End If
            End If
            ' The number of 4096-byte writes needed to cover the padded file.
            Return lngvecesQueSeEscribeElArray
        End SyncLock
    End Function

    ''' <summary>
    ''' Realiza los pasos previos antes de la escritura
    ''' * Comprobar que existe el fichero a "borrar" 
    '                        * Que tiene tamaño multiplo de 4096. En cao contrario aumentar el tamaño hast alcanzar el multiplo de 4k              
    ''' * Obtener Recsultado de la división redondeada hacia arriba. en un objeto long.
    ''' Esta división me indica el número de veces que hay que escribir el array de bytes en el fichero
    ''' </summary>
    ''' <remarks>Sólo controla posible excepción de tipo: StrategyException</remarks>
    Protected Sub PasosPreviosEscrituraArray()
        Dim lngvecesQueSeEscribeElArray As Long = 0

        Try
            Dim objetoFileInfo As FileInfo = _objDatosFicheroCarpetaBorrar.ToFileInfo
            lngvecesQueSeEscribeElArray = StrategyConcretaBase.PasosPreviosEscrituraArray(objetoFileInfo, _objDatosFicheroCarpetaBorrar.SistemaDeBorradoUsado)
            _NumeroDeVecesQueSeEscribeElArrayEnElFichero = lngvecesQueSeEscribeElArray
        Catch ex As StrategyException
            ' StrategyException from the shared method passes through unchanged. Any other
            ' exception is wrapped, so callers only see StrategyException types.
            Throw
        Catch ex As Exception
            Throw New StrategyException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Escribe un array de bytes en el fichero x veces que indique el objeto strategy
    ''' </summary>
    ''' <param name="byteArray">Array de Bytes a escribir el el fichero</param>
    ''' <returns>Un Boolean que indida si se han escrito los datos en el fichero</returns>
    ''' <remarks>Controla ecepciones IOException y Exception</remarks>
    Protected Function EscribeUnArrayEnFichero(ByVal byteArray As Byte()) As Boolean
        Dim strMensajeExcepcion As String
        Dim objExcepcion As Exception
        Dim objExcepcionIO As IOException

        Try
            ' FileMode.Open requires the file to exist. A missing file raises an IOException,
            ' which is re-thrown below as StrategyIOException.
            _FS = New FileStream(Me.FullName, FileMode.Open, FileAccess.Write, FileShare.ReadWrite)
            If Not _FS.CanSeek Then
                Me.LogWriteLine($"*NotSupportedException* Error El Objeto[FileStream] no puede realizar la operacion [Seek]. Hay un problema de permisos (supongo)", TipoLogE.Error)
                ' This is thrown inside the Try, so the general Catch wraps it again with the
                ' file and method details.
                Throw New StrategyException(String.Empty)
            End If
            If Not _FS.CanWrite Then
                Me.LogWriteLine($"*NotSupportedException* Error El Objeto[FileStream] no puede realizar la operacion [Write]. Hay un problema de permisos (supongo)", TipoLogE.Error)
                Throw New StrategyException(String.Empty)
            End If

            _FS.Position = 0
            _FS.Seek(0, SeekOrigin.Begin)

            ' Hay que escribir tantas veces con posición de campos de 4096 caracteres.
            ' y	a esa	posición se le	calcula	cuantas veces ( Vueltas ) hay	que escribir el array de 4096 caracteres. ( x escribirBloque4k )
            For lngVuelta As Long = 0 To Me.NumeroDeVecesQueSeEscribeElArray - 1
                ' The whole array is written each time. The block count assumes 4096 bytes per
                ' write, so any other array length writes a different total than the file
                ' size.
                _FS.Write(byteArray, 0, byteArray.GetLength(0))
                ' next para recorrer las x veces que debo llenar el bloque con el array
            Next
            ' se ha escrito bien en el fincheros
            _FS.Flush()
            Return True
        Catch ioEx As IOException
            objExcepcionIO = ioEx
            strMensajeExcepcion = String.Empty
            Throw New StrategyIOException(StrategyException.ComponerMensajeError(Me.GetObjetoDatosFicheroCarpetaABorrar.ToFileInfo,
                                                                               Me.SistemaDeBorradoUsado,
                                                                               System.Reflection.MethodBase.GetCurrentMethod().Module.Name,
                                                                               System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                                                                               System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                               objExcepcionIO.Message,
                                                                               objExcepcionIO.ToString),
                                          objExcepcionIO)
        Catch ex As Exception
            objExcepcion = ex
            Throw New StrategyException(StrategyException.ComponerMensajeError(Me.GetObjetoDatosFicheroCarpetaABorrar.ToFileInfo,
                                                                               Me.SistemaDeBorradoUsado,
                                                                               System.Reflection.MethodBase.GetCurrentMethod().Module.Name,
                                                                               System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                                                                               System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                               objExcepcion.Message,
                                                                               objExcepcion.ToString),
                                        objExcepcion)
        Finally
            ' Runs on success and on failure. _FS is cleared so Posicion goes back to 0 once
            ' the pass ends.
            If _FS IsNot Nothing Then
                _FS.Close()
                _FS.Dispose()
                _FS = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Función para comprobar que la escritura (sobreescritura) se ha realizado de forma correcta. (for debug).
    ''' </summary>
    ''' <param name="arrayControlEscritura"></param>
    ''' <returns></returns>
    Protected Function HayErroresCompruebaEscrituraEnFichero(ByVal arrayControlEscritura As Byte()) As Boolean
        ' Leo todo el fichero grande y miro que en todos los bloques de 4096 el valor de cada caracterer coicida con el esperado

        ' Hay que escribir tantas veces con posición de campos de 4096 caracteres.
        ' y a esa posición se le calcula cuantas veces ( Vueltas ) hay que escribir el array de 4096 caracteres. ( x escribirBloque4k )
        Dim intValorControl As Integer = 0
        Dim intNumeroDeBytesLeidos As Integer = 1
        ' Only the first mismatching byte is described, with its pass number, position, read
        ' value and expected value.
        Dim strMensajeErrorLog As String
        Dim objExcepcion As Exception
        Dim HayError As Boolean = False

        Try
            ' The file is opened for reading only. FileShare.Write lets another writer keep
            ' the file open during the check.
            _FS = New FileStream(Me.FullName, FileMode.Open, FileAccess.Read, FileShare.Write)

            Dim ByteArray4k(_CUATO_KB - 1) As Byte
            Dim Vueltas As Integer = 0

            Vueltas = 0
            If Not _FS.CanSeek Then
                Me.LogWriteLine($"*NotSupportedException* Error El Objeto[FileStream] no puede realizar la operacion [Seek]. Hay un problema de permisos (supongo)", TipoLogE.Error)
                Throw New StrategyException(String.Empty)
            End If
            If Not _FS.CanRead Then
                Me.LogWriteLine($"*NotSupportedException* Error El Objeto[FileStream] no puede realizar la operacion [Read]. Hay un problema de permisos (supongo)", TipoLogE.Error)
                Throw New StrategyException(String.Empty)
            End If

            _FS.Position = 0
            _FS.Seek(0, SeekOrigin.Begin)
            ' Leo el primer bloque de 4096
            intNumeroDeBytesLeidos = _FS.Read(ByteArray4k, 0, _CUATO_KB)

            ' The loop ends when Read returns 0. An empty file skips the loop and the method
            ' reports no errors.
            While intNumeroDeBytesLeidos > 0
                Vueltas = Vueltas + 1 ' Incremento el numero de vueltas
                ' Any read shorter than 4096 is treated as a failure, because after padding
                ' the file should hold only whole blocks. This throws, while a byte mismatch
                ' only returns True.
                If intNumeroDeBytesLeidos <> _CUATO_KB Then
                    ' Si los bytes leidos es inferior a 4096 es porque el bloque que he leido es el ultimo o no he podido seguir leyendo.
                    ' Mensaje de error:
                    HayError = True
                    ' *ERROR* en la comprobacion de la escritura.
                    strMensajeErrorLog = $"*ArgumentOutOfRangeException* Error al comprobar la escritura de datos en el fichero{Environment.NewLine}" &
                                       $"Los bytes leidos no coinciden{Environment.NewLine}" &
                                       $"Vuelta .......... [{Vueltas}] {Environment.NewLine}" &
                                       $"Bytes Leidos .... [{intNumeroDeBytesLeidos}] {Environment.NewLine}" &
                                       $"Bytes esperados . [{_CUATO_KB}] "

                    Me.LogWriteLine("-------------------------------", TipoLogE.Error)
                    Me.LogWriteLine(strMensajeErrorLog, TipoLogE.Error)
                    ' This exception is raised inside the Try, so the general Catch below logs
                    ' it again and wraps it in a new StrategyException.
                    Throw New StrategyException(String.Empty)
                Else
                    ' Comparo los 4096 bytes leidos del fichero, con los 4096 bytes que tengo en el array de control de escritura.
                    intValorControl = 0
                    Do While intValorControl <= _CUATO_KB - 1
                        ' The control array must hold at least 4096 bytes. It must also be the
                        ' same array that was written. GetArrayByteAleatorio returns a new
                        ' array on every call, so a random pass can only be checked against
                        ' the instance that was actually written.
                        If ByteArray4k(intValorControl) <> arrayControlEscritura(intValorControl) Then
                            HayError = True
                            ' *ERROR* en la comprobacion de la escritura.
                            strMensajeErrorLog = $"Error al comprobar la escritura de datos en el fichero{Environment.NewLine}" &
                                               $"El valor de un Byte no coincide. El proceso no lo ha escrito bien en alguna pasada anterior.{Environment.NewLine}" &
                                               $"Vuelta .......... [{Vueltas}] {Environment.NewLine}" &
                                               $"Posicion lectura  [{intValorControl}] {Environment.NewLine}" &
                                               $"Byte Leido ...... [{ByteArray4k(intValorControl)}] {Environment.NewLine}" &
                                               $"Byte esperado ... [{arrayControlEscritura(intValorControl)}] "

                            Me.LogWriteLine("-------------------------------", TipoLogE.Error)
                            Me.LogWriteLine(strMensajeErrorLog, TipoLogE.Error)
                            ' Exit While stops the whole check at the first wrong byte, so
                            ' only that byte is logged. A mismatch is reported through the
                            ' return value, not through an exception.
                            Exit While
                        End If
                        intValorControl = intValorControl + 1
                    Loop
                    ' leo el siguiente bloque de 4096
                    intNumeroDeBytesLeidos = _FS.Read(ByteArray4k, 0, _CUATO_KB)
                End If
            End While
            ' se ha escrito bien en el fincheros
            _FS.Flush()
        Catch ex As Exception
            objExcepcion = ex
            Me.LogWriteLine("-------------------------------", TipoLogE.Error)
            Me.LogWriteLine(objExcepcion.ToString, TipoLogE.Error)
            ' Every failure, including the ones thrown above, is logged with its full text and
            ' wrapped here.
            Throw New StrategyException(String.Empty, objExcepcion)
        Finally
            If _FS IsNot Nothing Then
                _FS.Close()
                _FS.Dispose()
                _FS = Nothing
            End If
        End Try
        ' True only when a byte did not match. A short read or an I/O error throws instead of
        ' returning.
        Return HayError
    End Function

    Protected Shared Function GetArrayByteFijoCEROS() As Byte()
        Dim strMensajeExcepcion As String
        Dim objExcepcion As Exception

        If ByteArrayCEROS Is Nothing Then
            Dim byteNumero As Byte
            Dim index As Integer

            Try
                SyncLock byteArrayCEROSLock
                    ' Checked a second time inside the lock, so two threads that both saw
                    ' Nothing build the array only once.
                    If ByteArrayCEROS Is Nothing Then
                        byteNumero = 0
                        ByteArrayCEROS = New Byte(_CUATO_KB - 1) {}
                        index = 0
                        Do While index <= (_CUATO_KB - 1)
                            ByteArrayCEROS(index) = byteNumero
                            index = index + 1
                        Loop
                        If ByteArrayCEROS.GetLength(0) <> _CUATO_KB Then
                            strMensajeExcepcion = String.Empty
                            Throw New StrategyException(StrategyException.ComponerMensajeError(Nothing,
                                                                               SistemasDeBorrado.None,
                                                                               System.Reflection.MethodBase.GetCurrentMethod().Module.Name,
                                                                               System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                                                                               System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                               String.Empty,
                                                                               $"*IO.InvalidDataException* . Problema con el tamaño en el array de bytes."))
                        End If
                    End If
                End SyncLock
            Catch ex As Exception
                objExcepcion = ex
                strMensajeExcepcion = String.Empty
                Throw New StrategyException(StrategyException.ComponerMensajeError(Nothing,
                                                                SistemasDeBorrado.None,
                                                                System.Reflection.MethodBase.GetCurrentMethod().Module.Name,
                                                                System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                                                                System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                $"*Exception* . Problemas al bloquear la funcion.",
                                                                objExcepcion.ToString),
                                        objExcepcion)
            End Try
        End If
        ' Every caller gets the same shared instance. Writing into it changes the zero pattern
        ' for all instances and threads.
        Return ByteArrayCEROS
    End Function

    Protected Shared Function GetArrayByteFijoUNOS() As Byte()
        Dim strMensajeExcepcion As String
        Dim objExcepcion As Exception

        If ByteArrayUNOS Is Nothing Then
            Dim byteNumero As Byte
            Dim index As Integer
            Try
                SyncLock byteArrayUNOSLock
                    If ByteArrayUNOS Is Nothing Then
                        ' 255 sets every bit, giving the all-ones pattern.
                        byteNumero = 255
                        ' Filled before it is shared, so a thread that skips the lock never gets
                        ' it half filled.
                        Dim arrayUnos As Byte() = New Byte(_CUATO_KB - 1) {}
                        index = 0
                        Do While index <= _CUATO_KB - 1
                            arrayUnos(index) = byteNumero
                            index = index + 1
                        Loop
                        ByteArrayUNOS = arrayUnos
                        If ByteArrayUNOS.GetLength(0) <> _CUATO_KB Then
                            strMensajeExcepcion = String.Empty
                            Throw New StrategyException(StrategyException.ComponerMensajeError(Nothing,
                                                                               SistemasDeBorrado.None,
                                                                               System.Reflection.MethodBase.GetCurrentMethod().Module.Name,
                                                                               System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                                                                               System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                               String.Empty,
                                                                               $"*IO.InvalidDataException* . Problema con el tamaño en el array de bytes."))
                        End If
                    End If
                End SyncLock
            Catch ex As Exception
                objExcepcion = ex
                strMensajeExcepcion = String.Empty
                Throw New StrategyException(StrategyException.ComponerMensajeError(Nothing,
                                                                SistemasDeBorrado.None,
                                                                System.Reflection.MethodBase.GetCurrentMethod().Module.Name,
                                                                System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                                                                System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                $"*Exception* . Problemas al bloquear la funcion.",
                                                                objExcepcion.ToString),
                                        objExcepcion)
            End Try
        End If
        ' devuelvo el array de 4k
        Return ByteArrayUNOS
    End Function

    Protected Shared Function GetArrayByteAleatorio() As Byte()
        SyncLock getArrayByteAleatorioLock
            ' creo un Array de bytes que contenga el array a devolver de 4096 bytes
            Dim ByteArray4k As Byte() = New Byte(_CUATO_KB - 1) {}
            ' relleno el array con valores aleatorios
            GeneradorAleatorio.GetBytes(ByteArray4k)
            If ByteArray4k.GetLength(0) <> _CUATO_KB Then
                Throw New StrategyException(StrategyException.ComponerMensajeError(Nothing,
                                                                   SistemasDeBorrado.None,
                                                                   System.Reflection.MethodBase.GetCurrentMethod().Module.Name,
                                                                   System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                                                                   System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                   String.Empty,
                                                                   $"*IO.InvalidDataException* . Problema con el tamaño en el array de bytes."))
            End If
            ' devuelvo el array de 4k
            Return ByteArray4k
        End SyncLock
    End Function

    ''' <summary>
    ''' Funcion que devuelve un array de bytes con el valor introducido por parametro. Esta funcion permite realizar sobreescrituras de valor fijo.
    ''' </summary>
    ''' <param name="list"></param>
    ''' <returns></returns>
    ''' <remarks>El numero mínimo de datos a informar es 1. y el máximo será 4 </remarks>
    Protected Shared Function GetArrayByteFijo(ParamArray list As Byte()) As Byte()
        SyncLock getArrayByteFijoLock
            ' Nothing is rejected before the length check, because list.Length would fail on
            ' it.
            If list Is Nothing Then
                Throw New StrategyException(StrategyException.ComponerMensajeError(Nothing,
                                                               SistemasDeBorrado.None,
                                                               System.Reflection.MethodBase.GetCurrentMethod().Module.Name,
                                                               System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                                                               System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                               $"Se ha recibido un parametro con valor Nothing y no esta permitido",
                                                               $"*IO.InvalidDataException* . Problema con el numero de parametros recibido."))

            End If

            ' creo un Array de bytes que contenga el array a devolver de 4096 bytes
            Dim Largo As Integer
            Dim ByteArray4k As Byte() = New Byte(_CUATO_KB - 1) {}

            Largo = list.Length
            Select Case Largo
                ' A single value fills all 4096 positions.
                Case 1
                    Dim index = 0
                    Do While (index <= _CUATO_KB - 1)
                        ByteArray4k(index) = list(0)
                        index += 1
                    Loop
                ' 4096 is even, so the two-byte pattern repeats exactly 2048 times with no
                ' partial repeat.
                Case 2
                    Dim index = 0
                    Do While (index <= _CUATO_KB - 2)
                        ByteArray4k(index) = list(0)
                        ByteArray4k(index + 1) = list(1)
                        index += 2
                    Loop
                ' 4096 is not a multiple of 3, so the pattern is laid byte by byte and the last
                ' byte of the block takes its first value.
                Case 3
                    Dim index = 0
                    Do While (index <= _CUATO_KB - 1)
                        ByteArray4k(index) = list(index Mod 3)

                        index += 1
                    Loop
                ' 4096 is a multiple of 4, so the four-byte pattern repeats 1024 times and the
                ' last write starts at index 4092.
                Case 4
                    Dim index = 0
                    Do While (index <= _CUATO_KB - 4)
                        ByteArray4k(index) = list(0)
                        ByteArray4k(index + 1) = list(1)
                        ByteArray4k(index + 2) = list(2)
                        ByteArray4k(index + 3) = list(3)

                        index += 4
                    Loop
                ' Zero values or more than four values are rejected. A ParamArray call with no
                ' arguments passes an empty array, not Nothing, so it ends up here, not in the
                ' Nothing check above.
                Case Else
                    Dim mensaje1 As String
                    If list.Length < 1 Then
                        mensaje1 = " no se ha recibido ningun valor a traves del parametro. El valor minimo es 1 elemento"
                    Else
                        mensaje1 = " El array de parametros recibido tiene " & list.Length & " Elementos"
                        mensaje1 = mensaje1 + "Los Valores recibidos son: "
                        For index As Integer = 0 To list.Length - 1
                            mensaje1 = mensaje1 + Convert.ToString(list(index), System.Globalization.CultureInfo.CurrentCulture) + ", "
                        Next
                    End If
                    Throw New StrategyException(StrategyException.ComponerMensajeError(Nothing,
                                                               SistemasDeBorrado.None,
                                                               System.Reflection.MethodBase.GetCurrentMethod().Module.Name,
                                                               System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                                                               System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                               $"{mensaje1}",
                                                               $"*IO.InvalidDataException* . Problema con el numero de parametros recibido."))
            End Select

            If ByteArray4k.GetLength(0) <> _CUATO_KB Then
                Dim mensaje1 As String
                mensaje1 = " El array de parametros recibido tiene " & list.Length & " Elementos"
                mensaje1 = mensaje1 + "Los Valores recibidos son: "
                For index As Integer = 0 To list.Length - 1
                    mensaje1 = mensaje1 + Convert.ToString(list(index), System.Globalization.CultureInfo.CurrentCulture) + ", "
                Next
                Throw New StrategyException(StrategyException.ComponerMensajeError(Nothing,
                                                                   SistemasDeBorrado.None,
                                                                   System.Reflection.MethodBase.GetCurrentMethod().Module.Name,
                                                                   System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                                                                   System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                   $"{mensaje1}",
                                                                   $"*IO.InvalidDataException* . Problema con el tamaño en el array de bytes."))
            End If
            ' devuelvo el array de 4k
            Return ByteArray4k
        End SyncLock
    End Function


    ' Devuelve un byte de forma aleatoria
    Protected Shared Function GetUnByteAleatorio() As Byte
        Try
            SyncLock getUnByteAleatorioLock
                ' One byte from the cryptographic generator: a value from 0 to 255.
                Dim unByte(0) As Byte
                GeneradorAleatorio.GetBytes(unByte)
                Return unByte(0)

            End SyncLock
        Catch ex As Exception
            Throw New StrategyException(StrategyException.ComponerMensajeError(Nothing,
                                                               SistemasDeBorrado.None,
                                                               System.Reflection.MethodBase.GetCurrentMethod().Module.Name,
                                                               System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name,
                                                               System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                               $"*Exception* . Problemas al bloquear la funcion.",
                                                               ex.ToString),
                                        ex)
        End Try
    End Function

End Class
