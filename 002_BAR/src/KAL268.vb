' Designer part of the KAL268 form: Dispose frees the designer's component container, then
' disposes the base form, and private fields hold a DateTime, a DataTable with a DataView and a
' DataRow, and a string.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Imports BASMGT
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KAL268
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only when disposing is True and it was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in every case, so the base form always frees its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

#Region "Code generierter Fenstercode"

    Private AktDatumZeit As DateTime
    Private dtAnzeige As DataTable
    Private dvAnzeige As DataView
    Private drAnzeige As DataRow
    Private letzte_oz As String

#End Region
End Class
