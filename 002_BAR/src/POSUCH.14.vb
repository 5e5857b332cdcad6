' Inserts a new topmost numbering level for the marked positions of the current project. The click
' handler first checks the entered level number and the grid selection. It takes the target level
' from the first marked row with a blank DRST and asks for confirmation, with an optional archive
' run. It then adds a KABPOS row for the new level, renames the OZ of every marked row in KABPOS
' and its related tables, stores the new level width and OZ mask in KABPRO, and reloads the grid.
' Dialogs share the ASKText and DollarStatus pair, level parts move through the G_ST and G_OZST
' values passed to KAS113_LSHIFT and KAS113_RSHIFT, and one OdbcCommand on cnnPGMKAIBS runs every
' SQL statement.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Imports CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.rGL.GL
Imports CYLARIA.ENTW.rGL.PGM01
Imports BAR.BAR_Global
Imports BAR.BAR_Subs

Partial Public Class POSUCH
    Inherits iBSForm


    ''' <summary>
    ''' Runs in a fixed order: validation, confirmation and optional archive, creation of the new
    ''' level row, per-row renaming, then the KABPRO update and the grid reload. Any early Exit Sub
    ''' leaves the earlier writes in place, because no transaction wraps these steps. The validation
    ''' exits and the Cancel choice write nothing. The archive step and the renaming loop may stop
    ''' partway.
    ''' </summary>
    Private Sub tsm_STUFE_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles tsm_STUFE.Click
        ' OZA receives the colon-separated parts of one OZ__ value. D_OZ_S5 only serves as a
        ' "level already chosen" flag in the first pass. D_OZ_S ends as the target level 1 to 5,
        ' or 0 when no marked row qualified.
        Dim OZA() As String
        Dim D_OZ_S5 As String = ""
        Dim D_OZ_S As Integer = 0

        ' An empty level number stops at once. The Funktionen drop-down is reopened and the text
        ' box gets focus, so the user can type the number and click again without reopening the
        ' menu.
        If tstb_STUFE.Text = "" Then
            ' Every dialog here follows the same protocol. ASKText is emptied, then PutItemID sets
            ' text lines T0 to T5, button captions B0 to B5 and the icon code BI, and ASK shows
            ' the result. Emptying first keeps keys from an earlier dialog out of this one.
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Stufennummer eingegeben!")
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
            ' DollarStatus is reset before each ASK, so that the value read after the confirmation
            ' dialog can only come from that dialog and not from an earlier one.
            DollarStatus = 0
            ASK()
            tsm_FUNKTIONEN.ShowDropDown()
            tstb_STUFE.Focus()
            Exit Sub
        End If

        ' COUNTER counts the marked rows in this first pass. It is reset later and counts again in
        ' the renaming pass, where its final value feeds the closing message.
        Dim COUNTER As Integer = 0

        ' The first pass only reads the grid and writes nothing. It checks that something is
        ' marked and finds the one row that decides the target level for all marked rows.
        For Each UltraGridRow As UltraGridRow In OZANZ.Rows
            If UltraGridRow.Cells("MARK").Value = True Then
                COUNTER = COUNTER + 1

                ' Only a marked row with a blank DRST can set the level, and only while D_OZ_S5 is
                ' still empty. Every other marked row is just counted. If no marked row has a
                ' blank DRST, D_OZ_S stays 0 and the command stops before anything is written.
                If iBSStr(UltraGridRow.Cells("DRST").Value).Trim() = "" And D_OZ_S5 = "" Then
                    ' OZ__ must split into at least six parts, since OZA(5) is read. Parts 0 to 4
                    ' hold levels 5 down to 1, and a blank level is exactly three spaces, which
                    ' the comparisons below test for.
                    OZA = UltraGridRow.Cells("OZ__").Value.Split(":"c)
                    D_OZ_S5 = OZA(5)

                    ' A non-blank part 0 means level 5, the highest there is, is already used on
                    ' the deciding row. No higher level can be added, so the command ends without
                    ' writing.
                    If OZA(0) <> "   " Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Es kann keine neue 'höchste' Stufe vergeben werden!")
                        PutItemID(ASKText, "T1", "Die Stufe 5 ist bereits belegt!")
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
                    Else
                        ' The target is the blank slot directly above the highest used level among
                        ' parts 1 to 4. For example, parts "   ", "   ", "01 ", "02 ", "03 " give
                        ' OZA(1) blank and OZA(2) used, so D_OZ_S = 4. If parts 1 to 4 are all
                        ' blank, the new level becomes level 1.
                        If OZA(1) <> "   " Then
                            D_OZ_S = 5
                        ElseIf OZA(2) <> "   " Then
                            D_OZ_S = 4
                        ElseIf OZA(3) <> "   " Then
                            D_OZ_S = 3
                        ElseIf OZA(4) <> "   " Then
                            D_OZ_S = 2
                        Else
                            D_OZ_S = 1
                        End If
                    End If
                End If
            End If
        Next

        'Markierte Position vorhanden
        If COUNTER = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Positionen für das Einfügen einer Stufe markiert!")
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

        ' Reached when rows are marked but none has a blank DRST. The loop never set a level, so
        ' nothing can be inserted.
        If D_OZ_S = 0 Then
            Call L_STUFE_FEHLER("Es kann keine neue 'höchste' Stufe vergeben werden!", "Keine markierte Position bestimmt die Stufe!")
            Exit Sub
        End If

        '-------------------------------------------------------------------------------
        'AKTIONSABFRAGE, bevor der Prozess angestoßen wird
        L_HOLE_AR()
        ' The question names both the entered number and the target level D_OZ_S. It also shows
        ' ARCHIV_Verzeichnis, which is read after L_HOLE_AR has run. The three buttons offer plain
        ' OK, OK with archiving, and cancel.
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll die Stufe '" & tstb_STUFE.Text & "' als neue höchste Stufe '" & D_OZ_S & "' übernommen werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Hinweis: Sie sollten sicherheitshalber das Projekt zuerst archivieren!")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "Archivverzeichnis:" & ARCHIV_Verzeichnis)
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "OK und jetzt archivieren")
        PutItemID(ASKText, "B2", "Abbruch")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()

        ' The code treats a status above 2 as cancel and 2 as "archive first". Any other value
        ' goes straight on to the changes without archiving.
        If DollarStatus > 2 Then
            Exit Sub
        ElseIf DollarStatus = 2 Then
            ' With no archive folder, choosing "archive first" ends the whole command, not just
            ' the archive step, so nothing is changed.
            If ARCHIV_Verzeichnis = "" Then
                Exit Sub
            Else
                Try
                    ' Adds a trailing backslash when it is missing, e.g. "D:\ARCH" becomes
                    ' "D:\ARCH\". The empty case was excluded above, so Substring gets a start
                    ' index of at least 0.
                    If ARCHIV_Verzeichnis.Substring(ARCHIV_Verzeichnis.Length - 1, 1) = "\" Then
                    Else
                        ARCHIV_Verzeichnis = ARCHIV_Verzeichnis & "\"
                    End If
                Catch ex As Exception
                End Try

                ' The archive dialog receives the project number, the folder, AR_ART "A" and four
                ' options all switched on. It runs modally before any data is changed.
                Dim FRM_ARCHIV As New ARCHIV
                FRM_ARCHIV.ShowInTaskbar = False
                FRM_ARCHIV.PRO_NR = PROJEKT_NR
                FRM_ARCHIV.AR_DAT = ARCHIV_Verzeichnis
                FRM_ARCHIV.AR_ART = "A"
                FRM_ARCHIV.CB_KAL = True
                FRM_ARCHIV.CB_MAS = True
                FRM_ARCHIV.CB_AUS = True
                FRM_ARCHIV.CB_ADR = True

                Try
                    ' The form is disabled while the modal archive dialog runs. The Finally block
                    ' enables it again on success, on an exception, and on the Exit Sub inside the
                    ' Catch.
                    Me.Enabled = False
                    FRM_ARCHIV.ShowDialog()
                    FRM_ARCHIV.Dispose()
                Catch ex As Exception
                    ' An exception from the archive dialog is passed to Fehlermeldung with the
                    ' current stack trace and ends the command. Nothing has been written yet at
                    ' this point.
                    Dim MyST As New StackTrace
                    Dim MySE As Exception = ex
                    Dim DoAbort As Boolean = False
                    Dim MyFM As New Fehlermeldung(MyST, MySE, DoAbort, "")
                    Exit Sub
                Finally
                    Me.Enabled = True
                End Try

                    ' This confirmation appears whenever ShowDialog returned without throwing,
                    ' whatever the user did inside the archive dialog.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Das Projekt wurde im Archivverzeichnis:")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", ARCHIV_Verzeichnis)
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "archiviert!")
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
            End If
        End If

        '-------------------------------------------------------------------------------

        Dim D_OZ_ALT$ = ""
        Dim D_OZ_NEU$ = ""
        ' This single command object runs every UPDATE below. Parameters.Clear before each
        ' statement keeps exactly four positional values for its four placeholders.
        Dim D_cmdx As New Odbc.OdbcCommand

        ' The KAS113_RSHIFT arguments after the output D_OZ_NEU and an empty string are levels 5
        ' to 1, then position and index. Each branch puts the entered number in the slot for
        ' D_OZ_S. The slots above it take the current G_ST values, and the slots below stay empty.
        ' For D_OZ_S = 3, the call passes G_ST5, G_ST4 and the number.
        If D_OZ_S = 5 Then
            Call KAS113_RSHIFT(D_OZ_NEU, "", tstb_STUFE.Text, "", "", "", "", "", "")
            Try
                ' After KAS113_INIPOS, only KZ_STUFE, FIRMA, PROJEKT and OZ are set, so the new
                ' level has no text, as the closing message says. A failure while adding or saving
                ' this row stops the command with a message before any renaming.
                Dim D_objDataRow As DataRow = dtKABPOS.NewRow()
                Call KAS113_INIPOS(D_objDataRow)
                D_objDataRow("KZ_STUFE") = iBSDBBool(True)
                D_objDataRow("FIRMA") = PR_FIRMA
                D_objDataRow("PROJEKT") = PROJEKT_NR
                D_objDataRow("OZ") = D_OZ_NEU
                dtKABPOS.Rows.Add(D_objDataRow)
                daKABPOS.Update(dtKABPOS)
            Catch ex As Exception
                Call L_STUFE_FEHLER("Fehler beim Anlegen der neuen Stufe in der Tabelle 'KABPOS'!", D_OZ_NEU)
                Exit Sub
            End Try
        ElseIf D_OZ_S = 4 Then
            ' Same insert as the level-5 branch, but the new level sits in slot 4 below the
            ' current G_ST5. On failure the error dialog shows the number that could not be
            ' created.
            Call KAS113_RSHIFT(D_OZ_NEU, "", G_ST5, tstb_STUFE.Text, "", "", "", "", "")
            Try
                Dim D_objDataRow As DataRow = dtKABPOS.NewRow()
                Call KAS113_INIPOS(D_objDataRow)
                D_objDataRow("KZ_STUFE") = iBSDBBool(True)
                D_objDataRow("FIRMA") = PR_FIRMA
                D_objDataRow("PROJEKT") = PROJEKT_NR
                D_objDataRow("OZ") = D_OZ_NEU
                dtKABPOS.Rows.Add(D_objDataRow)
                daKABPOS.Update(dtKABPOS)
            Catch ex As Exception
                Call L_STUFE_FEHLER("Fehler beim Anlegen der neuen Stufe in der Tabelle 'KABPOS'!", D_OZ_NEU)
                Exit Sub
            End Try
        ElseIf D_OZ_S = 3 Then
            Call KAS113_RSHIFT(D_OZ_NEU, "", G_ST5, G_ST4, tstb_STUFE.Text, "", "", "", "")
            Try
                Dim D_objDataRow As DataRow = dtKABPOS.NewRow()
                Call KAS113_INIPOS(D_objDataRow)
                D_objDataRow("KZ_STUFE") = iBSDBBool(True)
                D_objDataRow("FIRMA") = PR_FIRMA
                D_objDataRow("PROJEKT") = PROJEKT_NR
                D_objDataRow("OZ") = D_OZ_NEU
                dtKABPOS.Rows.Add(D_objDataRow)
                daKABPOS.Update(dtKABPOS)
            Catch ex As Exception
                Call L_STUFE_FEHLER("Fehler beim Anlegen der neuen Stufe in der Tabelle 'KABPOS'!", D_OZ_NEU)
                Exit Sub
            End Try
        ElseIf D_OZ_S = 2 Then
            Call KAS113_RSHIFT(D_OZ_NEU, "", G_ST5, G_ST4, G_ST3, tstb_STUFE.Text, "", "", "")
            Try
                Dim D_objDataRow As DataRow = dtKABPOS.NewRow()
                Call KAS113_INIPOS(D_objDataRow)
                D_objDataRow("KZ_STUFE") = iBSDBBool(True)
                D_objDataRow("FIRMA") = PR_FIRMA
                D_objDataRow("PROJEKT") = PROJEKT_NR
                D_objDataRow("OZ") = D_OZ_NEU
                dtKABPOS.Rows.Add(D_objDataRow)
                daKABPOS.Update(dtKABPOS)
            Catch ex As Exception
                Call L_STUFE_FEHLER("Fehler beim Anlegen der neuen Stufe in der Tabelle 'KABPOS'!", D_OZ_NEU)
                Exit Sub
            End Try
        Else
            ' Fallback for D_OZ_S = 1, the only value left after 5, 4, 3 and 2. The current G_ST5
            ' to G_ST2 come before the entered number.
            Call KAS113_RSHIFT(D_OZ_NEU, "", G_ST5, G_ST4, G_ST3, G_ST2, tstb_STUFE.Text, "", "")
            Try
                Dim D_objDataRow As DataRow = dtKABPOS.NewRow()
                Call KAS113_INIPOS(D_objDataRow)
                D_objDataRow("KZ_STUFE") = iBSDBBool(True)
                D_objDataRow("FIRMA") = PR_FIRMA
                D_objDataRow("PROJEKT") = PROJEKT_NR
                D_objDataRow("OZ") = D_OZ_NEU
                dtKABPOS.Rows.Add(D_objDataRow)
                daKABPOS.Update(dtKABPOS)
            Catch ex As Exception
                Call L_STUFE_FEHLER("Fehler beim Anlegen der neuen Stufe in der Tabelle 'KABPOS'!", D_OZ_NEU)
                Exit Sub
            End Try
        End If

        'ProgressBAR - anzeigen---------------------------------
        L_PB_ANZ("EIN", COUNTER)
        '-------------------------------------------------------

        COUNTER = 0

        ' The second pass visits the same marked rows in grid order. For each one it builds the
        ' new number and renames the old number in every dependent table, then in OKABPOS and
        ' finally in KABPOS.
        For Each UltraGridRow As UltraGridRow In OZANZ.Rows
            If UltraGridRow.Cells("MARK").Value = True Then
                COUNTER = COUNTER + 1
                ' One progress step per marked row, to match the count passed when the bar was
                ' shown. The 2 ms pause per row slows the loop slightly.
                UPB.PerformStep()
                System.Threading.Thread.Sleep(2)

                'Alte Position
                D_OZ_ALT = UltraGridRow.Cells("OZ__").Value

                'Auf Level "Stufe" 5-1 "Position" und "Index" positionieren
                'Die Stufenlängen sind noch 1 und die Stufe 5 ist die aktuelle Stufe
                Call KAS113_LSHIFT(D_OZ_ALT, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND,
                                             G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                'Neue Position bilden
                If D_OZ_S = 5 Then
                    ' The new number keeps every part decomposed from the old one and only fills
                    ' slot D_OZ_S with the entered text. For example, with D_OZ_S = 4 and old
                    ' parts ST5 blank, ST3 "01", ST2 "02", the new parts are ST5 blank, ST4 the
                    ' entered text, ST3 "01", ST2 "02".
                    Call KAS113_RSHIFT(D_OZ_NEU, "", tstb_STUFE.Text, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND)
                ElseIf D_OZ_S = 4 Then
                    Call KAS113_RSHIFT(D_OZ_NEU, "", G_ST5, tstb_STUFE.Text, G_ST3, G_ST2, G_ST1, G_POS, G_IND)
                ElseIf D_OZ_S = 3 Then
                    Call KAS113_RSHIFT(D_OZ_NEU, "", G_ST5, G_ST4, tstb_STUFE.Text, G_ST2, G_ST1, G_POS, G_IND)
                ElseIf D_OZ_S = 2 Then
                    Call KAS113_RSHIFT(D_OZ_NEU, "", G_ST5, G_ST4, G_ST3, tstb_STUFE.Text, G_ST1, G_POS, G_IND)
                Else
                    Call KAS113_RSHIFT(D_OZ_NEU, "", G_ST5, G_ST4, G_ST3, G_ST2, tstb_STUFE.Text, G_POS, G_IND)
                End If

                '--------------------------------------------------------------------------
                '3. UPDATE KABTL
                D_cmdx.Parameters.Clear()
                Try
                    D_cmdx.Connection = cnnPGMKAIBS
                    ' ODBC placeholders are positional, so the parameter names do not matter and
                    ' the order of Add calls must follow the "?" marks. This is why both OZ
                    ' parameters can share one name: the first sets the new number, the last
                    ' matches the old one.
                    D_cmdx.CommandText = "UPDATE KABTL SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_NEU
                    D_cmdx.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    D_cmdx.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_ALT
                    D_cmdx.CommandType = CommandType.Text
                    D_cmdx.ExecuteNonQuery()
                Catch ex As Exception
                    ' A KABTL failure stops the whole command in the middle of the loop. Rows
                    ' handled earlier stay renamed in all tables, and this row keeps its old
                    ' number everywhere. KABPRO is not updated and the grid is not reloaded.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'KABTL'!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Alte Position: " & D_OZ_ALT)
                    PutItemID(ASKText, "T3", "Neue Position: " & D_OZ_NEU)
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
                    ' The command is disposed after each statement and then reused. Each block
                    ' sets Connection, CommandText and the parameters again before executing.
                    D_cmdx.Dispose()
                End Try
                '--------------------------------------------------------------------------
                '4. UPDATE KABEKT
                D_cmdx.Parameters.Clear()
                Try
                    D_cmdx.Connection = cnnPGMKAIBS
                    D_cmdx.CommandText = "UPDATE KABEKT SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_NEU
                    D_cmdx.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    D_cmdx.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_ALT
                    D_cmdx.CommandType = CommandType.Text
                    D_cmdx.ExecuteNonQuery()
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'KABEKT'!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Alte Position: " & D_OZ_ALT)
                    PutItemID(ASKText, "T3", "Neue Position: " & D_OZ_NEU)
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
                    D_cmdx.Dispose()
                End Try
                '--------------------------------------------------------------------------
                '5. UPDATE KABMED
                D_cmdx.Parameters.Clear()
                Try
                    D_cmdx.Connection = cnnPGMKAIBS
                    D_cmdx.CommandText = "UPDATE KABMED SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_NEU
                    D_cmdx.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    D_cmdx.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_ALT
                    D_cmdx.CommandType = CommandType.Text
                    D_cmdx.ExecuteNonQuery()
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'KABMED'!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Alte Position: " & D_OZ_ALT)
                    PutItemID(ASKText, "T3", "Neue Position: " & D_OZ_NEU)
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
                    D_cmdx.Dispose()
                End Try
                '--------------------------------------------------------------------------
                '6. UPDATE KABKTM
                D_cmdx.Parameters.Clear()
                Try
                    ' Errors in KABKTM are dropped and the loop goes on. The same applies to
                    ' KABAOP, KABPOM, KABPOT, KABPOV, KABPOD and KABME4. A failed rename in any of
                    ' these leaves its rows under the old number with no message, while the row
                    ' still counts as changed.
                    D_cmdx.Connection = cnnPGMKAIBS
                    D_cmdx.CommandText = "UPDATE KABKTM SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_NEU
                    D_cmdx.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    D_cmdx.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_ALT
                    D_cmdx.CommandType = CommandType.Text
                    D_cmdx.ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    D_cmdx.Dispose()
                End Try
                '--------------------------------------------------------------------------
                '7. UPDATE KABAOP
                D_cmdx.Parameters.Clear()
                Try
                    D_cmdx.Connection = cnnPGMKAIBS
                    D_cmdx.CommandText = "UPDATE KABAOP SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_NEU
                    D_cmdx.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    D_cmdx.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_ALT
                    D_cmdx.CommandType = CommandType.Text
                    D_cmdx.ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    D_cmdx.Dispose()
                End Try
                '--------------------------------------------------------------------------
                '8. UPDATE KABGOZ
                D_cmdx.Parameters.Clear()
                Try
                    D_cmdx.Connection = cnnPGMKAIBS
                    D_cmdx.CommandText = "UPDATE KABGOZ SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_NEU
                    D_cmdx.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    D_cmdx.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_ALT
                    D_cmdx.CommandType = CommandType.Text
                    D_cmdx.ExecuteNonQuery()
                Catch ex As Exception
                    ' KABGOZ, like KABTL, KABEKT, KABMED, KABPON, OKABPOS and KABPOS, reports
                    ' failures with both old and new numbers and ends the command.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'KABGOZ'!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Alte Position: " & D_OZ_ALT)
                    PutItemID(ASKText, "T3", "Neue Position: " & D_OZ_NEU)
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
                    D_cmdx.Dispose()
                End Try
                '--------------------------------------------------------------------------
                '9. UPDATE KABPOM
                D_cmdx.Parameters.Clear()
                Try
                    D_cmdx.Connection = cnnPGMKAIBS
                    D_cmdx.CommandText = "UPDATE KABPOM SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_NEU
                    D_cmdx.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    D_cmdx.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_ALT
                    D_cmdx.CommandType = CommandType.Text
                    D_cmdx.ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    D_cmdx.Dispose()
                End Try
                '--------------------------------------------------------------------------
                '10. UPDATE KABPOT
                D_cmdx.Parameters.Clear()
                Try
                    D_cmdx.Connection = cnnPGMKAIBS
                    D_cmdx.CommandText = "UPDATE KABPOT SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_NEU
                    D_cmdx.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    D_cmdx.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_ALT
                    D_cmdx.CommandType = CommandType.Text
                    D_cmdx.ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    D_cmdx.Dispose()
                End Try
                '--------------------------------------------------------------------------
                '11. UPDATE KABPON
                D_cmdx.Parameters.Clear()
                Try
                    D_cmdx.Connection = cnnPGMKAIBS
                    D_cmdx.CommandText = "UPDATE KABPON SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_NEU
                    D_cmdx.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    D_cmdx.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_ALT
                    D_cmdx.CommandType = CommandType.Text
                    D_cmdx.ExecuteNonQuery()
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'KABPON'!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Alte Position: " & D_OZ_ALT)
                    PutItemID(ASKText, "T3", "Neue Position: " & D_OZ_NEU)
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
                    D_cmdx.Dispose()
                End Try
                '--------------------------------------------------------------------------
                '12. UPDATE KABPOV
                D_cmdx.Parameters.Clear()
                Try
                    D_cmdx.Connection = cnnPGMKAIBS
                    D_cmdx.CommandText = "UPDATE KABPOV SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_NEU
                    D_cmdx.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    D_cmdx.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_ALT
                    D_cmdx.CommandType = CommandType.Text
                    D_cmdx.ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    D_cmdx.Dispose()
                End Try
                '--------------------------------------------------------------------------
                '13. UPDATE KABPOD
                D_cmdx.Parameters.Clear()
                Try
                    D_cmdx.Connection = cnnPGMKAIBS
                    D_cmdx.CommandText = "UPDATE KABPOD SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_NEU
                    D_cmdx.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    D_cmdx.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_ALT
                    D_cmdx.CommandType = CommandType.Text
                    D_cmdx.ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    D_cmdx.Dispose()
                End Try
                '--------------------------------------------------------------------------
                '14. UPDATE KABME4
                D_cmdx.Parameters.Clear()
                Try
                    D_cmdx.Connection = cnnPGMKAIBS
                    D_cmdx.CommandText = "UPDATE KABME4 SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_NEU
                    D_cmdx.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    D_cmdx.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_ALT
                    D_cmdx.CommandType = CommandType.Text
                    D_cmdx.ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    D_cmdx.Dispose()
                End Try

                '----------------------------------------------------------------------
                '15. UPDATE OKABPOS   später hinzugefügt
                D_cmdx.Parameters.Clear()
                Try
                    D_cmdx.Connection = cnnPGMKAIBS
                    ' OKABPOS is renamed with the same key columns as the other tables, and a
                    ' failure here stops the command like the reported tables.
                    D_cmdx.CommandText = "UPDATE OKABPOS SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_NEU
                    D_cmdx.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    D_cmdx.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_ALT
                    D_cmdx.CommandType = CommandType.Text
                    D_cmdx.ExecuteNonQuery()
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'OKABPOS'!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Alte Position: " & D_OZ_ALT)
                    PutItemID(ASKText, "T3", "Neue Position: " & D_OZ_NEU)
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
                    D_cmdx.Dispose()
                End Try
                '--------------------------------------------------------------------------

                '16. UPDATE KABPOS
                D_cmdx.Parameters.Clear()
                Try
                    D_cmdx.Connection = cnnPGMKAIBS
                    ' KABPOS is renamed last for each row. If the command stops at an earlier
                    ' reported table, that row's KABPOS entry keeps its old number.
                    D_cmdx.CommandText = "UPDATE KABPOS SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_NEU
                    D_cmdx.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    D_cmdx.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    D_cmdx.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = D_OZ_ALT
                    D_cmdx.CommandType = CommandType.Text
                    D_cmdx.ExecuteNonQuery()
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'KABPOS'!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Alte Position: " & D_OZ_ALT)
                    PutItemID(ASKText, "T3", "Neue Position: " & D_OZ_NEU)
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
                    D_cmdx.Dispose()
                End Try
                '--------------------------------------------------------------------------
            End If

        Next
        'ProgressBAR - ausblenden-------------------------------
        L_PB_ANZ("AUS", 0)
        '-------------------------------------------------------

        '--------------------------------------------------------------------------
        '[KABPRO].[OZ_S5_STELLEN]
        Dim C_OZ_MASKE_NEU As String = ""

        ' Only the width of the level that received the new number changes, for example 2 when
        ' "12" was entered. The other widths keep the values left from the last marked row's
        ' decomposition.
        If D_OZ_S = 5 Then
            G_OZST5 = tstb_STUFE.TextLength
        ElseIf D_OZ_S = 4 Then
            G_OZST4 = tstb_STUFE.TextLength
        ElseIf D_OZ_S = 3 Then
            G_OZST3 = tstb_STUFE.TextLength
        ElseIf D_OZ_S = 2 Then
            G_OZST2 = tstb_STUFE.TextLength
        Else
            G_OZST1 = tstb_STUFE.TextLength
        End If

        ' A1 to A5 are the widths of levels 5 to 1, and AP and AI those of position and index.
        ' These snapshots feed the mask below.
        Dim A1 As Integer = G_OZST5
        Dim A2 As Integer = G_OZST4
        Dim A3 As Integer = G_OZST3
        Dim A4 As Integer = G_OZST2
        Dim A5 As Integer = G_OZST1
        Dim AP As Integer = G_OZPOS
        Dim AI As Integer = G_OZIND


        'Neue [KABPRO].[OZ_MASKE]-----------------------------------------
        Dim STRI$ = "III"
        Dim STRP$ = "PPPPPPPP"

        Dim STR5$ = ""
        Dim STR4$ = ""
        Dim STR3$ = ""
        Dim STR2$ = ""
        Dim STR1$ = ""

        ' Mask digits are numbered from the highest used level downwards, starting at 1. For
        ' example, A1 = 0, A2 = 2, A3 = 2, A4 = 1, A5 = 0, AP = 4, AI = 1 takes the A2 branch and
        ' gives "11" & "22" & "3" & "" & "PPPP" & "I" = "11223PPPPI".
        If A1 > 0 Then
            STR5$ = "111"
            STR4$ = "222"
            STR3$ = "333"
            STR2$ = "444"
            STR1$ = "555"
            ' A width of 0 on a lower level gives an empty Substring, so unused levels below the
            ' top simply drop out of the mask.
            C_OZ_MASKE_NEU = STR5$.Substring(0, A1) & STR4$.Substring(0, A2) & STR3$.Substring(0, A3) & STR2$.Substring(0, A4) & STR1$.Substring(0, A5) & STRP$.Substring(0, AP) & STRI$.Substring(0, AI)
        ElseIf A2 > 0 Then
            STR4$ = "111"
            STR3$ = "222"
            STR2$ = "333"
            STR1$ = "444"
            C_OZ_MASKE_NEU = STR4$.Substring(0, A2) & STR3$.Substring(0, A3) & STR2$.Substring(0, A4) & STR1$.Substring(0, A5) & STRP$.Substring(0, AP) & STRI$.Substring(0, AI)
        ElseIf A3 > 0 Then
            STR3$ = "111"
            STR2$ = "222"
            STR1$ = "333"
            C_OZ_MASKE_NEU = STR3$.Substring(0, A3) & STR2$.Substring(0, A4) & STR1$.Substring(0, A5) & STRP$.Substring(0, AP) & STRI$.Substring(0, AI)
        ElseIf A4 > 0 Then
            STR2$ = "111"
            STR1$ = "222"
            C_OZ_MASKE_NEU = STR2$.Substring(0, A4) & STR1$.Substring(0, A5) & STRP$.Substring(0, AP) & STRI$.Substring(0, AI)
        ElseIf A5 > 0 Then
            STR1$ = "111"
            C_OZ_MASKE_NEU = STR1$.Substring(0, A5) & STRP$.Substring(0, AP) & STRI$.Substring(0, AI)
        Else
            ' With no level width above 0 the mask holds only the position and index runs, e.g. AP
            ' = 4, AI = 2 gives "PPPPII".
            C_OZ_MASKE_NEU = STRP$.Substring(0, AP) & STRI$.Substring(0, AI)
        End If


        'UPDATE [KABPRO].[OZ_Sx_STELLEN]
        If D_OZ_S = 5 Then
            ' The width goes into the OZ_Sx_STELLEN column that matches D_OZ_S, together with the
            ' new mask, keyed by FIRMA and NUMMER = PROJEKT_NR. A failure here stops the command with
            ' a message; the positions stay renamed without the new width and mask being stored.
            D_cmdx.Parameters.Clear()
            Try
                D_cmdx.Connection = cnnPGMKAIBS
                D_cmdx.CommandText = "UPDATE KABPRO SET OZ_S5_STELLEN = ?, OZ_MASKE = ? WHERE FIRMA = ? AND NUMMER = ?"
                ' The width is the character count of the entered number. It is sent as a Char
                ' parameter alongside the new mask, in the placeholder order of the SET list and
                ' then the key.
                D_cmdx.Parameters.Add("OZ_S5_STELLEN", Odbc.OdbcType.Char).Value = tstb_STUFE.TextLength
                D_cmdx.Parameters.Add("OZ_MASKE", Odbc.OdbcType.Char).Value = C_OZ_MASKE_NEU
                D_cmdx.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                D_cmdx.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
                D_cmdx.CommandType = CommandType.Text
                D_cmdx.ExecuteNonQuery()
            Catch ex As Exception
                Call L_STUFE_FEHLER("Fehler beim Speichern der Tabelle 'KABPRO'!", C_OZ_MASKE_NEU)
                Exit Sub
            Finally
                D_cmdx.Dispose()
            End Try
        ElseIf D_OZ_S = 4 Then
            D_cmdx.Parameters.Clear()
            Try
                D_cmdx.Connection = cnnPGMKAIBS
                D_cmdx.CommandText = "UPDATE KABPRO SET OZ_S4_STELLEN = ?, OZ_MASKE = ? WHERE FIRMA = ? AND NUMMER = ?"
                D_cmdx.Parameters.Add("OZ_S4_STELLEN", Odbc.OdbcType.Char).Value = tstb_STUFE.TextLength
                D_cmdx.Parameters.Add("OZ_MASKE", Odbc.OdbcType.Char).Value = C_OZ_MASKE_NEU
                D_cmdx.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                D_cmdx.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
                D_cmdx.CommandType = CommandType.Text
                D_cmdx.ExecuteNonQuery()
            Catch ex As Exception
                Call L_STUFE_FEHLER("Fehler beim Speichern der Tabelle 'KABPRO'!", C_OZ_MASKE_NEU)
                Exit Sub
            Finally
                D_cmdx.Dispose()
            End Try
        ElseIf D_OZ_S = 3 Then
            D_cmdx.Parameters.Clear()
            Try
                D_cmdx.Connection = cnnPGMKAIBS
                D_cmdx.CommandText = "UPDATE KABPRO SET OZ_S3_STELLEN = ?, OZ_MASKE = ? WHERE FIRMA = ? AND NUMMER = ?"
                D_cmdx.Parameters.Add("OZ_S3_STELLEN", Odbc.OdbcType.Char).Value = tstb_STUFE.TextLength
                D_cmdx.Parameters.Add("OZ_MASKE", Odbc.OdbcType.Char).Value = C_OZ_MASKE_NEU
                D_cmdx.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                D_cmdx.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
                D_cmdx.CommandType = CommandType.Text
                D_cmdx.ExecuteNonQuery()
            Catch ex As Exception
                Call L_STUFE_FEHLER("Fehler beim Speichern der Tabelle 'KABPRO'!", C_OZ_MASKE_NEU)
                Exit Sub
            Finally
                D_cmdx.Dispose()
            End Try
        ElseIf D_OZ_S = 2 Then
            D_cmdx.Parameters.Clear()
            Try
                D_cmdx.Connection = cnnPGMKAIBS
                D_cmdx.CommandText = "UPDATE KABPRO SET OZ_S2_STELLEN = ?, OZ_MASKE = ? WHERE FIRMA = ? AND NUMMER = ?"
                D_cmdx.Parameters.Add("OZ_S2_STELLEN", Odbc.OdbcType.Char).Value = tstb_STUFE.TextLength
                D_cmdx.Parameters.Add("OZ_MASKE", Odbc.OdbcType.Char).Value = C_OZ_MASKE_NEU
                D_cmdx.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                D_cmdx.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
                D_cmdx.CommandType = CommandType.Text
                D_cmdx.ExecuteNonQuery()
            Catch ex As Exception
                Call L_STUFE_FEHLER("Fehler beim Speichern der Tabelle 'KABPRO'!", C_OZ_MASKE_NEU)
                Exit Sub
            Finally
                D_cmdx.Dispose()
            End Try
        Else
            ' Level 1 fallback, reached when D_OZ_S is none of 5, 4, 3 or 2. It writes
            ' OZ_S1_STELLEN with the same mask and key as the other branches.
            D_cmdx.Parameters.Clear()
            Try
                D_cmdx.Connection = cnnPGMKAIBS
                D_cmdx.CommandText = "UPDATE KABPRO SET OZ_S1_STELLEN = ?, OZ_MASKE = ? WHERE FIRMA = ? AND NUMMER = ?"
                D_cmdx.Parameters.Add("OZ_S1_STELLEN", Odbc.OdbcType.Char).Value = tstb_STUFE.TextLength
                D_cmdx.Parameters.Add("OZ_MASKE", Odbc.OdbcType.Char).Value = C_OZ_MASKE_NEU
                D_cmdx.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                D_cmdx.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
                D_cmdx.CommandType = CommandType.Text
                D_cmdx.ExecuteNonQuery()
            Catch ex As Exception
                Call L_STUFE_FEHLER("Fehler beim Speichern der Tabelle 'KABPRO'!", C_OZ_MASKE_NEU)
                Exit Sub
            Finally
                D_cmdx.Dispose()
            End Try
        End If

        ' COUNTER now holds the number of marked rows that went through the renaming pass. This
        ' includes rows where a silently ignored table update failed. The new level row was
        ' created with only its number, so it has no description yet.
        ASKText = ""
        PutItemID(ASKText, "T0", "Es wurden insgesamt '" & CStr(COUNTER) & "' Positionen geändert.")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Die neue 'höchste' Stufe '" & tstb_STUFE.Text & "' wurde ohne Bezeichnung neu angelegt.")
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


        'Grid neu lesen
        Call L_OZ_LIST()

    End Sub

    ''' <summary>
    ''' Shows a one-button error dialog with a heading line T0 and a detail line T1. It is used for
    ''' the missing-level check and for failures while creating the KABPOS level row or saving
    ''' KABPRO. DollarStatus is reset before ASK, but callers do not read it afterwards.
    ''' </summary>
    Private Sub L_STUFE_FEHLER(ByVal T0 As String, ByVal T1 As String)
        ASKText = ""
        PutItemID(ASKText, "T0", T0)
        PutItemID(ASKText, "T1", T1)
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
    End Sub

End Class
