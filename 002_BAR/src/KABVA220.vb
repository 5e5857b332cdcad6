Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABVA220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only when disposing is True. On the finalizer path (False) other
        ' managed objects may already be finalized, so they are left alone. components can be
        ' Nothing when the form holds no container-owned components, hence the check.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs on both paths and after the components are released, so the base form's
        ' cleanup is never skipped.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LANG As System.Windows.Forms.RichTextBox
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator17 As Windows.Forms.ToolStripSeparator

#Region "Declarations"
   '--------------
   ''' <summary>
   ''' An OdbcTransaction belongs to one connection only, so work done through cnnPGMDBIBS and
   ''' cnnPGMKAIBS cannot be committed or rolled back together. While it is open, every command on
   ''' its connection must have it set as its Transaction.
   ''' </summary>
   Dim transPGM As OdbcTransaction            'OdbcTransaktion die für das Programm gillt

   Dim dvPOS As DataView


   ' Rechner und NotePad
   '---------------------
   '-----------------------
   Dim PR_GES_H As Decimal        'Gesamtpreis Halbfig
   Dim PR_GES_B As Decimal        'Gesamtpreis BAR
   Dim PR_GES_F As Decimal        'Gesamtpreis Fertig
   Dim PR_GES_K As Decimal        'Gesamtpreis Kooper

   '----------------------------------

#End Region


End Class
