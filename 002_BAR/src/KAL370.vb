' Designer-managed form state for a partial form class based on iBSForm: a components container, a
' display table with a current row, distribution name and printer strings, path strings and a
' second table/row pair. No field has an initializer, so each String, DataTable and DataRow stays
' Nothing until assigned.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Erforderlich für den Windows Form-Designer
    Private components As System.ComponentModel.IContainer

    '------------------------------------------------------------------------------------------------
    '   Position des Formulars



    '-----------------------------------------------------------------
    '---

    ''' <summary>
    ''' AktDatumZeit holds DateTime.MinValue until it is first assigned.
    ''' </summary>
    Private AktDatumZeit As DateTime
    '-----
    Private dtAnzeige As DataTable
    Private drAnzeige As DataRow
    '   LL-Go_Felder
    '----------------------------------------------------------------


    '----------------------------------------------------------------
    '---------------------------------------
    '------------------------------
    Dim Verteiler_Name As String
    ''' <summary>
    ''' Dim at class level declares a Private field.
    ''' </summary>
    Dim Verteiler_Drucker As String
    '-----------------------------------------------------------------
    Dim letzte_oz As String

    Dim PfadnameMail As String


    '-----------------------
    '-----------------------
    '-----------

    Dim Pfadname_BLU As String
    Dim Pfadname_VAL As String

    Dim dtBLU As DataTable
    Dim drBLU As DataRow

    ' Festlegen der Verteilung der Nettosumme

End Class
