Imports BorradoSeguro2024.Util
Imports BorradoSeguro2024.Util.Enumeraciones
Imports BorradoSeguro2024.Util.Log
Imports BorradoSeguro2024.Util.SistemasDeBorradoInfo
Imports System.IO

''' <summary>
''' Clase del patrón Strategy que funciona como Contexto
''' Nombre adecuado a la nueva visión más abstracta de las clases
'''</summary>
Public Class StrategyContexto
    Implements IStrategyVerInformacion
    Implements IDatosFicheroCarpetaABorrar
    Implements IDisposable

#Region "01. Constructor"
    'Constructor de la clase StrategyContexto. 
    'Se requiere un sistema de borrado para poder borrar un archivo
    ''' <summary>
    ''' Nombre adecuado a la nueva visión más abstracta de las clases
    ''' </summary>
    Public Sub New(ByVal objDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar)
        'La idea consiste en que se crea una interfaz (molde) y se crean objetos que heredan de ella
        'El programador elige el "modelo" concreto que hereda del molde
        'A la clase contexto se le pasa lo que sea que herede del molde y la llamada se hace utilizando el molde
        CrearObjetoDatosFicheroCarpetaBorrar(objDatosFicheroCarpetaABorrar)
    End Sub
#End Region

#Region "02. Métodos"
    ''' <summary>
    ''' Método que identifica que sistema de borrado se requiere
    ''' </summary>
    Public Sub HacerTrabajoBorrarSeguro()
        ' Every exception raised in this block leaves wrapped, including the ones thrown on
        ' purpose below. NullReferenceException becomes StrategyNullReferenceException; anything
        ' else becomes StrategyException with the original as inner exception.
        Try
            'Chequeamos si la información recibida en el DatosFicheroCarpetaBorrar está bien construida
            Dim actPasosPrevios As Long = StrategyConcretaBase.PasosPreviosEscrituraArray(_objDatosFicheroCarpetaBorrar)
            ' A zero result means the data cannot be written. The data object is rebuilt for the
            ' same file with method None, so the Select below picks StrategyConcretaNone.
            If actPasosPrevios = 0 Then
                'Borrado incorrecto
                'No hay datos -> Vuelvo a crear el objDatosFicheroCarpetaBorrar usando el sistema dv borrado None
                _objDatosFicheroCarpetaBorrar = New DatosFicheroCarpetaABorrar(GetObjetoDatosFicheroCarpetaABorrar.ObjetoFileSystemInfo, SistemasDeBorrado.None)
            End If
            'Creamos los objetos strategy
            'La solución que hemos dado ha sido crear 1 objeto por cada estrategia/método de borrado
            'strategy pattern - Defines a family of algorithms, encapsulate each one, make it interchangeable.
            '                   Let the algorithm vary independently from clients that use it.
            Select Case Me.SistemaDeBorradoUsado
                ' Each concrete constructor throws if the data's method differs from its own, so
                ' every Case must hand over data whose method matches that Case.
                Case SistemasDeBorrado.None
                    Me.ObjInterfazSistemaBorrado = New StrategyConcretaNone(GetObjetoDatosFicheroCarpetaABorrar)
                Case SistemasDeBorrado.Zero_Write
                    Me.ObjInterfazSistemaBorrado = New StrategyConcretaZeroWrite(GetObjetoDatosFicheroCarpetaABorrar)
                Case SistemasDeBorrado.Zero_Uno_Write
                    Me.ObjInterfazSistemaBorrado = New StrategyConcretaZeroUnoWrite(GetObjetoDatosFicheroCarpetaABorrar)
                Case SistemasDeBorrado.Random_Write
                    Me.ObjInterfazSistemaBorrado = New StrategyConcretaRandomWrite(GetObjetoDatosFicheroCarpetaABorrar)
                Case SistemasDeBorrado.Random_Zero_Write
                    Me.ObjInterfazSistemaBorrado = New StrategyConcretaRandomZeroWrite(GetObjetoDatosFicheroCarpetaABorrar)
                Case SistemasDeBorrado.NAVSO_P_5239_26_RLL
                    Me.ObjInterfazSistemaBorrado = New StrategyConcretaNAVSO_P_5239_26_RLL(GetObjetoDatosFicheroCarpetaABorrar)
                Case SistemasDeBorrado.Bit_Toggle
                    Me.ObjInterfazSistemaBorrado = New StrategyConcretaBitToggle(GetObjetoDatosFicheroCarpetaABorrar)
                Case SistemasDeBorrado.Random_Random_Zero
                    Me.ObjInterfazSistemaBorrado = New StrategyConcretaRandomRandomZero(GetObjetoDatosFicheroCarpetaABorrar)
                Case SistemasDeBorrado.DoD_5220_22_M
                    Me.ObjInterfazSistemaBorrado = New StrategyConcretaDoD522022M(GetObjetoDatosFicheroCarpetaABorrar)
                Case SistemasDeBorrado.AFSSI_5020
                    Me.ObjInterfazSistemaBorrado = New StrategyConcretaAFSSI5020(GetObjetoDatosFicheroCarpetaABorrar)
                Case SistemasDeBorrado.NATO_Standard
                    Me.ObjInterfazSistemaBorrado = New StrategyConcretaNatoStandard(GetObjetoDatosFicheroCarpetaABorrar)
                Case SistemasDeBorrado.Peter_Gutmann
                    Me.ObjInterfazSistemaBorrado = New StrategyConcretaPeterGutmannSecureDeletion(GetObjetoDatosFicheroCarpetaABorrar)
                ' A SistemasDeBorrado member with no Case here ends in EnumeracionElseException.
                ' Adding an erase method needs a new branch.
                Case Else
                    Throw New EnumeracionElseException(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, Me.SistemaDeBorradoUsado.GetType().Name, Me.SistemaDeBorradoUsado.ToString(), String.Empty)
            End Select
            'Control de que la instrucción "Select Case" ha ido bien
            'It may be a error in the Select case
            If Me.ObjInterfazSistemaBorrado Is Nothing Then
                'Select case error
                Throw New StrategyException(StrategyException.ComponerMensajeError(Me.GetObjetoDatosFicheroCarpetaABorrar.ObjetoFileSystemInfo, Me.SistemaDeBorradoUsado, System.Reflection.MethodBase.GetCurrentMethod().Module.Name, System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, "Sistema de borrado.: " & SistemaDeBorradoUsado.ToString(), "La interfaz tiene un valor Nothing. El sistema *select case* ha fallado"))
            End If
            'Llamada al borrado seguro de la GUI
            ObjInterfazSistemaBorrado.EjecutarBorrado()

        Catch ex As NullReferenceException
            ' This catch must stay before the general one, which would otherwise also take
            ' NullReferenceException.
            Throw New StrategyNullReferenceException(ex.Message, ex)
        Catch ex As Exception
            Throw New StrategyException(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Calls through the interface also go through the method choice, not straight to a strategy.
    ''' </summary>
    Sub EjecutarBorrado()
        HacerTrabajoBorrarSeguro()
    End Sub

    ''' <summary>
    ''' Stays Nothing until HacerTrabajoBorrarSeguro runs; each later call replaces the previous
    ''' strategy.
    ''' </summary>
    Private _interfazSistemaBorrado As IStrategySistemaBorrado = Nothing

    Property ObjInterfazSistemaBorrado As IStrategySistemaBorrado
        Get
            Return _interfazSistemaBorrado
        End Get
        Set(value As IStrategySistemaBorrado)
            _interfazSistemaBorrado = value
        End Set
    End Property

    ''' <summary>
    ''' Before HacerTrabajoBorrarSeguro has run, the strategy is Nothing and this call throws
    ''' NullReferenceException.
    ''' </summary>
    Public Function GetObjInformesLog() As LogSencillo Implements IStrategyVerInformacion.GetObjInformesLog
        Return ObjInterfazSistemaBorrado.GetObjInformesLog()
    End Function

#End Region

#Region "04. Variables del Objeto DatosFicheroCarpetaABorrar"
    Private _objDatosFicheroCarpetaBorrar As DatosFicheroCarpetaABorrar = Nothing
    Public ReadOnly Property FullName As String Implements IDatosFicheroCarpetaABorrar.FullName
        Get
            ' With no data object, an empty name is returned rather than an error.
            If _objDatosFicheroCarpetaBorrar Is Nothing Then
                Return String.Empty
            End If
            Return _objDatosFicheroCarpetaBorrar.FullName
        End Get
    End Property

    ''' <summary>
    ''' Sistema de borrado que se va a utilizar
    ''' </summary>
    Public ReadOnly Property SistemaDeBorradoUsado As SistemasDeBorrado Implements IDatosFicheroCarpetaABorrar.SistemaDeBorradoUsado
        Get
            ' Unlike FullName, there is no Nothing check here. With no data object this throws
            ' NullReferenceException, which HacerTrabajoBorrarSeguro wraps as
            ' StrategyNullReferenceException.
            Return _objDatosFicheroCarpetaBorrar.SistemaDeBorradoUsado
        End Get
    End Property

#End Region

#Region "06 Objeto DatosFicheroCarpetaABorrar"
    ''' <summary>
    ''' Objeto DatosFicheroCarpetaABorrar.
    ''' </summary>
    Public ReadOnly Property GetObjetoDatosFicheroCarpetaABorrar() As DatosFicheroCarpetaABorrar Implements IDatosFicheroCarpetaABorrar.GetObjetoDatosFicheroCarpetaABorrar
        Get
            Return _objDatosFicheroCarpetaBorrar
        End Get
    End Property

    ''' <summary>
    ''' Crea el objeto DatosFicheroCarpetaABorrar
    ''' </summary>
    Private Sub CrearObjetoDatosFicheroCarpetaBorrar(ByVal objetoFileSystem As FileSystemInfo, ByVal sistemaDeBorradoUsado As SistemasDeBorrado)
        _objDatosFicheroCarpetaBorrar = New DatosFicheroCarpetaABorrar(objetoFileSystem, sistemaDeBorradoUsado)
    End Sub

    ''' <summary>
    ''' Crea el objeto DatosFicheroCarpetaABorrar sobrecarga
    ''' </summary>
    Private Sub CrearObjetoDatosFicheroCarpetaBorrar(ByVal objDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar) Implements IDatosFicheroCarpetaABorrar.CrearObjetoDatosFicheroCarpetaBorrar
        _objDatosFicheroCarpetaBorrar = objDatosFicheroCarpetaABorrar
    End Sub

#End Region

#Region "09. Dispose GC"
    Public Event Disposed As EventHandler(Of EventArgs)

    Protected Sub OnDisposed()
        RaiseEvent Disposed(Me, New EventArgs())
    End Sub

    Private _disposedValue As Boolean

    Public ReadOnly Property IsDisposed As Boolean
        Get
            Return _disposedValue
        End Get
    End Property

    ' ReSharper disable once ParameterHidesMember
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Disposed fires only on the first call; later calls just set the flag again.
        If Not _disposedValue Then
            Me.OnDisposed()
        End If
        ' The flag is set after the event, so handlers still see IsDisposed as False.
        _disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
