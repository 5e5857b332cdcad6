Imports System.ComponentModel
Imports System.Data.Odbc
Imports iBSGLModule.GL_Modul
Imports Infragistics.Win.UltraWinProgressBar
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.ComponentModel.Design
Imports Infragistics.Win.UltraWinToolTip
Imports System.Runtime.Remoting.Metadata.W3cXsd2001


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KABUR255
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents IBSLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents NACHLASS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents CB_PROSUM_NS As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents ToolStripSeparator39 As ToolStripSeparator
    Friend WithEvents tsm_I_Valnolio As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator40 As ToolStripSeparator
    Friend WithEvents tsm_I_Miberen As ToolStripMenuItem
    Friend WithEvents tsm_I_Fenrivia As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator41 As ToolStripSeparator
    Friend WithEvents tsm_I_Galdavel As ToolStripMenuItem
    Friend WithEvents tsm_INFO_I As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator44 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator43 As ToolStripSeparator
    Friend WithEvents CB_1OZ As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_PZ0 As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_EKT As CYLARIA.ENTW.iBS.iBSCheckBox

    ' Daten 
    ' Definition Anwendungsvariable
    ' Definition Anwendungsfarben

    ' Verzweigung, ob nur eine Ordnungszahl aufgerufen wurde

    ' Definition Connection
    ' PGMDBIBS	- IBS Connection
    ' PGMKAIBS	- eigene Kalkulations-Daten

    ' 
    ' ----------------------------
    ' Drag and Drop-Aktivitäten
    ' ----------------------------
    ' 
    ' ----------------------------
    ' Definition Data-Adapter:  dataadapter für abfragen und updates
    '                           command builder übernimmt das Insert, Update und Löschen
    ' ----------------------------
    ' KAVOR - KAVOR Mandanten-Kalkulationsvorgaben
    ' KASWEG - Kaskaden Positionsgewichte, Einreißrechnung
    ' KABPRO - Formel für Aufmaßtext ohne Bedingung bei Aufmaßitext von bis
    ' KABPRZ - Formel für Aufmaßtext ohne Bedingung aus der Positionszeile
    ' KABPOS - Formel für Aufmaßtext ohne Bedingung aus der Positionszeile
    ' KABPON - Formel für Aufmaßtext ohne Bedingung aus der Positionszeile
    ' KABTL - Tabelle Teilleistung
    ' KABEKT - Tabelle Einheitspreise und Netto
    ' KABMED - Medien, die als Anhang der negativen OZ angehängt sind
    ' KABKTM - Teilnehmer am Gewerk und deren Positionen

    '
    ' ----------------------------
    ' Definition Datatables
    ' ----------------------------

    ' Datatable für die einzelnen Positionszeilen

    Dim dtAnzeige As System.Data.DataTable
    ''' <summary>
    ''' Same rule as for drPOS: the row must come from dtAnzeige itself.
    ''' </summary>
    Dim drAnzeige As System.Data.DataRow

    Dim dtHKA As System.Data.DataTable
    ''' <summary>
    ''' Same rule as for drPOS: the row must come from dtHKA itself.
    ''' </summary>
    Dim drHKA As System.Data.DataRow
    '
    ' ----------------------------
    ' Definition globale Variablben
    ' ----------------------------
    ' B_KD:         true  - Grid-Eingabe, weil noch  kein LV geladen wurde
    '               false - Eingabe der Positionszeilen

    ' P_PGR:        wenn die Variable 1 ist, dann seitere Grids einblenden und Kalk.text
    ' P_TRE         true  - nur die Trefferpositionen anzeigen
    ' P_SORT        festlegen, nach welcher Spalte aufsteigend sortiert werden soll
    '               KA: Kalkulationseinzelspalten
    ' MAX_ANZ       Maximal anzuzeigende Spalten k1 - k9
    ' LEPO          letzte angezeigte Position ITE-Position (ohne Anhang)
    '               wird benötigt, um später neu aufzusetzen
    ' nichts_machen auf true, wenn als Kridentials "nichts_machen" enthalten ist
    ' Bauaktenprojekt

    ' rechenmodul für berechnungsvorgaben nutzen:  KAROU001
    '                           übernimmt die Lesearbeit bzw. Berechnungsarbeit 
    Private WithEvents rechner1 As rechnen

    ' Anwendungsvariablen aus KVARS
    ' Anzahl k-felder
    ' Mengenfaktoren
    ' Gesamtsummen
    'Kalkulationseinzelpreise,Summenprozent,Gewerklohn grundpos bzw. pastenpos
    'Kalkulationseinzelpreise,Summenprozent,Gewerklohn, gesamtsumme, stufe 1
    'Kalkulationseinzelpreise,Summenprozent,Gewerklohn, gesamtsumme, stufe 2
    'Kalkulationseinzelpreise,Summenprozent,Gewerklohn, gesamtsumme, stufe 3
    'Kalkulationseinzelpreise,Summenprozent,Gewerklohn, gesamtsumme, Stufe 4
    'Kalkulationseinzelpreise,Summenprozent,Gewerklohn, gesamtsumme, Stufe 5
    'Kalkulationseinzelpreise,Summenprozent,Gewerklohn,gesamtsumme, gesamt

    'aktuelle werte - für formularaufruf
    ''' <summary>
    ''' A Date field holds Date.MinValue until assigned, and in VB Nothing for a Date means that
    ''' same value, so a check against Nothing is true for an unset date.
    ''' </summary>
    Dim sub_date As Date            ' aktueller Wert - datum

    ' Teilleistungen und Einheitspreise

    ' Variable, ob UKA Sätze im 3D-Grid stehen oder im Erfassungsgrid

    ' Variable für letzte, aufgerufene Ordnungszahl oder ZG
    Dim LetzteOZ As String
    ' Variable, wie viele richtige Positionen pro Aufruf aktiv sind

    ' Variablen für LL

    ' Variablen für FISTAMM

End Class
