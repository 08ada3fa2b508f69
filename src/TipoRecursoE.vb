''' <summary>
''' Que es una ruta del disco: un fichero (Archive), una carpeta (Directory) o nada (None).
''' </summary>
Public Enum TipoRecursoE
    None = 0
    Archive
    Directory
End Enum
