' Clears every column filter on every band of the given grid as soon as the object is constructed;
' errors are passed to Fehlermeldung and not thrown.
Option Explicit On


Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Public Class Loesche_alle_Filter

    Public Sub New(ByVal Grid As Infragistics.Win.UltraWinGrid.UltraGrid)
        Try
            Dim bande As Infragistics.Win.UltraWinGrid.UltraGridBand
            For Each bande In Grid.DisplayLayout.Bands
                ' Bands that have no filters are skipped.
                If bande.ColumnFilters.Count > 0 Then
                    bande.ColumnFilters.ClearAllFilters()
                End If
            Next
        Catch ex As Exception
            Dim sw As New Diagnostics.StackTrace
            '--> 07.09.09
            Dim myFehlertext As String
            myFehlertext = ""
            Dim myFehler As New Fehlermeldung(sw, ex, False, myFehlertext)
        End Try
    End Sub
End Class
