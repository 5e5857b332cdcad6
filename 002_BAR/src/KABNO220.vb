' Part of the form class KABNO220, derived from iBSForm, holding an ODBC transaction field and
' four decimal fields, and releasing designer components when the form is disposed.
Imports System.Data.Odbc
Imports Microsoft.Win32
Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBSSettings
Imports CYLARIA.ENTW.iBSString
Imports CYLARIA.ENTW.iBSTools
Imports CYLARIA.ENTW.iBSLogin
Imports Infragistics.Documents.Report
Imports CYLARIA.ENTW.iBSExcel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABNO220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

#Region "Programmspezifische Deklarationen und Funktionen"

#Region "Deklarationen"

#Region "Appvariablen"

    ' Application-Variable

    ' Application-Farben

    ' Datenbank-Connection

    Private transPGM As OdbcTransaction

#End Region

#Region "Formular Variable"

    ' Data Adapter

    Private PR_GES_H As Decimal
    ''' <summary>
    ''' Like PR_GES_H above, these Decimal fields start at zero until code assigns them.
    ''' </summary>
    Private PR_GES_B As Decimal
    Private PR_GES_F As Decimal
    Private PR_GES_K As Decimal
#End Region

#End Region

#End Region

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not from finalization, and the
        ' Nothing check covers a form without designer components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both cases so iBSForm can release its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
