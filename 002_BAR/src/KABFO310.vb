Imports VB = Microsoft.VisualBasic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KABFO310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private components As System.ComponentModel.IContainer
    Friend WithEvents F11 As CYLARIA.ENTW.iBS.iBSuButton
    Friend WithEvents tsm_NFE As ToolStripMenuItem
    Friend WithEvents B_BLATT As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BLATT As CYLARIA.ENTW.iBS.iBSuTextEditor
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_SCHRIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_NORM As System.Windows.Forms.ToolStripButton
    Friend WithEvents SPLITTER_HOU As System.Windows.Forms.SplitContainer
    Friend WithEvents tsm_ENDE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator

#Region "Globale Deklarationen"
    Public KABME310_KTR As String


    ''' <summary>
    ''' Every command that runs on a connection with an open transaction must have this transaction
    ''' assigned to its Transaction property, or ADO.NET rejects it.
    ''' </summary>
    Private transPGM As System.Data.Odbc.OdbcTransaction

    'daten für die Dropdown

    ' Daten für Grid ANZEIGE
    ''' <summary>
    ''' A command builder derives insert, update and delete commands from the select command of the
    ''' adapter it is attached to. That select must return a key or unique column, or updates and
    ''' deletes cannot be generated.
    ''' </summary>
    Private cbKABMED As System.Data.Odbc.OdbcCommandBuilder

    ''' <summary>
    ''' Decimal fields start at 0, so adding to them is safe before the first assignment.
    ''' </summary>
    Private PR_GES_H As Decimal
    Private PR_GES_B As Decimal
    Private PR_GES_F As Decimal
    Private PR_GES_K As Decimal

    '' Daten für Suchfunktion


    ' Variablen für nste. und vorh. Messesystem  
    Private adr1 As String
    Private adr2 As String
    Private adr3 As String
    Private adr4 As String
    Private adr5 As String


#End Region

End Class
