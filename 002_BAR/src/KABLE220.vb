Option Explicit On
Option Strict On

Imports BSE_KD


Imports System.Data.Odbc
Imports Infragistics.Win
Imports VBA.Strings
Imports VBA


''' <summary>
'''   B215
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class KABLE220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Vom Windows Form-Designer generierter Code"
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich. "
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    Private components As System.ComponentModel.IContainer
    Friend WithEvents TELLERIOLabel6 As CYLARIA.ENTW.iBS.iBSLabel
#End Region

#Region "Declarations"

    ''' <summary>
    ''' An OdbcTransaction belongs to the connection that began it. Every command enlisted in it
    ''' must use that same connection, so work on the other connection field is outside its commit
    ''' and rollback.
    ''' </summary>
    Private transPGM As OdbcTransaction

    ''' <summary>
    ''' The command builder derives insert, update and delete statements from daKABPOS's select
    ''' command. That select must read one table and return a primary key or unique column. If the
    ''' select text changes after the statements are built, the builder's schema has to be
    ''' refreshed.
    ''' </summary>
    Private cbKABPOS As OdbcCommandBuilder

    ''' <summary>
    ''' Same rules as for the KABPOS builder: daKABEKT's select must cover one keyed table for the
    ''' generated update commands to work.
    ''' </summary>
    Private cbKABEKT As OdbcCommandBuilder

    ' Kafgewerke


#End Region


End Class
