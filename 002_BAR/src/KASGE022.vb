Imports System.Data.Odbc
Imports iBS.DateTimeHelper
Imports System.Math
Imports System.Drawing.Printing
Imports combit.ListLabel27
Imports System.IO.StringReader
Imports Infragistics.Win.FormattedLinkLabel
Imports System.ComponentModel
Imports Infragistics.Win.Printing
Imports Infragistics.Shared.Serialization
Imports System.Data.Common
Imports System.Linq.Expressions

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class KASGE022
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' While this transaction is pending on its connection, every OdbcCommand run on that
    ''' connection must have its Transaction property set to it, or the provider throws an
    ''' InvalidOperationException. This includes the insert, update and delete commands of the data
    ''' adapters.
    ''' </summary>
    Private transPGM As OdbcTransaction

    ''' <summary>
    ''' A DataView does not copy dtKASGER. Edits, additions and deletions in the table show through
    ''' it at once, filtered and ordered by the view's own RowFilter and Sort.
    ''' </summary>
    Dim dvKASGER As DataView

    ' für Positionierung in einer Zeile mit Enter-Taste
    ' für Maximierung/Oberen Teil der geteilten Dialogfensters als Positionierung "zurück" von der Maske

    ' für Sortierung der Gewichtsdaten 0= AGA 1= AEG

    ' füer AUswahlformular

    'Variablen für die Anzeigelegende von Feldfarben und EingABErichtung
    Dim dtAnzeige As DataTable
    Dim drAnzeige As DataRow

End Class
