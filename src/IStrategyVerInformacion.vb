Imports BorradoSeguro2024.Util.Log

''' <summary>
''' Da el log de un borrado.
''' </summary>
Public Interface IStrategyVerInformacion
    Function GetObjInformesLog() As LogSencillo
End Interface
