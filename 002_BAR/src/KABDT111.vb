' Declares the form KABDT111 on the iBSForm base, with a component container, a label and a menu
' item whose events can be handled, plus a private field that holds one ODBC transaction.
Imports System
Imports VB = Microsoft.VisualBasic
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.Data
Imports System.Data.Odbc
Imports System.Xml
Imports System.Drawing.Printing

Imports System.Text
Imports System.Runtime.InteropServices

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors

Imports ENTW.TELLERIO
Imports ENTW.iBSF
Imports ENTW.IBSC
Imports ENTW.iBSFC
Imports ENTW.TELLERIO_FARBEN
Imports ENTW.TELLERIO_WORD
Imports ENTW.TELLERIO_EXCEL
Imports ENTW.TELLERIO_MATH
Imports ENTW.TELLERIO_CS


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Components added to this container are disposed together when the container itself is
    ''' disposed; until it is assigned, the field is Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Being WithEvents, the field lets methods attach to the label's events through Handles
    ''' clauses, and assigning a new label moves those handlers to it.
    ''' </summary>
    Friend WithEvents TELLERIOLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    ''' <summary>
    ''' As with the label, WithEvents binds Handles-clause handlers, such as one for Click, to
    ''' whichever menu item the field currently holds.
    ''' </summary>
    Friend WithEvents tsm_I_Beck As System.Windows.Forms.ToolStripMenuItem

    '------------------------------------------------------------------------------------------------
    '--- Gemeinsame Datendefinitionen
    '------------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------------
    '--- Deklarierung der Daten-Schnittstelle
    '------------------------------------------------------------------------------------------------

    Private transPGM As System.Data.Odbc.OdbcTransaction

    '--- Speicher für neue Texte

    '---------------------------------------------------------------------------------------
    '--- Aktueller Status
    '--- Array-Verarbeitung / Textorganisation
    '--- 05.10.2010
    '--- Räume für Steuervariablen
    '--- 29.09.2010

    '--- 23.05.2013

    '--- 16.05.2014


    '--- 07.05.2018

End Class
