Imports CYLARIA.ENTW
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Win.UltraWinGrid.WordWriter
Imports CYLARIA.ENTW.iBS
Imports Ionic.Zip
Imports System.Security.Permissions

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The dependent form fields are Nothing until first created. A form shown with Show is
    ''' disposed when it closes, so a closed instance must be replaced before it is shown again. A
    ''' form shown with ShowDialog is not disposed on close.
    ''' </summary>
    Private X_KABEX215 As KABEX215
    Private X_KABLM215 As KABLM215
    Private X_KABLT215 As KABLT215
    Private X_KABLG215 As KABLG215
    Private X_KABLL215 As KABLL215
    Private X_KABAL220 As KABAL220
    ''' <summary>
    ''' Like the other form fields, Nothing until assigned. Test for Nothing or IsDisposed before
    ''' reuse.
    ''' </summary>
    Private X_POSUCH As POSUCH

    Private x_pos As Integer 'x-Position beim öffnen des Fensters
    Private y_pos As Integer 'y-Position beim öffnen des Fensters

    ''' <summary>
    ''' Decimal keeps base-10 amounts exact, so adding up many prices does not drift the way Double
    ''' would. All Decimal fields start at 0 until set.
    ''' </summary>
    Private PR_GES_H As Decimal
    Private PR_GES_B As Decimal

    Private OZ_GES_H As Decimal
    Private OZ_GES_B As Decimal

    Private OZ_EIN_H As Decimal
    Private OZ_EIN_B As Decimal

    ''' <summary>
    ''' Old and new values both start at 0, so comparing them before the first assignment finds them
    ''' equal.
    ''' </summary>
    Private ep_ziel_alt As Decimal
    Private ep_ziel_neu As Decimal
    Private ep_kalk_alt As Decimal
    Private ep_kalk_neu As Decimal

    ''' <summary>
    ''' Starts at 0 for every new instance of the form.
    ''' </summary>
    Private HITS As Integer



    'Neue KABPOS Datentabelle


    'Hier wird für einige Berechungen in der FArt die P_SORT benötigt. d.h. es muss sowohl die Spalte  als auch die Sortierrichtung F oder E vorhanden sein
    Private P_NEP_ALT As String 'Kennz.

    'TL_ANZ wird zur Überprüfung bzgl. des Editierens der Positionen benötigt, wenn TL_ANZ >= 1

    'Hilfsvariable für die Katalogspalten



    'Prozentualer Referenz % und % Zuf.




    ''' <summary>
    ''' The REF_OZ integers start at 0 and the REF string fields below start as Nothing until a
    ''' reference is recorded.
    ''' </summary>
    Private REF_OZST5 As Integer
    Private REF_OZST4 As Integer
    Private REF_OZST3 As Integer
    Private REF_OZST2 As Integer

    Private REF_OZST1 As Integer
    Private REF_OZPOS As Integer
    Private REF_OZIND As Integer

    Private REF_DROZ As String
    Private REF_SAUS As String


    Private REF_SSTU As String
    Private REF_ST5 As String
    Private REF_ST4 As String
    Private REF_ST3 As String
    Private REF_ST2 As String
    Private REF_ST1 As String
    Private REF_POS As String
    Private REF_IND As String

    'MA: hier die Feldnamen mit Dimensionierung

    'bei Intelliquick


    'Hier die LO-Daten


    'Hier die GE-Daten


    Private ge_std As Decimal
    Private ge_afa As Decimal
    Private ge_rep As Decimal
    Private ge_ste As Decimal
    Private ge_zin As Decimal
    Private ge_rei As Decimal
    Private ge_vsi As Decimal
    Private ge_bst As Decimal

    Private ge_gru As String
    Private gk_std As String
    Private gb_std As String
    Private gk_ger As String
    Private gk_bst As String

    'Hier die Daten für TL


    ' Merker, ob die Positionsauswahl oder die Texterfassung 

    'Merker Editieren Einkaufsteilliste
    Private tlekt_ep_ As Decimal
    Private tlekt_eh_ As Decimal

    'Merken der WievorPosition

    'Merker für die Farbe der TK215

    ''' <summary>
    ''' All KA values start at 0 until calculated.
    ''' </summary>
    Private KA1 As Decimal
    Private KA2 As Decimal
    Private KA3 As Decimal
    Private KA4 As Decimal
    Private KA5 As Decimal
    Private KA6 As Decimal
    Private KA7 As Decimal
    Private KA8 As Decimal
    Private KA9 As Decimal

    'Infragistics, max. Anz. Zeichen für Anzeige

    ''' <summary>
    ''' RowFilter and Sort on this view are reapplied when rows of the underlying table change, so
    ''' row positions in the view can shift after any edit.
    ''' </summary>
    Private dvPOS As DataView
End Class
