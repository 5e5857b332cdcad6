Imports Infragistics.Win.UltraWinEditors
Imports CYLARIA.ENTW.iBS.iBSConst.CONSTMDB

Imports System.Data.Odbc
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KASFT001

    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Private Me_Text As String

#Region " Klassenglobale Deklarationen "
    ' Anwendungsvariable und Farben

    'Klassische Datanbankverbindung
    ''' <summary>
    ''' An OdbcTransaction is bound to the connection that began it, and every command run inside it
    ''' must use that same connection. With two connections held here, work on the other connection
    ''' is not covered by this transaction.
    ''' </summary>
    Dim transPGM As OdbcTransaction


#End Region
#Region "Klassenglobale Variablen"

    '20150224
    '20160121
    '20190301 BAR
    '20190321 BAR
    '20190911 BAR Schraff Ebene Panel
#End Region

End Class
