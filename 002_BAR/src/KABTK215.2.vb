' Saves the Teilleistungen entered in the TLEIN grid for position LEPO of project PROJEKT_NR into
' table KABTL, and asks the user about work that has not been saved yet. L_SPEICHERN_TL first
' calls L_RECHNEN and L_LOE_TL. If the grid is empty, it zeroes the position's KABPOS values and
' rereads the project totals. Otherwise it appends one KABTL row per filled grid row, passes each
' row to L_SPEICHERN_EKT, and then runs L_SPEICHERN_OZ and L_ANZ_OZ. The form field
' NochNichtGespeichert is the shared marker of pending work: a successful save clears it, and
' L_SPEICHERN_PRUEF reads it to decide whether to ask.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Refuses to save while tl_gesperrt is set. Each grid row is written by its own
    ''' daKABTL.Update, so an error part-way keeps the rows already stored and leaves
    ''' NochNichtGespeichert set.
    ''' </summary>
    Public Sub L_SPEICHERN_TL()
        Dim i As Integer
        Dim tl_temp As String
        tl_temp = ""
        Dim cmd_del As OdbcCommand
        Dim SP_TL As Integer
        SP_TL = 0

        If tl_gesperrt = "" Then
        Else

            ' The message shown is the piece between the first and second colon, so tl_gesperrt
            ' needs at least one colon; for "A:Text:B", parts(1) is "Text".
            Dim parts() As String = tl_gesperrt.Split(":"c)

            ' ASKText is rebuilt from empty as keyed items T0–T5, B0–B5 and BI. Only T0, B0 and BI
            ' carry values, which gives a single-button notice; DollarStatus is reset before
            ' ASK().
            ASKText = ""
            PutItemID(ASKText, "T0", parts(1))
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
            Exit Sub
        End If

        ' Both calls run before the grid is checked, so they also take effect on the empty-grid
        ' path below.
        L_RECHNEN()

        L_LOE_TL()

        tl_temp = ""
        ' This emptiness test uses the same columns as the save loop below, so a row that passes
        ' here is also saved there.
        For i = 0 To TLEIN.Rows.Count - 1
            ' The cells are joined with &, so a single non-empty cell makes the row count as
            ' filled. The loop stops at the first such row and leaves tl_temp non-empty.
            tl_temp = TLEIN.Rows(i).Cells("SNR").Value &
                        TLEIN.Rows(i).Cells("BEZ").Value &
                        TLEIN.Rows(i).Cells("ME_").Value &
                        TLEIN.Rows(i).Cells("KA1").Value &
                        TLEIN.Rows(i).Cells("KA2").Value &
                        TLEIN.Rows(i).Cells("KA3").Value &
                        TLEIN.Rows(i).Cells("KA4").Value &
                        TLEIN.Rows(i).Cells("KA5").Value &
                        TLEIN.Rows(i).Cells("KA6").Value &
                        TLEIN.Rows(i).Cells("KA7").Value &
                        TLEIN.Rows(i).Cells("KA8").Value &
                        TLEIN.Rows(i).Cells("KA9").Value &
                        TLEIN.Rows(i).Cells("RAF").Value &
                        TLEIN.Rows(i).Cells("RAL").Value

            If tl_temp <> "" Then Exit For
        Next

        ' Empty-grid path: no KABTL rows are written. Instead, the position's KABPOS values are
        ' zeroed and the project totals are reread.
        If tl_temp = "" Then
            cmd_del = New OdbcCommand()
            cmd_del.Parameters.Clear()

            Try
                cmd_del.Connection = cnnPGMKAIBS
                cmd_del.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                cmd_del.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmd_del.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmd_del.Parameters.Add("OZ", OdbcType.Char).Value = LEPO
                cmd_del.CommandType = CommandType.Text
                daKABPOS.SelectCommand = cmd_del

                ' A new DataTable on each call, so Fill holds only the KABPOS rows of this firm,
                ' project and position.
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                ' Rows(0) needs an existing KABPOS row for the position. Without one, the Catch
                ' reports the error and leaves before the display fields and totals are reset.
                dtKABPOS.Rows(0).Item("EP_KAL") = 0
                dtKABPOS.Rows(0).Item("GP_KAL") = 0
                dtKABPOS.Rows(0).Item("EP_KOS") = 0
                dtKABPOS.Rows(0).Item("STD_VOR") = 0
                'Die oben eingegebena Daten in die Datenbank speichern
                daKABPOS.Update(dtKABPOS)

                ' The four position displays are reset to match the zeroed values. The format
                ' shows 1234.5 as "1,234.50" or "1.234,50", depending on the current culture's
                ' separators.
                OZ_EIN_H = 0
                EIN_H.Value = OZ_EIN_H.ToString("###,###,###,##0.00") & " h"
                OZ_EIN_B = 0
                EIN_B.Value = OZ_EIN_B.ToString("###,###,###,##0.00") & " €"
                OZ_GES_H = 0
                GES_H.Value = OZ_GES_H.ToString("###,###,###,##0.00") & " h"
                OZ_GES_B = 0
                GES_B.Value = OZ_GES_B.ToString("###,###,###,##0.00") & " €"
            Catch ex As Exception
                Dim st As New StackTrace
                Dim fm As New Fehlermeldung(st, ex, False)
                Exit Sub
            End Try

            Dim cmd As New OdbcCommand
            Try
                cmd.Connection = cnnPGMKAIBS

                ' The sums cover all positions of the project, so they already include the zeroes
                ' just written.
                cmd.CommandText = "SELECT SUM (GP_KAL) FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ?"
                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

                cmd.CommandType = CommandType.Text
                GESAMT_B.Value = iBSDec(cmd.ExecuteScalar()).ToString("###,###,###,##0.00") & " €"

                ' Hours are STD_VOR times LV_MENGE, and positions with GP_KAL 0 are left out;
                ' STD_VOR 2.5 with LV_MENGE 4 adds 10 h.
                cmd.CommandText = "SELECT SUM (STD_VOR*LV_MENGE) FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND GP_KAL <> 0"
                cmd.Parameters.Clear()
                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                Dim dWert As Double
                dWert = iBSDbl(cmd.ExecuteScalar())

                GESAMT_H.Value = iBSDec(cmd.ExecuteScalar()).ToString("###,###,###,##0.00") & " h"
            Catch ex As Exception
                Dim st As New StackTrace
                Dim fm As New Fehlermeldung(st, ex, False)
                Exit Sub
            Finally
                cmd.Dispose()
            End Try
            ' Reached only when both blocks succeed, so L_SPEICHERN_PRUEF will not ask again after
            ' this path.
            NochNichtGespeichert = ""

            Exit Sub
        End If

        Dim cmd_SPEICHERN_L As OdbcCommand

        cmd_SPEICHERN_L = New OdbcCommand
        Try
            cmd_SPEICHERN_L.Parameters.Clear()
            'DB Verbindung herstellen
            cmd_SPEICHERN_L.Connection = cnnPGMKAIBS
            'SQL-Statement ausfüllen
            cmd_SPEICHERN_L.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            'Parameter einsetzen
            cmd_SPEICHERN_L.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd_SPEICHERN_L.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd_SPEICHERN_L.Parameters.Add("OZ", OdbcType.Char).Value = LEPO

            cmd_SPEICHERN_L.CommandType = CommandType.Text

            ' dtKABTL supplies the schema for NewRow and is the table that daKABTL.Update saves.
            daKABTL.SelectCommand = cmd_SPEICHERN_L
            'Dataadaper und Datatable deklarieren
            dtKABTL.Clear()
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)

        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            If Not cmd_SPEICHERN_L Is Nothing Then
                cmd_SPEICHERN_L.Dispose()
            End If
        End Try

        ' With tsm_SA checked, a progress bar sized by TL_ANZ is shown and stepped once per filled
        ' row.
        If tsm_SA.Checked = True Then
            L_PB_ANZ("EIN", TL_ANZ)
        End If

        Try
            For Each rw As UltraGridRow In TLEIN.Rows
                tl_temp = rw.Cells("SNR").Value &
                            rw.Cells("BEZ").Value &
                            rw.Cells("ME_").Value &
                            rw.Cells("KA1").Value &
                            rw.Cells("KA2").Value &
                            rw.Cells("KA3").Value &
                            rw.Cells("KA4").Value &
                            rw.Cells("KA5").Value &
                            rw.Cells("KA6").Value &
                            rw.Cells("KA7").Value &
                            rw.Cells("KA8").Value &
                            rw.Cells("KA9").Value &
                            rw.Cells("RAF").Value &
                            rw.Cells("RAL").Value

                ' Rows whose joined cells are empty are skipped and get no number from
                ' KAS210_TL_HNR.
                If tl_temp = "" Then
                Else
                    If tsm_SA.Checked = True Then
                        UPB.PerformStep()
                    End If

                    If rw.Activated Then
                        rw.Activated = False
                    Else
                        rw.Activated = True
                    End If

                    Try

                        'Teilleistungsnummer holen
                        KAS210_TL_HNR(LEPO, TLAktuell)

                        ' Statustext
                        iBS_SetStatusText("Speichern TL '" & TLAktuell & "' aktiv...")
                        Me.Refresh()

                        ' SP_TL counts the rows handed to the save; the check after the loop
                        ' depends on it.
                        SP_TL += 1
                        'speichern
                        Dim NeueZeile = dtKABTL.NewRow()
                        NeueZeile("FIRMA") = PR_FIRMA
                        NeueZeile("PROJEKT") = PROJEKT_NR
                        NeueZeile("OZ") = LEPO
                        NeueZeile("NR") = TLAktuell
                        ' Text columns are trimmed before storing. BA is always 0, and the grid
                        ' column EP_ is stored as KOS.
                        NeueZeile("STAMM") = iBSStr(rw.Cells("SNR").Value).Trim
                        NeueZeile("BEZ") = iBSStr(rw.Cells("BEZ").Value).Trim
                        NeueZeile("ME") = iBSStr(rw.Cells("ME_").Value).Trim
                        NeueZeile("BA") = 0
                        NeueZeile("RAF") = iBSStr(rw.Cells("RAF").Value).Trim
                        NeueZeile("RAL") = iBSStr(rw.Cells("RAL").Value).Trim
                        NeueZeile("FAK") = iBSDec(rw.Cells("FAK").Value)
                        NeueZeile("LEI") = iBSDec(rw.Cells("LEI").Value)
                        NeueZeile("KOS") = iBSDec(rw.Cells("EP_").Value)
                        NeueZeile("STD") = iBSDec(rw.Cells("STD").Value)
                        ' A FAK or LEI that converts to 0 is stored as 1, e.g. an LEI of 0 becomes
                        ' 1 while 0.5 stays 0.5.
                        If NeueZeile("FAK") = 0 Then NeueZeile("FAK") = 1
                        If NeueZeile("LEI") = 0 Then NeueZeile("LEI") = 1

                        ' Each row is saved by its own Update before L_SPEICHERN_EKT runs for it,
                        ' so a later failure does not undo the rows already written.
                        dtKABTL.Rows.Add(NeueZeile)

                        ' Datenübergabe
                        daKABTL.Update(dtKABTL)

                        ' Bedarfsübergabe
                        L_SPEICHERN_EKT(rw)
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim fm As New Fehlermeldung(st, ex, False)
                        ' Leaving here skips L_PB_ANZ("AUS"), L_SPEICHERN_OZ and the clearing of
                        ' NochNichtGespeichert.
                        Exit Sub
                    Finally

                    End Try
                End If
            Next
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally

        End Try

        ' Hides the progress bar; this runs even when tsm_SA was off.
        L_PB_ANZ("AUS", 0)

        ' With no counted rows, the user gets a notice, and L_SPEICHERN_OZ, L_ANZ_OZ and the
        ' clearing of NochNichtGespeichert are skipped.
        If SP_TL = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Nichts zum Speichern gefunden!")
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
            Exit Sub
        End If

        'Zuweisung erfolgt!

        iBS_SetStatusText("Speichern OZ aktiv...")
        Me.Refresh()

        ' The OZ step runs only after every filled row and its L_SPEICHERN_EKT call succeeded.
        L_SPEICHERN_OZ()

        iBS_SetStatusText("")
        Me.Refresh()
        NochNichtGespeichert = ""

        L_ANZ_OZ(LEPO)

        Try

            ' The position text is copied into RLANZ only when the active REANZ row belongs to
            ' PROJEKT_REF. Exit For leaves only the inner row loop, so other child bands and
            ' parent rows are still searched. Any exception here, such as a missing active row, is
            ' swallowed and the save stands.
            If REANZ.ActiveRow.Cells("POV").Value = PROJEKT_REF Then
                For Each Parentrow As UltraGridRow In RLANZ.Rows
                    If Parentrow.HasChild Then
                        For Each cb As UltraGridChildBand In Parentrow.ChildBands
                            For Each rw As UltraGridRow In cb.Rows
                                If iBSStr(rw.Cells("OZ").Value) = LEPO Then
                                    rw.Cells("TX").Value = OZANZ.ActiveRow.Cells("TX").Value
                                    Exit For
                                End If
                            Next
                        Next
                    End If
                Next
            End If

        Catch ex As Exception
        End Try

        ' With tsm_F8 checked, OZANZ leaves edit mode after the save.
        If tsm_F8.Checked Then
            OZANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
        End If


    End Sub

    ''' <summary>
    ''' Asks the user about pending work recorded in NochNichtGespeichert; with an empty marker it
    ''' does nothing.
    ''' </summary>
    Public Sub L_SPEICHERN_PRUEF()
        If NochNichtGespeichert = "" Then Exit Sub

        ' Splits the marker into the G_* fields; only G_DROZ is used, as the position named in the
        ' message.
        KAS113_LSHIFT(NochNichtGespeichert, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

        ASKText = ""
        PutItemID(ASKText, "T0", "Die Teilleistungen der Position '" & G_DROZ & "' wurde noch nicht vollständig gespeichert!")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Jetzt speichern")
        PutItemID(ASKText, "B1", "Nicht speichern")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ' DollarStatus is read after ASK(). A value of 1 runs L_SPEICHERN_TL, which saves LEPO and
        ' the current TLEIN grid, not the position taken from the marker.
        ASK()
        If DollarStatus = 1 Then
            L_SPEICHERN_TL()
        End If
        ' Cleared in every case, so declining, or a save that exits early, drops the reminder
        ' until the marker is set again.
        NochNichtGespeichert = ""
    End Sub

End Class
