' Declares the designer-generated fields of a form derived from iBSForm: printer and selection
' combos, two grids, toolbar buttons and menu items, a mail text editor, file and folder dialogs,
' an ODBC transaction field and three path strings. The combit.Reporting import brings the
' reporting library's types into scope for this class.
Imports combit
Imports combit.Reporting


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KABAN111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because this field is declared WithEvents, any method with a Handles clause on it is
    ''' attached when the field is assigned and detached when it is reassigned or set to Nothing.
    ''' </summary>
    Friend WithEvents BA_ANZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_Drucker As CYLARIA.ENTW.iBS.iBSLabel
    ''' <summary>
    ''' DD_DRU is a plain WinForms ComboBox, while DD_DADI is an iBSuCombo, so code that reads or
    ''' fills both must use each type's own members.
    ''' </summary>
    Friend WithEvents DD_DRU As System.Windows.Forms.ComboBox
    Friend WithEvents tsm_WB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AG_INFO As System.Windows.Forms.TextBox
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents AGANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents B_BA_ANZ As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_GLADRESSEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DD_DADI As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents tsm_AG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WBANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ts_PGM As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_DRUCKEN As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_CALC As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsb_EDITOR As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Despite the tsm prefix used by the menu items above, tsm_TX is declared as a
    ''' ToolStripButton, so its handlers must use the ToolStripButton event signatures.
    ''' </summary>
    Friend WithEvents tsm_TX As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_AG As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_WB As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tstb_NUMMER As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tscb_DADI As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents B_EM As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents CB_EM As CYLARIA.ENTW.iBS.iBSCheckBox
    ''' <summary>
    ''' OFD selects files and FBD selects folders, and the selected path from either is only
    ''' meaningful after ShowDialog has returned DialogResult.OK.
    ''' </summary>
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MAIL As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B_OUT As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents FBD As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents F10 As CYLARIA.ENTW.iBS.iBSButton

    'Variablen	für	UP und DB-Verbindungen

    '''''Abfrage
    Private transPGM As System.Data.Odbc.OdbcTransaction


    ' Variablen in denen sich die LL-Druckziele merken

    ''' <summary>
    ''' The path fields also start as Nothing, so any code that builds a file or mail attachment
    ''' path from them must run after they have been set.
    ''' </summary>
    Private PfadnameMail As String
    Private PfadnameAnhang As String
    Private Pfadname As String


    ''Merker AG-Adresse

End Class
