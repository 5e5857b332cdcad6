' Maintains KASLON records for the company in BAR_Global.LO_FIRMA and the catalog chosen in
' DD_KAT, keyed by the number in H_NUMMER, through the shared adapter daKASLON and table dtKASLON.
' L_ANZ loads a record into the edit fields and selects its row in the LOANZ grid. When the number
' is not found, L_ANZ calls L_ANL_NEU, which copies a template record under the new number
' (L_ANL_0 first creates a default record "0" if the template is absent) and then calls L_ANZ
' again to show it. L_SPEICHERN writes the edited fields back, reloads through L_ANZ and copies
' the values into the matching grid row. BAR_Global.DollarStatus = -1 carries a rejected number
' from L_ANL_NEU back to L_ANZ, and NummerAlt holds the last shown number so a rejected entry can
' be put back.
Option Explicit On

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors


Partial Friend Class KASLO024
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Definitionen"

#End Region

#Region "Subs"


    ''' <summary>
    ''' Re-selects the current record into a fresh dtKASLON so the edits go onto the row just read,
    ''' then saves it through daKASLON.
    ''' </summary>
    Public Sub L_SPEICHERN()

        '* DB-Verbindung fuer select
        Dim cmdDB As New System.Data.Odbc.OdbcCommand

        '* Parameter ggf. löschen
        cmdDB.Parameters.Clear()

        Dim err As GL.Fehlermeldung
        Dim error_string As String

        Try
            '* Connection checken
            cmdDB.Connection = cnnPGMKAIBS

            '* SQL-Befehl
            cmdDB.CommandText = "SELECT * FROM KASLON WHERE " _
                              & "FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
            ' ODBC binds the ? placeholders by position, so parameters must be added in the order
            ' FIRMA, KATALOG, NUMMER; their names do not matter.
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.LO_FIRMA
            cmdDB.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
            cmdDB.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value

            '* Command-Typ
            cmdDB.CommandType = CommandType.Text

            '* Adapter füllen
            daKASLON.SelectCommand = cmdDB
            dtKASLON = New DataTable
            dtKASLON.Clear()
            daKASLON.Fill(dtKASLON)

        Catch ex As Exception
            err = New GL.Fehlermeldung(New StackTrace, ex, False, "")

        Finally
            If (Not cmdDB Is Nothing) Then
                cmdDB.Dispose()
            End If
        End Try

        error_string = ""

        Try
            ' If the select failed or found nothing, Rows(0) throws here, and the catch reports it
            ' and leaves the sub before anything is saved or the grid is touched. Text fields are
            ' trimmed, and STD goes through iBSDec.
            dtKASLON.Rows(0).Item("BEZ") = GL.GLModule.iBSStr(BEZ.Value).Trim
            dtKASLON.Rows(0).Item("STD") = GL.GLModule.iBSDec(STD.Value)
            dtKASLON.Rows(0).Item("KA") = GL.GLModule.iBSStr(KA.Value).Trim
            dtKASLON.Rows(0).Item("GRUPPE") = GL.GLModule.iBSStr(WG.Value).Trim
            dtKASLON.Rows(0).Item("ME") = GL.GLModule.iBSStr(H_ME.Value).Trim

            '* Adapter updaten
            daKASLON.Update(dtKASLON)

        Catch ex As Exception
            err = New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub

        Finally
        End Try

        ' Reloads the stored record so the form shows what was actually saved, and re-selects its
        ' grid row.
        Call L_ANZ()

        '* Textbox im Grid ändern
        For Each gg_zeile As UltraWinGrid.UltraGridRow In LOANZ.Rows
            ' LNR is trimmed before comparing, and Exit For limits the update to the first
            ' matching row.
            If GL.GLModule.iBSStr(gg_zeile.Cells("LNR").Value).Trim = H_NUMMER.Value Then
                Try
                    gg_zeile.Cells("BEZ").Value = GL.GLModule.iBSStr(BEZ.Value).Trim
                    gg_zeile.Cells("ME_").Value = GL.GLModule.iBSStr(H_ME.Value).Trim
                    ' STD is shown with digit grouping and exactly three decimals, e.g. 1234.5
                    ' becomes 1,234.500 with the separators of the current culture. Errors while
                    ' writing cells are ignored.
                    gg_zeile.Cells("STD").Value = GL.GLModule.iBSDec(STD.Value).ToString("###,###,##0.000")
                Catch ex As Exception
                End Try
                Exit For
            End If
        Next

        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Shows the record for H_NUMMER. An unknown number is created through L_ANL_NEU, and the
    ''' nested L_ANZ that L_ANL_NEU calls does the display. This call then carries on with the
    ''' dtKASLON left by that nested call.
    ''' </summary>
    Public Sub L_ANZ()

        ' An empty number becomes 0, so the query always has a key.
        If H_NUMMER.Value = "" Then H_NUMMER.Value = 0

        '* DB-Verbindung fuer select
        Dim cmdDB As New System.Data.Odbc.OdbcCommand

        Dim err As GL.Fehlermeldung

        Try
            '* Connection checken
            cmdDB.Connection = cnnPGMKAIBS

            '* SQL-Befehl
            cmdDB.CommandText = "SELECT * FROM KASLON WHERE " _
                              & "FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.LO_FIRMA
            cmdDB.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
            cmdDB.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value

            '* Command-Typ
            cmdDB.CommandType = CommandType.Text

            '* Adapter füllen
            daKASLON.SelectCommand = cmdDB
            dtKASLON = New DataTable
            daKASLON.Fill(dtKASLON)


            If dtKASLON.Rows.Count = 0 Then

                ' The "0" names the template record to copy. On success L_ANL_NEU creates the
                ' record for the current H_NUMMER.
                Call L_ANL_NEU("0")     '* Nummer 0 anlegen

                ' -1 means L_ANL_NEU rejected the number and restored NummerAlt. The status is
                ' reset and nothing more is shown, and the Finally still disposes the command.
                If BAR_Global.DollarStatus < 0 Then
                    BAR_Global.DollarStatus = 0
                    Exit Sub
                End If

            End If

        Catch ex As Exception
            err = New GL.Fehlermeldung(New StackTrace, ex, False, "")

        Finally
            If (Not cmdDB Is Nothing) Then
                cmdDB.Dispose()
            End If
        End Try

        ' The number field uses the FARBE_WIF colour pair, while the data fields below use
        ' FARBE_ANZ.
        H_NUMMER.Appearance.ForeColor = BAR_Global.FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = BAR_Global.FARBE_WIF_H

        ' If dtKASLON is still empty, Rows(0) throws. The number then falls back to the first LNR
        ' of dtLON after L_HOLE_LO, or the sub stops when dtLON is empty.
        Try
            H_NUMMER.Value = GL.GLModule.iBSStr(dtKASLON.Rows(0).Item("NUMMER")).Trim
        Catch ex As Exception

            Call L_HOLE_LO()

            If dtLON.Rows.Count > 0 Then
                H_NUMMER.Value = GL.GLModule.iBSStr(dtLON.Rows(0).Item("LNR")).Trim
            Else
                Exit Sub
            End If

        End Try

        ' Remembered so that L_ANL_NEU can put this number back when a new entry is rejected.
        NummerAlt = H_NUMMER.Value

        LB_KATALOG.Visible = False
        Me.Text = Me_Text & " [Katalog = " & DD_KAT.Value & " · " & DD_KAT.Text & "]"

        BEZ.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        BEZ.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        ' On the fallback path dtKASLON still has no row, so this exits. The data fields keep
        ' their previous values, and only the number, title and colours change.
        Try
            BEZ.Value = GL.GLModule.iBSStr(dtKASLON.Rows(0).Item("BEZ")).Trim
        Catch ex As Exception
            Exit Sub
        End Try

        STD.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        STD.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        STD.Value = GL.GLModule.iBSDec(dtKASLON.Rows(0).Item("STD"))

        H_ME.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        H_ME.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        H_ME.Value = GL.GLModule.iBSStr(dtKASLON.Rows(0).Item("ME")).Trim

        KA.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        KA.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        KA.Value = GL.GLModule.iBSStr(dtKASLON.Rows(0).Item("KA")).Trim

        WG.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        WG.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        WG.Value = GL.GLModule.iBSStr(dtKASLON.Rows(0).Item("GRUPPE")).Trim

        SUEIN.Value = ""
        SUEIN.Visible = False
        SUCHEN(dvKASLON, "", False)

        '* jetzt noch das Grid auf die richtige Zeile stellen
        For Each gg_zeile As UltraWinGrid.UltraGridRow In LOANZ.Rows
            ' Each row is visited without Exit For, so every non-matching row is deactivated and
            ' deselected.
            If GL.GLModule.iBSStr(gg_zeile.Cells("LNR").Value).Trim = H_NUMMER.Value Then
                gg_zeile.Activated = True
                gg_zeile.Selected = True
                ' Uses LOANZ.ActiveRow, which is the row activated just above.
                LOANZ.ActiveRowScrollRegion.ScrollRowIntoView(LOANZ.ActiveRow)
            Else
                gg_zeile.Activated = False
                gg_zeile.Selected = False
            End If
        Next

        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Copies the record whose NUMMER is _aka into a new record numbered H_NUMMER. Each rejection
    ''' fills BAR_Global.ASKText with texts T0–T5, buttons B0–B5 and icon BI, then shows it through
    ''' ASK.
    ''' </summary>
    Public Sub L_ANL_NEU(ByVal _aka As String)

        ' While StartMerker is set, nothing is created. It is cleared after a successful creation
        ' further down.
        If StartMerker = True Then Exit Sub
        ' When lka_lo matches the current catalog, no record may be created. DollarStatus stays 0
        ' here, so a calling L_ANZ goes on to its dtLON fallback.
        If GL.GLModule.iBSStr(lka_lo).Trim = GL.GLModule.iBSStr(DD_KAT.Value).Trim Then
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Sie können hier keine Datensätze anlegen,")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "da Sie für diesen Katalog '" & GL.GLModule.iBSStr(DD_KAT.Value).Trim & "' nur Leserechte haben!")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
            BAR_Global.DollarStatus = 0
            ASK()
            H_NUMMER.Focus()
        Else
            ' A blank template key falls back to H_NUMMER itself.
            If GL.GLModule.iBSStr(_aka).Trim = "" Then _aka = GL.GLModule.iBSStr(H_NUMMER.Value).Trim
            If _aka = "" Then
                BAR_Global.ASKText = ""
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Sie haben keine Nummer eingegeben!")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                ASK()
                ' Setting -1 after ASK makes a calling L_ANZ stop, and H_NUMMER is set back to
                ' NummerAlt.
                BAR_Global.DollarStatus = -1
                H_NUMMER.Value = NummerAlt
                H_NUMMER.Focus()
            Else


                Dim counter As Integer = 0
                Dim vobu As String = "."
                Dim av As Integer

                ' Tests twelve characters in this order and reports only the first one found. For
                ' example, "12/3" is rejected at av = 11 with '/', while "A.B*" reports '.'
                ' because av = 0 is checked first.
                For av = 0 To 11

                    If av = 0 Then vobu = "."
                    If av = 1 Then vobu = "*"
                    If av = 2 Then vobu = "\"
                    If av = 3 Then vobu = "+"
                    If av = 4 Then vobu = "%"
                    If av = 5 Then vobu = "#"
                    If av = 6 Then vobu = "="
                    If av = 7 Then vobu = "?"
                    If av = 8 Then vobu = "<"
                    If av = 9 Then vobu = ">"
                    If av = 10 Then vobu = "|"
                    If av = 11 Then vobu = "/"


                    ' The check reads H_NUMMER.Text, not _aka.
                    counter = H_NUMMER.Text.IndexOf(vobu)

                    If counter >= 0 Then
                        BAR_Global.ASKText = ""
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Die Nummer '" & H_NUMMER.Text & "' darf kein '" & vobu & "' enthalten.")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                        GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")
                        BAR_Global.DollarStatus = 0
                        ASK()
                        BAR_Global.DollarStatus = -1
                        H_NUMMER.Value = NummerAlt
                        H_NUMMER.Focus()
                        Exit Sub
                    End If

                Next

                '* DB-Verbindung fuer select
                Dim cmdDB As New System.Data.Odbc.OdbcCommand

                Dim err As GL.Fehlermeldung

                Try
                    '* Connection checken
                    cmdDB.Connection = cnnPGMKAIBS

                    '* SQL-Befehl
                    cmdDB.CommandText = "SELECT * FROM KASLON WHERE " _
                                      & "FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
                    cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.LO_FIRMA
                    cmdDB.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value

                    ' The select looks up the template key _aka, while the new row later takes its
                    ' number from H_NUMMER.
                    cmdDB.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _aka

                    '* Command-Typ
                    cmdDB.CommandType = CommandType.Text

                    '* Adapter füllen
                    daKASLON.SelectCommand = cmdDB
                    dtKASLON = New DataTable
                    daKASLON.Fill(dtKASLON)

                    If dtKASLON.Rows.Count = 0 Then
                        ' With no template found, L_ANL_0 adds and saves a default record with
                        ' NUMMER "0". Rows(0) below is then that default row.
                        L_ANL_0()
                    End If

                Catch ex As Exception
                    err = New GL.Fehlermeldung(New StackTrace, ex, False, "")

                Finally
                    If (Not cmdDB Is Nothing) Then
                        cmdDB.Dispose()
                    End If
                End Try

                '  ****************************************************************************************

                '* übertragen des zu kopierenden Satzes in einen anderen Datensatz (Parameter von oben übernehmen)
                Dim drOld As System.Data.DataRow = dtKASLON.Rows(0)
                Dim drNew As System.Data.DataRow

                drNew = dtKASLON.NewRow
                ' Every column is copied, FIRMA and KATALOG included, so only NUMMER and BEZ
                ' differ from the template.
                For Each dc As DataColumn In dtKASLON.Columns
                    drNew(dc.ColumnName) = drOld(dc.ColumnName)
                Next

                Try

                    drNew.Item("NUMMER") = GL.GLModule.iBSStr(H_NUMMER.Value).Trim
                    ' The "????" prefix marks the copy, e.g. template "Montage" becomes
                    ' "????Montage".
                    drNew.Item("BEZ") = "????" & GL.GLModule.iBSStr(drNew.Item("BEZ")).Trim

                    ' The template row is also in dtKASLON, but Update sends only rows with
                    ' pending changes, which here is the added copy.
                    dtKASLON.Rows.Add(drNew)
                    Try
                        ' A failed write is reported and ends the sub, leaving dtLON and the
                        ' grid unchanged.
                        Me.daKASLON.Update(dtKASLON)
                    Catch Exeption As Exception
                        err = New GL.Fehlermeldung(New StackTrace, Exeption, False, "")
                        Exit Sub
                    End Try

                Catch ex As Exception
                    err = New GL.Fehlermeldung(New StackTrace, ex, False, "")
                    Exit Sub
                Finally
                End Try

                Try
                    If dtLON.Rows.Count > 0 Then
                        ' Keeps dtLON in LNR order. A number above the last LNR is appended;
                        ' otherwise a placeholder goes before the first greater LNR, and a number
                        ' equal to the last LNR adds nothing. The comparison is late-bound between
                        ' the cell value and H_NUMMER.Value. Errors here are ignored.
                        If dtLON.Rows(dtLON.Rows.Count - 1).Item("LNR") < H_NUMMER.Value Then
                            Dim nr As DataRow
                            nr = dtLON.NewRow
                            nr.Item("LNR") = GL.GLModule.iBSStr(H_NUMMER.Value).Trim
                            nr.Item("BEZ") = "????"
                            dtLON.Rows.InsertAt(nr, dtLON.Rows.Count)
                        Else
                            Dim ic As Integer
                            For ic = 0 To dtLON.Rows.Count - 1
                                If dtLON.Rows(ic).Item("LNR") > H_NUMMER.Value Then
                                    Dim nr As DataRow
                                    nr = dtLON.NewRow
                                    nr.Item("LNR") = GL.GLModule.iBSStr(H_NUMMER.Value).Trim
                                    nr.Item("BEZ") = "????"
                                    dtLON.Rows.InsertAt(nr, ic)
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Catch ex As Exception
                End Try

                ' Reassigning DataSource rebinds the grid so it shows the inserted placeholder
                ' row.
                LOANZ.DataSource = dtLON

                ' The nested L_ANZ now finds the new record, fills the fields and selects its grid
                ' row.
                Call L_ANZ()

                For Each zeile As UltraWinGrid.UltraGridRow In LOANZ.Rows
                    ' This comparison is untrimmed. The loop stops at the first match, so rows
                    ' after it keep their previous activation.
                    If GL.GLModule.iBSStr(zeile.Cells("LNR").Value) = H_NUMMER.Value Then
                        zeile.Activated = True
                        Exit For
                    Else
                        zeile.Activated = False
                    End If
                Next

                ' Clearing the flag lets later calls of L_ANL_NEU create records again.
                StartMerker = False
                H_NUMMER.Focus()

            End If
        End If

    End Sub

    ''' <summary>
    ''' Adds a default record with NUMMER "0", STD 0 and KA "1" to dtKASLON and saves it. A failed
    ''' Update is ignored, so the row still stays in dtKASLON for L_ANL_NEU to copy. Other errors
    ''' are reported and end the sub.
    ''' </summary>
    Public Sub L_ANL_0()

        Dim DRNEU As DataRow

        DRNEU = dtKASLON.NewRow

        Try

            DRNEU.Item("FIRMA") = BAR_Global.LO_FIRMA
            DRNEU.Item("KATALOG") = DD_KAT.Value
            ' The number "0" is the same key that L_ANZ passes to L_ANL_NEU as the template.
            DRNEU.Item("NUMMER") = "0"
            DRNEU.Item("STD") = 0
            DRNEU.Item("KA") = "1"

            dtKASLON.Rows.Add(DRNEU)

            Try
                Me.daKASLON.Update(dtKASLON)
            Catch Exeption As Exception
            End Try

        Catch ex As Exception
            Dim err As GL.Fehlermeldung
            err = New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try


    End Sub


#End Region

End Class
