Imports CYLARIA.ENTW.iBS
Imports VS.ITUF
Imports VS.WNDW
Imports iBSFiBuModul
Imports iBSGMModul
Imports iBSWindowsControls2
Imports iBSMessageBox
Imports System.IO.Directory
Imports System.Data
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports iBSGlobalModule
Imports combit.ListLabel27


Partial Friend Class KABKO111

    ''' <summary>
    ''' A transaction belongs to a single connection; while it is open, every command run on that
    ''' connection, including those a command builder generates, must have its Transaction set to it
    ''' or execution throws.
    ''' </summary>
    Private transPGM As OdbcTransaction
    'Kopfbestellung
    'Projekte (DB-IBS)
    ''' <summary>
    ''' The command builder derives insert, update and delete commands from its adapter's select
    ''' command. That select must read one table and return a primary key or unique column, or no
    ''' update and delete commands can be generated. The same rule holds for every cb field below.
    ''' </summary>
    Private cbKABPRO As OdbcCommandBuilder
    'Kostenattribute (DB-IBS)
    Private cbKABPRA As OdbcCommandBuilder
    'Kostenarten (DB-IBS)
    Private cbKABKOA As OdbcCommandBuilder
    'KEX
    Private cbKABKOE As OdbcCommandBuilder
    'KTR
    Private cbKABKTR As OdbcCommandBuilder
    'Proj Leistungsarten
    Private cbKABPOA As OdbcCommandBuilder
    'Proj Personalstamm
    Private cbKABPRN As OdbcCommandBuilder
    'Proj Rechnungsbuch
    Private cbKABPRZ As OdbcCommandBuilder
    'Proj Unterverbrauchsstellen
    Private cbKABULV As OdbcCommandBuilder
    'PosDatei Projekt (eine Position)
    Private cbKABPOS As OdbcCommandBuilder
    'PosDatei Originalwerte (eine Position)
    Private cbOKABPOS As OdbcCommandBuilder
    'PosDatei Notizen
    Private cbKABPON As OdbcCommandBuilder
    'PosDatei Termine
    Private cbKABPOT As OdbcCommandBuilder
    'PosDatei Verweise
    Private cbKABPOV As OdbcCommandBuilder
    'KABTL
    Private cbKABTL As OdbcCommandBuilder
    'KabEKT (eine Position)
    Private cbKABEKT As OdbcCommandBuilder
    'KabMeK (PI)
    Private cbKABMEK As OdbcCommandBuilder
    'KabMeT (CK,PK)
    Private cbKABMET As OdbcCommandBuilder
    'KabMeD (DA,FP,XF)
    Private cbKABMED As OdbcCommandBuilder
    'KabME4 (ME)
    Private cbKABME4 As OdbcCommandBuilder
    'KabKTM (XM)
    Private cbKABKTM As OdbcCommandBuilder
    'KabAus (FI)
    Private cbKABAUS As OdbcCommandBuilder
    'KabGOZ (XG)
    Private cbKABGOZ As OdbcCommandBuilder
    'KABBIE
    Private cbKABBIE As OdbcCommandBuilder

    'Das ist die Flag bei der segment und textgeschichte

End Class
