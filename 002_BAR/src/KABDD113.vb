' Designer half of the KABDD113 form, holding its component cleanup and the ODBC transaction and
' command-builder fields it keeps.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS.Debug
Imports CYLARIA.ENTW.iBS


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABDD113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on explicit disposal, not when called from finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's cleanup runs in both cases.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' An ODBC command must have this transaction assigned before it runs inside it.
    ''' </summary>
    Dim transPGM As OdbcTransaction

    ''' <summary>
    ''' A command builder derives insert, update and delete commands from its adapter's single-table
    ''' select.
    ''' </summary>
    Dim cbKABPOS As OdbcCommandBuilder

    Dim cbOKABPOS As OdbcCommandBuilder

    Dim cbKABPON As OdbcCommandBuilder

    Dim cbKABPOT As OdbcCommandBuilder

    Dim cbKABPOV As OdbcCommandBuilder

    Dim cbKABTL As OdbcCommandBuilder

    Dim cbKABEKT As OdbcCommandBuilder

    Dim cbKABMEK As OdbcCommandBuilder

    Dim cbKABMED As OdbcCommandBuilder

    Dim cbKABME4 As OdbcCommandBuilder

    Dim cbKABKTM As OdbcCommandBuilder

    Dim cbKABGOZ As OdbcCommandBuilder



End Class
