''' <summary>
''' Los sistemas de borrado. Los nombres se guardan en My.Settings y en la tabla de sistemas y se
''' vuelven a leer, asi que no deben cambiar.
''' </summary>
Public Enum SistemasDeBorrado
    None = 0
    Zero_Write
    Zero_Uno_Write
    Random_Write
    Random_Zero_Write
    NAVSO_P_5239_26_RLL
    Bit_Toggle
    Random_Random_Zero
    DoD_5220_22_M
    AFSSI_5020
    NATO_Standard
    Peter_Gutmann
    NoRelevante
End Enum
