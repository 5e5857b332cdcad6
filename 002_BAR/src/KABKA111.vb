' Declares the fields of a designer-generated partial form class derived from iBSForm: labels,
' numeric editors, tool strip separators, a menu item, a button and an ODBC transaction. Because
' every control field is WithEvents, event handlers in the class's other partial code can bind to
' a control by field name through Handles clauses.
Imports telleRio.DAO.DAOProjekt
Imports CYLARIA.ENTW.iBS.DAO.Include
Imports System.Data.Odbc
Imports Infragistics.Excel
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolTip
Imports System.Data.SqlClient
Imports System.ServiceProcess
Imports telleRio.DAO.DAOBase
Imports telleRio.DAO.DTOBase
Imports telleRio.DAO.DAOAFW
Imports System.Runtime.Versioning

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABKA111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each label field is Friend, so other code in the same assembly can reach it; assigning a new
    ''' control to a WithEvents field detaches Handles-bound handlers from the old control and
    ''' attaches them to the new one.
    ''' </summary>
    Friend WithEvents TELLERIOLabel54 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel1 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel3 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel2 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel6 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel9 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel11 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel19 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel17 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel16 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel15 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel14 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel13 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel20 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel24 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel23 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel22 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel21 As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents TELLERIOLabel10 As CYLARIA.ENTW.iBS.iBSLabel
    ''' <summary>
    ''' Separators hold no value; they only divide the tool strip items on either side of them.
    ''' </summary>
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' A ToolStripMenuItem raises Click when it is chosen, so a method declared with Handles
    ''' tsm_ENDE.Click runs at that moment.
    ''' </summary>
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Both numeric editors are WithEvents fields, so handlers for their value changes can be bound
    ''' by field name.
    ''' </summary>
    Friend WithEvents LN_PRO As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents SK_PRO As CYLARIA.ENTW.iBS.iBSuNumericEditor
    Friend WithEvents LB_PRO As CYLARIA.ENTW.iBS.iBSLabel
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' This button's Click event can be handled through a Handles clause on this field name.
    ''' </summary>
    Friend WithEvents tsb_SUKA As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator

    ''' <summary>
    ''' An OdbcTransaction belongs to the one connection that began it. While it is open, every
    ''' command run on that connection must have its Transaction property set to it, or ADO.NET
    ''' throws InvalidOperationException. It never covers work done on the other connection.
    ''' </summary>
    Private transPGM As Odbc.OdbcTransaction



End Class
