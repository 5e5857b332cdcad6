Option Explicit On
Imports CYLARIA.ENTW
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tsm_Galdavel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BRINOTIA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Valnolio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Miberen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Fenrivia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Galdavel As System.Windows.Forms.ToolStripMenuItem

    'GLADPOST

    'GLME

    'GLZB
    ''' <summary>
    ''' A DataView filters and sorts the rows of its table without copying them, and edits made
    ''' through the view change the table. If dtGLZB is replaced by a new DataTable, the view keeps
    ''' showing the old table until its Table is reassigned.
    ''' </summary>
    Private dvGLZB As System.Data.DataView

    'GLSL_UST
    Private dvGLSL_UST As System.Data.DataView


    'FIPERS
    Private dvFIPERS As System.Data.DataView
    'FIPERS1

    'FIPER1

    'FISACH
    Private dvFISACH As System.Data.DataView

    'FISTAMM
    'FISTAM1
    'fibuch

    'User

    'GLFIRMA

    'BBKSTK
    Private dvBBKSTK As System.Data.DataView
    'FIGEW
    Private dvFIGEW As System.Data.DataView

    'KAVOR
    'KAUSERZ
    'KASBKR

    'KASFIT

    'KASKAT
    Private dvKASKAT As System.Data.DataView

    'KASMAT
    Private dvKASMAT As System.Data.DataView

    'KASTEX

    'KABRKO
    Private dvKABRKO As System.Data.DataView

    'KABRDA
    'KABPRO
    Private dvKABPRO As System.Data.DataView
    'KABPRA

    'KABPOS
    Private dvKABPOS As System.Data.DataView

    'KABPRZ

    'GEART
    Private dvGEART As System.Data.DataView

    'RECHNUNGEN AKTUALISIEREN

    'neu für klick bei backenter
    'MERKER UM F5 F6 DIFF ZU UNTERSCHEIDEN



    ''' <summary>
    ''' A Date field cannot be Nothing; it starts at Date.MinValue. In VB the test zdatum = Nothing
    ''' is True exactly while it still holds that value.
    ''' </summary>
    Private zdatum As Date
    ''' <summary>
    ''' The writer buffers its output. Text reaches the file only on Flush, Close or Dispose, and
    ''' the file stays open until the writer is closed.
    ''' </summary>
    Private sw As System.IO.StreamWriter

    'FÜR RUEKBUCHUNG ÜBERNAHM RSUMME FÜR WEITER KALKULATION
    ''' <summary>
    ''' Like zdatum, this starts at Date.MinValue and not at a null value.
    ''' </summary>
    Private zdat_org As System.DateTime

    ''' <summary>
    ''' This holds Color.Empty until assigned. Assigning Color.Empty to a control's BackColor makes
    ''' the control take its parent's colour.
    ''' </summary>
    Private CNormal As Color

End Class
