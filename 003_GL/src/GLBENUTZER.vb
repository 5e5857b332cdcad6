' Declares the controls and form-level state of the GLBENUTZER form, a partial class deriving from
' iBSForm. The controls include address fields, a tab control with its pages, contact fields, a
' validity date range and a system-user field. They also include SMTP and ELO settings in group
' boxes, several check options, and a context menu with expand, collapse and user copy and assign
' items. Each control is declared WithEvents, so handlers anywhere in the partial class can attach
' through Handles clauses, and assigning a new instance to a field moves those handlers to it. The
' transaction, view and date fields hold state shared between the form's methods.
Option Explicit On

Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.Misc
Imports CYLARIA.ENTW.iBS
Imports System.Windows.Forms
Imports combit.ListLabel27
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Documents.Excel
Imports System.Data.Odbc
Imports System.DirectoryServices.AccountManagement
Imports Newtonsoft.Json 'verwiesen auf: C:\Program Files\nuget \newtonsoft.json\nnn\lib\net45\Newtonsoft.Json.dll
Imports System.Web

Partial Public Class GLBENUTZER
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.

    Friend WithEvents uteAdressePLZ_STR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents uteAdresseORT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteAdresseSTR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteAdresseNAME1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    ''' <summary>
    ''' The shared controls page shows its controls on every tab of utcPGM, while each
    ''' UltraTabPageControl holds the controls of one tab only.
    ''' </summary>
    Friend WithEvents utcPGM As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl10 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl11 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents uteBearbeiterEmail As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel19 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteBearbeiter As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel20 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteBearbeiterFax As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel21 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteBearbeiterTelefon As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel22 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uchkIst_Pruefer As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents IBSLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents udteGUELTIG_BIS As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents IBSLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents udteGUELTIG_VON As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents uteSystemBenutzer As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents lblSystemBenutzer As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents UltraTabPageControl12 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grpSMTP As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The SMTP editors and their labels and group box use the plain Infragistics and Windows Forms
    ''' types, not the iBS control types used elsewhere on this form.
    ''' </summary>
    Friend WithEvents uteSMTP_Benutzer As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblSMTPPasswort As System.Windows.Forms.Label
    Friend WithEvents uteSMTP_Passwort As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblSMTPBenutzer As System.Windows.Forms.Label
    Friend WithEvents grpELO As System.Windows.Forms.GroupBox
    Friend WithEvents uteELO_RunAs As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel10 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents UltraTabPageControl13 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents IBSLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' The menu items below are separate WithEvents fields, so each item's Click can be handled by
    ''' name; which control shows this menu and how the items nest are not fixed by these
    ''' declarations.
    ''' </summary>
    Friend WithEvents cmnuZuordnungen As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiEXPAND As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCOLLAPSE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiBenutzer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiBenutzerKopieren As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uchkELO_KeineMeldung As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents tsmiBenutzerZuordnen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UltraTabPageControl14 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents uchkKeineAdressenVerwalten As CYLARIA.ENTW.iBS.iBSuCheckEditor

    'UI-Variable
    Private transPGM As OdbcTransaction
    ''' <summary>
    ''' Both transPGM and dvHIUSER start as Nothing until assigned, so any method using them must
    ''' run after the code that opens the transaction or builds the view; held at form level, the
    ''' transaction can span several method calls and stays open until it is committed or rolled
    ''' back.
    ''' </summary>
    Private dvHIUSER As DataView

    'Optimize

    'DRUCKEN-Variable
    ''' <summary>
    ''' An unassigned DateTime field holds DateTime.MinValue, not the current time.
    ''' </summary>
    Private AktDatumZeit As DateTime

End Class
