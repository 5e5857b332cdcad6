' Declares the designer-generated part of the KASFO080 form, which derives from iBSForm and holds
' a component container and one ODBC transaction field for the rest of the partial class.
Option Explicit On

Imports CYLARIA.ENTW.iBS.iBSDatum.iBSDatumBox
Imports CYLARIA.ENTW.iBS.iBSWinExplorer
Imports CYLARIA.ENTW.iBS.MouseWheelHandler
Imports CYLARIA.ENTW.iBS.iBSmailFunctions
Imports System.Data
Imports System.Data.Odbc
Imports System.ComponentModel
Imports System.IO.StringReader
Imports Infragistics.Win.UltraWinTabControl
Imports System.Math
Imports CYLARIA.ENTW.iBS.iBSODBCCommands
Imports System.Reflection.Emit
Imports iBS4.KAS.BAR.KASF2688_AUF
Imports System.Data.SqlClient
Imports System.Net.NetworkInformation

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KASFO080
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

#Region "Globale Variablen"

    ''' <summary>
    ''' Form-level field, so other parts of the partial class can share one transaction. It is
    ''' Nothing until assigned.
    ''' </summary>
    Private transPGM As OdbcTransaction

#End Region

End Class
