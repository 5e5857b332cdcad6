' Renames one outline level of the ordinal numbers (OZ) in the current project and carries the new
' numbers through every table keyed by OZ. The old and new level values come from the ST…_ALT and
' ST…_NEU input fields. They are turned into two lower/upper bound pairs for range queries on
' KABPOS. The new range must be empty and the old range must hold rows. After that the project is
' archived through the ARCHIV dialog. Each old-range row is then split into its levels, given the
' new value at one level, and updated in a fixed sequence of tables with KABPOS last. dtKABPOS,
' COMMAND_STG, the G_ST… parts and the ASKText/DollarStatus dialog state are shared across these
' steps.
Imports System.Data.Odbc
Imports BAR.DP
Imports BAR.TranslationModule
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Partial Friend Class KABUP113
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Tagged Datafields"
#End Region

#Region "Tagged Timer"
#End Region

    ''' <summary>
    ''' Validates the entered old and new level values, archives the project, renames every position
    ''' under the old level, reports the count and refreshes the OZ tree. It returns early, with
    ''' nothing renamed, if the project has level 5 or 4 numbering, the new range is taken, the old
    ''' range is empty, a query fails or no archive directory is available. Once the loop has
    ''' started, a failing update on one of the checked tables also ends the routine, leaving the
    ''' positions handled before it under their new OZ.
    ''' </summary>
    Private Sub L_UM_STUFE_ALT()

        ' Level (3, 2 or 1) whose value is replaced in every found position. The old-side branches
        ' below set it from the deepest old level the user entered.
        Dim POS_AB As Integer = 0

        ' FELD_NEU and FELD_BIS become the lower and upper bound of the new number range checked
        ' for collisions in KABPOS.
        Dim FELD_NEU As String = ""
        Dim FELD_BIS As String = ""
        ' ALT_BIS is the lower bound of the old range, and ALTPOS its upper bound. Inside the loop
        ' ALTPOS is reused to hold each position's current OZ.
        Dim ALT_BIS As String = ""
        Dim ALT_ST1 As String = ""
        Dim NEU_ST1 As String = ""
        Dim ST1_BIS As String = ""

        Dim daINS_POS As OdbcCommand

        ' Archive dialog that is shown modally before any renaming starts.
        Dim FA_AR As ARCHIV
        ' Rebuilt OZ for the position in hand, assembled from its own parts with one level swapped
        ' for the new value.
        Dim NEUPOS As String
        Dim ALTPOS As String = ""
        ' Used as the loop index. After the loop it equals the number of rows processed, which is
        ' the count reported at the end.
        Dim POSANZ As Integer


        '******************  Grundsätzliches zum Umnummerieren der Stufen.

        'Aus den Feldinhalten in der Maske müssen die beiden zu löschenden Ozs gefunden werden und die sich dadurch verändernden Stufeninhalte
        'ausgewertet werden. Die in der Maske angegebene "Neu zu ändernden Stufe" wird später 
        'bei der Auswertung der einzelnen Position zugrunde gelegt.

        'Die Felder werden von rechts nach links assembliert (erst die letzte nicht leere Stufe, dann die vorhergehende, dann die davor ...

        'Welches Feld nun das erste von rechts "mit Inhalt" ist bestimmt sich aus der opt.Stufe => der jeweils höchsten Stufe.

        '************************************************************************

        If ST5_NEU.Value <> "" Then
            Call KAS113_RSHIFT(FELD_BIS, "", ST5_NEU.Value, "zzz", "zzz", "zzz", "zzz", "zzzzzzzz", "zz")    'in FELD_BIS einsetzen

        ElseIf ST4_NEU.Value <> "" Then
            Call KAS113_RSHIFT(FELD_BIS, "", ST5_NEU.Value, ST4_NEU.Value, "zzz", "zzz", "zzz", "zzzzzzzz", "zz")
        ElseIf ST3_NEU.Value <> "" Then
            Call KAS113_RSHIFT(FELD_BIS, "", ST5_NEU.Value, ST4_NEU.Value, ST3_NEU.Value, "zzz", "zzz", "zzzzzzzz", "zz")

        ElseIf ST2_NEU.Value <> "" Then

            'in ALTE Bis wird immer die höchste ALTE EINGEGENE zuerst gesucht  

            If ST1_ALT.Value = "" Then

                ALT_ST1 = ""
                ST1_BIS = "zzz"
            Else
                ALT_ST1 = ST1_ALT.Value
                ST1_BIS = ST1_ALT.Value
            End If

            Call KAS113_RSHIFT(ALT_BIS, "", ST5_ALT.Value, ST4_ALT.Value, ST3_ALT.Value, ST2_ALT.Value, ALT_ST1, "", "")       ' ALTE Stufe 
            Call KAS113_RSHIFT(ALTPOS, "", ST5_ALT.Value, ST4_ALT.Value, ST3_ALT.Value, ST2_ALT.Value, ST1_BIS, "zzzzzzzz", "zz")
            'als Intervalanfnag soll in jedem Fall die höchstmögliche Stufe 1 herangezogen werden.  

            If ST1_NEU.Value = "" Then
                NEU_ST1 = ""
                ST1_BIS = "zzz"

            Else
                NEU_ST1 = ST1_NEU.Value
                ST1_BIS = ST1_NEU.Value
            End If

            Call KAS113_RSHIFT(FELD_NEU, "", ST5_NEU.Value, ST4_NEU.Value, ST3_NEU.Value, ST2_NEU.Value, NEU_ST1, "", "")

            Call KAS113_RSHIFT(FELD_BIS, "", ST5_NEU.Value, ST4_NEU.Value, ST3_NEU.Value, ST2_NEU.Value, ST1_BIS, "zzzzzzzz", "zz")


        Else
            Call KAS113_RSHIFT(FELD_BIS, "", ST5_NEU.Value, ST4_NEU.Value, ST3_NEU.Value, ST2_NEU.Value, ST1_NEU.Value, "zzzzzzzz", "zz")

        End If

        ' A positive G_OZST5 stops the routine with an information dialog before any database
        ' access, so projects with level 5 numbering are never touched.
        If G_OZST5 > 0 Then

            ' The dialog text is built as keyed items: T0–T5 are text lines and B0–B5 are button
            ' captions. BI carries a one-letter code, "I" for these notices and "F" for the error
            ' dialogs below.
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Das Umbenennen von Stufe 5 LV's wird noch nicht unterstützt!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "Wenden Sie sich bitte an die Hotline.")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")

            Call PutItemID(ASKText, "BI", "I")
            ' DollarStatus is reset to 0 before every ASK call. After the call it holds the user's
            ' choice, which the end of this routine reads as 2 for the B1 button.
            DollarStatus = 0
            Call ASK()
            Exit Sub

        End If

        ' Same refusal for level 4 numbering. Only projects whose deepest level is 3 or lower get
        ' past this point.
        If G_OZST4 > 0 Then

            ASKText = ""
            Call PutItemID(ASKText, "T0", "Das Umbenennen von Stufe 4 LV's wird noch nicht unterstützt!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "Wenden Sie sich bitte an die Hotline.")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")

            Call PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            Call ASK()
            Exit Sub

        End If

        ' Level 3 project: both bounds of the new range start from ST3_NEU plus whichever of
        ' ST2_NEU and ST1_NEU were entered. The upper bound fills each missing lower level and the
        ' position part with "z" runs. Example: ST3_NEU "02" with ST2_NEU and ST1_NEU empty gives
        ' FELD_NEU from ("02") alone and FELD_BIS from ("02", "zzz", "zzz", "zzzzzzzz"). The range
        ' then spans every OZ beneath level 3 "02".
        If G_OZST3 > 0 Then

            If ST2_NEU.Value = "" And ST1_NEU.Value = "" Then

                Call KAS113_RSHIFT(FELD_NEU, "", "", "", ST3_NEU.Value, "", "", "", "")
                Call KAS113_RSHIFT(FELD_BIS, "", "", "", ST3_NEU.Value, "zzz", "zzz", "zzzzzzzz", "")

            ElseIf ST1_NEU.Value = "" Then

                Call KAS113_RSHIFT(FELD_NEU, "", "", "", ST3_NEU.Value, ST2_NEU.Value, "", "", "")
                Call KAS113_RSHIFT(FELD_BIS, "", "", "", ST3_NEU.Value, ST2_NEU.Value, "zzz", "zzzzzzzz", "")

            Else

                Call KAS113_RSHIFT(FELD_NEU, "", "", "", ST3_NEU.Value, ST2_NEU.Value, ST1_NEU.Value, "", "")
                Call KAS113_RSHIFT(FELD_BIS, "", "", "", ST3_NEU.Value, ST2_NEU.Value, ST1_NEU.Value, "zzzzzzzz", "")

            End If


            ' Old side: the deepest old level the user filled in decides which level gets
            ' replaced. Example: ST3_ALT "01", ST2_ALT "04" and an empty ST1_ALT give POS_AB 2.
            ' Every position under 01.04 then keeps its level 3 value and receives ST2_NEU as
            ' level 2.
            If ST2_ALT.Value = "" And ST1_ALT.Value = "" Then

                ' Only level 3 was given, so the whole level 3 group is renamed and the range's
                ' upper bound pads levels 2 and 1 and the position.
                POS_AB = 3


                Call KAS113_RSHIFT(ALT_BIS, "", "", "", ST3_ALT.Value, "", "", "", "")
                Call KAS113_RSHIFT(ALTPOS, "", "", "", ST3_ALT.Value, "zzz", "zzz", "zzzzzzzz", "")

            ElseIf ST1_ALT.Value = "" Then
                POS_AB = 2
                Call KAS113_RSHIFT(ALT_BIS, "", "", "", ST3_ALT.Value, ST2_ALT.Value, "", "", "")
                Call KAS113_RSHIFT(ALTPOS, "", "", "", ST3_ALT.Value, ST2_ALT.Value, "zzz", "zzzzzzzz", "")
            Else
                ' All three old levels were given, so only level 1 changes and the upper bound
                ' pads just the position part.
                POS_AB = 1
                Call KAS113_RSHIFT(ALT_BIS, "", "", "", ST3_ALT.Value, ST2_ALT.Value, ST1_ALT.Value, "", "")
                Call KAS113_RSHIFT(ALTPOS, "", "", "", ST3_ALT.Value, ST2_ALT.Value, ST1_ALT.Value, "zzzzzzzz", "")
            End If


        ElseIf G_OZST2 > 0 Then

            ' Level 2 project: the same bound scheme one level lower, with levels 5 to 3 passed
            ' empty.
            If ST1_NEU.Value = "" Then
                Call KAS113_RSHIFT(FELD_NEU, "", "", "", "", ST2_NEU.Value, "", "", "")
                Call KAS113_RSHIFT(FELD_BIS, "", "", "", "", ST2_NEU.Value, "zzz", "zzzzzzzz", "")
            Else
                Call KAS113_RSHIFT(FELD_NEU, "", "", "", "", ST2_NEU.Value, ST1_NEU.Value, "", "")
                Call KAS113_RSHIFT(FELD_BIS, "", "", "", "", ST2_NEU.Value, ST1_NEU.Value, "zzzzzzzz", "")
            End If

            ' An empty ST1_ALT renames the whole level 2 group (POS_AB 2). Otherwise only the
            ' level 1 group inside it is renamed.
            If ST1_ALT.Value = "" Then
                POS_AB = 2
                Call KAS113_RSHIFT(ALT_BIS, "", "", "", "", ST2_ALT.Value, "", "", "")
                Call KAS113_RSHIFT(ALTPOS, "", "", "", "", ST2_ALT.Value, "zzz", "zzzzzzzz", "")
            Else
                POS_AB = 1
                Call KAS113_RSHIFT(ALT_BIS, "", "", "", "", ST2_ALT.Value, ST1_ALT.Value, "", "")
                Call KAS113_RSHIFT(ALTPOS, "", "", "", "", ST2_ALT.Value, ST1_ALT.Value, "zzzzzzzz", "")
            End If

        Else

            ' With no level 2 or 3 numbering only level 1 can change, so POS_AB is fixed at 1 and
            ' the bounds come from ST1_NEU and ST1_ALT alone.
            POS_AB = 1
            Call KAS113_RSHIFT(FELD_NEU, "", "", "", "", "", ST1_NEU.Value, "", "")
            Call KAS113_RSHIFT(FELD_BIS, "", "", "", "", "", ST1_NEU.Value, "zzzzzzzz", "")
            Call KAS113_RSHIFT(ALT_BIS, "", "", "", "", "", ST1_ALT.Value, "", "")
            Call KAS113_RSHIFT(ALTPOS, "", "", "", "", "", ST1_ALT.Value, "zzzzzzzz", "")

        End If
        '****************


        Dim COMMAND_STG As New System.Data.Odbc.OdbcCommand

        ' One command object serves both range queries. Clearing its parameters keeps each query
        ' at exactly the four values its placeholders expect.
        COMMAND_STG.Parameters.Clear()

        'Zuerst die KABPOS für evt. automatisch doppelte Ozst2-Pos. IDe testen  

        Try

            COMMAND_STG.Connection = cnnPGMKAIBS
            ' ODBC binds "?" placeholders by position, not by name, so the two parameters both
            ' named "OZ" are fine. They must be added in the order FIRMA, PROJEKT, lower bound,
            ' upper bound.
            COMMAND_STG.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ?"

            COMMAND_STG.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            COMMAND_STG.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
            COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = FELD_NEU 'NUR DAS NEUE PRÜFEN, DER NUMbEREINTERVALL FÜR DEN VOn-WERT ist NICHT IN KLAMMERN eINGEGEBEN !
            COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = FELD_BIS

            COMMAND_STG.CommandType = CommandType.Text

            daKABPOS.SelectCommand = COMMAND_STG

            dtKABPOS = New DataTable
            ' Loads every KABPOS row of this company and project whose OZ falls between FELD_NEU
            ' and FELD_BIS.
            daKABPOS.Fill(dtKABPOS)

            ' Any row means some of the target numbers are already in use, so the routine stops
            ' here, before archiving and before any update.
            If dtKABPOS.Rows.Count > 0 Then
                ASKText = ""
                Call PutItemID(ASKText, "T0", "Die Stufe '" & FELD_NEU & "' " & "existiert bereits!")
                Call PutItemID(ASKText, "T1", "")
                Call PutItemID(ASKText, "T2", "")
                Call PutItemID(ASKText, "T3", "")
                Call PutItemID(ASKText, "T4", "")
                Call PutItemID(ASKText, "T5", "")
                Call PutItemID(ASKText, "B0", "OK")
                Call PutItemID(ASKText, "B1", "")
                Call PutItemID(ASKText, "B2", "")
                Call PutItemID(ASKText, "B3", "")
                Call PutItemID(ASKText, "B4", "")
                Call PutItemID(ASKText, "B5", "")
                Call PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                Call ASK()
                ' After the message, DollarStatus is left at -1 and the cursor goes back to the
                ' ST1_ALT field for a new entry.
                DollarStatus = -1
                ST1_ALT.Focus()
                Exit Sub 'GL_008_END


            End If

        Catch ex As Exception
            ' A query failure is passed to GL.Fehlermeldung together with the current stack trace,
            ' and the routine returns with nothing changed.
            Dim ST_FEHLER As New System.Diagnostics.StackTrace
            Dim FEHLER_MERKEN As New GL.Fehlermeldung(ST_FEHLER, ex, False, "")
            Exit Sub
        End Try


        COMMAND_STG.Parameters.Clear()

        Try

            COMMAND_STG.Connection = cnnPGMKAIBS
            COMMAND_STG.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ?"

            COMMAND_STG.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            COMMAND_STG.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
            ' The old range runs from ALT_BIS to ALTPOS. These bounds are built by the same
            ' padding scheme as the new range.
            COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = ALT_BIS
            COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = ALTPOS

            COMMAND_STG.CommandType = CommandType.Text

            daKABPOS.SelectCommand = COMMAND_STG

            dtKABPOS = New DataTable
            ' This fill replaces the table from the collision check. Its rows are what the
            ' progress bar counts and the rename loop walks through.
            daKABPOS.Fill(dtKABPOS)

            ' No rows under the old level means there is nothing to rename.
            If dtKABPOS.Rows.Count = 0 Then 'wenn BIS-STufe nicht existiert
                ASKText = ""
                Call PutItemID(ASKText, "T0", "Die Stufe '" & ALT_BIS & "' " & "existiert nicht!")
                Call PutItemID(ASKText, "T1", "")
                Call PutItemID(ASKText, "T2", "")
                Call PutItemID(ASKText, "T3", "")
                Call PutItemID(ASKText, "T4", "")
                Call PutItemID(ASKText, "T5", "")
                Call PutItemID(ASKText, "B0", "OK")
                Call PutItemID(ASKText, "B1", "")
                Call PutItemID(ASKText, "B2", "")
                Call PutItemID(ASKText, "B3", "")
                Call PutItemID(ASKText, "B4", "")
                Call PutItemID(ASKText, "B5", "")
                Call PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                Call ASK()
                DollarStatus = -1
                ST1_ALT.Focus()
                Exit Sub 'GL_008_END

            End If

        Catch ex As Exception
            Dim ST_FEHLER As New System.Diagnostics.StackTrace
            Dim FEHLER_MERKEN As New GL.Fehlermeldung(ST_FEHLER, ex, False, "")
            Exit Sub
        End Try

        ' L_HOLE_AR supplies ARCHIV_Verzeichnis. If it is empty the routine returns before the
        ' archive dialog, with nothing renamed.
        Call L_HOLE_AR()

        If ARCHIV_Verzeichnis = "" Then
            Exit Sub
        End If

        Try

            ' Ensures the directory ends in a backslash, for example "D:\AR" becomes "D:\AR\". It
            ' is then handed to the archive dialog, shown in the final message and opened on
            ' request.
            If ARCHIV_Verzeichnis.Substring(ARCHIV_Verzeichnis.Length - 1, 1) = "\" Then
            Else
                ARCHIV_Verzeichnis = ARCHIV_Verzeichnis & "\"
            End If

        Catch ex As Exception
        End Try

        ' The archive dialog is given the project number, the target directory, mode "A" and all
        ' four checkbox options set on.
        FA_AR = New ARCHIV

        FA_AR.ShowInTaskbar = False

        FA_AR.PRO_NR = PROJEKT_NR
        FA_AR.AR_DAT = ARCHIV_Verzeichnis
        FA_AR.AR_ART = "A"
        FA_AR.CB_KAL = True
        FA_AR.CB_MAS = True
        FA_AR.CB_AUS = True
        FA_AR.CB_ADR = True

        Try

            ' The form is disabled while the modal dialog runs. The Finally block re-enables it on
            ' every path, including the exception exit.
            Me.Enabled = False

            FA_AR.ShowDialog()

            ' Dispose is reached only when ShowDialog returns normally. The rename loop starts
            ' once the dialog has closed.
            FA_AR.Dispose()

        Catch ex As Exception

            Dim ST_FEHLER As New System.Diagnostics.StackTrace
            Dim FEHLER_MERKEN As New GL.Fehlermeldung(ST_FEHLER, ex, False, "")

            Exit Sub
        Finally

            Me.Enabled = True

        End Try


        ' Switches the progress bar on, sized to the number of old-range rows so it gets one step
        ' per position.
        Call L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

        NEUPOS = ""
        ALTPOS = ""
        POSANZ = 0


        ' One pass per position found under the old level. For each pass NEUPOS is computed and
        ' then written to every dependent table.
        For POSANZ = 0 To dtKABPOS.Rows.Count - 1

            ' Advances the progress bar set up by L_PB_ANZ, followed by a 2 ms pause per position.
            UPB.PerformStep()

            System.Threading.Thread.Sleep(2)

            'Altpos bestimmen und Stufen zerlegen -- um die neue Position zu asemblieren 

            ALTPOS = iBSStr(dtKABPOS.Rows(POSANZ)("OZ"))


            ' Splits the stored OZ into its parts G_ST5…G_ST1, G_POS and G_IND, using the G_OZ…
            ' values passed alongside. These parts are rebuilt into NEUPOS below.
            Call KAS113_LSHIFT(ALTPOS, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            'zu ändernde Stufe
            If POS_AB = 5 Then  'die alte ST5 kann geändert werden
                Call KAS113_RSHIFT(NEUPOS, "", ST5_NEU.Value, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND)

            ElseIf POS_AB = 4 Then

                Call KAS113_RSHIFT(NEUPOS, "", G_ST5, ST4_NEU.Value, G_ST3, G_ST2, G_ST1, G_POS, G_IND)

            ElseIf POS_AB = 3 Then

                ' Level 3 takes ST3_NEU, while every other part of the position stays as read.
                ' Example: with ST3_NEU "05", a position under level 3 "01" is reassembled under
                ' "05" with its level 2, level 1, position and index parts unchanged.
                Call KAS113_RSHIFT(NEUPOS, "", G_ST5, G_ST4, ST3_NEU.Value, G_ST2, G_ST1, G_POS, G_IND)

            ElseIf POS_AB = 2 Then

                ' Level 2 takes ST2_NEU, and levels 5 to 3 keep the values read from the position.
                Call KAS113_RSHIFT(NEUPOS, "", G_ST5, G_ST4, G_ST3, ST2_NEU.Value, G_ST1, G_POS, G_IND)
            Else

                ' Level 1 takes ST1_NEU. This is the case for POS_AB 1.
                Call KAS113_RSHIFT(NEUPOS, "", G_ST5, G_ST4, G_ST3, G_ST2, ST1_NEU.Value, G_POS, G_IND)

            End If


            ' A fresh command is created per position and then reused, with its parameters
            ' cleared, for each table update in this pass.
            COMMAND_STG = New System.Data.Odbc.OdbcCommand

            COMMAND_STG.Parameters.Clear()

            Try

                COMMAND_STG.Connection = cnnPGMKAIBS
                ' Every table update has the same shape: the new OZ is set first, then matched on
                ' FIRMA, PROJEKT and the old OZ. The parameters are therefore added in that order
                ' to match the placeholders.
                COMMAND_STG.CommandText = "UPDATE KABTL SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = NEUPOS
                COMMAND_STG.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                COMMAND_STG.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = ALTPOS
                COMMAND_STG.CommandType = CommandType.Text
                COMMAND_STG.ExecuteNonQuery()


            Catch ex As Exception
                ' A KABTL failure shows old and new OZ and ends the routine. Positions handled in
                ' earlier passes keep their new numbers, and this position's KABPOS row still
                ' carries ALTPOS.
                ASKText = ""
                Call PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'KABTL'!")
                Call PutItemID(ASKText, "T1", "")
                Call PutItemID(ASKText, "T2", "Alte Position: " & ALTPOS)
                Call PutItemID(ASKText, "T3", "Neue Position: " & NEUPOS)
                Call PutItemID(ASKText, "T4", "")
                Call PutItemID(ASKText, "T5", "")
                Call PutItemID(ASKText, "B0", "OK")
                Call PutItemID(ASKText, "B1", "")
                Call PutItemID(ASKText, "B2", "")
                Call PutItemID(ASKText, "B3", "")
                Call PutItemID(ASKText, "B4", "")
                Call PutItemID(ASKText, "B5", "")
                Call PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                Call ASK()
                Exit Sub
            Finally

                ' The command is disposed after each table's statement, whether or not it
                ' succeeded.
                If Not (COMMAND_STG Is Nothing) Then COMMAND_STG.Dispose()

            End Try


            ' Clearing the parameters keeps the next UPDATE at exactly the four values its
            ' placeholders expect.
            COMMAND_STG.Parameters.Clear()

            '**********************************************'
            'KABEKT'
            '**********************************************'


            Try

                COMMAND_STG.Connection = cnnPGMKAIBS

                ' KABEKT rows move to the new OZ. A failure here stops the routine like KABTL
                ' does.
                COMMAND_STG.CommandText = "UPDATE KABEKT SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = NEUPOS
                COMMAND_STG.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                COMMAND_STG.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = ALTPOS
                COMMAND_STG.CommandType = CommandType.Text
                COMMAND_STG.ExecuteNonQuery()

            Catch ex As Exception
                ASKText = ""
                Call PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'KABEKT'!")
                Call PutItemID(ASKText, "T1", "")
                Call PutItemID(ASKText, "T2", "Alte Position: " & ALTPOS)
                Call PutItemID(ASKText, "T3", "Neue Position: " & NEUPOS)
                Call PutItemID(ASKText, "T4", "")
                Call PutItemID(ASKText, "T5", "")
                Call PutItemID(ASKText, "B0", "OK")
                Call PutItemID(ASKText, "B1", "")
                Call PutItemID(ASKText, "B2", "")
                Call PutItemID(ASKText, "B3", "")
                Call PutItemID(ASKText, "B4", "")
                Call PutItemID(ASKText, "B5", "")
                Call PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                Call ASK()
                Exit Sub
            Finally

                If Not (COMMAND_STG Is Nothing) Then COMMAND_STG.Dispose()

            End Try

            COMMAND_STG.Parameters.Clear()

            '************************************************'
            'KABMED'


            Try

                COMMAND_STG.Connection = cnnPGMKAIBS

                ' KABMED is handled the same way, and a failure ends the routine with a dialog.
                COMMAND_STG.CommandText = "UPDATE KABMED SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = NEUPOS
                COMMAND_STG.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                COMMAND_STG.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = ALTPOS
                COMMAND_STG.CommandType = CommandType.Text
                COMMAND_STG.ExecuteNonQuery()

            Catch ex As Exception
                ASKText = ""
                Call PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'KABMED'!")
                Call PutItemID(ASKText, "T1", "")
                Call PutItemID(ASKText, "T2", "Alte Position: " & ALTPOS)
                Call PutItemID(ASKText, "T3", "Neue Position: " & NEUPOS)
                Call PutItemID(ASKText, "T4", "")
                Call PutItemID(ASKText, "T5", "")
                Call PutItemID(ASKText, "B0", "OK")
                Call PutItemID(ASKText, "B1", "")
                Call PutItemID(ASKText, "B2", "")
                Call PutItemID(ASKText, "B3", "")
                Call PutItemID(ASKText, "B4", "")
                Call PutItemID(ASKText, "B5", "")
                Call PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                Call ASK()
                Exit Sub
            Finally

                If Not (COMMAND_STG Is Nothing) Then COMMAND_STG.Dispose()

            End Try


            COMMAND_STG.Parameters.Clear()

            '***************************************************'
            'KABKTM"
            '**************************************************'


            Try

                COMMAND_STG.Connection = cnnPGMKAIBS

                ' KABKTM is updated the same way, but an exception here is caught and ignored. The
                ' loop carries on with the next table.
                COMMAND_STG.CommandText = "UPDATE KABKTM SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = NEUPOS
                COMMAND_STG.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                COMMAND_STG.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = ALTPOS
                COMMAND_STG.CommandType = CommandType.Text
                COMMAND_STG.ExecuteNonQuery()

            Catch ex As Exception

            Finally

                If Not (COMMAND_STG Is Nothing) Then COMMAND_STG.Dispose()

            End Try


            COMMAND_STG.Parameters.Clear()

            '*******************************************************'
            'KABAOP'
            '*******************************************************'


            Try

                COMMAND_STG.Connection = cnnPGMKAIBS

                ' KABAOP is also updated without any reaction to failure.
                COMMAND_STG.CommandText = "UPDATE KABAOP SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = NEUPOS
                COMMAND_STG.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                COMMAND_STG.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = ALTPOS
                COMMAND_STG.CommandType = CommandType.Text
                COMMAND_STG.ExecuteNonQuery()


            Catch ex As Exception
            Finally

                If Not (COMMAND_STG Is Nothing) Then COMMAND_STG.Dispose()

            End Try


            COMMAND_STG.Parameters.Clear()

            '**********************************************'
            'KABGOZ'
            '**********************************************'


            Try

                COMMAND_STG.Connection = cnnPGMKAIBS

                ' KABGOZ is one of the tables whose failure ends the routine with a dialog.
                COMMAND_STG.CommandText = "UPDATE KABGOZ SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = NEUPOS
                COMMAND_STG.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                COMMAND_STG.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = ALTPOS
                COMMAND_STG.CommandType = CommandType.Text
                COMMAND_STG.ExecuteNonQuery()

            Catch ex As Exception
                ASKText = ""
                Call PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'KABGOZ'!")
                Call PutItemID(ASKText, "T1", "")
                Call PutItemID(ASKText, "T2", "Alte Position: " & ALTPOS)
                Call PutItemID(ASKText, "T3", "Neue Position: " & NEUPOS)
                Call PutItemID(ASKText, "T4", "")
                Call PutItemID(ASKText, "T5", "")
                Call PutItemID(ASKText, "B0", "OK")
                Call PutItemID(ASKText, "B1", "")
                Call PutItemID(ASKText, "B2", "")
                Call PutItemID(ASKText, "B3", "")
                Call PutItemID(ASKText, "B4", "")
                Call PutItemID(ASKText, "B5", "")
                Call PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                Call ASK()
                Exit Sub
            Finally

                If Not (COMMAND_STG Is Nothing) Then COMMAND_STG.Dispose()

            End Try


            COMMAND_STG.Parameters.Clear()

            '********************************************'
            'KABPOM'
            '********************************************'


            Try

                COMMAND_STG.Connection = cnnPGMKAIBS

                ' KABPOM failures are ignored, like those of KABPOT, KABPOV, KABPOD and KABME4
                ' below.
                COMMAND_STG.CommandText = "UPDATE KABPOM SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = NEUPOS
                COMMAND_STG.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                COMMAND_STG.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = ALTPOS
                COMMAND_STG.CommandType = CommandType.Text
                COMMAND_STG.ExecuteNonQuery()

            Catch ex As Exception
            Finally

                If Not (COMMAND_STG Is Nothing) Then COMMAND_STG.Dispose()

            End Try


            COMMAND_STG.Parameters.Clear()

            '*********************************************'
            'KABPOT'
            '*********************************************'


            Try

                COMMAND_STG.Connection = cnnPGMKAIBS

                ' KABPOT is updated with the same four parameters. An exception is caught and
                ' ignored.
                COMMAND_STG.CommandText = "UPDATE KABPOT SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = NEUPOS
                COMMAND_STG.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                COMMAND_STG.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = ALTPOS
                COMMAND_STG.CommandType = CommandType.Text
                COMMAND_STG.ExecuteNonQuery()


            Catch ex As Exception
            Finally

                If Not (COMMAND_STG Is Nothing) Then COMMAND_STG.Dispose()

            End Try


            COMMAND_STG.Parameters.Clear()

            '***********************************************'
            'KABPON'
            '***********************************************'


            Try

                COMMAND_STG.Connection = cnnPGMKAIBS

                ' KABPON failures, by contrast, show old and new OZ and stop the routine.
                COMMAND_STG.CommandText = "UPDATE KABPON SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = NEUPOS
                COMMAND_STG.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                COMMAND_STG.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = ALTPOS
                COMMAND_STG.CommandType = CommandType.Text
                COMMAND_STG.ExecuteNonQuery()

            Catch ex As Exception
                ASKText = ""
                Call PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'KABPON'!")
                Call PutItemID(ASKText, "T1", "")
                Call PutItemID(ASKText, "T2", "Alte Position: " & ALTPOS)
                Call PutItemID(ASKText, "T3", "Neue Position: " & NEUPOS)
                Call PutItemID(ASKText, "T4", "")
                Call PutItemID(ASKText, "T5", "")
                Call PutItemID(ASKText, "B0", "OK")
                Call PutItemID(ASKText, "B1", "")
                Call PutItemID(ASKText, "B2", "")
                Call PutItemID(ASKText, "B3", "")
                Call PutItemID(ASKText, "B4", "")
                Call PutItemID(ASKText, "B5", "")
                Call PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                Call ASK()
                Exit Sub
            Finally

                If Not (COMMAND_STG Is Nothing) Then COMMAND_STG.Dispose()

            End Try


            COMMAND_STG.Parameters.Clear()

            '*********************************************'
            'KABPOV'
            '********************************************'

            Try

                COMMAND_STG.Connection = cnnPGMKAIBS

                ' KABPOV is updated the same way, with errors ignored.
                COMMAND_STG.CommandText = "UPDATE KABPOV SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = NEUPOS
                COMMAND_STG.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                COMMAND_STG.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = ALTPOS
                COMMAND_STG.CommandType = CommandType.Text
                COMMAND_STG.ExecuteNonQuery()


            Catch ex As Exception
            Finally

                If Not (COMMAND_STG Is Nothing) Then COMMAND_STG.Dispose()

            End Try


            COMMAND_STG.Parameters.Clear()

            '************************************************'
            'KABPOD'
            '************************************************'


            Try

                COMMAND_STG.Connection = cnnPGMKAIBS

                ' KABPOD is updated the same way, with errors ignored.
                COMMAND_STG.CommandText = "UPDATE KABPOD SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = NEUPOS
                COMMAND_STG.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                COMMAND_STG.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = ALTPOS
                COMMAND_STG.CommandType = CommandType.Text
                COMMAND_STG.ExecuteNonQuery()


            Catch ex As Exception
            Finally

                If Not (COMMAND_STG Is Nothing) Then COMMAND_STG.Dispose()

            End Try

            COMMAND_STG.Parameters.Clear()

            '**********************************************'
            'KABME4'
            '*********************************************'

            Try
                COMMAND_STG.Connection = cnnPGMKAIBS

                ' KABME4 is the last of the tables whose errors are ignored.
                COMMAND_STG.CommandText = "UPDATE KABME4 SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = NEUPOS
                COMMAND_STG.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                COMMAND_STG.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = ALTPOS
                COMMAND_STG.CommandType = CommandType.Text
                COMMAND_STG.ExecuteNonQuery()


            Catch ex As Exception
            Finally

                If Not (COMMAND_STG Is Nothing) Then COMMAND_STG.Dispose()

            End Try


            COMMAND_STG.Parameters.Clear()

            '***************************************************'
            'OKABPOS vor KABPOS'
            '***************************************************'

            Try

                COMMAND_STG.Connection = cnnPGMKAIBS

                ' OKABPOS is renamed just before KABPOS. A failure here ends the routine, with
                ' this position's KABPOS row still under its old number.
                COMMAND_STG.CommandText = "UPDATE OKABPOS SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = NEUPOS
                COMMAND_STG.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                COMMAND_STG.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = ALTPOS

                COMMAND_STG.CommandType = CommandType.Text
                COMMAND_STG.ExecuteNonQuery()

            Catch ex As Exception
                ASKText = ""
                Call PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'OKABPOS'!")
                Call PutItemID(ASKText, "T1", "")
                Call PutItemID(ASKText, "T2", "Alte Position: " & ALTPOS)
                Call PutItemID(ASKText, "T3", "Neue Position: " & NEUPOS)
                Call PutItemID(ASKText, "T4", "")
                Call PutItemID(ASKText, "T5", "")
                Call PutItemID(ASKText, "B0", "OK")
                Call PutItemID(ASKText, "B1", "")
                Call PutItemID(ASKText, "B2", "")
                Call PutItemID(ASKText, "B3", "")
                Call PutItemID(ASKText, "B4", "")
                Call PutItemID(ASKText, "B5", "")
                Call PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                Call ASK()

                Exit Sub
            Finally

                If Not (COMMAND_STG Is Nothing) Then COMMAND_STG.Dispose()

            End Try


            COMMAND_STG.Parameters.Clear()
            '**************************************************************************
            'KABPOS
            '**************************************************************************

            Try

                COMMAND_STG.Connection = cnnPGMKAIBS

                ' KABPOS is the table both range queries read, and it is updated last in each
                ' pass. An abort at any earlier checked table therefore leaves that position still
                ' findable under its old OZ.
                COMMAND_STG.CommandText = "UPDATE KABPOS SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = NEUPOS
                COMMAND_STG.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                COMMAND_STG.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
                COMMAND_STG.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = ALTPOS

                COMMAND_STG.CommandType = CommandType.Text
                COMMAND_STG.ExecuteNonQuery()

            Catch ex As Exception
                ASKText = ""
                Call PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'KABPOS'!")
                Call PutItemID(ASKText, "T1", "")
                Call PutItemID(ASKText, "T2", "Alte Position: " & ALTPOS)
                Call PutItemID(ASKText, "T3", "Neue Position: " & NEUPOS)
                Call PutItemID(ASKText, "T4", "")
                Call PutItemID(ASKText, "T5", "")
                Call PutItemID(ASKText, "B0", "OK")
                Call PutItemID(ASKText, "B1", "")
                Call PutItemID(ASKText, "B2", "")
                Call PutItemID(ASKText, "B3", "")
                Call PutItemID(ASKText, "B4", "")
                Call PutItemID(ASKText, "B5", "")
                Call PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                Call ASK()

                Exit Sub

            Finally

                If Not (COMMAND_STG Is Nothing) Then COMMAND_STG.Dispose()

            End Try


        Next

        ' Switches the progress bar off. This is reached only after every position has passed all
        ' updates.
        Call L_PB_ANZ("AUS", 0)


        ASKText = ""
        ' After a completed For loop, POSANZ holds one past the last index, so the count equals
        ' the rows processed. Example: three rows run the loop for 0, 1 and 2, and the message
        ' reports 3.
        Call PutItemID(ASKText, "T0", "Es wurden insgesamt '" & POSANZ & "' Positionen umbenannt.")
        Call PutItemID(ASKText, "T1", "")
        Call PutItemID(ASKText, "T2", "Das Projekt wurde im Verzeichnis:")
        Call PutItemID(ASKText, "T3", ARCHIV_Verzeichnis)
        Call PutItemID(ASKText, "T4", "archiviert.")
        Call PutItemID(ASKText, "T5", "")
        Call PutItemID(ASKText, "B0", "OK")
        Call PutItemID(ASKText, "B1", "Archivverzeichnis öffnen")
        Call PutItemID(ASKText, "B2", "")
        Call PutItemID(ASKText, "B3", "")
        Call PutItemID(ASKText, "B4", "")
        Call PutItemID(ASKText, "B5", "")
        Call PutItemID(ASKText, "BI", "I")

        DollarStatus = 0
        Call ASK()


        ' A result of 2 corresponds to the B1 caption "Archivverzeichnis öffnen". Any other answer
        ' skips straight to the tree refresh.
        If DollarStatus = 2 Then    'Archivverzeichnis öffnen

            Dim process As New System.Diagnostics.Process()
            Try
                ' Starts a process with the archive directory as its file name.
                process.StartInfo.FileName = ARCHIV_Verzeichnis
                process.Start()
            Catch ex As Exception
                Dim ST_FEHLER As New System.Diagnostics.StackTrace
                Dim FEHLER_MERKEN As New GL.Fehlermeldung(ST_FEHLER, ex, False, "")


                ' If opening the directory fails, the error is reported and the routine returns
                ' before the tree refresh and the checkbox reset.
                Exit Sub
            End Try
        End If


        ' Rebuilds the OZ tree so it shows the renamed positions.
        Call L_OZ_TREE()

        ' Clears CB_STUFE after the renaming has finished.
        CB_STUFE.Checked = False


    End Sub

End Class
