''' <summary>
''' Values start at 1, so 0 matches no member.
''' </summary>
Public Enum EnumTipoConnDb
    ''' <summary>
    ''' Azienda
    ''' </summary>
    AZIENDA = 1

    ''' <summary>
    ''' Archivio processi
    ''' </summary>
    ARCPROC = 2
End Enum
