' Declares the designer-managed half of the KABPF220 form, a partial class deriving from the
' iBSForm base, with the menu, toolbar, button and grid-export controls it exposes as WithEvents
' fields. Dispose releases the designer's component container before handing off to the base form.
' A form-level ODBC transaction field and four Decimal fields hold state for the life of each form
' instance, starting as Nothing and zero.
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Printing
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel

Imports System.Drawing.Printing

Imports System.Data.Odbc
Imports System.ComponentModel


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABPF220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag is True only on an explicit Dispose call, so the component container
        ' is released then and not from the finalizer path; the field stays Nothing when no
        ' designer component needed a container, which the null check covers.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so iBSForm can release its own resources even when the
        ' container step was skipped.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers attach through Handles clauses, and Friend access lets code
    ''' elsewhere in the assembly reach these controls directly.
    ''' </summary>
    Friend WithEvents tsm_HILFE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_INFO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EXART As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EXART_EXCEL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_EXART_PDF As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The Infragistics document exporter writes UltraGrid contents out as a document, and is held
    ''' as a WithEvents field so its export events can be handled.
    ''' </summary>
    Friend WithEvents UltraGridDocumentExporter As Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter
    Friend WithEvents tsm_SW As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_GRAD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_08 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_09 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_QUER As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F5 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_DRUCKEN As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator

#Region "Datadeklarationen"
    ''' <summary>
    ''' As a form field, the transaction outlives any single method call and is Nothing until it is
    ''' assigned.
    ''' </summary>
    Dim transPGM As OdbcTransaction


#End Region

#Region "Variable"

    ''' <summary>
    ''' These Decimal fields start at zero and keep their values between calls on the same form
    ''' instance, so they are not reset unless assigned again.
    ''' </summary>
    Dim PR_GES_H As Decimal
    Dim PR_GES_B As Decimal
    Dim PR_GES_F As Decimal
    Dim PR_GES_K As Decimal

#End Region

End Class
