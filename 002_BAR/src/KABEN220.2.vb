' Adds two WithEvents fields to the partial form class KABEN220, so its other parts can handle
' their events through Handles clauses.
Imports iBS.SQLite
Imports iBS.DateUtils
Imports iBS.Database
Imports iBS.Print
Imports iBS.Interfaces
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports iBS.Strings
Imports iBS.Combo
Imports iBS
Imports iBS.Dictionaries
Imports BAR.GlobalVars
Imports CYLARIA.ENTW.TOOLS
Imports System.Net.Mail
Imports iBS.UpDown
Imports iBS.Rechnen

Imports BAR.mdiBAR

Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' A menu item field; declaring it WithEvents lets its handlers attach through Handles clauses.
    ''' </summary>
    Friend WithEvents tsm_I_Beck As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Stays Nothing until an instance is assigned, and WithEvents handlers fire only for the
    ''' instance it currently holds.
    ''' </summary>
    Private WithEvents rechner1 As rechnen

End Class
