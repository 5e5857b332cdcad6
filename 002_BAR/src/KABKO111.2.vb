' Copies a calculation project to a new project number within the same firm. L_KOPIEREN first
' looks up the target number in KABPRO and, if it already exists, asks whether to copy into it
' anyway. For a new target it copies the project master through L_KABPRO and then the other
' project-level tables. Unless AnzahlPositionen is zero, it then runs L_KABMEK and, for each
' ticked row of the OZANZ grid, sets PosVon and PosBis and calls the position-level copy routines.
' Finally it stores the target as the user's current project in KAUSER and closes the form.
Imports CYLARIA.ENTW
Imports System.Data.Odbc
Imports System.Linq
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports GL

Partial Friend Class KABKO111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '*********************************************************************
    '*********************************************************************
    '
    '
    '
    '*********************************************************************
    '*    KABKO111*                                                      *
    '*       Kopieren eines KALKULATIONSPROJEKTES                        *
    '*                                                                   *
    '*                                                                   *
    '*                                                                   *
    '*********************************************************************

    Private Sub L_KOPIEREN()
        ' Reset on every run, because this flag alone decides below whether the project-level
        ' tables are copied or an existing target is reused.
        Ziel_Vorhanden = False

        iBS_SetStatusText("Kopieren aktiv...")
        ' Repaints so the status text is visible before the blocking database work starts.
        Refresh()
        '
        ASKText = ""
        '
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        '
        '********************************************************
        'KABPRO prüfen
        '********************************************************
        Try
            ' Queries the target number, not the source, to find out whether a project with that
            ' number already exists for the firm.
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_ZIEL.Value
            cmd.CommandType = CommandType.Text
            '
            daKABPRO.SelectCommand = cmd
            ' Fill appends to any rows already in the table, so clearing first makes Rows.Count
            ' below reflect only this query.
            dtKABPRO.Clear()
            daKABPRO.Fill(dtKABPRO)
            '
            If dtKABPRO.Rows.Count > 0 Then
                '
                ASKText = ""
                ' The dialog is described by tagged items in ASKText: texts T0 to T5, buttons B0
                ' to B5 and BI. The answer is read back from DollarStatus after ASK, which is why
                ' it is set to 0 before each call.
                PutItemID(ASKText, "T0", "Das Projekt '" & H_ZIEL.Value & "' existiert bereits!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "[Wenn Sie 'Kopieren' wählen, so werden 'eventuell' vorhandene Positionen im Zielprojekt überschrieben,")
                PutItemID(ASKText, "T3", "das Zielprojekt selbst bleibt erhalten.]")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                '
                PutItemID(ASKText, "B0", "Abbrechen")
                PutItemID(ASKText, "B1", "Kopieren")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                '
                PutItemID(ASKText, "BI", "?")
                '
                DollarStatus = 0
                ASK()
                '
                If DollarStatus = 2 Then
                    ' Only status 2, which goes with the second button "Kopieren", continues. Any
                    ' other value, including an unchanged 0, returns focus to the target field and
                    ' stops before anything is written.
                    Ziel_Vorhanden = True
                Else
                    H_ZIEL.Focus()
                    Exit Sub
                End If
                '
            End If
            '
        Catch ex As Exception
        Finally
            ' Any error in the existence check is swallowed, and the copy then proceeds as if the
            ' target were new.
            If Not cmd Is Nothing Then : cmd.Dispose() : End If
        End Try

        '
        '
        '----------------------------------------------------------------
        'neuen Projektstamm einfügen + alle anderen Tabellen
        '----------------------------------------------------------------
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        '
        'PB auf MAX
        L_PB_ANZ("EIN", AnzahlPositionen)
        '
        If Ziel_Vorhanden = False Then
            '
            L_KABPRO()
            ' These project-level tables are copied only for a new target. An existing target
            ' keeps its own master row and these tables.
            L_KABKOA()
            L_KABPOA()
            L_KABPRA()
            L_KABPRN()
            L_KABPRZ()
            L_KABKTR()
            L_KABULV_BG()
            L_KABULV_ML()
            '
        End If
        '
        If AnzahlPositionen = 0 Then
            '
            '
            iBS_SetStatusText("Ende Kopieren")
            ' With no positions to copy, the run ends here after the project-level copy. L_KABMEK,
            ' the position loop and the KAUSER update are all skipped.
            Refresh()
            '
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden nur die Projektdaten kopiert.")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            '
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            '
            PutItemID(ASKText, "BI", "I")
            '
            DollarStatus = 0
            ASK()
            ' The form closes once the dialog returns, whatever the answer.
            Me.Close()
            '
            Exit Sub
            '
        End If

        '------------------------------------------
        'Mengenermittlung muss immer kopiert werden
        '------------------------------------------
        L_KABMEK()
        '


        '
        KopierenAktiv = True
        ' Reset before the loop, and the closing dialog reports whatever value it holds after the
        ' loop.
        AnzahlPositionen = 0
        ' Each row is activated, selected and repainted so the user can follow the progress. Only
        ' rows with MARK ticked are copied, and their MARK is cleared before copying.
        For Each ROW As UltraGridRow In OZANZ.Rows
            ROW.Activated = True
            ROW.Selected = True
            Refresh()
            '
            'Mark geklickt
            If ROW.Cells("MARK").Value = True Then
                '
                UPB.PerformStep()
                '
                ROW.Cells("MARK").Value = False
                ' Both variables get the same OZ__ value, so together they cover only this row's
                ' position.
                PosVon = ROW.Cells("OZ__").Value
                PosBis = ROW.Cells("OZ__").Value
                '
                'OK fragen?? 
                '------------
                System.Windows.Forms.Application.DoEvents()



                'NEIN
                If KopierenAktiv = False Then
                    ' The DoEvents call above lets pending UI events run, so a handler that clears
                    ' KopierenAktiv interrupts the loop here, before the current row's tables are
                    ' copied.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Kopiervorgang wird durch den Benutzer abgebrochen?")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    '
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "Nicht abbrechen")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    '
                    PutItemID(ASKText, "BI", "I")
                    '
                    DollarStatus = 0
                    ASK()
                    '
                    If DollarStatus = 1 Then
                        ' Status 1, the "OK" button, ends the copy. Positions already copied stay
                        ' in the target, rows further down keep their MARK, and the closing
                        ' dialog, the KAUSER update and Close are all skipped.
                        F7.Text = "F7: Ende"
                        KopierenAktiv = False
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                        Exit Sub
                    Else
                        ' Any other answer resumes, and setting the flag back lets a later
                        ' interruption be detected again.
                        KopierenAktiv = True
                    End If
                    '
                End If


                '
                'neue OA einfügen + alle anderen Tabellen (KABPOS - KABBIE + Textstämme)
                '---------------------------------------------------------------
                L_KABPOS(ROW.Cells("LVME").Value)
                '
                'alle OZ's einfügen / OK's nur wenn Lagerposition
                '------------------------------------------------
                L_OKABPOS()
                '
                'alle Zusatzpositionstabellen kopieren
                '-------------------------------------
                L_KABPON()
                L_KABPOT()
                L_KABPOV()
                '
                'alle Position LOEV + EK-Belastungen
                '-----------------------------------
                L_KABTL()
                ' These run once per ticked row, after L_KABPOS and L_OKABPOS, while PosVon and
                ' PosBis still hold this row's OZ__.
                L_KABEKT()
                L_KABMED()
                L_KABME4()
                L_KABMET()
                L_KABKTM()
                L_KABAUS()
                L_KABGOZ()
                L_KABBIE()

                '
            End If
            '

            ROW.Activated = False
            ' Every row, ticked or not, is deactivated and deselected again before the next one.
            ROW.Selected = False
            '
        Next ROW
        '
        '
    
        KopierenAktiv = False
        '
        'Projekt beim Anmelden anzeigen
        '-----------------------------------------------------------------
        Try
            '
            PROJEKT_AKT = H_ZIEL.Value
            PROJEKT_NR = H_ZIEL.Value
            '
            dtKAUSER.Rows(0)("FIRMA") = AppVar.FIRMA
            ' The user's entry in KAUSER is the first row of dtKAUSER. If the table is empty or
            ' the update fails, the error is swallowed and only PROJEKT_AKT and PROJEKT_NR change.
            dtKAUSER.Rows(0)("PROJEKT") = H_ZIEL.Value
            '
            daKAUSER.Update(dtKAUSER)
            '
        Catch ex As Exception
        Finally
        End Try
        '

        Cursor.Current = System.Windows.Forms.Cursors.AppStarting
        iBS_SetStatusText("Ende Kopieren")
        Refresh()
        '
        ASKText = ""
        ' The count is concatenated into the text, so a value of 3 reads "Es wurden '3' Positionen
        ' kopiert."
        PutItemID(ASKText, "T0", "Es wurden '" & AnzahlPositionen & "' Positionen kopiert.")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        '
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        '
        PutItemID(ASKText, "BI", "I")
        '
        DollarStatus = 0
        ASK()
        Me.Close()
        '
    End Sub

    ''' <summary>
    ''' Copies the KABPRO master row of PROJEKT_REF to a new row under the target number, within the
    ''' same firm. L_KOPIEREN calls it only when Ziel_Vorhanden is False.
    ''' </summary>
    Public Sub L_KABPRO()
        '
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        '
        '********************************************************
        'KABPRO lesen
        '********************************************************
        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_REF
            cmd.CommandType = CommandType.Text
            '
            daKABPRO.SelectCommand = cmd
            dtKABPRO.Clear()
            ' A new table replaces the one used for the existence check, so its columns come from
            ' this result set and no rows from the target query remain.
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)
            '
        Catch ex As Exception
            ' A read failure is reported and ends the method with no project row created.
            ' L_KOPIEREN still goes on to copy the other tables afterwards.
            Dim st As New StackTrace
            Dim F As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try
        '
        'Memory Insert
        '--------------
        Dim dtrow As DataRow = dtKABPRO.Rows(0)
        ' Copies every column of the first source row by name. The fields set below then override
        ' parts of that copy.
        Dim dtNewrow As DataRow = dtKABPRO.NewRow()
        For Each dataColumn As DataColumn In dtKABPRO.Columns
            dtNewrow(dataColumn.ColumnName) = dtrow(dataColumn.ColumnName)
        Next dataColumn
        '
        Try
            ' Replaces the key and audit fields: the target number, a fresh creation stamp and
            ' user, an empty change user, LOESCHSPERRE "F" and UPROVON set to the source. For
            ' example, copying project A to B leaves B with UPROVON = A.
            dtNewrow("NUMMER") = H_ZIEL.Value
            dtNewrow("DAT_ANL") = ZeitMarke()
            dtNewrow("USER_ANL") = AppVar.BENUTZER
            dtNewrow("USER_AEN") = ""
            dtNewrow("LOESCHSPERRE") = "F"
            dtNewrow("UPROVON") = PROJEKT_REF
            '
            dtKABPRO.Rows.Add(dtNewrow)
            '
            'INSERT-TEST
            '-----------
            Try
                ' Only the new row is in the Added state, so Update sends a single insert. The
                ' loaded source row is Unchanged and is not written back.
                daKABPRO.Update(dtKABPRO)
            Catch ex As Exception
                ' An insert failure is reported through Fehlermeldung and returns here without the
                ' dialog below. That dialog covers failures while setting the overridden fields.
                Dim st As New StackTrace
                Dim F As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            End Try
            '
        Catch ex As Exception
            '
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Speichern des Zielprojektes [KABPRO]!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            '
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            '
            PutItemID(ASKText, "BI", "F")
            '
            DollarStatus = 0
            ASK()
            '
        Finally
            If Not cmd Is Nothing Then : cmd.Dispose() : End If
        End Try
        '
    End Sub
End Class
