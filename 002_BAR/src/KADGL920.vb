' Declares the controls of the KADGL920 form, which derives from iBS.iBSForm. The controls are
' toolbar buttons, menu items, separators, labels, text editors, buttons, a grid and a group box.
' Each is a Friend WithEvents field, so handlers elsewhere in the partial class can bind to them
' with Handles clauses, and any code in the same assembly can reach them. The DesignerGenerated
' attribute marks this part as belonging to the Windows Forms designer.
Imports System.IO.Path
Imports combit.ListLabel27
Imports System.ComponentModel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports System.Windows
Imports Infragistics.Win.UltraWinToolTip
Imports CYLARIA.ENTW
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS.Zugferd
Imports System.Net.Mail
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinEditors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class KADGL920
    Inherits iBS.iBSForm

    'Erforderlich für den Windows Form-Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new instance to one moves its Handles-bound
    ''' handlers from the old control to the new one, and assigning Nothing detaches them. Code that
    ''' swaps a control at run time therefore keeps its event wiring.
    ''' </summary>
    Friend WithEvents ToolStripSeparator7 As Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_HardCopy As Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_OPTIONEN As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As Windows.Forms.ToolStripSeparator
    Friend WithEvents LB_LIZMAX As iBS.iBSLabel
    Friend WithEvents LIZMAX As iBS.iBSuTextEditor
    Friend WithEvents ToolStripSeparator13 As Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_NORM As Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' AUANZ is the only grid field declared here, so any handler in the class that names a grid
    ''' event can only refer to this field.
    ''' </summary>
    Friend WithEvents AUANZ As iBS.iBSuGrid
    Friend WithEvents LIZAKT As iBS.iBSuTextEditor
    Friend WithEvents LB_LIZAKT As iBS.iBSLabel
    Friend WithEvents tsm_NEUDA As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator26 As Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_NORM As Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator24 As Windows.Forms.ToolStripSeparator
    Friend WithEvents B_BARSTART As iBS.iBSButton
    Friend WithEvents B_LL_DLL As iBS.iBSButton
    Friend WithEvents LL_DLL As iBS.iBSuTextEditor
    Friend WithEvents LB_LL As iBS.iBSLabel
    Friend WithEvents B_SQL_DEVELOPER As iBS.iBSButton
    Friend WithEvents SQL_DEVELOPER As iBS.iBSuTextEditor
    Friend WithEvents IBSLabel11 As iBS.iBSLabel
    Friend WithEvents IBSLabel13 As iBS.iBSLabel
    Friend WithEvents BARCODE As iBS.iBSuTextEditor
    Friend WithEvents BARCODE_PW As iBS.iBSuTextEditor
    Friend WithEvents tsm_FUNKTIONEN As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_ENDE As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As Windows.Forms.ToolStripSeparator
    Friend WithEvents B_PDF_VIEWER As iBS.iBSButton
    Friend WithEvents PDF_VIEWER As iBS.iBSuTextEditor
    Friend WithEvents LB_PDF_VIEWER As iBS.iBSLabel
    Friend WithEvents IBSLabel3 As iBS.iBSLabel
    Friend WithEvents BAUAKTE_PR As iBS.iBSuTextEditor
    Friend WithEvents IBSLabel6 As iBS.iBSLabel
    ''' <summary>
    ''' GroupBox2 is the only standard Windows Forms container field among these declarations.
    ''' </summary>
    Friend WithEvents GroupBox2 As Windows.Forms.GroupBox

End Class
