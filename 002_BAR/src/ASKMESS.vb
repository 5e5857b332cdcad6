' Declares the designer-generated part of a Windows Forms form class, holding its component
' container and a button array.
Imports iBS.GlobalsBAR
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports System.Math
Imports CYLARIA.ENTW.iBS
Imports iBS.Math
Imports iBS.DAO
Imports Infragistics.Win

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ASKMESS
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared without a size, so the array is Nothing until something assigns it.
    ''' </summary>
    Dim buttons() As System.Windows.Forms.Button

End Class
