' Declares a form built on iBSForm, holding its controls as WithEvents fields: labels, buttons,
' text, date, numeric, option and check editors, a tab page and menu items. It also holds private
' working state: an ODBC transaction, a print helper, a template path, a date-time value and a
' stream writer. None of these declarations carries logic. Every field is Nothing, or the default
' date, until something assigns it.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class GLSUBVERW
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region " WindowsForm-Designer generierter Code "
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region

    ''' <summary>
    ''' Each WithEvents field rewires its Handles-clause handlers whenever it is assigned. Replacing
    ''' a control instance therefore moves its event handling to the new object and detaches the old
    ''' one.
    ''' </summary>
    Friend WithEvents TELLERIOLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel7 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel8 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOButton1 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents TELLERIOButton2 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents TELLERIOLabel10 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOButton3 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents TELLERIOButton4 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents TELLERIOLabel12 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel5 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel14 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel15 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel17 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel18 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel20 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel21 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel22 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel23 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel19 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel16 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteUSER_AEND As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents TELLERIOLabel26 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents udteDAT_AEND As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents TELLERIOLabel27 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteUSER_ANL As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents TELLERIOLabel25 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents udteDAT_ANL As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents TELLERIOLabel24 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents btnArchivZuordnenSB As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents btnArchivierenSB As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents UltraTabPageControl8 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents uosFSdrucken As CYLARIA.ENTW.iBS.iBSuOptionSet
    Friend WithEvents btnFSdrucken As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents uchkFSExcel As CYLARIA.ENTW.iBS.iBSuCheckEditor
    Friend WithEvents lblBETRAG1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uneSB_BETRAG1 As CYLARIA.ENTW.iBS.iBSuNumericEditor
    ''' <summary>
    ''' These are plain WinForms ToolStripMenuItem objects rather than iBS wrappers, so their Click
    ''' events come straight from System.Windows.Forms.
    ''' </summary>
    Friend WithEvents tsmiAnzeige As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiAnzeigeInaktiv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents udteSBdruckenRZbis As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents TELLERIOLabel29 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents udteSBdruckenRZvon As CYLARIA.ENTW.iBS.iBSuDateTimeEditor
    Friend WithEvents TELLERIOLabel28 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents tsmiInitSDS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uteFS_IDENT_ARCHIV As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents lblFS_IDENT_ARCHIV As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents uteSB_IDENT_ARCHIV As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents lblSB_IDENT_ARCHIV As CYLARIA.ENTW.iBS.iBSLabel

    ''' <summary>
    ''' Holds Nothing until a transaction is begun. An OdbcTransaction stays bound to the connection
    ''' that started it, and each command meant to join it needs its Transaction property set to it.
    ''' After Commit or Rollback it cannot be reused.
    ''' </summary>
    Private transPGM As System.Data.Odbc.OdbcTransaction

    ''' <summary>
    ''' Visual Basic ignores case, so this field and its type share one name. Inside this class the
    ''' bare name resolves to this field.
    ''' </summary>
    Private telleRioDruck As telleRioDruck
    Private PfadLLVorlage As String
    ''' <summary>
    ''' Holds DateTime.MinValue until assigned, so a read before assignment must not treat that
    ''' default as a real moment.
    ''' </summary>
    Private AktDatumZeit As System.DateTime
    ''' <summary>
    ''' Keeps a file handle and buffered text until Flush, Close or Dispose runs. Text written but
    ''' never flushed can be lost if the writer is abandoned.
    ''' </summary>
    Private sw As System.IO.StreamWriter
End Class
