Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABKO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Private Me_Text As String    'Programmaufruf-Titel zur Formular-Anzeige

    Private AppVar As AppVariable      'Applikationsvariable
    Private AppFarbe As AppFarben      'Applikationsvariable

    ''' <summary>
    ''' These are two separate connections. A transaction begun on one of them cannot include
    ''' commands that run on the other.
    ''' </summary>
    Private cnnPGMDBIBS As New System.Data.Odbc.OdbcConnection    'Datenbank-Connection
    Private cnnPGMKAIBS As New System.Data.Odbc.OdbcConnection    'Datenbank-Connection

    ''' <summary>
    ''' An OdbcTransaction belongs to the connection it was begun on. Every command that should be
    ''' part of it must have this transaction assigned, and after Commit or Rollback it cannot be
    ''' used again, so a new one is needed for the next unit of work.
    ''' </summary>
    Private transPGM As Odbc.OdbcTransaction

    ''' <summary>
    ''' No command builder is declared for the adapters of KAVOR, KASFIT, KABPRO, KABPRO_ALLE,
    ''' KABPO1 and KABPOS_Z. Calling Update on one of them with changed rows fails unless matching
    ''' commands have been assigned to it.
    ''' </summary>
    Private daKAVOR As New System.Data.Odbc.OdbcDataAdapter        'Dataadapter für KAVOR
    Private dtKAVOR As New System.Data.DataTable                   'Aufwands-Positionsköpfe
    Private daKASFIT As System.Data.Odbc.OdbcDataAdapter       'Dataadapter für KASFIT
    Private dtKASFIT As System.Data.DataTable
    Private daKABPRO As New System.Data.Odbc.OdbcDataAdapter       'Dataadapter für KABPRO
    Private dtKABPRO As New System.Data.DataTable                  'Kostenansätze mit JOIN zu AKBPRO
    Private daKABPRO_ALLE As New System.Data.Odbc.OdbcDataAdapter
    Private dtKABPRO_ALLE As System.Data.DataTable
    Private daKABPOS As New System.Data.Odbc.OdbcDataAdapter       'Dataadapter für KABPOS
    Private dtKABPOS As System.Data.DataTable                  'Kostenansätze-Positionen (Bedarf) - Aufwandspositionen (KALKULATION)
    ''' <summary>
    ''' A command builder creates the INSERT, UPDATE and DELETE statements from its adapter's SELECT
    ''' when Update runs. That SELECT must return a primary key or unique column, or no UPDATE or
    ''' DELETE can be generated. If the SELECT text changes after the statements were built,
    ''' RefreshSchema must be called.
    ''' </summary>
    Private cbKABPOS As System.Data.Odbc.OdbcCommandBuilder

    Private daKABPO1 As New System.Data.Odbc.OdbcDataAdapter       'Dataadapter für KABPOS
    Private dtKABPO1 As System.Data.DataTable                  'Kostenansätze-Positionen (Bedarf) KALKULATION

    Private daOKABPOS As New System.Data.Odbc.OdbcDataAdapter      'Dataadapter für KABPOS
    ''' <summary>
    ''' This table is read from KABPOS, as is dtKABPOS, but each has its own adapter and builder.
    ''' Changes written through one are not seen in the other until that table is loaded again.
    ''' </summary>
    Private dtOKABPOS As System.Data.DataTable                 'Kostenansätze-Positionen Ordungszahlen
    Private cbOKABPOS As System.Data.Odbc.OdbcCommandBuilder

    Private daKABPON As New System.Data.Odbc.OdbcDataAdapter       'Dataadapter für KABPON
    Private dtKABPON As System.Data.DataTable                  'Kostenansätze Positionen Titel
    Private cbKABPON As System.Data.Odbc.OdbcCommandBuilder

    Private daKABPOT As New System.Data.Odbc.OdbcDataAdapter       'Dataadapter für KABPOT
    Private dtKABPOT As System.Data.DataTable                  'Kostenansätze-Positionen (Bedarf)
    Private cbKABPOT As System.Data.Odbc.OdbcCommandBuilder

    Private daKABPOV As New System.Data.Odbc.OdbcDataAdapter       'Dataadapter für KABPOV
    Private dtKABPOV As System.Data.DataTable                  'Kostenansätze-Positionen (Beschreibung)
    Private cbKABPOV As System.Data.Odbc.OdbcCommandBuilder

    Private daKABTL As New System.Data.Odbc.OdbcDataAdapter        'Dataadapter für KABTL
    Private dtKABTL As System.Data.DataTable                   'Teileliste zur KABPOS
    Private cbKABTL As System.Data.Odbc.OdbcCommandBuilder

    Private daKABEKT As New System.Data.Odbc.OdbcDataAdapter       'Dataadapter für KABEKT (mit Join zu KABGRU und KAGRTK)
    Private dtKABEKT As System.Data.DataTable                  'EKT der aktuellen KALKZHL
    Private cbKABEKT As System.Data.Odbc.OdbcCommandBuilder

    Private daKABMEK As New System.Data.Odbc.OdbcDataAdapter       'Dataadapter für KABMEK (mit Join zu KAGRMK)
    Private dtKABMEK As System.Data.DataTable                  'EKT der aktuellen KALKZHL
    Private cbKABMEK As System.Data.Odbc.OdbcCommandBuilder

    Private daKABMED As New System.Data.Odbc.OdbcDataAdapter       'Dataadapter für KABMED
    Private dtKABMED As System.Data.DataTable                  'Materialpositionen
    Private cbKABMED As System.Data.Odbc.OdbcCommandBuilder

    Private daKABME4 As New System.Data.Odbc.OdbcDataAdapter       'Dataadapter für KABME4
    Private dtKABME4 As System.Data.DataTable                  'Stäbe
    Private cbKABME4 As System.Data.Odbc.OdbcCommandBuilder

    Private daKABKTM As New System.Data.Odbc.OdbcDataAdapter       'Dataadapter für KABKTM
    Private dtKABKTM As System.Data.DataTable                  'Kostenträgermaterial
    Private cbKABKTM As System.Data.Odbc.OdbcCommandBuilder

    Private daKABGOZ As New System.Data.Odbc.OdbcDataAdapter       'Dataadapter für KABGOZ
    Private dtKABGOZ As System.Data.DataTable
    Private cbKABGOZ As System.Data.Odbc.OdbcCommandBuilder

    Private daKABPOS_Z As New System.Data.Odbc.OdbcDataAdapter     'Dataadapter für KABPOS
    Private dtKABPOS_Z As System.Data.DataTable                'Kostenansätze-Positionen (Bedarf)

    Private dtKABKOA As System.Data.DataTable                  'Kostenansätze zur Auswahl Kalkulationsköpfe
    Private cbKABKOA As System.Data.Odbc.OdbcCommandBuilder

    Private dtKABPOA As System.Data.DataTable                  'Angebotspositionen-Grundstamm
    Private cbKABPOA As System.Data.Odbc.OdbcCommandBuilder

    Private NNKABPOA As Integer

    Private dtPROTO As System.Data.DataTable                    'Tabelle für Protokolleinträge KABMED pro Position und in Merker
    ''' <summary>
    ''' A row made with NewRow does not belong to the table until it is added to Rows. Until then it
    ''' is not counted or shown with the table's rows.
    ''' </summary>
    Private drPROTO As System.Data.DataRow

    Private AKPR As String                                      'Aufwandsklassen-Praefix für TYP 9
    Private MEMA As String                                      'mehrbändiges Defaultmaterial vorhanden

    Private letztesFeld As Boolean                              'kennzeichnet, daß letztes Feld erreicht

    Private P_TRE As Boolean                                    'kennzeichnet, daß ein Positionstreffer im KABPON vorhanden ist,
    'da sonst ein Neuanlegen in KABPOS verhindert wird

    Private StartMerker As Boolean

    Private ebene As Integer                                    'KALKEBENE
    Private nicht_da_oz As Boolean
    Private nicht_da_no As Boolean

    Private AKT_FELD As String                                  'aktuelles Eingabefeld im Grid

    Private P_SORT As String                                    'Spaltenvariable sortiert

    Private ka_gruppe As String                                 'Kalkulationsgruppe

    ''' <summary>
    ''' These totals are Decimal, so prices add up without binary rounding. They start at 0 until
    ''' assigned.
    ''' </summary>
    Private PR_GES_H As Decimal                                 'Nulleingabe Plausi Gesamtpreis KABPORA nach Speichern
    Private PR_GES_B As Decimal                                 'Nulleingabe Plausi Gesamtpreis KABPORB nach Speichern
    Private PR_GES_F As Decimal                                 'Nulleingabe Plausi Gesamtpreis KABPORF nach Speichern
    Private PR_GES_K As Decimal                                 'Nulleingabe Plausi Gesamtpreis KABPORK nach Speichern

    Private nichts_machen As Boolean                            'Flag zur Kontrolle gedrehter Spalten

    Private HITS As Integer                                     'Anzahl an Treffer einer Suche (AKST, STLI, AKLI  etc.)

    Private X_POS As Integer
    Private Y_POS As Integer

    Private ZProjekt As String
    Private QProjekt As String

    ''' <summary>
    ''' The ordinal levels are held as Integer, so leading zeros cannot be stored. Any fixed-width
    ''' ordinal text has to be padded again when it is built from these values.
    ''' </summary>
    Private z_ozst5 As Integer
    Private z_ozst4 As Integer
    Private z_ozst3 As Integer
    Private z_ozst2 As Integer
    Private z_ozst1 As Integer
    Private z_ozpos As Integer
    Private z_ozind As Integer

    ''' <summary>
    ''' Both counters start at 0 whenever the form is created.
    ''' </summary>
    Private zianz_zh As Integer
    Private anz_ziel As Integer

    ''' <summary>
    ''' Each font and size has its own flag, and all eight start as False. The declarations do not
    ''' stop several flags from being True at the same time, so any rule that only one may be set
    ''' has to be kept wherever they are assigned.
    ''' </summary>
    Private RTF_ARIAL_09 As Boolean
    Private RTF_ARIAL_10 As Boolean
    Private RTF_ARIAL_11 As Boolean
    Private RTF_ARIAL_12 As Boolean

    Private RTF_COURIER_09 As Boolean
    Private RTF_COURIER_10 As Boolean
    Private RTF_COURIER_11 As Boolean
    Private RTF_COURIER_12 As Boolean

End Class
