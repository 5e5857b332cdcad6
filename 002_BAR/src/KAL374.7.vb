' Loads the data the KAL374 form shows for the current company (PR_FIRMA) and project
' (PROJEKT_NR), and reads and writes the form's saved per-user settings. L_HOLE_PR runs three ODBC
' queries over cnnPGMKAIBS, in this order: the project row from KABPRO, its cost types from KABKOA
' and its KABPRZ record. From these it fills the window title, the digit-count globals and the
' read-only price, overhead, wage and social-cost fields. L_HOLE_VG and L_SETZE_VG share daKAVOR
' and dtKAVOR and work on one KAVOR row keyed by form name and user, whose DRVOR column holds the
' settings as items accessed through GetItemID and PutItemID. L_HOLE_VG inserts that row when none
' exists and applies it to the window and option controls, while L_SETZE_VG indexes Rows(0)
' directly and writes the current control state back into it.
Imports System.Data.Odbc
Imports System.Data.SqlClient

Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Partial Public Class KAL374
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Drucken/Berechnen"

#Region "Daten holen usw"
    ' Holen der meisten nötigen Daten
    ' Daten holen
    Private Sub L_HOLE_PR()

        Using cmd_PR As New Odbc.OdbcCommand

            Try

                ' The project lookup matches on both company and project number, so only the first
                ' returned row is used below.
                cmd_PR.Connection = cnnPGMKAIBS
                cmd_PR.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"

                cmd_PR.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmd_PR.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR

                cmd_PR.CommandType = CommandType.Text
                daKABPRO.SelectCommand = cmd_PR

                ' Fill appends to dtKABPRO, and every later read takes its row 0.
                daKABPRO.Fill(dtKABPRO)

                ' Wenn Projekt nicht gefunden
                If dtKABPRO.Rows.Count = 0 Then

                    ASKText = ""
                    ' The message takes the project number from dtKAUSER rather than PROJEKT_NR.
                    ' After the single-button dialog, L_ENDE is called and the method returns
                    ' before any further query runs.
                    PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0)("PROJEKT")) & " nicht gefunden!")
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

                    L_ENDE()
                    Exit Sub

                End If

                ' Stellen vom Projekt hier holen und später immer hier abklopfen und außer bei SNR verwerfen
                G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
                ' These digit counts per outline level, position and index come from the project
                ' row and are stored in form-wide globals for later use.
                G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
                G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
                G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
                G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
                G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
                G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

                ' Only the number and the first customer line reach the title. KUBEZ2 and KUBEZ3
                ' are read but not shown.
                Dim aktProjekt As New String(iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim())
                Dim aktKuBez1 As New String(iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim())
                Dim aktKuBez2 As New String(iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim())
                Dim aktKuBez3 As New String(iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim())

                Me.Text = Me_Text & " [" & aktProjekt & " / " & aktKuBez1 & "]"

            Catch ex As Exception
                ' The error is reported through Fehlermeldung and L_ENDE is called. The method
                ' does not return here, so the cost-type query below still runs.
                Dim st As New StackTrace()
                Dim Fehler As New Fehlermeldung(st, ex, False, "")
                L_ENDE()
            End Try

        End Using

        Using cmd_KOA As New Odbc.OdbcCommand

            Try

                'Kommando Objekt erzeugen
                cmd_KOA.Connection = cnnPGMKAIBS
                ' The rows are ordered by NUMMER, so when several rows match the same display
                ' field in the loop below, the last one in that order sets it.
                cmd_KOA.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER"

                cmd_KOA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmd_KOA.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR

                cmd_KOA.CommandType = CommandType.Text
                daKABKOA.SelectCommand = cmd_KOA

                daKABKOA.Fill(dtKABKOA)

                If dtKABKOA.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "In diesem Projekt existieren keine Kostenarten!")  ' es muss also als erstes eine Kostenart angemeldet werden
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

                    ' With no cost types, the form is closed instead of going through L_ENDE.
                    Me.Close()
                    Exit Sub
                End If

                ' jetzt aus KOA-Daten die Angebotspreise anzeigen
                Dim i1 As Integer
                ' Overhead factors are stored as multipliers and shown as percentages. For
                ' example, AGK 1.15 gives (1.15 - 1) * 100 = 15.00.
                For i1 = 0 To dtKABKOA.Rows.Count - 1

                    ' Material
                    If iBSStr(dtKABKOA.Rows(i1).Item("KAART")).Trim() = "L" Then
                        If iBSStr(dtKABKOA.Rows(i1).Item("P03")).Trim() = "T" Then
                            If iBSStr(dtKABKOA.Rows(i1).Item("NUMMER")).Trim() = "1" Then
                                ' The rounding goes to two places, away from zero. For example, ML
                                ' 12.345 with BFAK 1 gives 12.35.
                                H_KML.Value = Math.Round(iBSDec(dtKABKOA.Rows(i1).Item("ML")) * iBSDec(dtKABKOA.Rows(i1).Item("BFAK")), 2, MidpointRounding.AwayFromZero).ToString("##0.00")
                                H_NML.Value = iBSDec(dtKABKOA.Rows(i1).Item("ML")).ToString("##0.00")
                                H_AGK_L.Value = Math.Round((iBSDec(dtKABKOA.Rows(i1).Item("AGK")) - 1) * 100, 2, MidpointRounding.AwayFromZero).ToString("##0.00")
                            End If
                        End If
                    Else ' Saison
                        ' Every non-"L" row with P03 "T" sets one overhead field chosen by KAART:
                        ' M, G, B or D. Other codes are skipped.
                        If iBSStr(dtKABKOA.Rows(i1).Item("P03")).Trim() = "T" Then
                            If iBSStr(dtKABKOA.Rows(i1).Item("KAART")).Trim() = "M" Then
                                H_AGK_S.Value = Math.Round((iBSDec(dtKABKOA.Rows(i1).Item("AGK")) - 1) * 100, 2, MidpointRounding.AwayFromZero).ToString("##0.00")
                            ElseIf iBSStr(dtKABKOA.Rows(i1).Item("KAART")).Trim() = "G" Then
                                H_AGK_G.Value = Math.Round((iBSDec(dtKABKOA.Rows(i1).Item("AGK")) - 1) * 100, 2, MidpointRounding.AwayFromZero).ToString("##0.00")
                            ElseIf iBSStr(dtKABKOA.Rows(i1).Item("KAART")).Trim() = "B" Then
                                H_AGK_N.Value = Math.Round((iBSDec(dtKABKOA.Rows(i1).Item("AGK")) - 1) * 100, 2, MidpointRounding.AwayFromZero).ToString("##0.00")
                            ElseIf iBSStr(dtKABKOA.Rows(i1).Item("KAART")).Trim() = "D" Then
                                H_AGK_O.Value = Math.Round((iBSDec(dtKABKOA.Rows(i1).Item("AGK")) - 1) * 100, 2, MidpointRounding.AwayFromZero).ToString("##0.00")
                            End If
                        End If
                    End If

                Next

            Catch ex As Exception
                Dim st As New StackTrace()
                Dim Fehler As New Fehlermeldung(st, ex, False, "")
                L_ENDE()
            End Try

        End Using

        ' KABPRZ für die Anzeigen von Lohn, Sozialkosten usw jetzt da!
        Using cmd_PRZ As New Odbc.OdbcCommand

            cmd_PRZ.Parameters.Clear()

            Try
                'Kommando Objekt erzeugen
                cmd_PRZ.Connection = cnnPGMKAIBS
                ' KABPRZ holds one settings string per project in column DATEN.
                cmd_PRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"

                cmd_PRZ.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmd_PRZ.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR

                cmd_PRZ.CommandType = CommandType.Text
                daKABPRZ.SelectCommand = cmd_PRZ

                'Die Daten werden in die Tabelle "dtKABPRZ" übertragen
                dtKABPRZ = New DataTable
                daKABPRZ.Fill(dtKABPRZ)

            Catch ex As Exception
                Dim st As New StackTrace()
                Dim Fehler As New Fehlermeldung(st, ex, False, "")
                ' If this query fails, the method returns and the wage and social-cost fields keep
                ' their previous values.
                Exit Sub
            End Try

        End Using

        ' Only the first KABPRZ row is read.
        If dtKABPRZ.Rows.Count > 0 Then
            Dim DatenString As String = dtKABPRZ.Rows(0).Item("DATEN")
            Dim aktWert As Integer = 0

            Try
                ' Lohn holen
                aktWert = iBSInt(GetItemID(DatenString, "PRO_LN"))
                ' The values are stored as whole hundredths. For example, PRO_LN 2150 becomes 2150
                ' / 100 = 21.5 and is shown as "21.50".
                H_LON.Value = iBSDec(aktWert / 100).ToString("##0.00")

                ' Sozialkosten holen
                aktWert = iBSInt(GetItemID(DatenString, "PRO_SK"))
                H_SOZ.Value = iBSDec(aktWert / 100).ToString("##0.00")

            Catch ex As Exception
            End Try

        End If

    End Sub

