' Part of a designer-generated form class: it releases the designer's components when the form is
' disposed and declares public string, integer and flag fields that code with access to the form
' can set and read. It also holds an ODBC transaction and a text-file writer as fields.
Imports BAR.ERFVGL.ERF
Imports BAR.KASBUCH.KAS
Imports System.ComponentModel
Imports System.Data.Odbc
Imports CR2
Imports Ionic.Zip
Imports System
Imports System.IO
Imports System.Math
Imports Microsoft.VisualBasic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class ARCHIV
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose, not from a finalizer.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form always gets the call, so it can release its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.

    Public AR_ART As String
    Public PRO_NR As String
    Public FA_NEU As Int32
    Public PR_NEU As String
    Public AR_DAT As String
    Public CB_KAL As Boolean
    Public CB_MAS As Boolean
    Public CB_AUS As Boolean
    Public CB_ADR As Boolean
    Public CB_PRO As Boolean
    Public CB_POS As Boolean
    Public Mit_FIBUCH As String

    Public MUSTER As String

    Public ADDIDENT As Integer

    Dim transPGM As OdbcTransaction


    ' Für die Textdatei

    Dim sw As StreamWriter

End Class
