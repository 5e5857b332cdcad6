' Adds one event-raising field to the partial form class KABME310.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports VB = Microsoft.VisualBasic
Imports modErsatz
Imports System.Drawing.Printing


Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region " Variablendeklarationen "
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to events raised by whatever object this field holds.
    ''' </summary>
    Private WithEvents rechner1 As rechnen
#End Region

End Class
