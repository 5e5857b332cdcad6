Imports System.Data.Odbc

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KABGL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Programmvariablen für Übergabewerte

    ''' <summary>
    ''' Every command run on a connection while this transaction is open must have it set as its
    ''' Transaction, or ODBC refuses to execute it. A transaction belongs to one connection, so it
    ''' cannot cover work on both cnnPGMDBIBS and cnnPGMKAIBS.
    ''' </summary>
    Private transPGM As Odbc.OdbcTransaction

    'Datatable: Kalkulationsvorspann
    'Datatable: Fixkosten-Stammdaten
    'Datatable: Gewerke-Stammdaten
    'Datatable: Kalkulations-Projekte
    'Datatable: Kalkulations-Positions-Stammdaten
    'Datatable: Kalkulations-Positions-Stammdaten-Mengeneinheiten
    'Datatable: Original-Kalkulations-Positions-Stammdaten

    'Datatable: Kalkulations-Positions-Normdaten
    'Datatable: Kalkulations-Positions-Gewerke-Stammdaten
    'Datatable: Kalkulations-Bruttoerlöse
    'Datatable: Kalkulations-Mengenermittlung
    'Datatable: Kalkulations-Position/Kalkulationsteil
    'Datatable: Kalkulations-Ausführungspositionen
    'Datatable: Kalkulations-Obergewerke
    ''' <summary>
    ''' Same rule as for cbKABPOS: daKABGOZ needs a single-table select that returns a key column
    ''' for the generated commands to work.
    ''' </summary>
    Private cbKABGOZ As Odbc.OdbcCommandBuilder
    'Datatable: Mengenblatt
    'Datatable: Kalkulations-Positions-Aufmaßtexte
    'Datatable: Kalkulations-Positions-Angebotstexte
    'Datatable: Kalkulations-Positions-Demotexte
    'Datatable: Kalkulations-Alternativ-Positionen
    'Datatable Gewerke
    'Datatable: Protokolltabelle

    'Fehlervariable
    'akt.Kalprue-pos.
    'Variable für aktuelles Feld
    'Variable für Positionssortierung
    'Variable für Kalkulationsgruppe


    ''' <summary>
    ''' Form fields keep their value between calls and start at zero, so a total summed into them
    ''' must be set back to zero before each new run.
    ''' </summary>
    Private PR_GES_H As Decimal
    Private PR_GES_B As Decimal
    Private PR_GES_F As Decimal
    Private PR_GES_K As Decimal

    'Sperrvariable bei mehrpostionsausführung
    'Gewerk Teile
    'Oz-Anzeige Variablen
    'Datatable: Übersichten

End Class
