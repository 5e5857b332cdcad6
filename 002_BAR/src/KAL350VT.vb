' Designer-side part of a form class that declares an exit menu item, a separator and a public
' name field, and releases the designer container when the form is disposed.
Imports iBSWindowsControls2
Imports BAR.GVAR
Imports CYLARIA.ENTW.iBSGLModule
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinCombo
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Documents
Imports Infragistics
Imports Aloaha_ZUGFeRD
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders
Imports System.Data.SqlClient
Imports Ionic.Zip

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KAL350VT
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tsm_ENDE As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator

    Public Programmname As String

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The null check covers a form whose container was never created, and the container is
        ' released only when disposing is True, not from the finalizer path.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs last, after this class has released its own container.
        MyBase.Dispose(disposing)
    End Sub

End Class
