' Renames the OZ values of one stage range in a project and carries every dependent record along.
' L_UM_STUFE builds low and high OZ bounds for an old and a new range from the ST1–ST5 _ALT and
' _NEU inputs. It stops when the new range already holds KABPOS rows or the old range holds none,
' and otherwise runs the ARCHIV dialog on the directory that L_HOLE_AR supplies. Each old-range
' KABPOS row is then split with KAS113_LSHIFT, rebuilt with KAS113_RSHIFT from the new stages,
' logged into dtPROTO and rewritten in fourteen tables, with KABPOS last. Form state shared across
' these steps includes cnnPGMKAIBS, PR_FIRMA, PROJEKT_NR, dtKABPOS, the G_ fields filled by
' KAS113_LSHIFT, and the ASKText and DollarStatus pair used by every ASK dialog.
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports GL


Partial Friend Class KABUP113
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' The deepest non-empty _NEU stage, tested from ST5 down to ST1, picks one of five branches,
    ''' and that choice applies to the _ALT side as well. Validation failures show an ASK message
    ''' and move focus back to ST1_ALT. Query and dialog exceptions go to GL.Fehlermeldung instead.
    ''' </summary>
    Private Sub L_UM_STUFE()
        ' The _H locals collect low-bound parts and the _T locals high-bound parts. S_ALT_ST5_*
        ' and S_NEU_ST5_* end up holding the complete bounds used by the two KABPOS range queries.
        Dim S_NEU_ST5_H As String = ""
        Dim S_NEU_ST5_T As String = ""
        Dim S_ALT_ST5_H As String = ""
        Dim S_ALT_ST5_T As String = ""
        Dim S_ST1_H As String = ""
        Dim S_ST1_T As String = ""
        Dim S_ST2_H As String = ""
        Dim S_ST2_T As String = ""
        Dim S_ST3_H As String = ""
        Dim S_ST3_T As String = ""
        Dim S_ST4_H As String = ""
        Dim S_ST4_T As String = ""

        ' With ST5_NEU filled, ST5_ALT is passed as entered and each of ST1–ST4 that is empty is
        ' widened to "" in the low bound and "zzz" in the high bound. Example: ST1_ALT = "" and
        ' ST2_ALT = "03" give S_ST1_H = "", S_ST1_T = "zzz" and S_ST2_H = S_ST2_T = "03".
        If ST5_NEU.Value <> "" Then
            If ST1_ALT.Value = "" Then
                S_ST1_H = "" : S_ST1_T = "zzz"
            Else
                S_ST1_H = ST1_ALT.Value : S_ST1_T = ST1_ALT.Value
            End If
            If ST2_ALT.Value = "" Then
                S_ST2_H = "" : S_ST2_T = "zzz"
            Else
                S_ST2_H = ST2_ALT.Value : S_ST2_T = ST2_ALT.Value
            End If
            If ST3_ALT.Value = "" Then
                S_ST3_H = "" : S_ST3_T = "zzz"
            Else
                S_ST3_H = ST3_ALT.Value : S_ST3_T = ST3_ALT.Value
            End If
            If ST4_ALT.Value = "" Then
                S_ST4_H = "" : S_ST4_T = "zzz"
            Else
                S_ST4_H = ST4_ALT.Value : S_ST4_T = ST4_ALT.Value
            End If
            ' The low-bound call passes "" for the two trailing arguments and the high-bound call
            ' passes "zzzzzzzz" and "zz". The two results become the >= and <= values of the
            ' old-range query.
            KAS113.KAS113_RSHIFT(S_ALT_ST5_H, "", ST5_ALT.Value, S_ST4_H, S_ST3_H, S_ST2_H, S_ST1_H, "", "")
            KAS113.KAS113_RSHIFT(S_ALT_ST5_T, "", ST5_ALT.Value, S_ST4_T, S_ST3_T, S_ST2_T, S_ST1_T, "zzzzzzzz", "zz")
            '----
            If ST1_NEU.Value = "" Then
                ' The same widening is repeated for the _NEU inputs. The S_ST*_H/T locals are
                ' reused, so this block has to come after the two _ALT calls have consumed them.
                S_ST1_H = "" : S_ST1_T = "zzz"
            Else
                S_ST1_H = ST1_NEU.Value : S_ST1_T = ST1_NEU.Value
            End If
            If ST2_NEU.Value = "" Then
                S_ST2_H = "" : S_ST2_T = "zzz"
            Else
                S_ST2_H = ST2_NEU.Value : S_ST2_T = ST2_NEU.Value
            End If
            If ST3_NEU.Value = "" Then
                S_ST3_H = "" : S_ST3_T = "zzz"
            Else
                S_ST3_H = ST3_NEU.Value : S_ST3_T = ST3_NEU.Value
            End If
            If ST4_NEU.Value = "" Then
                S_ST4_H = "" : S_ST4_T = "zzz"
            Else
                S_ST4_H = ST4_NEU.Value : S_ST4_T = ST4_NEU.Value
            End If
            ' These calls build the bounds for the new-range query, which must come back empty
            ' before anything is renamed.
            KAS113.KAS113_RSHIFT(S_NEU_ST5_H, "", ST5_NEU.Value, S_ST4_H, S_ST3_H, S_ST2_H, S_ST1_H, "", "")
            KAS113.KAS113_RSHIFT(S_NEU_ST5_T, "", ST5_NEU.Value, S_ST4_T, S_ST3_T, S_ST2_T, S_ST1_T, "zzzzzzzz", "zz")
        ElseIf ST4_NEU.Value <> "" Then
            If ST1_ALT.Value = "" Then
                S_ST1_H = "" : S_ST1_T = "zzz"
            Else
                S_ST1_H = ST1_ALT.Value : S_ST1_T = ST1_ALT.Value
            End If
            If ST2_ALT.Value = "" Then
                S_ST2_H = "" : S_ST2_T = "zzz"
            Else
                S_ST2_H = ST2_ALT.Value : S_ST2_T = ST2_ALT.Value
            End If
            If ST3_ALT.Value = "" Then
                S_ST3_H = "" : S_ST3_T = "zzz"
            Else
                S_ST3_H = ST3_ALT.Value : S_ST3_T = ST3_ALT.Value
            End If
            ' ST4_ALT is passed directly even when empty, because only the stages below the
            ' deepest filled _NEU stage get the ""/"zzz" fallback.
            KAS113.KAS113_RSHIFT(S_ALT_ST5_H, "", ST5_ALT.Value, ST4_ALT.Value, S_ST3_H, S_ST2_H, S_ST1_H, "", "")
            KAS113.KAS113_RSHIFT(S_ALT_ST5_T, "", ST5_ALT.Value, ST4_ALT.Value, S_ST3_T, S_ST2_T, S_ST1_T, "zzzzzzzz", "zz")
            '----
            If ST1_NEU.Value = "" Then
                S_ST1_H = "" : S_ST1_T = "zzz"
            Else
                S_ST1_H = ST1_NEU.Value : S_ST1_T = ST1_NEU.Value
            End If
            If ST2_NEU.Value = "" Then
                S_ST2_H = "" : S_ST2_T = "zzz"
            Else
                S_ST2_H = ST2_NEU.Value : S_ST2_T = ST2_NEU.Value
            End If
            If ST3_NEU.Value = "" Then
                S_ST3_H = "" : S_ST3_T = "zzz"
            Else
                S_ST3_H = ST3_NEU.Value : S_ST3_T = ST3_NEU.Value
            End If

            KAS113.KAS113_RSHIFT(S_NEU_ST5_H, "", ST5_NEU.Value, ST4_NEU.Value, S_ST3_H, S_ST2_H, S_ST1_H, "", "")
            KAS113.KAS113_RSHIFT(S_NEU_ST5_T, "", ST5_NEU.Value, ST4_NEU.Value, S_ST3_T, S_ST2_T, S_ST1_T, "zzzzzzzz", "zz")
            '----   
        ElseIf ST3_NEU.Value <> "" Then
            If ST1_ALT.Value = "" Then
                S_ST1_H = "" : S_ST1_T = "zzz"
            Else
                S_ST1_H = ST1_ALT.Value : S_ST1_T = ST1_ALT.Value
            End If
            If ST2_ALT.Value = "" Then
                S_ST2_H = "" : S_ST2_T = "zzz"
            Else
                S_ST2_H = ST2_ALT.Value : S_ST2_T = ST2_ALT.Value
            End If

            KAS113.KAS113_RSHIFT(S_ALT_ST5_H, "", ST5_ALT.Value, ST4_ALT.Value, ST3_ALT.Value, S_ST2_H, S_ST1_H, "", "")
            KAS113.KAS113_RSHIFT(S_ALT_ST5_T, "", ST5_ALT.Value, ST4_ALT.Value, ST3_ALT.Value, S_ST2_T, S_ST1_T, "zzzzzzzz", "zz")
            '----
            If ST1_NEU.Value = "" Then
                S_ST1_H = "" : S_ST1_T = "zzz"
            Else
                S_ST1_H = ST1_NEU.Value : S_ST1_T = ST1_NEU.Value
            End If
            If ST2_NEU.Value = "" Then
                S_ST2_H = "" : S_ST2_T = "zzz"
            Else
                S_ST2_H = ST2_NEU.Value : S_ST2_T = ST2_NEU.Value
            End If
            KAS113.KAS113_RSHIFT(S_NEU_ST5_H, "", ST5_NEU.Value, ST4_NEU.Value, ST3_NEU.Value, S_ST2_H, S_ST1_H, "", "")
            KAS113.KAS113_RSHIFT(S_NEU_ST5_T, "", ST5_NEU.Value, ST4_NEU.Value, ST3_NEU.Value, S_ST2_T, S_ST1_T, "zzzzzzzz", "zz")
        ElseIf ST2_NEU.Value <> "" Then
            If ST1_ALT.Value = "" Then
                S_ST1_H = "" : S_ST1_T = "zzz"
            Else
                S_ST1_H = ST1_ALT.Value : S_ST1_T = ST1_ALT.Value
            End If
            KAS113.KAS113_RSHIFT(S_ALT_ST5_H, "", ST5_ALT.Value, ST4_ALT.Value, ST3_ALT.Value, ST2_ALT.Value, S_ST1_H, "", "")
            KAS113.KAS113_RSHIFT(S_ALT_ST5_T, "", ST5_ALT.Value, ST4_ALT.Value, ST3_ALT.Value, ST2_ALT.Value, S_ST1_T, "zzzzzzzz", "zz")
            '----
            If ST1_NEU.Value = "" Then
                S_ST1_H = "" : S_ST1_T = "zzz"
            Else
                S_ST1_H = ST1_NEU.Value : S_ST1_T = ST1_NEU.Value
            End If
            KAS113.KAS113_RSHIFT(S_NEU_ST5_H, "", ST5_NEU.Value, ST4_NEU.Value, ST3_NEU.Value, ST2_NEU.Value, S_ST1_H, "", "")
            KAS113.KAS113_RSHIFT(S_NEU_ST5_T, "", ST5_NEU.Value, ST4_NEU.Value, ST3_NEU.Value, ST2_NEU.Value, S_ST1_T, "zzzzzzzz", "zz")
        ElseIf ST1_NEU.Value <> "" Then
            KAS113.KAS113_RSHIFT(S_ALT_ST5_H, "", ST5_ALT.Value, ST4_ALT.Value, ST3_ALT.Value, ST2_ALT.Value, ST1_ALT.Value, "", "")
            KAS113.KAS113_RSHIFT(S_ALT_ST5_T, "", ST5_ALT.Value, ST4_ALT.Value, ST3_ALT.Value, ST2_ALT.Value, ST1_ALT.Value, "zzzzzzzz", "zz")
            '----
            KAS113.KAS113_RSHIFT(S_NEU_ST5_H, "", ST5_NEU.Value, ST4_NEU.Value, ST3_NEU.Value, ST2_NEU.Value, ST1_NEU.Value, "", "")
            KAS113.KAS113_RSHIFT(S_NEU_ST5_T, "", ST5_NEU.Value, ST4_NEU.Value, ST3_NEU.Value, ST2_NEU.Value, ST1_NEU.Value, "zzzzzzzz", "zz")
        Else
            ' Reached when no _NEU stage is filled. The message is built item by item into
            ' ASKText: T items hold text lines, B items hold button captions, and only B0 ("OK")
            ' is set.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Eingabe ist nicht plausibel!?")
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
            ' DollarStatus is cleared to 0 before every ASK call and set back to -1 afterwards on
            ' the validation paths. At the end of the method, the value ASK leaves in it decides
            ' whether the archive folder is opened.
            DollarStatus = 0
            ASK()
            DollarStatus = -1
            ST1_ALT.Focus()
            Exit Sub
        End If
        ' One command serves both range queries. Parameters.Clear before each use matters because
        ' ? placeholders are bound by position, and leftover parameters would shift every binding.
        Dim cmdKABPOS As New OdbcCommand
        'SELECT Stufenbereich (NEU)
        cmdKABPOS.Parameters.Clear()
        Try
            cmdKABPOS.Connection = cnnPGMKAIBS
            ' Parameters bind in Add order, so the two entries both named "OZ" fill the >= and the
            ' <= placeholder respectively.
            cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ?"
            cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = S_NEU_ST5_H
            cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = S_NEU_ST5_T
            cmdKABPOS.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdKABPOS
            ' dtKABPOS is replaced by a fresh table for each query. After the second query it
            ' holds only the old-range rows, and the rename loop walks exactly those.
            dtKABPOS = New Data.DataTable
            daKABPOS.Fill(dtKABPOS)
            ' Any row already in the new range stops the run before archiving or renaming, so
            ' renamed OZ values cannot meet existing positions there.
            If dtKABPOS.Rows.Count > 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In dem neuen Stufenbereich existieren bereits Positionen!")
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
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                DollarStatus = -1
                ST1_ALT.Focus()
                Exit Sub
            End If
        Catch bb As Exception
            ' Constructing GL.Fehlermeldung with the stack trace and exception is the only
            ' handling. The method then returns with nothing changed.
            Dim GL_Fehlermeldung As New GL.Fehlermeldung(New StackTrace, bb, False, "")
            Exit Sub
        Finally
        End Try
        'SELECT Stufenbereich (ALT)
        cmdKABPOS.Parameters.Clear()
        Try
            cmdKABPOS.Connection = cnnPGMKAIBS
            cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ?"
            cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            ' The old-range bounds come from the _ALT inputs, widened the same way as the new
            ' ones.
            cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = S_ALT_ST5_H
            cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = S_ALT_ST5_T
            cmdKABPOS.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdKABPOS
            dtKABPOS = New Data.DataTable
            daKABPOS.Fill(dtKABPOS)
            ' An empty old range also stops the run, so the rename loop always has at least one
            ' row. The message shows the low bound S_ALT_ST5_H.
            If dtKABPOS.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Stufe '" & S_ALT_ST5_H & "' existiert nicht!")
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
                DollarStatus = -1
                ST1_ALT.Focus()
                Exit Sub
            End If
        Catch bb As Exception
            Dim GL_Fehlermeldung As New GL.Fehlermeldung(New StackTrace, bb, False, "")
            Exit Sub
        Finally
        End Try

        ' L_HOLE_AR supplies ARCHIV_Verzeichnis. An empty result ends the method silently, before
        ' any archiving or renaming.
        L_HOLE_AR()

        If ARCHIV_Verzeichnis = "" Then
            Exit Sub
        End If
        Try
            ' Appends "\" when the path lacks a trailing backslash. The string is non-empty here,
            ' so Length - 1 is a valid index; the same path is later shown in the summary and
            ' opened from it.
            If ARCHIV_Verzeichnis.Substring(ARCHIV_Verzeichnis.Length - 1, 1) = "\" Then
            Else
                ARCHIV_Verzeichnis = ARCHIV_Verzeichnis & "\"
            End If
        Catch
        End Try
        ' The ARCHIV dialog receives the project number, the directory and mode "A", with all four
        ' CB_ options set before it is shown modally.
        Dim ARCHIV As New ARCHIV
        ARCHIV.ShowInTaskbar = False
        ARCHIV.PRO_NR = PROJEKT_NR
        ARCHIV.AR_DAT = ARCHIV_Verzeichnis
        ARCHIV.AR_ART = "A"
        ARCHIV.CB_KAL = True
        ARCHIV.CB_MAS = True
        ARCHIV.CB_AUS = True
        ARCHIV.CB_ADR = True
        Try
            ' The form stays disabled while the dialog runs and is re-enabled in Finally,
            ' including when ShowDialog throws. In that case the rename is skipped.
            Me.Enabled = False
            ARCHIV.ShowDialog()
            ARCHIV.Dispose()
        Catch ex As Exception
            Dim GL_Fehlermeldung As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try


        '------------------------------
        'Projektstammdaten umbennen
        '------------------------------
        L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

        Dim OZ_ALT As String = ""
        Dim OZ_NEU As String = ""
        ' The _NEU inputs are captured before the loop because the loop writes row stages into the
        ' empty input fields. Testing the captured values stops later rows from inheriting the
        ' first row's stages.
        Dim OZ_NEUST1 As String = ST1_NEU.Value
        Dim OZ_NEUST2 As String = ST2_NEU.Value
        Dim OZ_NEUST3 As String = ST3_NEU.Value
        Dim OZ_NEUST4 As String = ST4_NEU.Value
        Dim OZ_NEUST5 As String = ST5_NEU.Value
        Dim OZ_ALTDr As String = ""
        Dim OZ_NEUDr As String = ""

        ' INTzaehler is declared outside the For, so after the last pass it equals the row count.
        ' With three rows it takes 0, 1, 2 and ends at 3, the number reported in the summary.
        Dim INTzaehler As Integer = 0
        For INTzaehler = 0 To dtKABPOS.Rows.Count - 1
            ' L_PB_ANZ is called with "EIN" and the row count before the loop and with "AUS" after
            ' it. UPB.PerformStep advances once per row in between.
            UPB.PerformStep()

            System.Threading.Thread.Sleep(2)
            OZ_ALT = iBSStr(dtKABPOS.Rows(INTzaehler).Item("OZ"))
            ' Splits the old OZ into the shared G_ fields. G_ST1–G_ST5 supply any stage the user
            ' left empty, and G_POS and G_IND pass into the new OZ unchanged.
            KAS113.KAS113_LSHIFT(OZ_ALT, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            ' Example: with only ST2_NEU = "05" entered, a row whose stages split into ST5..ST1 =
            ' "01","02","03","04","06" is rebuilt from "01","02","03","05","06".
            If OZ_NEUST1 = "" Then
                ST1_NEU.Value = G_ST1
            End If
            If OZ_NEUST2 = "" Then
                ST2_NEU.Value = G_ST2
            End If
            If OZ_NEUST3 = "" Then
                ST3_NEU.Value = G_ST3
            End If
            If OZ_NEUST4 = "" Then
                ST4_NEU.Value = G_ST4
            End If
            If OZ_NEUST5 = "" Then
                ST5_NEU.Value = G_ST5
            End If
            ' Must run before the two splits below, because they overwrite the G_ fields. The next
            ' row's first split refills those fields before they are used again.
            KAS113.KAS113_RSHIFT(OZ_NEU, "", ST5_NEU.Value, ST4_NEU.Value, ST3_NEU.Value, ST2_NEU.Value, ST1_NEU.Value, G_POS, G_IND)

            'PROTOKOLL schreiben
            drPROTO = dtPROTO.NewRow
            ' These two splits only serve the log. Their last arguments receive OZ_ALTDr and
            ' OZ_NEUDr, which form the text of the new dtPROTO row.
            KAS113.KAS113_LSHIFT(OZ_ALT, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, OZ_ALTDr)
            KAS113.KAS113_LSHIFT(OZ_NEU, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, OZ_NEUDr)
            drPROTO("TEXT") = "Alte-->Neue Positionsnummer: " & OZ_ALTDr & "-->" & OZ_NEUDr

            dtPROTO.Rows.Add(drPROTO)

            ' Every table below gets the same statement shape, moving OZ from OZ_ALT to OZ_NEU for
            ' PR_FIRMA and PROJEKT_NR. Parameters are added in placeholder order: new OZ first,
            ' old OZ last.
            Dim cmdUPd As New OdbcCommand

            'Tabelle KABTL (Vorgangstagesliste VB)
            cmdUPd.Parameters.Clear()
            Try
                cmdUPd.Connection = cnnPGMKAIBS
                cmdUPd.CommandText = "UPDATE KABTL SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                ' Each block clears the parameter list first, so exactly four parameters match the
                ' four placeholders of its UPDATE.
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_NEU
                cmdUPd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdUPd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_ALT
                cmdUPd.CommandType = CommandType.Text
                cmdUPd.ExecuteNonQuery()
            Catch bc As Exception
                ' A failure in KABTL, KABEKT, KABMED, KABGOZ, KABPON, OKABPOS or KABPOS shows both
                ' OZ values and ends the method. Updates already made for this row and for all
                ' earlier rows stay in place.
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'KABTL'!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Alte Position: " & OZ_ALT)
                PutItemID(ASKText, "T3", "Neue Position: " & OZ_NEU)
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
                ' Unlike the validation paths, this exit does not reset DollarStatus to -1, move
                ' focus, or close the progress display.
                Exit Sub
            Finally
                cmdUPd.Dispose()
            End Try
            'Tabelle KABEKT (Ereignistermine)
            cmdUPd.Parameters.Clear()
            Try
                cmdUPd.Connection = cnnPGMKAIBS
                cmdUPd.CommandText = "UPDATE KABEKT SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_NEU
                cmdUPd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdUPd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_ALT
                cmdUPd.CommandType = CommandType.Text
                cmdUPd.ExecuteNonQuery()
            Catch bc As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'KABEKT'!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Alte Position: " & OZ_ALT)
                PutItemID(ASKText, "T3", "Neue Position: " & OZ_NEU)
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
                Exit Sub
            Finally
                cmdUPd.Dispose()
            End Try
            'Tabelle KABMED (Mediendaten)
            cmdUPd.Parameters.Clear()
            Try
                cmdUPd.Connection = cnnPGMKAIBS
                cmdUPd.CommandText = "UPDATE KABMED SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_NEU
                cmdUPd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdUPd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_ALT
                cmdUPd.CommandType = CommandType.Text
                cmdUPd.ExecuteNonQuery()
            Catch bc As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'KABMED'!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Alte Position: " & OZ_ALT)
                PutItemID(ASKText, "T3", "Neue Position: " & OZ_NEU)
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
                Exit Sub
            Finally
                cmdUPd.Dispose()
            End Try
            'Tabelle KABKTM (Besonderer Kundentermine)
            cmdUPd.Parameters.Clear()
            ' Failures in KABKTM, KABAOP, KABPOM, KABPOT, KABPOV, KABPOD and KABME4 are caught
            ' without a message, and the row continues with the next table.
            Try
                cmdUPd.Connection = cnnPGMKAIBS
                cmdUPd.CommandText = "UPDATE KABKTM SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_NEU
                cmdUPd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdUPd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_ALT
                cmdUPd.CommandType = CommandType.Text
                cmdUPd.ExecuteNonQuery()
            Catch bc As Exception
            Finally
                cmdUPd.Dispose()
            End Try
            'Tabelle KABAOP (Ablaufplan Meilensteine)
            cmdUPd.Parameters.Clear()
            Try
                cmdUPd.Connection = cnnPGMKAIBS
                cmdUPd.CommandText = "UPDATE KABAOP SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_NEU
                cmdUPd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdUPd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_ALT
                cmdUPd.CommandType = CommandType.Text
                cmdUPd.ExecuteNonQuery()
            Catch bc As Exception
            Finally
                cmdUPd.Dispose()
            End Try
            'Tabelle KABGOZ (Zeitenkonto pro OZ)
            cmdUPd.Parameters.Clear()
            Try
                cmdUPd.Connection = cnnPGMKAIBS
                cmdUPd.CommandText = "UPDATE KABGOZ SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_NEU
                cmdUPd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdUPd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_ALT
                cmdUPd.CommandType = CommandType.Text
                cmdUPd.ExecuteNonQuery()
            Catch bc As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'KABGOZ'!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Alte Position: " & OZ_ALT)
                PutItemID(ASKText, "T3", "Neue Position: " & OZ_NEU)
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
                Exit Sub
            Finally
                cmdUPd.Dispose()
            End Try
            'Tabelle KABPOM (Positionsmeldungen)
            cmdUPd.Parameters.Clear()
            Try
                cmdUPd.Connection = cnnPGMKAIBS
                cmdUPd.CommandText = "UPDATE KABPOM SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_NEU
                cmdUPd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdUPd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_ALT
                cmdUPd.CommandType = CommandType.Text
                cmdUPd.ExecuteNonQuery()
            Catch bc As Exception
            Finally
                cmdUPd.Dispose()
            End Try
            'Tabelle KABPOT (Positionstexte: Titel)
            cmdUPd.Parameters.Clear()
            Try
                cmdUPd.Connection = cnnPGMKAIBS
                cmdUPd.CommandText = "UPDATE KABPOT SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_NEU
                cmdUPd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdUPd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_ALT
                cmdUPd.CommandType = CommandType.Text
                cmdUPd.ExecuteNonQuery()
            Catch bc As Exception
            Finally
                cmdUPd.Dispose()
            End Try
            'Tabelle KABPON (Positionstexte: Text)
            cmdUPd.Parameters.Clear()
            Try
                cmdUPd.Connection = cnnPGMKAIBS
                cmdUPd.CommandText = "UPDATE KABPON SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_NEU
                cmdUPd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdUPd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_ALT
                cmdUPd.CommandType = CommandType.Text
                cmdUPd.ExecuteNonQuery()
            Catch bc As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'KABPON'!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Alte Position: " & OZ_ALT)
                PutItemID(ASKText, "T3", "Neue Position: " & OZ_NEU)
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
                Exit Sub
            Finally
                cmdUPd.Dispose()
            End Try
            'Tabelle KABPOV (Positionsverweiss)
            cmdUPd.Parameters.Clear()
            Try
                cmdUPd.Connection = cnnPGMKAIBS
                cmdUPd.CommandText = "UPDATE KABPOV SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_NEU
                cmdUPd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdUPd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_ALT
                cmdUPd.CommandType = CommandType.Text
                cmdUPd.ExecuteNonQuery()
            Catch bc As Exception
            Finally
                cmdUPd.Dispose()
            End Try
            'Tabelle KABPOD (Positionsdokumente)
            cmdUPd.Parameters.Clear()
            Try
                cmdUPd.Connection = cnnPGMKAIBS
                cmdUPd.CommandText = "UPDATE KABPOD SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_NEU
                cmdUPd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdUPd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_ALT
                cmdUPd.CommandType = CommandType.Text
                cmdUPd.ExecuteNonQuery()
            Catch bc As Exception
            Finally
                cmdUPd.Dispose()
            End Try
            'Tabelle KABME4 (Medien-Terminbeantragung Dritter)
            cmdUPd.Parameters.Clear()
            Try
                cmdUPd.Connection = cnnPGMKAIBS
                cmdUPd.CommandText = "UPDATE KABME4 SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_NEU
                cmdUPd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdUPd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_ALT
                cmdUPd.CommandType = CommandType.Text
                cmdUPd.ExecuteNonQuery()
            Catch bc As Exception
            Finally
                cmdUPd.Dispose()
            End Try
            'Tabelle OKABPOS (Positionen Offline)
            cmdUPd.Parameters.Clear()
            Try
                cmdUPd.Connection = cnnPGMKAIBS
                cmdUPd.CommandText = "UPDATE OKABPOS SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_NEU
                cmdUPd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdUPd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_ALT
                cmdUPd.CommandType = CommandType.Text
                cmdUPd.ExecuteNonQuery()
            Catch bc As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'OKABPOS'!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Alte Position: " & OZ_ALT)
                PutItemID(ASKText, "T3", "Neue Position: " & OZ_NEU)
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
                Exit Sub
            Finally
                cmdUPd.Dispose()
            End Try
            'Tabelle KABPOS (Positionen)
            cmdUPd.Parameters.Clear()
            ' KABPOS, the table the range was read from, is updated last for each row, after all
            ' dependent tables.
            Try
                cmdUPd.Connection = cnnPGMKAIBS
                cmdUPd.CommandText = "UPDATE KABPOS SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_NEU
                cmdUPd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdUPd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdUPd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_ALT
                cmdUPd.CommandType = CommandType.Text
                cmdUPd.ExecuteNonQuery()
            Catch bc As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'KABPOS'!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Alte Position: " & OZ_ALT)
                PutItemID(ASKText, "T3", "Neue Position: " & OZ_NEU)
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
                Exit Sub
            Finally
                cmdUPd.Dispose()
            End Try
        Next INTzaehler
        ' Reached only when no aborting update failed for any row.
        L_PB_ANZ("AUS", 0)

        ASKText = ""
        ' The summary reports the count and the archive directory, and offers a second button,
        ' "Archivverzeichnis öffnen", as B1.
        PutItemID(ASKText, "T0", "Es wurden insgesamt '" & CStr(INTzaehler) & "' Positionen umbenannt.")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Das Projekt wurde im Verzeichnis:")
        PutItemID(ASKText, "T3", ARCHIV_Verzeichnis)
        PutItemID(ASKText, "T4", "archiviert.")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Archivverzeichnis öffnen")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")
        DollarStatus = 0
        ASK()
        ' When ASK leaves DollarStatus at 2, a process is started with the archive directory as
        ' its file name. A failure there goes to GL.Fehlermeldung and skips the two steps below.
        If DollarStatus = 2 Then
            Dim proBAR As New System.Diagnostics.Process
            Try
                proBAR.StartInfo.FileName = ARCHIV_Verzeichnis
                proBAR.Start()
            Catch ex As Exception
                Dim GL_Fehlermeldung As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If

        ' L_OZ_TREE runs and CB_STUFE is cleared only on this path, after the complete rename and
        ' the summary dialog.
        L_OZ_TREE()

        CB_STUFE.Checked = False


    End Sub
End Class
