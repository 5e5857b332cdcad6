Imports CYLARIA.ENTW
Imports System.Data.Odbc


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class KAL373
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer



    Dim AktDatumZeit As Date

    Dim dtAnzeige As DataTable
    Dim drAnzeige As DataRow

    Dim letzte_oz As String


    Dim StammdatenArten As String ' Ausgewählte Positionsstammdatenarten

    'Werte aus Auswahlmaske


End Class
