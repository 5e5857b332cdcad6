Partial Public Class FIBANKEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.

    Private cnnPGM As Odbc.OdbcConnection = New Odbc.OdbcConnection
    Public dsPGM As DataSet = New DataSet
    Private daFIBANK As Odbc.OdbcDataAdapter = New Odbc.OdbcDataAdapter
    ''' <summary>
    ''' As New gives each of the three variables its own DataTable.
    ''' </summary>
    Private dtFIBANK, dtHIBANK, dtFW_CODE As New DataTable

    ''' <summary>
    ''' Starts True, so handlers that check it stay suppressed from construction on.
    ''' </summary>
    Private KeineEvents As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
