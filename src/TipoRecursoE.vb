''' <summary>
''' Que es una ruta del disco: un fichero (Archive), una carpeta (Directory) o nada.
''' </summary>
Public Enum TipoRecursoE
    None = 0
    Archive
    Directory
    NotExists
End Enum
