' Declares the controls of a form that derives from iBSForm, together with the ODBC transaction
' and command-builder fields the form's code works with. The controls include menu items, a
' toolbar button, a group box holding buttons and text editors, a combo box, a check box and a
' grid. Every control field is declared WithEvents, so handlers can bind to it with a Handles
' clause.
Option Explicit On

Imports CYLARIA.ENTW.iBS

Imports System
Imports iTAG_Tools
Imports ibs_tools
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.Odbc
Imports System.Math
Imports combit.ReportingX
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinToolTip
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinProgressBar
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel

Imports iBSGLModule

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABEU111
    Inherits iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, assigning another control instance to one of these fields moves every
    ''' Handles binding onto the new instance, and assigning Nothing leaves those handlers
    ''' unattached.
    ''' </summary>
    Friend WithEvents tsm_I_Valnolio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Miberen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Fenrivia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Galdavel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_Calvavel As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' This group box's button fields use two types, iBSButton and iBSuButton, so code that treats
    ''' these buttons alike cannot assume one type for all of them.
    ''' </summary>
    Friend WithEvents GB_Calvavel As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents B_Calvavel_PR_EIN As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents Calvavel_PR_EIN As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B_Calvavel_AB As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents B_Calvavel_OK As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents B_Calvavel_AD_EIN As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents Calvavel_AD_EIN As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B_Calvavel_OZ_EIN As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents Calvavel_OZ_EIN As CYLARIA.ENTW.iBS.iBSuTextEditor
    ''' <summary>
    ''' The three WS editors pair with the three EIN editors above by their PR, AD and OZ name
    ''' parts, and each EIN editor has two buttons, for example B_Calvavel_OZ_EIN and
    ''' B_Calvavel_OZ_EIN1.
    ''' </summary>
    Friend WithEvents Calvavel_OZ_WS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents Calvavel_AD_WS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents Calvavel_PR_WS As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B_Calvavel_OZ_EIN1 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_Calvavel_AD_EIN1 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_Calvavel_PR_EIN1 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ITM_B_EIN As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ITM_EIN As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel64 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ITM_AB As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents ITM_OK As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ITM_ANR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel48 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ITM_BEZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents LB_SP4 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents LB_SP1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ITM_TIN As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel49 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents H_BIETER As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents B_BIETER As CYLARIA.ENTW.iBS.iBSButton
    ''' <summary>
    ''' DD_GEW is a plain Windows Forms ComboBox, unlike the iBS controls around it, so it has only
    ''' the standard ComboBox members.
    ''' </summary>
    Friend WithEvents DD_GEW As System.Windows.Forms.ComboBox
    Friend WithEvents IBSLabel52 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel50 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel54 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents CB_ZUWACHS As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents EXANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents B_EXCEL As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_EXCEL As System.Windows.Forms.ToolStripMenuItem

#Region "Variablen"

    ''' <summary>
    ''' A transaction belongs to the connection that began it. Every command enlisted in transPGM
    ''' must use that same connection, or ODBC raises an InvalidOperationException. Work on both
    ''' connections cannot be committed or rolled back together through this one field.
    ''' </summary>
    Dim transPGM As OdbcTransaction

    ''' <summary>
    ''' An OdbcCommandBuilder serves a single data adapter and builds that adapter's update, insert
    ''' and delete commands from its select command. The select must return a key or unique column
    ''' for update and delete commands to be built. RefreshSchema is needed after the select text
    ''' changes.
    ''' </summary>
    Dim cbKABMEK As OdbcCommandBuilder

    ''' <summary>
    ''' This is a separate builder because one builder can be attached to only one adapter at a
    ''' time.
    ''' </summary>
    Dim cbKABMED As OdbcCommandBuilder


#End Region


End Class
