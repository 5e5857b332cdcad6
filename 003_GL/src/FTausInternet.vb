''' <summary>
''' Holds the holiday data deserialized from JSON by FeiertageAusInternet: one entry per holiday,
''' with every field, including the two-letter columns, kept as a string.
''' </summary>
Public Class FTausInternetFeiertage
    Public Property [date] As String
    Public Property fname As String
    Public Property all_states As String
    Public Property bw As String
    Public Property [by] As String
    Public Property be As String
    Public Property bb As String
    Public Property hb As String
    Public Property hh As String
    Public Property he As String
    Public Property mv As String
    Public Property ni As String
    Public Property nw As String
    Public Property rp As String
    Public Property sl As String
    Public Property sn As String
    Public Property st As String
    Public Property sh As String
    Public Property th As String
    Public Property comment As String

End Class

''' <summary>
''' Top-level result with a status text and the array of entries; the caller gets Nothing instead
''' whenever the download or parsing fails.
''' </summary>
Public Class FTausInternet
    Public Property status As String
    Public Property feiertage As FTausInternetFeiertage()

End Class
