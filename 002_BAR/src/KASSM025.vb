' Designer half of a form derived from iBSForm: it declares the form's controls and releases them
' on disposal. The controls are WithEvents fields, so handler methods elsewhere in the partial
' class can bind to their events with Handles clauses. Dispose frees the component container and
' then always hands control to the base form.
Imports iBSAppCust
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports combit.ListLabel27


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KASSM025
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GB_MA As CYLARIA.ENTW.iBS.iBSuGroupBox
    ''' <summary>
    ''' Each of these six text editors has a matching label field below, named the same with a
    ''' _label suffix.
    ''' </summary>
    Friend WithEvents ma_ist As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ma_st1 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ma_st2 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ma_st3 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ma_st4 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ma_st5 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ma_ist_label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ma_st1_label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ma_st2_label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ma_st3_label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ma_st4_label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ma_st5_label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents MA_Label As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents IBSuGroupBox1 As CYLARIA.ENTW.iBS.iBSuGroupBox
    ''' <summary>
    ''' Four check boxes, placed under IBSuGroupBox1 by name only.
    ''' </summary>
    Friend WithEvents CB_MA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_TL As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_LO As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_GE As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents IBSLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    ''' <summary>
    ''' An Infragistics tooltip manager, which shows tooltips for the controls it is given.
    ''' </summary>
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    ''' <summary>
    ''' The menu strip carries the tsm_ items, separated by the ToolStripSeparator fields.
    ''' </summary>
    Friend WithEvents mnuPGM As MenuStrip
    Friend WithEvents tsm_FUNKTIONEN As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents tsm_HILFE As ToolStripMenuItem
    Friend WithEvents tsm_INFO As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents tsm_FAVI As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents tsm_NORM As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As ToolStripSeparator
    Friend WithEvents tsb_NORM As ToolStripButton
    Friend WithEvents tsm_ENDE As ToolStripMenuItem

    'Variablen
    'Datenbankvariablen
    'Variablen für Kommunikation KASSE

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is Nothing when the designer added nothing needing a container, so the check
        ' prevents a null dereference; managed parts are released only on an explicit Dispose, not
        ' from finalization.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
