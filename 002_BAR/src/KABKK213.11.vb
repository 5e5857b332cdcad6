' Helpers for the KABKK213 form: a progress-bar switcher that trades the search controls for a bar
' and scales a record count into fewer bar steps, a row counter for the OZANZ grid, and two ODBC
' lookups on cnnPGMKAIBS. The lookups filter by PR_FIRMA and PROJEKT_NR and fill form-level data
' tables. One builds the folder path BAUAKTE_PROJEKT and the other loads KABKOA rows for one
' number. Database errors go to Fehlermeldung and are not rethrown.
Imports System.Windows.Forms
Imports System.Data.Odbc
Imports GL
Imports CYLARIA.ENTW

Partial Public Class KABKK213
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Private Sub L_OZANZ_FONT()

    End Sub
    ''' <summary>
    ''' ART "AUS" hides the bar and restores the search controls. Any other value resets the bar,
    ''' sizes it to Panel1's width minus F7, and derives its maximum from V_MAX.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        If ART = "AUS" Then
            UPB.Hide()
            SUEIN.Show()
            CB_SUM.Show()
            B_SUCH.Show()
            Exit Sub
        End If

        SUEIN.Hide()
        B_SUCH.Hide()
        UPB.Value = 0

        CB_SUM.Hide()

        UPB.Width = Panel1.Width - F7.Width

        UPB.Show()


        ' Counts below 50 are kept. Larger ones are divided by their band's divisor, reduced by
        ' one and rounded away from zero. For example, 75 gives 7.5 - 1 = 6.5, rounded to 7, and
        ' 250 gives 250 / 50 - 1 = 4.
        If V_MAX < 50 Then
        ElseIf V_MAX < 100 Then
            V_MAX = CInt(Math.Round(V_MAX / 10 - 1, 0, MidpointRounding.AwayFromZero))

        ElseIf V_MAX < 500 Then
            V_MAX = CInt(Math.Round(V_MAX / 50 - 1, 0, MidpointRounding.AwayFromZero))

        ElseIf V_MAX < 1000 Then
            V_MAX = CInt(Math.Round(V_MAX / 100 - 1, 0, MidpointRounding.AwayFromZero))

        ElseIf V_MAX < 2000 Then
            V_MAX = CInt(Math.Round(V_MAX / 200 - 1, 0, MidpointRounding.AwayFromZero))

        ElseIf V_MAX < 3000 Then
            V_MAX = CInt(Math.Round(V_MAX / 300 - 1, 0, MidpointRounding.AwayFromZero))

        ElseIf V_MAX < 4000 Then
            V_MAX = CInt(Math.Round(V_MAX / 400 - 1, 0, MidpointRounding.AwayFromZero))

        ElseIf V_MAX < 5000 Then
            V_MAX = CInt(Math.Round(V_MAX / 500 - 1, 0, MidpointRounding.AwayFromZero))

        Else
            V_MAX = CInt(Math.Round(V_MAX / 1000 - 1, 0, MidpointRounding.AwayFromZero))
        End If

        UPB.Maximum = V_MAX

        ' With UPB_WiN set, the themed fill alpha is zeroed. Otherwise it is opaque and the
        ' colours UPB_FARBE_V and UPB_FARBE_H are applied.
        If UPB_WiN = True Then
            UPB.FillAppearance.ThemedElementAlpha = 0
        Else
            UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
            UPB.FillAppearance.ForeColor = UPB_FARBE_V
            UPB.FillAppearance.BackColor = UPB_FARBE_H
        End If

        UPB.Step = 1

    End Sub
    Public Sub L_HOLE_PS()

        ANZ_OZ.Value = 0

        Dim TVK As Decimal
        Dim ROW As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' ANZ_OZ ends as the number of OZANZ rows, and TVK sums each row's GP__ cell through
        ' iBSDec.
        For Each ROW In OZANZ.Rows
            ANZ_OZ.Value = ANZ_OZ.Value + 1
            TVK = TVK + GL.GLModule.iBSDec(ROW.Cells("GP__").Value)
        Next

    End Sub
    Private Sub L_HOLE_BA()

        ' ''hole baustelle aus aktuellem projekt

        If BAUAKTE = "" Then Exit Sub


        ' Cleared before the query, so every later early exit or caught error leaves it empty.
        BAUAKTE_PROJEKT = ""

        Dim BAUAKTE_UF As String = ""

        Dim CMD As New OdbcCommand

        CMD.Parameters.Clear()

        Try

            CMD.Connection = cnnPGMKAIBS
            CMD.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            CMD.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = CMD
            dtKABPRZ = New DataTable

            daKABPRZ.Fill(dtKABPRZ)
            ' No project row means no path.
            If dtKABPRZ.Rows.Count = 0 Then Exit Sub
            ' ''DATEN |  UP_Nr.   |D|BAUAKTE              |6 |Schlüsselliste f.Baurechner 
            'Basis# =       2      |1| = 291000           |6 |Gültige Schlüssel 
            'Basis# =       3      |1| = 291100           |6 |Gültige Schlüssel 
            '                                          '1234567890123456
            BAUAKTE_UF = iBSStr(GetItemID(dtKABPRZ.Rows(0)("DATEN"), "BAUAKTE"))
            ' Values shorter than four characters count as missing and leave BAUAKTE_PROJEKT
            ' empty.
            If BAUAKTE_UF.Length < 4 Then Exit Sub

            ' For example, BAUAKTE "D", value "1234" and a blank BAUAKTE_PR give "D\1234". A
            ' non-blank BAUAKTE_PR is appended as a further folder.
            If iBSStr(BAUAKTE_PR).Trim = "" Then
                BAUAKTE_PROJEKT = BAUAKTE & "\" & BAUAKTE_UF
            Else
                BAUAKTE_PROJEKT = BAUAKTE & "\" & BAUAKTE_UF & "\" & BAUAKTE_PR
            End If
        Catch ex As Exception
            ' The failure is reported with its stack trace and swallowed. The path is assigned
            ' last, so it stays empty.
            Dim st As New System.Diagnostics.StackTrace(ex, True)
            Dim F As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            ' Finally disposes the command on every path, including the early Exit Sub returns.
            CMD?.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Reloads dtKABKOA with the KABKOA rows of the current company and project in group "A" whose
    ''' NUMMER equals _kanr. No match leaves the table empty.
    ''' </summary>
    Private Sub L_LESE_KA(ByVal _kanr As String)
        Dim icmdKABKOA As OdbcCommand

        icmdKABKOA = New OdbcCommand()
        icmdKABKOA.Parameters.Clear()

        Try
            With icmdKABKOA

                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ?  AND NUMMER = ?"

                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"
                .Parameters.Add("NUMMER", OdbcType.Char).Value = _kanr
                .CommandType = CommandType.Text

            End With


            daKABKOA.SelectCommand = icmdKABKOA
            ' A new table on each call keeps rows from an earlier number from lingering.
            dtKABKOA = New DataTable
            dtKABKOA.Clear()

            daKABKOA.Fill(dtKABKOA)
        Catch ex As Exception
            ' Errors are reported and swallowed, so callers may find dtKABKOA empty.
            Dim st As New System.Diagnostics.StackTrace(ex, True)
            Dim F As New Fehlermeldung(st, ex, False, "")
        Finally
            icmdKABKOA?.Dispose()
        End Try

    End Sub


End Class
