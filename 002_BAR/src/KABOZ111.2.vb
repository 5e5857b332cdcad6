' Saves the digit counts for up to five structure levels, a position part and an index part into
' the first row of dtKABPRO, then closes the form. L_SPEICHERN first zeroes every level below the
' first level that has zero digits. It copies the counts into the row and calls L_OZMASKE to build
' OZ_MASKE from them. It then writes the row back through daKABPRO. On any failure the form stays
' open and nothing further runs.
Imports Infragistics.Win.UltraWinGrid

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports CYLARIA.ENTW.iBS

Partial Class KABOZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Success path: cascade zeros, copy values, build mask, update, then L_SETZE_VG and close. Any
    ''' exception ends the method early.
    ''' </summary>
    Sub L_SPEICHERN()

        'Ausschluß-Check
        If OZ_S1_STELLEN.Value = "0" Then
            OZ_S2_STELLEN.Value = "0"
            OZ_S3_STELLEN.Value = "0"
            OZ_S4_STELLEN.Value = "0"
            OZ_S5_STELLEN.Value = "0"

        End If

        ' The checks run top-down, so a zero set by an earlier check is seen by the later ones.
        ' With S1=2 and S2=0, levels 3 to 5 all become 0, so no level with digits can follow an
        ' empty one.
        If OZ_S2_STELLEN.Value = "0" Then
            OZ_S3_STELLEN.Value = "0"
            OZ_S4_STELLEN.Value = "0"
            OZ_S5_STELLEN.Value = "0"
        End If

        If OZ_S3_STELLEN.Value = "0" Then
            OZ_S4_STELLEN.Value = "0"
            OZ_S5_STELLEN.Value = "0"
        End If

        If OZ_S4_STELLEN.Value = "0" Then
            OZ_S5_STELLEN.Value = "0"
        End If

        Try
            ' Only row 0 is written, so dtKABPRO must already hold at least one row.
            dtKABPRO.Rows(0)("OZ_S5_STELLEN") = OZ_S5_STELLEN.Value
            dtKABPRO.Rows(0)("OZ_S4_STELLEN") = OZ_S4_STELLEN.Value
            dtKABPRO.Rows(0)("OZ_S3_STELLEN") = OZ_S3_STELLEN.Value
            dtKABPRO.Rows(0)("OZ_S2_STELLEN") = OZ_S2_STELLEN.Value
            dtKABPRO.Rows(0)("OZ_S1_STELLEN") = OZ_S1_STELLEN.Value
            dtKABPRO.Rows(0)("OZ_PO_STELLEN") = OZ_PO_STELLEN.Value
            dtKABPRO.Rows(0)("OZ_IX_STELLEN") = OZ_IX_STELLEN.Value
            ' The mask is built after the counts are in the row and before Update, so the counts
            ' and the mask are saved by the same update.
            L_OZMASKE()
            daKABPRO.Update(dtKABPRO)
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            ' Exit Sub skips L_SETZE_VG and Close, so the user can correct the input on the still
            ' open form.
            Dim objFehlermeldung As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try
        L_SETZE_VG()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds OZ_MASKE by taking, for each part, the first n characters of a fixed pattern, where n
    ''' is that part's digit count.
    ''' </summary>
    Sub L_OZMASKE()
        Dim i_S1_STELLEN, i_S2_STELLEN, i_S3_STELLEN, i_S4_STELLEN, i_S5_STELLEN As Integer
        Dim i_PO_STELLEN, i_IX_STELLEN As Integer
        Dim s_OZSTRuktu, s_S1_MASKE, s_S2_MASKE, s_S3_MASKE, s_S4_MASKE, s_S5_MASKE As String
        Dim s_PO_MASKE, s_IX_MASKE As String

        ' The control values are converted to Integer, so non-numeric input throws here.
        i_S5_STELLEN = OZ_S5_STELLEN.Value
        i_S4_STELLEN = OZ_S4_STELLEN.Value
        i_S3_STELLEN = OZ_S3_STELLEN.Value
        i_S2_STELLEN = OZ_S2_STELLEN.Value
        i_S1_STELLEN = OZ_S1_STELLEN.Value

        i_PO_STELLEN = OZ_PO_STELLEN.Value
        i_IX_STELLEN = OZ_IX_STELLEN.Value
        s_OZSTRuktu = ""

        s_IX_MASKE = "III"
        s_PO_MASKE = "PPPPPPPP"

        s_S1_MASKE = ""
        s_S2_MASKE = ""
        s_S3_MASKE = ""
        s_S4_MASKE = ""
        s_S5_MASKE = ""

        ' The mask is cleared first, so if building fails the row keeps an empty mask.
        dtKABPRO.Rows(0).Item("OZ_MASKE") = ""

        Try
            ' The deepest level with digits picks the branch. Example: S1=2, S2=2, S3=0, PO=3,
            ' IX=1 gives "11"+"22"+"PPP"+"I" = "1122PPPI".
            If i_S5_STELLEN > 0 Then
                ' S1 gets a four-character pattern only when its count is exactly 4. Any other
                ' count uses the three-character pattern.
                If OZ_S1_STELLEN.Value = 4 Then
                    s_S1_MASKE = "1111"
                Else
                    s_S1_MASKE = "111"
                End If
                s_S2_MASKE = "222"
                s_S3_MASKE = "333"
                s_S4_MASKE = "444"
                s_S5_MASKE = "555"
                ' Substring throws if a count is negative or longer than its pattern: more than 3
                ' for levels 2 to 5 or the index, more than 8 for the position.
                dtKABPRO.Rows(0).Item("OZ_MASKE") = s_S1_MASKE.Substring(0, i_S1_STELLEN) & s_S2_MASKE.Substring(0, i_S2_STELLEN) & s_S3_MASKE.Substring(0, i_S3_STELLEN) & s_S4_MASKE.Substring(0, i_S4_STELLEN) & s_S5_MASKE.Substring(0, i_S5_STELLEN) & s_PO_MASKE.Substring(0, i_PO_STELLEN) & s_IX_MASKE.Substring(0, i_IX_STELLEN)
            ElseIf i_S4_STELLEN > 0 Then
                If OZ_S1_STELLEN.Value = 4 Then
                    s_S1_MASKE = "1111"
                Else
                    s_S1_MASKE = "111"
                End If
                s_S2_MASKE = "222"
                s_S3_MASKE = "333"
                s_S4_MASKE = "444"
                dtKABPRO.Rows(0).Item("OZ_MASKE") = s_S1_MASKE.Substring(0, i_S1_STELLEN) & s_S2_MASKE.Substring(0, i_S2_STELLEN) & s_S3_MASKE.Substring(0, i_S3_STELLEN) & s_S4_MASKE.Substring(0, i_S4_STELLEN) & s_PO_MASKE.Substring(0, i_PO_STELLEN) & s_IX_MASKE.Substring(0, i_IX_STELLEN)
            ElseIf i_S3_STELLEN > 0 Then
                If OZ_S1_STELLEN.Value = 4 Then
                    s_S1_MASKE = "1111"
                Else
                    s_S1_MASKE = "111"
                End If
                s_S2_MASKE = "222"
                s_S3_MASKE = "333"
                dtKABPRO.Rows(0).Item("OZ_MASKE") = s_S1_MASKE.Substring(0, i_S1_STELLEN) & s_S2_MASKE.Substring(0, i_S2_STELLEN) & s_S3_MASKE.Substring(0, i_S3_STELLEN) & s_PO_MASKE.Substring(0, i_PO_STELLEN) & s_IX_MASKE.Substring(0, i_IX_STELLEN)
            ElseIf i_S2_STELLEN > 0 Then
                If OZ_S1_STELLEN.Value = 4 Then
                    s_S1_MASKE = "1111"
                Else
                    s_S1_MASKE = "111"
                End If
                s_S2_MASKE = "222"
                dtKABPRO.Rows(0).Item("OZ_MASKE") = s_S1_MASKE.Substring(0, i_S1_STELLEN) & s_S2_MASKE.Substring(0, i_S2_STELLEN) & s_PO_MASKE.Substring(0, i_PO_STELLEN) & s_IX_MASKE.Substring(0, i_IX_STELLEN)
            ElseIf i_S1_STELLEN > 0 Then
                If OZ_S1_STELLEN.Value = 4 Then
                    s_S1_MASKE = "1111"
                Else
                    s_S1_MASKE = "111"
                End If
                dtKABPRO.Rows(0).Item("OZ_MASKE") = s_S1_MASKE.Substring(0, i_S1_STELLEN) & s_PO_MASKE.Substring(0, i_PO_STELLEN) & s_IX_MASKE.Substring(0, i_IX_STELLEN)
            Else
                ' With no level digits, the mask holds only the position and index parts. Example:
                ' PO=4, IX=2 gives "PPPPII".
                dtKABPRO.Rows(0).Item("OZ_MASKE") = s_PO_MASKE.Substring(0, i_PO_STELLEN) & s_IX_MASKE.Substring(0, i_IX_STELLEN)
            End If
        Catch ex As Exception
            ' The error is passed on, so the caller reports it and neither saves nor closes.
            Throw
        End Try

    End Sub

End Class
