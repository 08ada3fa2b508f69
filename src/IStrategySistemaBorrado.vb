''' <summary>
''' Estrategia de un sistema de borrado (StrategyConcretaBase y sus derivadas); StrategyContexto
''' escoge una y la ejecuta a traves de este contrato.
''' </summary>
Public Interface IStrategySistemaBorrado
    Inherits IStrategyVerInformacion, IDisposable
    ReadOnly Property SobreEscriturasRealizadas As Integer
    ReadOnly Property FullName As String
    ReadOnly Property SistemaDeBorradoUsado As SistemasDeBorrado
    ReadOnly Property GetObjetoDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar
    Event Disposed As EventHandler(Of EventArgs)
    ReadOnly Property IsDisposed As Boolean
    ReadOnly Property Length As Long
    Sub EjecutarBorrado()
    ReadOnly Property ElFicheroHaSidoBorrado As Boolean
End Interface
