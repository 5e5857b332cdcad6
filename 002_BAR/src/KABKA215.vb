' Declares the controls and data-access fields of a form derived from the iBS base form, as the
' designer half of a partial class. The controls are WithEvents fields, so handlers in the class
' can bind to them with Handles clauses. The ODBC fields hold one transaction, a data view and
' several command builders shared by the class.
Imports CYLARIA.ENTW.iBS

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABKA215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only a managed dispose releases the component container; the container stays Nothing
        ' when the form has no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's dispose runs in both cases, after the container is released.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SUEIN As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GB_QP As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents GB_ZP As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents F11 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents GB_PR As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents F3 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F12 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_REF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_ZEP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator

    ''' <summary>
    ''' As a class-level field, one transaction can be shared across methods instead of living
    ''' inside a single call.
    ''' </summary>
    Private transPGM As System.Data.Odbc.OdbcTransaction
    Private dvKABPRO As DataView
    ''' <summary>
    ''' An OdbcCommandBuilder generates insert, update and delete commands for the data adapter it
    ''' is attached to.
    ''' </summary>
    Private cbKABPOS As Odbc.OdbcCommandBuilder
    Private cbOKABPOS As Odbc.OdbcCommandBuilder
    Private cbKABTL As Odbc.OdbcCommandBuilder
    Private cbKABEKT As Odbc.OdbcCommandBuilder
    Private cbKABKOA As Odbc.OdbcCommandBuilder

    ''' <summary>
    ''' Decimal holds base-ten fractions such as 0.1 exactly, whereas Double would store only an
    ''' approximation.
    ''' </summary>
    Private PR_GES_H As Decimal
    Private PR_GES_B As Decimal
    Private PR_GES_F As Decimal
    Private PR_GES_K As Decimal

End Class
