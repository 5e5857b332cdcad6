' Declares the controls of a Windows Forms form derived from iBSForm, and the state its methods
' share across calls: one ODBC transaction, three ODBC command builders, REF_ fields in integer
' and string groups, and five Decimal values. None of these fields is given a value in this part
' of the class, so each holds its type's default until something assigns it.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABEX215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so that a method of this class can take this control's events through a
    ''' Handles clause, as the other WithEvents fields below also allow.
    ''' </summary>
    Friend WithEvents tscb_POLI As ToolStripComboBox
    Friend WithEvents ToolStripSeparator94 As ToolStripSeparator
    Friend WithEvents tsm_ENDE As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator102 As ToolStripSeparator
    Friend WithEvents tsm_INFO_I As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator103 As ToolStripSeparator
    Friend WithEvents tsm_I_Valnolio As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator104 As ToolStripSeparator
    Friend WithEvents tsm_I_Miberen As ToolStripMenuItem
    Friend WithEvents tsm_I_Fenrivia As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator105 As ToolStripSeparator
    Friend WithEvents tsm_I_Galdavel As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator106 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator25 As ToolStripSeparator
    Friend WithEvents SPLITTER_LTN As SplitContainer
    Friend WithEvents NOTIZ As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents GB_LTNO As CYLARIA.ENTW.iBS.iBSuGroupBox

    ' Globale DB-Variablen
    '****************INIFILE******************************

    ' Programm Spezifische Variablen
    '*******************************************************

    Private transPGM As System.Data.Odbc.OdbcTransaction

    ''' <summary>
    ''' An OdbcCommandBuilder produces insert, update and delete commands from the select command of
    ''' the data adapter it is given, so each builder here depends on an adapter being set up first.
    ''' </summary>
    Private cbKABTL As System.Data.Odbc.OdbcCommandBuilder

    Private cbKABEKT As System.Data.Odbc.OdbcCommandBuilder

    Private cbKABPOV As System.Data.Odbc.OdbcCommandBuilder

    '********************************************************
    ''' <summary>
    ''' The integer fields start at 0 until assigned, so 0 cannot be told apart from a value that
    ''' was never set.
    ''' </summary>
    Private REF_OZST5 As Integer
    Private REF_OZST4 As Integer
    Private REF_OZST3 As Integer
    Private REF_OZST2 As Integer
    Private REF_OZST1 As Integer
    Private REF_OZPOS As Integer
    Private REF_OZIND As Integer
    ''' <summary>
    ''' These string fields start as Nothing, not an empty string, until they are assigned.
    ''' </summary>
    Private REF_DROZ As String
    Private REF_SAUS As String
    Private REF_SSTU As String
    Private REF_ST5 As String
    Private REF_ST4 As String
    Private REF_ST3 As String
    Private REF_ST2 As String
    Private REF_ST1 As String
    Private REF_POS As String
    Private REF_IND As String

    ''' <summary>
    ''' These Decimal fields also start at zero until they are assigned.
    ''' </summary>
    Private TL_KOX_G As Decimal
    Private PR_GES_H As Decimal
    Private PR_GES_B As Decimal
    Private PR_GES_F As Decimal
    Private PR_GES_K As Decimal

End Class
