' Holds the designer-side part of a form derived from iBSForm: cleanup of the designer's component
' container, plus the fields the form shares across its methods. These fields are two ODBC
' connections, one transaction, several ODBC adapter and table pairs, and assorted flags, counters
' and positions.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports Ionic
Imports System.Globalization.CultureInfo
Imports Infragistics.Win.UltraWinGrid.ExcelExport

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class KABAR700
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only during an explicit dispose and only if it was ever
        ' created, since components may be Nothing.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs whether or not disposing is True, so the base form always gets to release its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Private Me_Text As String


    Private AppVar As AppVariable
    Private AppFarbe As AppFarben

    Private cnnPGMDBIBS As OdbcConnection
    Private cnnPGMKAIBS As OdbcConnection

    ''' <summary>
    ''' One field, so the form can refer to only one open transaction at a time.
    ''' </summary>
    Private transPGM As OdbcTransaction

    Private daKAVOR As OdbcDataAdapter
    Private dtKAVOR As DataTable

    Private daGLSL_UST As OdbcDataAdapter
    Private dtGLSL_UST As DataTable

    Private daKASFIT As OdbcDataAdapter
    Private dtKASFIT As DataTable

    Private daKABPRO As OdbcDataAdapter
    Private dtKABPRO As DataTable
    ''' <summary>
    ''' Only KABPRO, KABPOS and OKABPOS have command builders, so only their adapters get generated
    ''' insert, update and delete commands.
    ''' </summary>
    Private cbKABPRO As OdbcCommandBuilder

    Private daKABPOS As OdbcDataAdapter
    Private dtKABPOS As DataTable
    Private cbKABPOS As OdbcCommandBuilder

    Private daOKABPOS As OdbcDataAdapter
    Private dtOKABPOS As DataTable
    Private cbOKABPOS As OdbcCommandBuilder

    Private dtPROTO As DataTable
    Private drPROTO As DataRow
    Private AnzahlHinweise As Integer
    Private letztesFeld As Boolean
    Private P_TRE As Boolean
    Private StartMerker As Boolean
    Private ebene As Integer
    Private nicht_da_pr As Boolean
    Private AKT_FELD As String
    Private P_SORT As String
    Private loe_projekt As String

    Private nichts_machen As Boolean

    Private HITS As Integer
    Private hits_ba As Integer
    Private ADNR As Integer

    Private X_POS As Integer      ' X-Position für InputBoxen
    Private Y_POS As Integer      ' Y-Position für InputBoxen


    Private BAUAKTE_PROJEKT As String

    ''' <summary>
    ''' Like KAVOR, GLSL_UST and KASFIT, this adapter has no command builder.
    ''' </summary>
    Private daKABPRZ As OdbcDataAdapter

    Private dtKABPRZ As DataTable

End Class
