' Declares part of the KAL250 form, an iBSForm subclass, with two designer controls and private
' state fields that keep their type defaults until assigned.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.RowLayoutDesigner
Imports vb = Microsoft.VisualBasic
Imports Infragistics.Win.UltraWinEditors


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class KAL250
        Inherits CYLARIA.ENTW.iBS.iBSForm

        'Wird vom Windows Form-Designer benötigt.
        Private components As System.ComponentModel.IContainer

        ''' <summary>
        ''' WithEvents lets methods of this class attach to this control's events through Handles
        ''' clauses.
        ''' </summary>
        Friend WithEvents H_UZEI1 As CYLARIA.ENTW.iBS.iBSuTextEditor
        Friend WithEvents CB_NUZ As CYLARIA.ENTW.iBS.iBSCheckBox


        ''' <summary>
        ''' The array stays Nothing until assigned, so reading its length or an element before that
        ''' throws.
        ''' </summary>
        Private GWNR() As String

#Region "MarkerIndikatoren"
#End Region


#Region "Arbeitsmerker"
#End Region

#Region "StartMerker"
#End Region

#Region "LESEN_POS"
#End Region

#Region "Gesamt"
#End Region

#Region "EP_AUFMASS"
        ''' <summary>
        ''' Starts at 0; Decimal keeps exact decimal values.
        ''' </summary>
        Private epauf_stunde As Decimal
#End Region

#Region "NACHLASS"
#End Region

#Region "EP0"

#End Region

#Region "LL Drucklisten"
#End Region

#Region "Datum"
        ''' <summary>
        ''' Holds DateTime.MinValue until set.
        ''' </summary>
        Private AktDatumZeit As DateTime
#End Region

        ''' <summary>
        ''' Both stay Nothing until assigned, and declaring them does not tie the row to this table.
        ''' </summary>
        Private dtAnzeige As DataTable
        Private drAnzeige As DataRow

#Region "Stammdaten"
        'StammDaten

#End Region

#Region "Bieterspaltentausch"
#End Region

        Private LetzteOZ As String

        Private PfadnameMail As String
        Private PfadnameAnhang As String

End Class
