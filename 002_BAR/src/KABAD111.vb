Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinToolTip

Imports Microsoft.Win32

Imports System.Data.Odbc
Imports System.Math

Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.Controls
#Region "Partial Class"
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class KABAD111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Designer-Definitionen"
    'Das ist hier alles, was im 'Designer' kreiert wird

    Private components As System.ComponentModel.IContainer

    Friend WithEvents IBSuGroupBox3 As iBSuGroupBox
    Friend WithEvents B_GM As iBSButton
    Friend WithEvents B_KST As iBSButton
    Friend WithEvents tstb_PW As ToolStripTextBox
    Friend WithEvents tstb_SE As ToolStripTextBox
    Friend WithEvents tstb_BN As ToolStripTextBox
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents B_XRechnung As iBSButton
    Friend WithEvents tsm_KABXR111 As ToolStripMenuItem
    Friend WithEvents BLANZ As iBSuGrid
    Friend WithEvents tstb_FileZilla As ToolStripTextBox
    Friend WithEvents B_BEBU As iBSButton
#End Region

    'hier sind die Odbc-Verbindungen
    ''' <summary>
    ''' An OdbcTransaction belongs to exactly one connection, so it can never cover writes through
    ''' both cnnPGMDBIBS and cnnPGMKAIBS. While it is pending, every command run on its connection
    ''' must have its Transaction property set to it, otherwise ODBC raises an
    ''' InvalidOperationException. After Commit or Rollback the object cannot be used again; a new
    ''' transaction has to be begun.
    ''' </summary>
    Private transPGM As Odbc.OdbcTransaction


    ''' <summary>
    ''' A DataView stays bound to the DataTable instance it was built on. If dtFIPERS is replaced by
    ''' a new table, this view has to be rebuilt, or it keeps showing the old rows. Filter and sort
    ''' set on the view do not change the table.
    ''' </summary>
    Private dvFIPERS As System.Data.DataView

    ''' <summary>
    ''' Bound to the current dtFISACH instance, as with dvFIPERS.
    ''' </summary>
    Private dvFISACH As System.Data.DataView

    ''' <summary>
    ''' Bound to the current dtBBKSTK instance, as with dvFIPERS.
    ''' </summary>
    Private dvBBKSTK As System.Data.DataView




End Class
#End Region
