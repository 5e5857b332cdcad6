' Declares a designer-generated partial form class, derived from iBSForm, that holds a component
' container and a field for an ODBC transaction.
Option Explicit On
Imports CYLARIA.ENTW.iBS
Imports iBS
Imports Infragistics.Win
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports Ionic.Zip


''' <summary>
''' Klasse KABSB111
''' </summary>
''' <remarks></remarks>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KABSB111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

#Region "Variablen Initialisierung"

    ''' <summary>
    ''' Holds an ODBC transaction, which is Nothing until one is assigned to it.
    ''' </summary>
    Private transPGM As OdbcTransaction

    '§218 etc...



#End Region

End Class
