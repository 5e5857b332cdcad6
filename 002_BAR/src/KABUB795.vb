Imports System.Data.Odbc

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABUB795
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are only disposed when called with disposing True; on the finalizer path
        ' (False) other managed objects may already be gone and must not be touched. The variable
        ' stays Nothing if the designer added no component that needs it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form must always be disposed, even when there is nothing of its own to release,
        ' or its window handle and child controls are never freed.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TST_FIRMA As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents TSL_MONAT As System.Windows.Forms.ToolStripLabel

#Region "Globale Variablen"

    '##########################################################################
    ' Globale Variablen
    '##########################################################################
    ' Daten für PGM-Verwaltung aus Modul
    '##########################################################################

    ''' <summary>
    ''' While a transaction is pending on its connection, every command on that connection must have
    ''' this transaction assigned, or executing it raises an error.
    ''' </summary>
    Dim transPGM As OdbcTransaction

#End Region


    '##########################################################################

    '##########################################################################
    ' Kopf- und Summensätze
    '##########################################################################
    Dim StammdatenArten  As String

End Class
