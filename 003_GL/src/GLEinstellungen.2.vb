Imports System.IO.Directory
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Partial Public Class GLEinstellungen
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Required by the Windows Form Designer

    Private NurAnzeigen As Boolean = False

    Private cnnPGMDBIBS As New OdbcConnection
    Private _PassWort As New telleRioPassWort
    Private daGLPARAM As New OdbcDataAdapter
    Private dtGLPARAM As New DataTable


    Private CLS_IBSCrypt As New iBSCrypt
    Private ELOAPITicket As String = "" 'ELO API Ticket

    Private KeineEvents As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only on an explicit Dispose; during finalization managed objects may already be gone,
        ' and the container stays Nothing when the designer added no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Always runs, so the base form frees its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
