' Exports the invoices of the selected document circle to a text file, one line per database row,
' each line built from PutItemID key/value items named after the columns. L_ARCHIV reads the type
' and a "number.number" pair from the combos, deletes the export file and reopens it through the
' shared writer sw. It then queries KABRKO header rows and KABRDA detail rows with the same
' filters and writes all header lines before all detail lines. Decimal and date columns are
' reformatted per column name, and other values are trimmed with line breaks replaced by "|".
' L_LESE_BBKSTK separately looks up a cost-unit text, and the two click handlers forward to the
' Excel button.
Imports System.Data.Odbc
Imports System.Math
Imports System.Runtime.InteropServices
Imports System.Text
Imports ENTW.Entw
Imports GL
Imports GL.GLModule
Imports GL.UFModule
Imports Infragistics.Win

Partial Public Class KABRK300
  Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "ADO/DB Anbindung nach 'IBS'"

#End Region

#Region "DB / ADO Routinen"

#Region "Kostenträger"

  ''' <summary>
  ''' Returns through _ktx the trimmed TEXT3 of the BBKSTK row matching the current firm and cost
  ''' unit _knr. A cost unit of 0 returns "" without any query. The result table replaces whatever
  ''' dtBBKSTK held before.
  ''' </summary>
  Private Sub L_LESE_BBKSTK(ByVal _knr As Integer, ByRef _ktx As String)

    _ktx = ""
    If _knr = 0 Then Exit Sub

    Dim CMD As New OdbcCommand

    CMD.Parameters.Clear()
    CMD.Connection = Me.cnnPGMDBIBS

    Try
      CMD.Connection = Me.cnnPGMDBIBS
      CMD.CommandText = "SELECT * FROM BBKSTK" _
                        & " WHERE FIRMA = ?" _
                        & " AND KST = ?"

      CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = Me.AppVar.FIRMA
      CMD.Parameters.Add("KST", OdbcType.Int).Value = _knr
      CMD.CommandType = CommandType.Text

      Me.daBBKSTK.SelectCommand = CMD
      Me.dtBBKSTK = New DataTable
      Me.dtBBKSTK.Clear()
      Me.daBBKSTK.Fill(Me.dtBBKSTK)

      ' Exit Sub inside Try still runs the Finally block, so the command is disposed and _ktx
      ' keeps the "" set on entry.
      If Me.dtBBKSTK.Rows.Count = 0 Then
        Exit Sub
      End If

    Catch ex As Exception
    Finally
      If CMD IsNot Nothing Then
        CMD.Dispose()
      End If
    End Try

    ' Takes the first matching row.
    _ktx = iBSStr(Me.dtBBKSTK.Rows(0).Item("TEXT3")).Trim

  End Sub

#End Region

#End Region

  ' _rnr sagt uns was zu tun ist
  '
  ' _rnr = "" --> alle prüfen und exportieren
  ' _rnr = "0001" --> Rechnung mit Nummer 0001 prüfen und exportieren
  '
  Private Sub L_ARCHIV(ByVal _rnr As String)

    Cursor.Current = Cursors.WaitCursor

    ASKText = ""

    Dim TMP As String = ""
    Dim NAM As String = ""
    Dim DAT As String = ""
    Dim ZEI As String = ""
    Dim TXT As String = ""
    Dim OUT As String = ""
    Dim SHW As Integer = 0
    Dim NUM As Decimal = 0
    Dim SAV As Integer = 0
    Dim RMN As Integer = 0
    Dim FMN As IO.FileInfo
    Dim STR As Integer = 0

    Dim R1 As String()

    ' parsen
    If DirectCast(DD_TYP, UltraWinGrid.UltraCombo).Value = "R" Then

      ' The circle combo value is split at the dot, for example "2024.3" gives SAV 2024 (bound to
      ' JAHR) and RMN 3 (bound to BKR). For any type other than "R", both stay 0 and the queries
      ' filter on those zeros.
      R1 = DirectCast(DD_BKR, UltraWinGrid.UltraCombo).Value.split("."c)
      SAV = iBSInt(R1(0))
      RMN = iBSInt(R1(1))

    End If

    ' The old export is deleted first so that the append-mode writer opened below starts on an
    ' empty file.
    FMN = New IO.FileInfo(BKR_EXP)

    Try
      If FMN.Exists Then
        FMN.Delete()
      End If
    Catch ex As Exception
      ASKText = ""
      PutItemID(ASKText, "T0", "Fehler beim Löschen der Exportdatei: " & BKR_EXP)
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
      Me.Close()
    End Try

    Try
      ' The second argument, True, means append. Encoding.Default writes in the system's ANSI code
      ' page.
      sw = New IO.StreamWriter(BKR_EXP, True, System.Text.Encoding.Default)
    Catch ex As Exception
      ASKText = ""
      PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Exportdatei!")
      PutItemID(ASKText, "T1", "Eventuell haben Sie keinen Zugriff auf dieses Verzeichnis!?")
      PutItemID(ASKText, "T2", "Exportdatei: " & BKR_EXP)
      PutItemID(ASKText, "T3", "")
      PutItemID(ASKText, "T4", "")
      PutItemID(ASKText, "T5", "")
      PutItemID(ASKText, "B0", "OK")
      PutItemID(ASKText, "B1", "")
      PutItemID(ASKText, "B2", "")
      PutItemID(ASKText, "B3", "")
      PutItemID(ASKText, "B4", "")
      PutItemID(ASKText, "B5", "")
      PutItemID(ASKText, "BI", "W")
      DollarStatus = 0

      ASK()

      Dim FE As New Fehlermeldung(New StackTrace, ex, False, "")
      Return
    End Try

    Dim CMD As New OdbcCommand

    Try

      CMD.Parameters.Clear()
      CMD.Connection = Me.cnnPGMKAIBS

      ' An empty _rnr exports every invoice of the circle, newest number first. Otherwise only the
      ' invoice with that number is selected.
      If _rnr = "" Then
        CMD.CommandText = "SELECT * FROM KABRKO" _
                          & " WHERE FIRMA = ?" _
                          & " AND TYP = ?" _
                          & " AND JAHR = ?" _
                          & " AND BKR = ?" _
                          & " ORDER BY NUMMER DESC"
      Else
        CMD.CommandText = "SELECT * FROM KABRKO" _
                          & " WHERE FIRMA = ?" _
                          & " AND TYP = ?" _
                          & " AND JAHR = ?" _
                          & " AND BKR = ?" _
                          & " AND NUMMER = ?"
      End If

      ' Parameters are positional in ODBC, so they must be added in the same order as the "?"
      ' markers. NUMMER is added last, and only when the query has that marker.
      CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
      CMD.Parameters.Add("TYP", OdbcType.Char).Value = DirectCast(DD_TYP, UltraWinGrid.UltraCombo).Value
      CMD.Parameters.Add("JAHR", OdbcType.Char).Value = SAV
      CMD.Parameters.Add("BKR", OdbcType.Char).Value = RMN
      If _rnr <> "" Then
        CMD.Parameters.Add("NUMMER", OdbcType.Char).Value = _rnr
      End If
      CMD.CommandType = CommandType.Text

      Me.daKABRKO.SelectCommand = CMD
      Me.dtKABRKO = New DataTable
      Me.daKABRKO.Fill(Me.dtKABRKO)

      ' With no header rows, the message is shown, the writer is closed and nothing is written,
      ' which leaves an empty export file.
      If Me.dtKABRKO.Rows.Count = 0 Then

        ASKText = ""
        PutItemID(ASKText, "T0", "Keine Rechnungsdaten im Belegkreis vorhanden!")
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
        PutItemID(ASKText, "BI", "!")
        DollarStatus = 0

        ASK()
        Me.sw.Close()
        Exit Sub

      End If

    Catch ex As Exception
      Dim FE As New Fehlermeldung(New StackTrace, ex, False, "")
      Exit Sub
    Finally
      If CMD IsNot Nothing Then
        CMD.Dispose()
      End If
    End Try

    ' Export Kopfdaten
    Me.iBS_SetStatusText("Exportieren Kopfdaten aktiv...")
    Me.Refresh()

    ' The progress bar is sized to the header row count and advanced once per header row. Detail
    ' rows do not move it, and it is switched off with "AUS" after both loops.
    L_PB_ANZ("EIN", Me.dtKABRKO.Rows.Count)
    Dim XR As Integer = 0

    ' Loop Kopf
    For rxzei As Integer = 0 To Me.dtKABRKO.Rows.Count - 1

      Me.UPB.PerformStep()

      TMP = ""
      ' SHW counts header and detail lines together. That total is the figure reported in the
      ' final message.
      SHW += 1
      ' Refreshes the status text every 100 rows, at row 100, 200 and so on, but not at row 0.
      XR = rxzei Mod 100
      If XR = 0 And rxzei > 0 Then
        Me.iBS_SetStatusText("Exportieren Kopfdaten aktiv... [" & CStr(rxzei) & "]")
        Me.Refresh()
      End If

      ' Every column becomes an item keyed by its name. FIRMA is renamed to IBS_RKO:FIRMA, which
      ' marks the line as a header record.
      For Each SC As DataColumn In Me.dtKABRKO.Columns

        Try
          NAM = SC.ToString()

          If NAM = "FIRMA" Then
            PutItemID(TMP, "IBS_RKO:FIRMA", iBSStr(Me.dtKABRKO.Rows(rxzei).Item(SC)).Trim)

          ElseIf NAM = "ZUSCHLAG_PR" _
                 Or NAM = "ZUSCHLAG_AR" _
                 Or NAM = "ZUSCHLAG_AN" _
                 Or NAM = "RSUMME" _
                 Or NAM = "ZSUMME" _
                 Or NAM = "RABATT_1" _
                 Or NAM = "RABATT_2" _
                 Or NAM = "RABATT_3" _
                 Or NAM = "ZB_PROZ" _
                 Then
            ' The value is padded to ten integer digits and two decimals, any decimal comma is
            ' turned into a dot, and the leading zeros are stripped. For example 1234.5 becomes
            ' "0000001234.50" and then "1234.50", and 0.5 becomes ".50". Zero would become "" this
            ' way, which is why it is written explicitly as "0".
            OUT = iBSDec(Me.dtKABRKO.Rows(rxzei).Item(SC)).ToString("0000000000.00").Replace(",", ".").TrimStart("0"c)
            NUM = iBSDec(Me.dtKABRKO.Rows(rxzei).Item(SC))
            If NUM = 0 Then
              PutItemID(TMP, NAM, "0")
            Else
              PutItemID(TMP, NAM, OUT)
            End If

          ElseIf NAM = "RDATUM" _
              Or NAM = "ZDATUM" _
              Or NAM = "VDATUM" _
              Or NAM = "LEMO" _
              Then
            ' Expects "dd.mm.yyyy…" text and rearranges it to yyyymmdd, for example "24.12.2023
            ' 00:00:00" gives "20231224". Values of eight characters or fewer are exported as "".
            DAT = iBSStr(Me.dtKABRKO.Rows(rxzei).Item(SC)).Trim
            STR = DAT.Length
            If STR > 8 Then
              PutItemID(TMP, NAM, DAT.Substring(6, 4) & DAT.Substring(3, 2) & DAT.Substring(0, 2))
            Else
              PutItemID(TMP, NAM, "")
            End If

          ElseIf NAM = "UHR_ANL" Then
            ZEI = iBSStr(Me.dtKABRKO.Rows(rxzei).Item(SC)).Trim
            ' Takes the hour at positions 11–12 and the minute at 14–15. For example "24.12.2023
            ' 14:35:00" gives "0000000014350000". A shorter value throws, the empty Catch swallows
            ' it, and the column is left out of the line.
            PutItemID(TMP, NAM, "00000000" & ZEI.Substring(11, 2) & ZEI.Substring(14, 2) & "0000")

          ElseIf NAM = "KZ_SAMMEL" Then
            If iBSStr(Me.dtKABRKO.Rows(rxzei).Item(SC)).Trim = "" Then
              ' An empty KZ_SAMMEL is exported as "E".
              PutItemID(TMP, NAM, "E")
            Else
              PutItemID(TMP, NAM, iBSStr(Me.dtKABRKO.Rows(rxzei).Item(SC)).Trim)
            End If

          Else
            ' CR/LF pairs become "|" so that each record stays on one line of the file.
            TXT = iBSStr(Me.dtKABRKO.Rows(rxzei).Item(SC)).Trim.Replace(vbCrLf, "|")
            PutItemID(TMP, NAM, TXT)

          End If

        Catch ex As Exception

        End Try

      Next SC

      Try
        ' A write failure is reported, and the loop then continues with the next row.
        Me.sw.WriteLine(TMP)
      Catch ex As Exception
        ASKText = ""
        PutItemID(ASKText, "T0", "Fehler beim Schreiben der Exportdatei (Rechnungskopf)!")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Exportdatei: " & BKR_EXP)
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "W")
        DollarStatus = 0

        ASK()

        Dim FE As New Fehlermeldung(New StackTrace, ex, False, "")
      End Try

    Next rxzei

    ' Export Rechnungsdaten
    Me.iBS_SetStatusText("Exportieren Daten aktiv...")
    Me.Refresh()

    Dim CMD1 As New OdbcCommand

    Try

      CMD1.Parameters.Clear()
      CMD1.Connection = Me.cnnPGMKAIBS

      If _rnr = "" Then
        ' Uses the same filters and ordering as the header query, so details cover the same
        ' invoices.
        CMD1.CommandText = "SELECT * FROM KABRDA" _
                          & " WHERE FIRMA = ?" _
                          & " AND TYP = ?" _
                          & " AND JAHR = ?" _
                          & " AND BKR = ?" _
                          & " ORDER BY NUMMER DESC"
      Else
        CMD1.CommandText = "SELECT * FROM KABRDA" _
                          & " WHERE FIRMA = ?" _
                          & " AND TYP = ?" _
                          & " AND JAHR = ?" _
                          & " AND BKR = ?" _
                          & " AND NUMMER = ?"
      End If

      CMD1.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
      CMD1.Parameters.Add("TYP", OdbcType.Char).Value = DirectCast(DD_TYP, UltraWinGrid.UltraCombo).Value
      CMD1.Parameters.Add("JAHR", OdbcType.Char).Value = SAV
      CMD1.Parameters.Add("BKR", OdbcType.Char).Value = RMN
      If _rnr <> "" Then
        CMD1.Parameters.Add("NUMMER", OdbcType.Char).Value = _rnr
      End If
      CMD1.CommandType = CommandType.Text

      Me.daKABRDA.SelectCommand = CMD1
      Me.dtKABRDA = New DataTable
      Me.daKABRDA.Fill(Me.dtKABRDA)

      ' With no detail rows, the header lines already written stay in the file, the writer is
      ' closed and no summary is shown.
      If Me.dtKABRDA.Rows.Count = 0 Then

        ASKText = ""
        PutItemID(ASKText, "T0", "Keine Rechnungsdaten im Belegkreis vorhanden!")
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
        PutItemID(ASKText, "BI", "!")
        DollarStatus = 0

        ASK()
        Me.sw.Close()
        Exit Sub

      End If

    Catch ex As Exception
      Dim FE As New Fehlermeldung(New StackTrace, ex, False, "")
      Exit Sub
    Finally
      If CMD1 IsNot Nothing Then
        CMD1.Dispose()
      End If
    End Try

    ' Loop Daten
    For rxzei As Integer = 0 To Me.dtKABRDA.Rows.Count - 1

      TMP = ""
      SHW += 1
      XR = rxzei Mod 100
      If XR = 0 And rxzei > 0 Then
        Me.iBS_SetStatusText("Exportieren Daten aktiv... [" & CStr(rxzei) & "]")
        Me.Refresh()
      End If

      For Each SC As DataColumn In Me.dtKABRDA.Columns

        Try
          NAM = SC.ToString()

          If NAM = "FIRMA" Then
            ' The prefix IBS_RDA: marks the line as a detail record.
            PutItemID(TMP, "IBS_RDA:FIRMA", iBSStr(Me.dtKABRDA.Rows(rxzei).Item(SC)).Trim)

          ElseIf NAM = "FAKTOR" _
                 Or NAM = "PROZENT" _
                 Then
            OUT = iBSDec(Me.dtKABRDA.Rows(rxzei).Item(SC)).ToString("0000000000.00").Replace(",", ".").TrimStart("0"c)
            NUM = iBSDec(Me.dtKABRDA.Rows(rxzei).Item(SC))
            If NUM = 0 Then
              PutItemID(TMP, NAM, "0")
            Else
              PutItemID(TMP, NAM, OUT)
            End If

          ElseIf NAM = "MENGE" _
                 Or NAM = "BMENGE" _
                 Then
            ' Quantities keep three decimals, for example 2.5 gives "0000000002.500" and then
            ' "2.500". Zero is written as "0" for the same reason as above.
            OUT = iBSDec(Me.dtKABRDA.Rows(rxzei).Item(SC)).ToString("0000000000.000").Replace(",", ".").TrimStart("0"c)
            NUM = iBSDec(Me.dtKABRDA.Rows(rxzei).Item(SC))
            If NUM = 0 Then
              PutItemID(TMP, NAM, "0")
            Else
              PutItemID(TMP, NAM, OUT)
            End If

          ElseIf NAM = "DATUM" _
              Or NAM = "ZEIT_VON" _
              Or NAM = "ZEIT_BIS" _
              Then
            ' DATUM, ZEIT_VON and ZEIT_BIS all take the same yyyymmdd conversion. For ZEIT_VON and
            ' ZEIT_BIS only the date part of the text survives.
            DAT = iBSStr(Me.dtKABRDA.Rows(rxzei).Item(SC)).Trim
            STR = DAT.Length
            If STR > 8 Then
              PutItemID(TMP, NAM, DAT.Substring(6, 4) & DAT.Substring(3, 2) & DAT.Substring(0, 2))
            Else
              PutItemID(TMP, NAM, "")
            End If

          Else
            TXT = iBSStr(Me.dtKABRDA.Rows(rxzei).Item(SC)).Trim.Replace(vbCrLf, "|")
            PutItemID(TMP, NAM, TXT)

          End If

        Catch ex As Exception

        End Try

      Next SC

      Try

        Me.sw.WriteLine(TMP)

      Catch ex As Exception
        ASKText = ""
        PutItemID(ASKText, "T0", "Fehler beim Schreiben der Exportdatei (Rechnungsdaten)!")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Exportdatei: " & BKR_EXP)
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "W")
        DollarStatus = 0

        ASK()

        Dim FE As New Fehlermeldung(New StackTrace, ex, False, "")
      End Try

    Next rxzei

    ' "AUS" turns the progress bar off.
    L_PB_ANZ("AUS", 0)

    ' The file is closed before it is opened in the editor, so all written lines are flushed to
    ' disk.
    Me.sw.Close()

    Cursor.Current = Cursors.Arrow
    Me.iBS_SetStatusText("Exportende")
    Me.Refresh()

    ASKText = ""
    PutItemID(ASKText, "T0", "Es wurden '" & CStr(SHW) & "' Datensätze exportiert.")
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
    PutItemID(ASKText, "BI", "!")
    DollarStatus = 0

    ASK()

    ' For two specific user names an alternative editor is tried first, falling back to Notepad if
    ' it fails to start. All other users get Notepad.
    If Me.AppVar.BENUTZER = "dev1" Or Me.AppVar.BENUTZER = "dev2" Then
      Try
        Process.Start("notepad++.exe", BKR_EXP)
      Catch ex As Exception
        Process.Start("notepad.exe", Me.BKR_EXP)
      End Try
    Else
      Process.Start("notepad.exe", Me.BKR_EXP)
    End If

    Try
      ' Dispose follows the earlier Close, and any error from it is ignored.
      Me.sw.Dispose()
    Catch ex As Exception

    End Try

  End Sub

  ''' <summary>
  ''' The toolbar button and the menu entry both trigger B_Excel's click, so the Excel logic lives
  ''' only in that button's handler.
  ''' </summary>
  Private Sub tsb_EXCEL_Click(sender As Object, e As EventArgs) Handles tsb_EXCEL.Click
    Me.B_Excel.PerformClick()
  End Sub

  Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click
    Me.B_Excel.PerformClick()
  End Sub

End Class
