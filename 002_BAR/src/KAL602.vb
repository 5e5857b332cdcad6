' Holds the designer-maintained part of a Windows form class: the control fields the designer
' creates, a Dispose override, and three instance fields for a DataTable, a DataRow and a string.
' Dispose releases the designer's component container first and then hands over to the inherited
' form cleanup, which frees the form and its child controls. Because the control fields are
' declared WithEvents, any method of the class can handle their events through a Handles clause
' without wiring handlers by hand.
Imports iBSGLM.GLSL
Imports combit.ListLabel27
Imports Infragistics.Win.UltraWinGrid


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KAL602
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag is True only for an explicit Dispose call, and False when the call
        ' comes from finalization, where other managed objects must not be touched. The container
        ' is also checked for Nothing, since it exists only when the designer created components
        ' that need it.
        If disposing AndAlso components IsNot Nothing Then
            ' Disposing the container releases every component that was registered in it, such as
            ' the tooltip and error-provider objects the designer usually places there.
            components.Dispose()
        End If
        ' The base call runs whether or not the container existed, so the form's window handle and
        ' child controls are still released when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, assigning a new instance to one of these fields detaches Handles-bound
    ''' handlers from the old object and attaches them to the new one. Setting a field to Nothing
    ''' therefore silences its events.
    ''' </summary>
    Friend WithEvents EP As System.Windows.Forms.ErrorProvider
    Friend WithEvents tipFTaste As System.Windows.Forms.ToolTip
    Friend WithEvents START_GE As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents F8 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents UTOOLTIP As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents DD_DV As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents mnuPGM As System.Windows.Forms.MenuStrip
    Friend WithEvents tsm_OPTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolstripPGM As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsb_CALC As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbHardCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_INFO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CB_EXL As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_VOR As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_DRD As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_PDF As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents CB_BA As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents IBSuGroupBox2 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DD_DRU As System.Windows.Forms.ComboBox
    Friend WithEvents CB_DRW As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F7 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_FUNKTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents F5 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents UPB As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents IBSuGroupBox1 As CYLARIA.ENTW.iBS.iBSuGroupBox
    Friend WithEvents CB_EFB As CYLARIA.ENTW.iBS.iBSCheckBox
    Friend WithEvents DD_NIPA As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents LB_LVMenge As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents DD_NUPA As CYLARIA.ENTW.iBS.iBSuCombo
    Friend WithEvents tsm_Meldung As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_NORM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator

#Region "Variablen Deklaration"

    'AllgemeineVariablen
    '
    '

    '!---- 05.05.2015 neue Variablen ---!
    'Variablen für KAVOR 

    'Variablen für KABPRO 

    'Variablen für KABPRZ 

    'Variablen für KABPOS

    'Variablen für KABTL

    'Variablen für KABEKT

    'Variablen für FISTAMM

    'Variablen für GLSL_UST

    'Für Druck
    '
    '
    '
    Dim dtAnzeige As DataTable
    ''' <summary>
    ''' Dim at class level makes these Private instance fields, so each open instance of the form
    ''' keeps its own table, row and string between method calls.
    ''' </summary>
    Dim drAnzeige As DataRow
    ''' <summary>
    ''' Holds Nothing until some method assigns it, so code that reads it must allow for that.
    ''' </summary>
    Dim letzte_oz As String

#End Region


End Class
