' Declares the fields of a form class derived from iBSForm, with no methods: references to related
' form or helper objects, an ODBC transaction with one DataView and several command builders,
' reference key values, decimal totals, a print object, address strings, a file writer and a
' timer.
Imports iBSGLModule.GL
Imports iBSGLModule.GL.iBSSQLClass
Imports iBSGLModule.GL.iBSDatenbankOperationen
Imports iBSGLModule.GL.iBSErrorHandler
Imports iBSGLModule.GL.iBSOutlook
Imports iBSGLModule.GL.iBSSystemAnalysis
Imports iBSGLModule.GL.iBSVariablen


Imports System.IO
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Data.Odbc
Imports System.Drawing.Printing
Imports System.Drawing.Font

Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinMaskedEdit

Imports combit.Reporting

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "KABME310 (Kalkulations-Positionen)"

#Region "Variablendeklaration"


    Private X_KABFO310 As KABFO310
    Private X_KABEX310 As KABEX310
    Private X_POSUCH As POSUCH
    Private X_KABPO113 As KABPO113
    Private X_KABAL220 As KABAL220

    ''' <summary>
    ''' While this transaction is open on its connection, every command run on that connection must
    ''' have its Transaction property set to it, or execution throws.
    ''' </summary>
    Private transPGM As OdbcTransaction

    '--- Für Stamm-Datentabelle ---

    '-- Vorkalkulationsdatentabelle --

    Private cbKABPOS As OdbcCommandBuilder
    ''' <summary>
    ''' A DataView filters and sorts its DataTable without copying rows, so edits made through it
    ''' change the underlying table.
    ''' </summary>
    Private dvKABPOS As DataView

    ''' <summary>
    ''' Each command builder derives insert, update and delete commands from its adapter's select
    ''' command, which must return a primary key or unique column.
    ''' </summary>
    Private cbKABPOS1 As OdbcCommandBuilder

    Private cbKABMEK As OdbcCommandBuilder

    Private cbKABMED As OdbcCommandBuilder

    Private cbKABME1 As OdbcCommandBuilder

    Private cbKABME4 As OdbcCommandBuilder



    Private REF_OZST5 As Integer
    Private REF_OZST4 As Integer
    Private REF_OZST3 As Integer
    Private REF_OZST2 As Integer
    Private REF_OZST1 As Integer
    Private REF_OZPOS As Integer
    Private REF_OZIND As Integer

    Private REF_DROZ As String
    Private REF_SAUS As String
    Private REF_SSTU As String

    Private REF_ST5 As String
    Private REF_ST4 As String
    Private REF_ST3 As String
    Private REF_ST2 As String
    Private REF_ST1 As String
    Private REF_POS As String
    Private REF_IND As String

    ''' <summary>
    ''' Decimal fields start at zero, so a total read before any assignment is 0.
    ''' </summary>
    Private PR_GES_H As Decimal
    Private PR_GES_B As Decimal
    Private PR_GES_F As Decimal
    Private PR_GES_K As Decimal

    'f11

    'Formularendruck
    Private iBSDruck As GL.telleRioDruck

    'AddyBlattändern

    'AddyBlattändern

    Private adr1 As String
    Private adr2 As String
    Private adr3 As String
    Private adr4 As String
    Private adr5 As String




    ''' <summary>
    ''' Written text stays buffered until the writer is flushed or disposed.
    ''' </summary>
    Private sw As IO.StreamWriter

    ''' <summary>
    ''' System.Threading.Timer runs its callback on a thread-pool thread, so any control access from
    ''' it must be marshalled to the UI thread; holding it in this field keeps it referenced.
    ''' </summary>
    Private EXPORT_TIMER As System.Threading.Timer

#End Region

#End Region


End Class
