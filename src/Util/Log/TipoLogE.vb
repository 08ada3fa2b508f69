Namespace Util.Log
''' <summary>
''' Tipo de una linea de log; LogSencillo.LogGetPrefijo da el prefijo de cada uno.
''' </summary>
Public Enum TipoLogE
    None = 0
    Informacion
    Problema
    [Error]
End Enum
End Namespace
