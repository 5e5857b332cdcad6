' Computes a device's cost components from the form's input fields and creates new device records
' by copying an existing KASGER row under a new number. L_ANL_NEU checks the catalog, the number
' and its characters, then loads the source record through daKASGER into dtKASGER. If that record
' is missing, it calls L_ANL_0, which writes a placeholder row that then serves as the template.
' The copy is saved and its number is inserted into the ordered list dtGER that feeds GEANZ.
' L_ANL_0 depends on dtKASGER and daKASGER.SelectCommand having been set up first by L_ANL_NEU.
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports VB = Microsoft.VisualBasic
Imports iO = System.IO
Imports System.Data.Odbc
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Friend Class KASGE022
    Inherits iBSForm
    ''' <summary>
    ''' Each A_KOS_ field is the input times its factors, rounded to two decimals away from zero.
    ''' Rounding happens at every step, so later divisions work on values that are already rounded.
    ''' </summary>
    Public Sub L_RECHNEN()
        A_KOS_LO.Value = Math.Round(LO_STD.Value * bfak_lo, 2, MidpointRounding.AwayFromZero)
        A_KOS_MA.Value = Math.Round(MA_EP.Value * bfak_ma, 2, MidpointRounding.AwayFromZero)
        ' The material cost is scaled only when all three values are positive; if any of them is
        ' zero or negative, the value from MA_EP times bfak_ma stays unchanged.
        If LSTG.Value > 0 And VERBRAUCH.Value > 0 And SCHMIFA.Value > 0 Then
            A_KOS_MA.Value = Math.Round(A_KOS_MA.Value * LSTG.Value * VERBRAUCH.Value * SCHMIFA.Value, 2, MidpointRounding.AwayFromZero)
        End If
        A_KOS_AFA.Value = Math.Round(AFA.Value * FAKTOR_AFA.Value * bfak_afa, 2, MidpointRounding.AwayFromZero)
        A_KOS_ZINS.Value = Math.Round(ZINS.Value * FAKTOR_ZINS.Value * bfak_zins, 2, MidpointRounding.AwayFromZero)
        A_KOS_STEUER.Value = Math.Round(STEUER.Value * FAKTOR_STEUER.Value * bfak_steuer, 2, MidpointRounding.AwayFromZero)
        A_KOS_VERSI.Value = Math.Round(VERSI.Value * FAKTOR_VERSI.Value * bfak_versi, 2, MidpointRounding.AwayFromZero)
        A_KOS_REP.Value = Math.Round(REP.Value * FAKTOR_REP.Value * bfak_rep, 2, MidpointRounding.AwayFromZero)
        A_KOS_REIFEN.Value = Math.Round(REIFEN.Value * FAKTOR_REIFEN.Value * bfak_reifen, 2, MidpointRounding.AwayFromZero)

        ' For example, AFA 1200 with both factors 1 gives 1200, and STD_MON 160 gives 7.5. If
        ' STD_MON is zero or less, the five components stay undivided.
        If STD_MON.Value > 0 Then
            A_KOS_AFA.Value = Math.Round(A_KOS_AFA.Value / STD_MON.Value, 2, MidpointRounding.AwayFromZero)
            A_KOS_ZINS.Value = Math.Round(A_KOS_ZINS.Value / STD_MON.Value, 2, MidpointRounding.AwayFromZero)
            A_KOS_STEUER.Value = Math.Round(A_KOS_STEUER.Value / STD_MON.Value, 2, MidpointRounding.AwayFromZero)
            A_KOS_VERSI.Value = Math.Round(A_KOS_VERSI.Value / STD_MON.Value, 2, MidpointRounding.AwayFromZero)
            A_KOS_REP.Value = Math.Round(A_KOS_REP.Value / STD_MON.Value, 2, MidpointRounding.AwayFromZero)
        End If

        ' The A_KOS_REIFEN value is divided by its own hour count, STD_REIFEN, not by STD_MON.
        If STD_REIFEN.Value > 0 Then
            A_KOS_REIFEN.Value = Math.Round(A_KOS_REIFEN.Value / STD_REIFEN.Value, 2, MidpointRounding.AwayFromZero)
        End If

        ' kosten_v holds only the five components divided by STD_MON, while kosten_l adds all
        ' eight, and only kosten_l is shown in A_SUMME.
        kosten_v = A_KOS_AFA.Value + A_KOS_ZINS.Value + A_KOS_STEUER.Value + A_KOS_VERSI.Value + A_KOS_REP.Value
        kosten_l = A_KOS_LO.Value + A_KOS_MA.Value + A_KOS_AFA.Value + A_KOS_ZINS.Value + A_KOS_STEUER.Value + A_KOS_VERSI.Value + A_KOS_REP.Value + A_KOS_REIFEN.Value
        A_SUMME.Appearance.ForeColor = FARBE_WIF_V
        A_SUMME.Appearance.BackColor = FARBE_WIF_H
        A_SUMME.Value = kosten_l
    End Sub

    ''' <summary>
    ''' _aka names the source record to copy, and the new number comes from H_NUMMER. An empty _aka
    ''' falls back to H_NUMMER itself.
    ''' </summary>
    Public Sub L_ANL_NEU(ByVal _aka As String)

        Dim ii As Integer
        Dim c As String
        Dim sCMD As OdbcCommand
        Dim i As Integer
        ' While StartMerker is set, nothing is created.
        If StartMerker = True Then Exit Sub
        ' If lka_ge matches the chosen catalog, creating records is refused with a message and
        ' nothing is written.
        If iBSStr(lka_ge).Trim = iBSStr(DD_KAT.Value).Trim Then
            'Sie dürfen keinen Datensatz anlegen
            ASKText = ""
            ' Each message is built as ID-keyed items in ASKText (text lines T0 to T5, buttons B0
            ' to B5, and BI) and then shown by ASK.
            PutItemID(ASKText, "T0", "Sie können hier keine Datensätze anlegen,")
            PutItemID(ASKText, "T1", "da Sie für diesen Katalog '" & iBSStr(DD_KAT.Value).Trim & "' nur Leserechte haben!")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
            H_NUMMER.Focus()
            Exit Sub
        End If
        If iBSStr(_aka).Trim = "" Then _aka = iBSStr(H_NUMMER.Value).Trim
        If _aka = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Gerätenummer eingegeben!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
            H_NUMMER.Value = NummerAlt
            H_NUMMER.Focus()
            Exit Sub
        End If
        ' ----------------  hier nun alle unerlaubten Zeichen zu finden
        ii = 0
        Dim z = 0
        ' z runs from 0 to 11, testing twelve characters against the text of H_NUMMER. The first
        ' one found ends the method and restores the previous number from NummerAlt.
        Do
            c = "."
            If z = 0 Then c = "."
            If z = 1 Then c = "*"
            If z = 2 Then c = "\"
            If z = 3 Then c = "+"
            If z = 4 Then c = "%"
            If z = 5 Then c = "#"
            If z = 6 Then c = "="
            If z = 7 Then c = "?"
            If z = 8 Then c = "<"
            If z = 9 Then c = ">"
            If z = 10 Then c = "|"
            If z = 11 Then c = "/"
            ii = H_NUMMER.Text.IndexOf(c)
            If ii >= 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Gerätenummer '" & H_NUMMER.Text & "' darf kein '" & c & "' enthalten.")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                DollarStatus = -1
                H_NUMMER.Value = NummerAlt
                H_NUMMER.Focus()
                Exit Sub
            End If
            z = z + 1
        Loop While z <= 11

        sCMD = New OdbcCommand
        sCMD.Parameters.Clear()
        Try
            sCMD.Connection = cnnPGMKAIBS
            ' ODBC parameters are positional, so the three Add calls must stay in the same order
            ' as the question marks.
            sCMD.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
            sCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = GE_FIRMA
            sCMD.Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
            sCMD.Parameters.Add("NUMMER", OdbcType.Char).Value = _aka
            sCMD.CommandType = CommandType.Text
            daKASGER.SelectCommand = sCMD

            dtKASGER = New DataTable
            dtKASGER.Clear()
            daKASGER.Fill(dtKASGER)
            ' When the source record is missing, L_ANL_0 adds a placeholder row to dtKASGER, so
            ' Rows(0) below still exists.
            If dtKASGER.Rows.Count = 0 Then L_ANL_0()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If sCMD IsNot Nothing Then
                sCMD.Dispose()
            End If
        End Try

        ' The first row is the template. Every column is copied, and then only NUMMER and BEZ are
        ' changed.
        Dim dr = dtKASGER.Rows(0)
        Dim drNEU As DataRow
        drNEU = dtKASGER.NewRow
        Dim Spalte As DataColumn
        For Each Spalte In dtKASGER.Columns
            drNEU.Item(Spalte.ColumnName) = dr.Item(Spalte.ColumnName)
        Next
        Try
            drNEU.Item("NUMMER") = iBSStr(H_NUMMER.Value).Trim
            ' The "????" prefix marks the copy, so a BEZ of "ABC" becomes "????ABC".
            drNEU.Item("BEZ") = "????" & iBSStr(drNEU.Item("BEZ")).Trim
            dtKASGER.Rows.Add(drNEU)
            Try
                ' If saving fails, the error is reported, the new row is removed again and the
                ' method ends without updating the device list.
                daKASGER.Update(dtKASGER)
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim FM As New Fehlermeldung(st, ex, False, "")
                dtKASGER.Rows.Remove(drNEU)
                Exit Sub
            End Try
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        Dim drNEUGER, drNEUGE As DataRow
        ' dtGER is kept in GNR order. A number above the last GNR is appended; otherwise it goes
        ' in front of the first larger GNR. For example, with 100, 200 and 300, the number 150 is
        ' inserted at index 1. If an equal GNR is found before any larger one, no row is inserted.
        If dtGER.Rows.Count = 0 OrElse dtGER.Rows(dtGER.Rows.Count - 1).Item("GNR") < H_NUMMER.Value Then
            drNEUGER = dtGER.NewRow
            drNEUGER.Item("GNR") = iBSStr(H_NUMMER.Value).Trim
            drNEUGER.Item("BEZ") = "????"
            dtGER.Rows.InsertAt(drNEUGER, dtGER.Rows.Count)
        Else
            For i = 0 To dtGER.Rows.Count - 1
                If dtGER.Rows(i).Item("GNR") > H_NUMMER.Value Then
                    drNEUGE = dtGER.NewRow
                    drNEUGE.Item("GNR") = iBSStr(H_NUMMER.Value).Trim
                    drNEUGE.Item("BEZ") = "????"
                    dtGER.Rows.InsertAt(drNEUGE, i)
                    Exit For
                End If
            Next
        End If
        ' The grid is rebound so it shows the row that was just inserted.
        GEANZ.DataSource = dtGER
        L_ANZ()

        Dim ROW As UltraGridRow
        ' The first row whose GNR equals the new number is activated, and the loop stops there.
        ' Rows before it are set inactive, and rows after it are not touched.
        For Each ROW In GEANZ.Rows
            If iBSStr(ROW.Cells("GNR").Value) = H_NUMMER.Value Then
                ROW.Activated = True
                Exit For
            Else
                ROW.Activated = False
            End If
        Next
        StartMerker = False
        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Writes a placeholder record with NUMMER "0" and BEZ "????" for the current company and
    ''' catalog, using the adapter that L_ANL_NEU has already set up.
    ''' </summary>
    Public Sub L_ANL_0()

        Dim drNEU = dtKASGER.NewRow
        Try
            drNEU.Item("FIRMA") = GE_FIRMA
            drNEU.Item("KATALOG") = DD_KAT.Value
            drNEU.Item("NUMMER") = "0"
            drNEU.Item("BEZ") = "????"
            dtKASGER.Rows.Add(drNEU)
            ' An error from this update is not reported. The row stays in dtKASGER either way, so
            ' the caller still finds a template row.
            Try
                daKASGER.Update(dtKASGER)
            Catch ex As Exception

            End Try
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim FM As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

    End Sub


End Class
