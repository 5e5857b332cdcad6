' Declares, as one part of the partial iBSMENU form class derived from iBSForm, the fields behind
' its menu strip entries, tool strip buttons, separators, link label, button and tool strip
' drop-down, plus an image field and an ODBC transaction field. The DesignerGenerated attribute
' marks the class as one the Windows Forms designer manages, so these control declarations follow
' designer naming and typing. Every control field is Friend WithEvents, so any part of the class
' can attach handlers to it with Handles clauses.
Imports iBSData

Imports System.Data.Odbc
Imports System.Environment
Imports System.Runtime.InteropServices
Imports Infragistics.Win.UltraWinGrid
Imports LibGlobal
Imports SharedVariables
Imports CYLARIA.ENTW.iBS

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class iBSMENU
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Vom Windows Form Designer generierter Code "

    ''' <summary>
    ''' Designer container for non-visual components, letting them be disposed together with the
    ''' form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Menu entries carry the tsm_ prefix and tool strip buttons tsb_. Because these fields are
    ''' WithEvents, renaming one also breaks every Handles clause that names it.
    ''' </summary>
    Friend WithEvents tsm_AM_ALL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_AM_KAL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_AM_MAS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_AM_AUS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_AM_ALF As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Separators only draw dividing lines between groups of entries and carry no command of their
    ''' own.
    ''' </summary>
    Friend WithEvents ToolStripSeparator124 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_FAVI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_Miberen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_Fenrivia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator84 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_Beck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator85 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_BAR_AEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator125 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator41 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_IBSBAR_EXE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator50 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Uses the project's own iBSLinkLabel type rather than the standard LinkLabel, so its behavior
    ''' comes from that class.
    ''' </summary>
    Friend WithEvents IBSBAR_LL27_EXE As iBSLinkLabel
    ''' <summary>
    ''' Combo box hosted in a tool strip. Its ComboBox property exposes the underlying Windows Forms
    ''' control when more than the ToolStripComboBox members are needed.
    ''' </summary>
    Friend WithEvents DD_AKTIV As System.Windows.Forms.ToolStripComboBox
    ''' <summary>
    ''' Uses the project's own iBSButton type rather than the standard Button.
    ''' </summary>
    Friend WithEvents F3 As iBSButton
    Friend WithEvents tsm_OPTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_GRUPPE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' A ToolStripButton sits directly on the tool strip and raises Click without opening a
    ''' drop-down, unlike the tsm_ menu items.
    ''' </summary>
    Friend WithEvents tsb_PRSUCH As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_FUNKTIONEN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_F As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_PRLIST As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsb_POSUCH As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsm_BIS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_BAR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator38 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_KADFA900 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KADGL920 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_KADPP995 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_GLTRANSLATE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsm_GLKUNDENKUERZEL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_GLLIZENZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_GLEINSTELLUNGEN As System.Windows.Forms.ToolStripMenuItem
#End Region

#Region "Dim - Nicht IMD"
    'IBS Menü
#End Region

#Region "Erklärung der Variablen für die Klasse"


    ''' <summary>
    ''' A Dim at class level is Private, so this image is reachable only inside iBSMENU, including
    ''' its other partial parts.
    ''' </summary>
    Dim Default_picIBS1 As Image

    ''' <summary>
    ''' While this transaction is pending on a connection, every OdbcCommand run on that connection
    ''' needs its Transaction property set to it, or execution throws. This includes the select,
    ''' insert, update and delete commands of the adapters below.
    ''' </summary>
    Dim transPGM As OdbcTransaction

    'Projektliste

#End Region

End Class
