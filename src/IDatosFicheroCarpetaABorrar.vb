''' <summary>
''' Un fichero o carpeta y el sistema de borrado escogido para el (DatosFicheroCarpetaABorrar).
''' </summary>
Public Interface IDatosFicheroCarpetaABorrar
    ReadOnly Property FullName As String
    ReadOnly Property SistemaDeBorradoUsado As SistemasDeBorrado
    ReadOnly Property GetObjetoDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar
    Sub CrearObjetoDatosFicheroCarpetaBorrar(objDatosFicheroCarpetaABorrar As DatosFicheroCarpetaABorrar)
End Interface
