' Designer-generated part of the KABPE111 form that declares its controls as WithEvents fields and
' releases the designer's component container when the form is disposed. Handlers can bind to
' these controls' events with Handles clauses.
Imports System.ComponentModel
Imports System.Resources.ResXResourceReader
Imports iBSGLModule.ZE_iBSGL

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KABPE111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when no non-visual components were added, so the check guards
        ' the call. disposing is False on the finalizer path, where managed objects must not be
        ' touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, so the form's window and child controls are still
        ' released when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents makes each control reachable within the assembly. Assigning a new instance
    ''' to a field moves its Handles bindings to that instance.
    ''' </summary>
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PA11 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents PA12 As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel12 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents PA13_XML As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents PA13_BAR As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents IBSLabel14 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents IBSLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents B_AUFAB As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents IBSButton1 As CYLARIA.ENTW.iBS.iBSButton
    Friend WithEvents PA14_XML As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents PA14_BAR As CYLARIA.ENTW.iBS.iBSuTextEditor

    '-- Projektsteuerung (Formular)

    '-- Für allgemeine Funktionen

    '-- Farben

    '-- Datenbankumgebung Pgm-Datenbank

    '-- DB-Umgebung (Kassen)

    '-- Entscheidungsdatenbankzugriff

End Class
