' Declares the fields of the form class KABIE790, which derives from iBSForm. These are a
' component container, the menu, toolbar, dialog, grid-export, progress and input controls the
' form uses, a pending ODBC transaction and an export file writer. Every control field is
' WithEvents, so handler methods in the class can attach to it with a Handles clause. The
' transaction and the writer are single fields shared by the whole class, so only one of each can
' be held at a time. Option Strict On rejects implicit narrowing conversions and late binding, and
' Option Explicit On requires every variable to be declared.
Option Strict On
Option Explicit On

Imports iBSGLModule.iBSGL
Imports System.IO.File
Imports System.IO
Imports System.Data.Odbc
Imports System.Math
Imports ClassLibrary1
Imports CYLARIA.ENTW.iBS.iBSAdressSearch
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports CYLARIA.ENTW

Imports Miracle.KausImExp

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class KABIE790
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Disposing an IContainer disposes every component added to it. Non-visual components such as
    ''' dialogs and tooltip managers have no parent control that would dispose them otherwise.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls. Assigning another control to one of
    ''' these fields moves its handlers to that control, and assigning Nothing detaches them.
    ''' </summary>
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    ''' <summary>
    ''' A ContextMenuStrip appears only after it is assigned to a control's ContextMenuStrip
    ''' property or opened with Show.
    ''' </summary>
    Friend WithEvents cmnAnzeige As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiLoeschen As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' One ErrorProvider serves every control on the form. SetError on a control puts an icon
    ''' carrying that text beside it, and the icon stays until the error is set again for that same
    ''' control.
    ''' </summary>
    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    ''' <summary>
    ''' One ToolTip instance keeps a separate text for each control passed to SetToolTip.
    ''' </summary>
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents cnm218 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cnm218_Rechner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cnm218_Editor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cnm_CUT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cnm_COPY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cnm_PASTE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmFernwartung As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFunktion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_CALC As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Writes the rows and column layout of an UltraGrid into an Excel workbook when its Export
    ''' method is given that grid.
    ''' </summary>
    Friend WithEvents UltraGridExcelExporter1 As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' FileName is meaningful only after ShowDialog returns DialogResult.OK. A cancelled dialog
    ''' leaves the value it held before.
    ''' </summary>
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' Infragistics tooltips are stored per control by this manager, apart from the texts held by
    ''' tipFTaste.
    ''' </summary>
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents tsm_OPTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_TT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_HILFE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_INFO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    ''' <summary>
    ''' SelectedPath is meaningful only after ShowDialog returns DialogResult.OK. It is a folder, so
    ''' a file name must be combined with it before writing.
    ''' </summary>
    Friend WithEvents FBD As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The bar shows Value within its Minimum to Maximum range. During a long loop on the UI thread
    ''' it repaints only when messages are pumped or the control is refreshed.
    ''' </summary>
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents GB_EIN As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents EXPORT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_EXIM As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_KASMAT As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_QUICKY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_QUICKY As System.Windows.Forms.ToolStripButton
    Friend WithEvents B_EXPORT As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GB_EX As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' As with OFD, FileName is valid only after an OK result. With OverwritePrompt set, the user
    ''' confirms before an existing file is chosen.
    ''' </summary>
    Friend WithEvents SFD As System.Windows.Forms.SaveFileDialog
    Friend WithEvents B_IMPORT As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents tsm_I_Miberen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Fenrivia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator80 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_I_Galdavel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator81 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CB_KAUSER As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents NAME_KAUSER As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents KST_FIBUCH As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents CB_FIBUCH As CYLARIA.ENTW.iBS.iBSCheckBox

    ''' <summary>
    ''' An OdbcTransaction belongs to the connection that began it, so it cannot cover writes on
    ''' both cnnPGMDBIBS and cnnPGMKAIBS. While it is pending, every command run on that connection
    ''' must have its Transaction set to it, or an InvalidOperationException is raised.
    ''' </summary>
    Dim transPGM As OdbcTransaction







    '########## FOR NEXT GLOBALS

    '################################

    ''' <summary>
    ''' StreamWriter buffers its output, so the file is complete only after Close or Dispose. That
    ''' also applies when an export stops with an error.
    ''' </summary>
    Dim sw As System.IO.StreamWriter

    '################################
    '###############################

End Class
