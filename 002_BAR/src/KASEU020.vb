Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid       'Exportieren
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.Text                                   'für Encoding
Imports Infragistics.Win.UltraWinEditors

Partial Friend Class KASEU020

    Dim Me_Text As String           '--- FENSTERTITEL
    Dim AppVar As AppVariable        '--- DIV. GEMEINSAME FUNKTIONEN
    Dim AppFarbe As AppFarben        '--- KONSTANTEN FÜR FARBEN

    Dim cnnPGMDBIBS As New OdbcConnection      '--- SETZT Conect zur IBSDB
    Dim cnnPGMKAIBS As New OdbcConnection      '--- SETZT Conect zur KAIBSDB
    ''' <summary>
    ''' An OdbcTransaction belongs to the connection that began it, so commands on cnnPGMDBIBS
    ''' cannot join it, and every command run under it must have its Transaction property set.
    ''' </summary>
    Dim transPGM As OdbcTransaction        '--- SETZT Transaktion zur KAIBSDB
    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    Dim daKASFIT As OdbcDataAdapter
    Dim dtKASFIT As DataTable
    Dim daKASKAT As New OdbcDataAdapter
    Dim dtKASKAT As DataTable
    Dim daKASGEW As New OdbcDataAdapter
    Dim dtKASGEW As DataTable
    Dim daKASMAT As New OdbcDataAdapter
    Dim dtKASMAT As DataTable
    ''' <summary>
    ''' The command builder derives insert, update and delete commands for daKASMAT from its select
    ''' command, which must therefore return a key column.
    ''' </summary>
    Dim cbKASMAT As OdbcCommandBuilder


End Class
