' Declares part of a designer-generated form that derives from iBSForm and holds a public table,
' an ODBC command builder and two data views; Option Strict Off permits late binding.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.ComponentModel
Imports System.Data
Imports System.Runtime.InteropServices


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class POSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' This field is public, unlike the others, so code outside the form can reach this table.
    ''' </summary>
    Public dtKABPOA As DataTable
    ''' <summary>
    ''' An OdbcCommandBuilder generates insert, update and delete commands from an adapter's select
    ''' command.
    ''' </summary>
    Private cbKABPOS As OdbcCommandBuilder
    Private dvKABPOS As DataView

    Private dvPOS As DataView


End Class
