''' <summary>
''' Marks that ARCHIV sets in DollarStatus before it shows a message with ASK: a database error
''' (as KABAL220's -999) or a plain message of the archive. ASKMESS reads 300 and 301 as its own modes.
''' </summary>
Public Enum BAR_cDollar_Statusmeldung
    zu_ARCHIV = 0
    Datenbankfehler = -999
End Enum