#End Region

#End Region

#Region "Vorgaben"

    ''' <summary>
    ''' Reads this user's saved settings for this form from KAVOR and applies them to the window
    ''' position and the option controls.
    ''' </summary>
    Private Sub L_HOLE_VG()

        Using cmd_VOR As New Odbc.OdbcCommand

            cmd_VOR.Parameters.Clear()

            Try

                ' Adapter zum Auffüllen des Dataset füllen
                cmd_VOR.Connection = cnnPGMKAIBS
                cmd_VOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

                cmd_VOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
                cmd_VOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = BENUTZER

                cmd_VOR.CommandType = CommandType.Text
                daKAVOR.SelectCommand = cmd_VOR

                ' The table is cleared before filling, so Rows(0) below is always this form and
                ' user's row.
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                ' The insert, update and delete commands are built from the select query so that
                ' daKAVOR.Update can write the new row here and the changed row in L_SETZE_VG.
                Dim objCB As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = objCB.GetInsertCommand(True)
                daKAVOR.UpdateCommand = objCB.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = objCB.GetDeleteCommand(True)

                ' Datensatz generieren und updaten
                Dim aKtDRVOR As String = ""

                ' The first time this form is opened for the user, a row is created with position
                ' 0/0. Because a zero position leads to centring below, a new user gets a centred
                ' window.
                If dtKAVOR.Rows.Count = 0 Then

                    Dim nr_KAVOR As DataRow = dtKAVOR.NewRow

                    PutItemID(aKtDRVOR, "X_POS", "0")
                    PutItemID(aKtDRVOR, "Y_POS", "0")

                    nr_KAVOR("DRVOR") = aKtDRVOR
                    nr_KAVOR("PROGRAMM") = Me.Name
                    nr_KAVOR("BENUTZER") = BENUTZER

                    dtKAVOR.Rows.Add(nr_KAVOR)

                    daKAVOR.Update(dtKAVOR)

                Else
                    aKtDRVOR = dtKAVOR.Rows(0).Item("DRVOR")

                End If

                ' Fenstergröße und Position holen und Fenster ggf. positionieren
                x_pos = iBSInt(GetItemID(aKtDRVOR, "X_POS"))
                y_pos = iBSInt(GetItemID(aKtDRVOR, "Y_POS"))

                ' A stored ZENTRIERT of "T" overrides any saved coordinates.
                If iBSStr(GetItemID(aKtDRVOR, "ZENTRIERT")) = "T" Then
                    tsm_CENTER.Checked = True
                    x_pos = 0
                    y_pos = 0
                End If

                ' Either coordinate being zero is enough to centre. For example, X 0 with Y 300
                ' still centres the window.
                If x_pos = 0 Or y_pos = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
                End If

                Dim allScreens() As Screen = Screen.AllScreens
                Dim x, y As Integer
                Dim gefunden As Boolean = False
                Dim st As String = ""

                ' Checks whether the stored position lies left of the right and above the bottom edge of
                ' any screen. It counts as off-screen only when it is past those of every screen.
                For Each sc As Screen In allScreens
                    st += sc.DeviceName
                    x = sc.Bounds.Width
                    y = sc.Bounds.Height
                    ' For example, with one 1920x1080 screen at the origin, a saved position of
                    ' 2500/200 is past the right edge, so gefunden stays False.
                    If x_pos <= sc.Bounds.Right AndAlso y_pos <= sc.Bounds.Bottom Then
                        gefunden = True
                        Exit For
                    End If

                Next

                If gefunden = False Then
                    ' StartMerker is cleared while the click handler of tsm_NORM runs and is set
                    ' back to True afterwards.
                    StartMerker = False
                    tsm_NORM.PerformClick()
                    StartMerker = True
                End If

                ' Drucker holen und wenn da, auswählen
                DD_DRU.Text = iBSStr(GetItemID(aKtDRVOR, "DD_DRU"))

                ' Output mode codes: empty or "P" selects PDF; "V", "D" and "W" select CB_VOR,
                ' CB_DRD and CB_DRW. Any other value, including the "E" that L_SETZE_VG writes,
                ' selects Excel.
                If iBSStr(GetItemID(aKtDRVOR, "AUSGABE")).Trim() = "" Then ' also PDF ist der Standard
                    CB_PDF.Checked = True
                ElseIf iBSStr(GetItemID(aKtDRVOR, "AUSGABE")).Trim() = "P" Then
                    CB_PDF.Checked = True
                ElseIf iBSStr(GetItemID(aKtDRVOR, "AUSGABE")).Trim() = "V" Then
                    CB_VOR.Checked = True
                ElseIf iBSStr(GetItemID(aKtDRVOR, "AUSGABE")).Trim() = "D" Then
                    CB_DRD.Checked = True
                ElseIf iBSStr(GetItemID(aKtDRVOR, "AUSGABE")).Trim() = "W" Then
                    CB_DRW.Checked = True
                Else
                    CB_EXL.Checked = True
                End If

                ' ob immer in Schriftstück gedruckt werden soll (Einstellung für Vorgangsart auch möglich)
                If iBSStr(GetItemID(aKtDRVOR, "tsm_SCHRIST")) = "" Then
                    tsm_SCHRIST.Checked = False
                ElseIf iBSStr(GetItemID(aKtDRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    ' L_SCHRIST is called only when the stored flag is "T", not when it is empty
                    ' or "F".
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
                ' When neither "T" nor "F" is stored, tsm_Meldung keeps its current checked state.
                If iBSStr(GetItemID(aKtDRVOR, "tsm_Meldung")) = "T" Then
                    tsm_Meldung.Checked = True
                ElseIf iBSStr(GetItemID(aKtDRVOR, "tsm_Meldung")) = "F" Then
                    tsm_Meldung.Checked = False
                End If

                ' Druckvorlage holen und wenn da, auswählen
                If iBSStr(GetItemID(aKtDRVOR, "Vorlage")).Trim() = "" Then
                    ' The template comment is read only for a stored template, not for this
                    ' default.
                    DD_DV.Value = "KAL374"
                Else
                    DD_DV.Value = iBSStr(GetItemID(aKtDRVOR, "Vorlage")).Trim()

                    ' Anzeigen des Kommentars in einem Label unterhalb der Combobox
                    Dim LLKommentar As New LLKommentar()
                    Try
                        ' Only the part before "-->" names the template file. For example,
                        ' "KAL374-->Kopie" reads DRUCKVORLAGEN\KAL374.LST. Any failure while
                        ' reading the comment is ignored.
                        Dim d_vg_aktiv() As String = CStr(DD_DV.Value).Split(New String() {"-->"}, StringSplitOptions.None)
                        LLKommentar.LeseKommentar(DRUCKVORLAGEN & "\" & d_vg_aktiv(0) & ".LST", iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
                    Catch ex As Exception
                    End Try

                End If


                ' Mengenermittlung
                If iBSStr(GetItemID(aKtDRVOR, "Mengen_SOL")).Trim() = "" Then
                    CB_SOLL_LV.Checked = True
                ElseIf iBSStr(GetItemID(aKtDRVOR, "Mengen_SOL")).Trim() = "L" Then
                    CB_SOLL_LV.Checked = True
                Else
                    CB_SOLL_VA.Checked = True
                End If

                If iBSStr(GetItemID(aKtDRVOR, "Mengen_IST")).Trim() = "" Then
                    CB_IST_MAS.Checked = True
                ElseIf iBSStr(GetItemID(aKtDRVOR, "Mengen_IST")).Trim() = "M" Then
                    CB_IST_MAS.Checked = True
                Else
                    CB_IST_SFA.Checked = True
                End If

            Catch ex As Exception
                Dim st As New StackTrace()
                Dim Fehler As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try

        End Using

    End Sub

    ''' <summary>
    ''' Saves the current window position and option state into this user's KAVOR row for the form,
    ''' in the same item format that L_HOLE_VG reads.
    ''' </summary>
    Private Sub L_SETZE_VG()


        Using cmd_VOR As New Odbc.OdbcCommand

            cmd_VOR.Parameters.Clear()

            Try

                cmd_VOR.Connection = cnnPGMKAIBS
                cmd_VOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

                cmd_VOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
                cmd_VOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = BENUTZER

                cmd_VOR.CommandType = CommandType.Text
                daKAVOR.SelectCommand = cmd_VOR

                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                Dim objCB As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = objCB.GetInsertCommand(True)
                daKAVOR.UpdateCommand = objCB.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = objCB.GetDeleteCommand(True)

                Dim aKtDRVOR As String = ""
                ' The row is indexed without a count check. If no row exists, the exception goes
                ' to the catch below and nothing is saved.
                aKtDRVOR = dtKAVOR.Rows(0).Item("DRVOR")

                Dim aktKAVOR As DataRow = dtKAVOR.Rows(0)

                ' Vorgabewerte aufbauen
                PutItemID(aKtDRVOR, "X_POS", Me.Location.X)
                PutItemID(aKtDRVOR, "Y_POS", Me.Location.Y)
                PutItemID(aKtDRVOR, "Vorlage", DD_DV.Value)
                PutItemID(aKtDRVOR, "DD_DRU", DD_DRU.Text)
                ' If no output option is checked, AUSGABE is not written.
                If CB_PDF.Checked Then
                    PutItemID(aKtDRVOR, "AUSGABE", "P")
                ElseIf CB_VOR.Checked Then
                    PutItemID(aKtDRVOR, "AUSGABE", "V")
                ElseIf CB_DRD.Checked Then
                    PutItemID(aKtDRVOR, "AUSGABE", "D")
                ElseIf CB_DRW.Checked Then
                    PutItemID(aKtDRVOR, "AUSGABE", "W")
                ElseIf CB_EXL.Checked Then
                    PutItemID(aKtDRVOR, "AUSGABE", "E")
                End If

                If tsm_CENTER.Checked Then
                    PutItemID(aKtDRVOR, "ZENTRIERT", "T")
                Else
                    PutItemID(aKtDRVOR, "ZENTRIERT", "F")
                End If

                If tsm_SCHRIST.Checked Then
                    PutItemID(aKtDRVOR, "tsm_SCHRIST", "T")
                Else
                    PutItemID(aKtDRVOR, "tsm_SCHRIST", "F")
                End If

                If tsm_Meldung.Checked Then
                    PutItemID(aKtDRVOR, "tsm_Meldung", "T")
                Else
                    PutItemID(aKtDRVOR, "tsm_Meldung", "F")
                End If

                ' Mengenermittlung
                If CB_SOLL_LV.Checked Then
                    ' The codes written here ("L"/"V" and "M"/"S") are the ones L_HOLE_VG maps
                    ' back to the checkboxes.
                    PutItemID(aKtDRVOR, "Mengen_SOL", "L")
                Else
                    PutItemID(aKtDRVOR, "Mengen_SOL", "V")
                End If

                If CB_IST_MAS.Checked Then
                    PutItemID(aKtDRVOR, "Mengen_IST", "M")
                Else
                    PutItemID(aKtDRVOR, "Mengen_IST", "S")
                End If

                aktKAVOR("DRVOR") = aKtDRVOR
                aktKAVOR("PROGRAMM") = Me.Name
                aktKAVOR("BENUTZER") = BENUTZER

                ' Update sends only the changed row, through the UpdateCommand built above.
                daKAVOR.Update(dtKAVOR)

            Catch ex As Exception
                Dim st As New StackTrace()
                Dim Fehler As New Fehlermeldung(st, ex, False, "")
                ' Errors are reported only, and no retry or rollback takes place.
                Exit Try
            End Try

        End Using

    End Sub
#End Region

End Class
