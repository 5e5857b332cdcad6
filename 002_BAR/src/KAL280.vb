' Declares the form-level fields of the partial class KAL280, a designer-marked form deriving from
' iBSForm: four menu items, a DataTable with a companion DataRow, and three string fields. Option
' Strict Off lets the rest of the class use late binding and implicit narrowing conversions
' without compile errors.
Option Strict Off
Option Explicit On 

Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KAL280
    Inherits iBSForm

    'Wird vom Windows Form Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods elsewhere in the partial class attach to these items' events through
    ''' Handles clauses; assigning a new item to a field moves those handlers onto it automatically.
    ''' </summary>
    Friend WithEvents tsm_I_Valnolio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Miberen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Fenrivia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsm_I_Galdavel As System.Windows.Forms.ToolStripMenuItem


    '******************** Globale Farben ********************'

    '##################################### - Variablen - #############################################

    '########################################################## - Adaper - GLOBAL
    '---------------------------------------------------------------------------------------# Kopfdaten

    '---------------------------------------------------------------------------------------# Firma

    '---------------------------------------------------------------------------------------# ADM.TEXTE 

    '---------------------------------------------------------------------------------------# AUSFERTIGUNG


    '---------------------------------------------------------------------------------------#ADM.TEXTE KW 


    '---------------------------------------------------------------------------------------#ADM.TEXTE KZW 

    '---------------------------------------------------------------------------------------# RTF TEXTE 


    '________________________________________________# SPRINGDATEN 


    ' @@@@@@@@@@@@@@@@@@@@@@@ DRUCK NEU @@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@


    Private dtAnzeige As DataTable
    ''' <summary>
    ''' None of these fields has an initializer, so each starts as Nothing and code reading them
    ''' must not assume a value is present.
    ''' </summary>
    Private drAnzeige As DataRow

    Private letzte_oz As String

    Private PfadnameMail As String
    Private PfadnameAnhang As String

End Class
