' Declares the control fields of a Windows Forms form derived from iBSForm, a rechnen instance
' whose events are handled through its field, and two integer fields under a subtotal heading.
' Nothing in this file creates these objects or handles their events, so each field holds Nothing
' until it is assigned.
Imports CYLARIA.ENTW.Variable.AppVariable

Imports System.Runtime.InteropServices
Imports System.Data.Odbc

Imports System.Windows.Forms
Imports System.Resources


Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KABGO115
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer


    ''' <summary>
    ''' Every control field here is Friend WithEvents, so other code in the same assembly can reach
    ''' it, and any Handles clause that names it stays bound to whatever instance the field
    ''' currently holds. Renaming a field means renaming each Handles clause and reference that uses
    ''' it.
    ''' </summary>
    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tst_SUB_ALT As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tst_SUB_NEU As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator34 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator35 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' tsb_NORM is the only ToolStripButton among these fields; the rest are menu items, tool strip
    ''' text boxes and separators.
    ''' </summary>
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_EXCEL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator36 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator37 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_KABPO113 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator77 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_INFO_I As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator78 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The order in which these menu items and separators are declared does not decide their order
    ''' on screen; that comes from the order in which they are added to a strip's item collection.
    ''' </summary>
    Friend WithEvents tsm_I_Valnolio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator79 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_I_Miberen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Fenrivia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator80 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_I_Galdavel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator81 As System.Windows.Forms.ToolStripSeparator

    ' Variablendeklarationen





    'UEBERTRAGUNG BIETERPREISLISTE

    ''' <summary>
    ''' Handlers declared with Handles rechner1 follow the instance in this field. After a new
    ''' instance is assigned, events raised by the old one are no longer received, and with Nothing
    ''' none are received at all.
    ''' </summary>
    Private WithEvents rechner1 As rechnen
    'SPALTENBREITEN
    '-----------------------------------------------------------
    ' MIMA
    '-----------------------------------------------------------
    '------------------------------------------------------------
    ' zur Speicherung der Bieterdaten
    '------------------------------------------------------------

    '----------------------------------------------------------------------------------------------------------------------------------------------------------
    'Aktuellen Epreis

    '----------------------------------------------------------------------------------------------------------------------------------------------------------
    'Biamin-Biamax zu Position

    '----------------------------------------------------------------------------------------------------------------------------------------------------------
    'subtotal berechnung
    Private sub_da As Integer
    ''' <summary>
    ''' sub_da and sub_neu are Integer fields, so both start at 0 when the form is constructed. They
    ''' keep their values for the life of the form instance rather than being reset on each call.
    ''' </summary>
    Private sub_neu As Integer

    '------------------------------------------------------------------------------------------------------------------------------
    'Variable zum Löschen des Leistungstextes

End Class
