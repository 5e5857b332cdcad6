' Declares the designer-managed part of the KABSA113 form, which derives from iBSForm: its menu
' items, separators and two iBSButton controls, plus disposal of the designer component container.
' It also holds an ODBC transaction and four Decimal values, all private to the class.
#Region "Imports"
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
#End Region
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABSA113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose (disposing is True), and only if
        ' the designer created one.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, so the inherited form still releases its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive these controls' events.
    ''' </summary>
    Friend WithEvents tsm_11 As ToolStripMenuItem
    Friend WithEvents tsm_12 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents tsm_QUER As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents tsm_FAVI As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents F5 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As ToolStripMenuItem
    Friend WithEvents tsb_NORM As ToolStripButton
    Friend WithEvents F3 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents tsm_ENDE As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator15 As ToolStripSeparator

#Region "Globale Variablen"

#End Region

#Region "PGMDBIBS"
#End Region

#Region "PGMKAIBS"
    ''' <summary>
    ''' Nothing until assigned, and shared by all of the class's members.
    ''' </summary>
    Private transPGM As OdbcTransaction

#End Region

    ''' <summary>
    ''' These four Decimal fields start at zero.
    ''' </summary>
    Private PR_GES_H As Decimal
    Private PR_GES_B As Decimal
    Private PR_GES_F As Decimal
    Private PR_GES_K As Decimal

End Class
