' Turns the formula lines entered in the grid FOEIN into rows of the KABMED table and stores them
' through dtKABMED and daKABMED. A first pass finds the address range of the leading filled rows
' and hands it to L_ME_LOE. A second pass reads up to five operands (WE) and five operators (RZ)
' per row. It stores each operand either as an address reference or as a decimal, and saves each
' row at once. The row whose operator is "=" also carries KZ, comment, factor and erg, and ends
' the pass. When the first and last written addresses differ, that range is reloaded in address
' order and each row is linked to its neighbours through ADRVOR and ADRNAE.
Option Explicit On

Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports VB = Microsoft.VisualBasic
Imports Infragistics.Win.UltraWinEditors
Imports System.Data.SqlClient
Imports GL


Partial Friend Class KAB21310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_OK_00()

        ' von and bis hold the first and last grid address of the stretch being handled, and each
        ' of the two passes rebuilds them from empty.
        Dim von As String = ""
        Dim bis As String = ""
        Dim wert1 As String
        Dim wert2 As String
        Dim wert3 As String
        Dim wert4 As String
        Dim wert5 As String
        Dim rz1 As String
        Dim rz2 As String
        Dim rz3 As String
        Dim rz4 As String
        Dim rz5 As String
        ' n is used only to recognise the first row, where von is taken.
        Dim n As Integer = 0
        Dim row As UltraGridRow
        Dim nr As DataRow
        ' The first pass stops at the first row whose WE1 is empty, so von and bis span only the
        ' leading block of filled rows; for example, ADR 10, 11 and 12 filled with 13 empty gives
        ' von=10 and bis=12.
        For Each row In FOEIN.Rows

            If row.Cells("WE1").Value = "" Then
                Exit For
            End If
            If n = 0 Then
                von = row.Cells("ADR").Value
            End If
            bis = row.Cells("ADR").Value
            n = n + 1
        Next
        ' L_ME_LOE receives this range before any new rows are written.
        L_ME_LOE(von, bis)
        n = 0
        von = ""
        bis = ""
        ' KeineTrigger stays True for the whole write pass and is set back to False only after it,
        ' so the Exit Sub paths below return with it still True.
        KeineTrigger = True
        For Each row In FOEIN.Rows
            If row.Activated = False Then
                row.Activated = True
            Else
                row.Activated = False
            End If
            Try
                ' A value containing a digit, a letter A-Z and a digit in sequence, such as
                ' "12A3", is passed once to L_ME_AW, because the While exits after one round; if
                ' reading the cell throws, the operand becomes empty.
                wert1 = row.Cells("WE1").Value
                While wert1 Like "*#[A-Z]#*" Or
                      wert1 Like "*##[A-Z]#*" Or
                      wert1 Like "*###[A-Z]#*" Or
                      wert1 Like "*####[A-Z]#*"
                    L_ME_AW(wert1)
                    Exit While
                End While
            Catch ex As Exception
                wert1 = ""

            End Try

            ' An empty first operand ends the pass, so no row is written for this grid row or any
            ' later one.
            If wert1 = "" Then
                Exit For
            End If
            Try
                wert2 = row.Cells("WE2").Value
                While wert2 Like "*#[A-Z]#*" Or
                      wert2 Like "*##[A-Z]#*" Or
                      wert2 Like "*###[A-Z]#*" Or
                      wert2 Like "*####[A-Z]#*"
                    L_ME_AW(wert2)
                    Exit While
                End While
            Catch ex As Exception
                wert2 = ""
            End Try
            Try
                wert3 = row.Cells("WE3").Value
                While wert3 Like "*#[A-Z]#*" Or
                      wert3 Like "*##[A-Z]#*" Or
                      wert3 Like "*###[A-Z]#*" Or
                      wert3 Like "*####[A-Z]#*"
                    L_ME_AW(wert3)
                    Exit While
                End While
            Catch ex As Exception
                wert3 = ""
            End Try
            Try
                wert4 = row.Cells("WE4").Value
                While wert4 Like "*#[A-Z]#*" Or
                      wert4 Like "*##[A-Z]#*" Or
                      wert4 Like "*###[A-Z]#*" Or
                      wert4 Like "*####[A-Z]#*"
                    L_ME_AW(wert4)
                    Exit While
                End While
            Catch ex As Exception
                wert4 = ""
            End Try
            Try
                wert5 = row.Cells("WE5").Value
                While wert5 Like "*#[A-Z]#*" Or
                      wert5 Like "*##[A-Z]#*" Or
                      wert5 Like "*###[A-Z]#*" Or
                      wert5 Like "*####[A-Z]#*"
                    L_ME_AW(wert5)
                    Exit While
                End While
            Catch ex As Exception
                wert5 = ""
            End Try
            ' The operator cells fall back to an empty string if reading them throws.
            Try
                rz1 = row.Cells("RZ1").Value
            Catch ex As Exception
                rz1 = ""
            End Try
            Try
                rz2 = row.Cells("RZ2").Value
            Catch ex As Exception
                rz2 = ""
            End Try
            Try
                rz3 = row.Cells("RZ3").Value
            Catch ex As Exception
                rz3 = ""
            End Try
            Try
                rz4 = row.Cells("RZ4").Value
            Catch ex As Exception
                rz4 = ""
            End Try
            Try
                rz5 = row.Cells("RZ5").Value
            Catch ex As Exception
                rz5 = ""
            End Try

            ' Only the first empty operand among WE2-WE5 decides which operator is forced to "=";
            ' for example, WE1 and WE2 filled with WE3 empty gives rz2 = "=". When all five are
            ' filled nothing is forced, and rz5 is never forced.
            If wert2 = "" Then
                rz1 = "="
            ElseIf wert3 = "" Then
                rz2 = "="
            ElseIf wert4 = "" Then
                rz3 = "="
            ElseIf wert5 = "" Then
                rz4 = "="
            End If
            ' Each grid row becomes one new dtKABMED row keyed by firm, project, sheet and the
            ' row's ADR, with MKZ fixed at 3 and FORMEL at 0.
            nr = dtKABMED.NewRow
            Try
                nr("FIRMA") = PR_FIRMA
                nr("PROJEKT") = PROJEKT_NR
                nr("BLATT") = BLATT.Value
                nr("ADRESSE") = row.Cells("ADR").Value
                nr("KTR") = KABME310_KTR
                ' After the pass, KABME310_LAD holds the address of the last row written.
                KABME310_LAD = nr("ADRESSE")

                nr("OZ") = KABME310_OZ_
                nr("MKZ") = 3
                nr("FORMEL") = 0


                ' A non-empty tscb_KTR overrides KABME310_KTR with the text before the first "·",
                ' passed through iBSStr and trimmed; if this fails, the earlier KTR stays.
                If Not tscb_KTR.Text = "" Then
                    Try
                        Dim pos() As String = tscb_KTR.Text.Split("·")
                        nr("KTR") = iBSStr(pos(0)).Trim
                    Catch ex As Exception

                    End Try

                End If

                ' von and bis are rebuilt here from the rows actually written, for the neighbour
                ' linking below.
                If von = "" Then
                    von = row.Cells("ADR").Value
                End If
                bis = row.Cells("ADR").Value

                ' Address-like operands go to ADRn and leave WERTn unset, while all others are
                ' converted with iBSDec into WERTn.
                If wert1 Like "*#[A-Z]#*" Or
                      wert1 Like "*##[A-Z]#*" Or
                      wert1 Like "*###[A-Z]#*" Or
                      wert1 Like "*####[A-Z]#*" Then
                    nr("ADR1") = wert1
                Else
                    nr("WERT1") = iBSDec(wert1)
                End If

                If wert2 Like "*#[A-Z]#*" Or
                      wert2 Like "*##[A-Z]#*" Or
                      wert2 Like "*###[A-Z]#*" Or
                      wert2 Like "*####[A-Z]#*" Then
                    nr("ADR2") = wert2
                Else
                    nr("WERT2") = iBSDec(wert2)
                End If
                If wert3 Like "*#[A-Z]#*" Or
                      wert3 Like "*##[A-Z]#*" Or
                      wert3 Like "*###[A-Z]#*" Or
                      wert3 Like "*####[A-Z]#*" Then
                    nr("ADR3") = wert3
                Else
                    nr("WERT3") = iBSDec(wert3)
                End If
                If wert4 Like "*#[A-Z]#*" Or
                      wert4 Like "*##[A-Z]#*" Or
                      wert4 Like "*###[A-Z]#*" Or
                      wert4 Like "*####[A-Z]#*" Then
                    nr("ADR4") = wert4
                Else
                    nr("WERT4") = iBSDec(wert4)
                End If
                If wert5 Like "*#[A-Z]#*" Or
                      wert5 Like "*##[A-Z]#*" Or
                      wert5 Like "*###[A-Z]#*" Or
                      wert5 Like "*####[A-Z]#*" Then
                    nr("ADR5") = wert5
                Else
                    nr("WERT5") = iBSDec(wert5)
                End If

                ' WERT2-WERT5 that evaluate to 0 are stored as DBNull, but WERT1 keeps its
                ' converted value.
                If iBSDec(nr("WERT2")) = 0 Then nr("WERT2") = System.DBNull.Value
                If iBSDec(nr("WERT3")) = 0 Then nr("WERT3") = System.DBNull.Value
                If iBSDec(nr("WERT4")) = 0 Then nr("WERT4") = System.DBNull.Value
                If iBSDec(nr("WERT5")) = 0 Then nr("WERT5") = System.DBNull.Value

                nr("RZ1") = rz1
                nr("RZ2") = rz2
                nr("RZ3") = rz3
                nr("RZ4") = rz4
                nr("RZ5") = rz5
                nr("ERG") = 0
                ' ++Formel eintragen 
                If rz1 = "=" Or rz2 = "=" Or rz3 = "=" Or rz4 = "=" Or rz5 = "=" Then
                    ' Only a row holding an "=" operator carries KZ, the KOM_9 comment, the factor
                    ' and the result erg; all other rows keep ERG = 0.
                    nr("KZ") = KZ.Value
                    nr("KOMMENTAR") = KOM_9.Value
                    ' A zero factor leaves FAKTOR unset, and a negative one is stored as its
                    ' magnitude with VZ = "-"; for example, -2.5 becomes FAKTOR 2.5 with VZ "-".
                    If iBSDec(FAKTOR.Value) = 0 Then

                    Else
                        If iBSDec(FAKTOR.Value) < 0 Then
                            nr("FAKTOR") = iBSDec(FAKTOR.Value) * -1
                            nr("VZ") = "-"
                        Else
                            nr("FAKTOR") = iBSDec(FAKTOR.Value)
                        End If

                    End If
                    nr("ERG") = erg
                End If
                nr("ZSU") = DBNull.Value
                nr("DATUM") = Date.Today
                nr("ERFASSER") = AppVar.BENUTZER
                ' Each row is added and saved immediately with its own Update call. Any error is
                ' reported through Fehlermeldung and returns at once, skipping the KeineTrigger
                ' reset and the neighbour linking.
                dtKABMED.Rows.Add(nr)
                Try
                    daKABMED.Update(dtKABMED)
                Catch ex As Exception
                    Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
                    Exit Sub
                End Try

            Catch ex As Exception
                Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            Finally

            End Try
            ' A row with an "=" operator closes the formula, so no further grid rows are read.
            If rz1 = "=" Or rz2 = "=" Or rz3 = "=" Or rz4 = "=" Or rz5 = "=" Then
                Exit For
            End If
        Next
        KeineTrigger = False

        ' Neighbour links are rebuilt only when the first and last written addresses differ.
        If von <> bis Then
            Dim cmd As New OdbcCommand
            Try
                With cmd
                    .Connection = cnnPGMKAIBS
                    ' ODBC binds the ? markers by position, so the four parameters must be added
                    ' in this order; positional binding ignores that two of them share the name
                    ' ADRESSE.
                    .CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE >= ? AND ADRESSE <= ? ORDER BY ADRESSE ASC"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("ADRESSE", OdbcType.Char).Value = von
                    .Parameters.Add("ADRESSE", OdbcType.Char).Value = bis
                    .CommandType = CommandType.Text
                    daKABMED.SelectCommand = cmd
                    ' A fresh DataTable replaces dtKABMED, so the loop below sees only the
                    ' reloaded range in ascending address order; if Fill throws, the table stays
                    ' empty and the loop does nothing.
                    dtKABMED = New DataTable
                    daKABMED.Fill(dtKABMED)
                End With
            Catch ex As Exception
                Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
            Finally
                If cmd IsNot Nothing Then cmd.Dispose()
            End Try
            ' Each row takes ADRVOR from the row before it and ADRNAE from the row after it; for
            ' example, addresses 10, 11 and 12 give row 11 ADRVOR=10 and ADRNAE=12. The first row
            ' gets no ADRVOR, and on the last row the lookup past the end throws and ends the
            ' loop, leaving its ADRNAE unset.
            For n = 0 To dtKABMED.Rows.Count - 1
                If n = 0 Then
                    dtKABMED.Rows(n).Item("ADRNAE") = dtKABMED.Rows(n + 1).Item("ADRESSE")
                Else
                    Try
                        dtKABMED.Rows(n).Item("ADRVOR") = dtKABMED.Rows(n - 1).Item("ADRESSE")
                    Catch ex As Exception

                    End Try
                    Try
                        dtKABMED.Rows(n).Item("ADRNAE") = dtKABMED.Rows(n + 1).Item("ADRESSE")
                    Catch ex As Exception
                        Exit For
                    End Try


                End If
            Next
            Try
                ' All link changes are written back in a single Update.
                daKABMED.Update(dtKABMED)
            Catch ex As Exception
                Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try

        End If

        '++Werte dem übergeordneten Fenster übergeben
        KABME310_WE1 = ""
        ' Together with KABME310_WE1 above, the shared KABME310_ slots for operands, operators,
        ' K09 and FAK are cleared to empty strings once the rows are stored.
        KABME310_WE2 = ""
        KABME310_WE3 = ""
        KABME310_WE4 = ""
        KABME310_WE5 = ""
        KABME310_RZ1 = ""
        KABME310_RZ2 = ""
        KABME310_RZ3 = ""
        KABME310_RZ4 = ""
        KABME310_RZ5 = ""
        KABME310_K09 = ""
        KABME310_FAK = ""

    End Sub
End Class
