' Declares the designer-managed members of the KADPP995 form, which derives from iBSForm. These
' are check boxes, group boxes, buttons, combo boxes, text editors, a grid, tool strip items and a
' file dialog, plus an ODBC transaction field. Every control field is declared WithEvents, so any
' method with a Handles clause naming one is bound to whichever instance the field currently
' holds. The imports bring ODBC data access and the Infragistics grid, report and Excel-export
' namespaces into scope for the class.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Documents.Report
Imports Infragistics.Documents.Report.Section
Imports Infragistics.Documents.Report.Table
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KADPP995
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Container the designer uses for non-visual components. Components added to it are disposed
    ''' together with it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one detaches its
    ''' Handles-clause handlers from the old instance and attaches them to the new one.
    ''' </summary>
    Friend WithEvents CB_KASTL As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_KASLON As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_KASGER As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents GB_KAVOR As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents GB_PROTO As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents B_ADPROTO As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents GB_PROJEKT As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents B_PROJEKT As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents GB_SQL As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents SELECT_B As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents B_KAVOR As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents GB_PLANER As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents B_PLANER As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents DD_USER As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents GB_MAKA As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents B_MAKA As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents DD_KA As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents KAVOR_DATEN As CYLARIA.ENTW.iBS.iBSuTextEditor
    ''' <summary>
    ''' These tool strip items are plain WinForms types, unlike the iBS controls declared around
    ''' them.
    ''' </summary>
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents SELECT_P As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GB_XR As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents B_XR As CYLARIA.ENTW.iBS.iBSButton
    ''' <summary>
    ''' This is the standard OpenFileDialog: ShowDialog returns the user's choice, and FileName
    ''' holds a selected path only when that choice is OK.
    ''' </summary>
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' SELECT_E is a standard WinForms ComboBox rather than an iBS combo like DD_USER and DD_KA, so
    ''' only the base ComboBox members are available on it.
    ''' </summary>
    Friend WithEvents SELECT_E As System.Windows.Forms.ComboBox
    Friend WithEvents SQLANZ As CYLARIA.ENTW.iBS.iBSuGrid
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton

    ' PARAMETER-Variablen

    ' CONNECTION-Variable

    ' TRANSACTION-Variable
    Dim transPGM As OdbcTransaction

    ' ADAPTER-Variablen PROGRAMM

    ' DataTable - Variable 

    ' Adapter und Datatable für Gewerke GEW

    ' Adapter und Datatable für KASMAT

    '####################################################################################
    ' PROTOKOLLDATEI
    '####################################################################################

    '####################################################################################
    ' KAVOR VARIABLEN
    '####################################################################################

    '###############################################################################################
    ' Für XR
    '###############################################################################################

End Class
