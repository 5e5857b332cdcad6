' Removes one numbering level from the position numbers (OZ) of the rows marked in the OZANZ grid,
' after the user confirms and can choose to archive first. The level comes from the first marked
' row with an empty DRST cell. Each marked row's number is then rebuilt by KAS113_LSHIFT and
' KAS113_RSHIFT with that level's slot left blank, and the new number is written to a series of
' project tables. Afterwards the heading is deleted, the project mask in KABPRO is rebuilt, and
' the list is reloaded. Messages and answers pass through the shared ASKText and DollarStatus with
' ASK.
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes
Imports System.Windows.Forms
Imports combit.ListLabel27
Imports GL.GLModule
Imports GL.UFModule
Imports Infragistics.Win.UltraWinGrid

Partial Public Class POSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs in three phases: the first pass over the grid only reads and picks the level (STUFE)
    ''' and its heading number (G_OZ); then come the confirmation and optional archiving; then a
    ''' second pass writes the database. Every early exit before the second pass leaves the database
    ''' untouched. Exits inside the second pass leave the rows and tables already updated as they
    ''' are.
    ''' </summary>
    Private Sub tsm_STWEG_Click(sender As Object, e As System.EventArgs) Handles tsm_STWEG.Click
        Dim TP() As String
        ' TP1 marks that a level has been chosen: it stays "" until a qualifying row is split. In
        ' the seven-field layout TP(5) is the eight-character position field, so it is never ""
        ' and only the first qualifying row sets STUFE and G_OZ.
        Dim TP1 As String = "", STUFE As Integer = 0
        ' WEG counts the marked rows here and is reset and counted again in the rename loop, so
        ' the final message reports the rows actually processed.
        Dim G_OZ As String = "", WEG As Integer = 0
        For Each Row As UltraGridRow In OZANZ.Rows
            If Row.Cells("MARK").Value = True Then
                WEG += 1
                Try
                    ' Rows with a filled DRST cell are counted in WEG but never choose the level.
                    ' Later qualifying rows are skipped once TP1 is set.
                    If iBSStr(Row.Cells("DRST").Value).Trim = "" And TP1 = "" Then
                        ' The number splits on ':' into five three-character level fields, the
                        ' position field and the index field, e.g. "   : 01: 02:   :   :     010:
                        ' " gives TP(0)="   ", TP(1)=" 01", TP(2)=" 02". A value with fewer than
                        ' six fields makes TP(5) throw, which ends in the Catch below.
                        TP = Row.Cells("OZ__").Value.Split(":"c)
                        TP1 = TP(5)
                        ' Field 0 is level 5 and field 4 is level 1, so the first field from the
                        ' left that is not exactly three spaces is the highest filled level. In
                        ' the example above TP(0) is blank and TP(1) is not, so STUFE is 4 and
                        ' G_OZ becomes "   : 01:   :   :   :        :   ".
                        If TP(0) <> "   " Then
                            STUFE = 5
                            ' G_OZ keeps only the chosen level's value and blanks every field
                            ' below it, so it is the heading row that groups the marked positions.
                            ' It is deleted from KABPOS after the rename loop.
                            G_OZ = TP(0) & ":   :   :   :   :        :   "
                        Else
                            If TP(1) <> "   " Then
                                STUFE = 4
                                G_OZ = TP(0) & ":" & TP(1) & ":   :   :   :        :   "
                            Else
                                If TP(2) <> "   " Then
                                    STUFE = 3
                                    G_OZ = TP(0) & ":" & TP(1) & ":" & TP(2) & ":   :   :        :   "
                                Else
                                    If TP(3) <> "   " Then
                                        STUFE = 2
                                        G_OZ = TP(0) & ":" & TP(1) & ":" & TP(2) & ":" & TP(3) & ":   :        :   "
                                    Else
                                        ' At this point fields 0 to 3 are blank. If field 4 is
                                        ' filled, the row's highest level is level 1, which this
                                        ' action refuses to remove.
                                        If TP(4) <> "   " Then
                                            ' Every message in this method follows the same
                                            ' pattern. ASKText is cleared, the T keys get the
                                            ' message lines and the B keys get labels such as
                                            ' "OK", with the unused ones set to "". BI gets a
                                            ' one-letter code, and DollarStatus is set to 0 before
                                            ' ASK is called.
                                            ASKText = ""
                                            PutItemID(ASKText, "T0", "Die Stufe 1 kann nicht entfernt werden!")
                                            PutItemID(ASKText, "T1", "Grund: Die Positionsnummern sind dann -wahrscheinlich- nicht mehr eindeutig!")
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
                                        ' All five level fields of the chosen row are blank, so
                                        ' there is no level that could be removed.
                                        ASKText = ""
                                        PutItemID(ASKText, "T0", "Es gibt keine 'höchste' Stufe!")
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
                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' Any exception while reading or splitting the cell ends the action with this
                    ' message, including a number with fewer than six fields. Nothing has been
                    ' written yet.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "In dieser Ansicht (=Anzeige der Kostenart x) kann keine Stufe entfernt werden!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Tipp: Umschalten auf die normale Anzeige '=Alle Positionen anzeigen'.")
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
                End Try
            End If
        Next
        ' STUFE is still 0 when every marked row had a filled DRST cell. That case ends with the
        ' same message as no marked rows at all.
        If WEG = 0 OrElse STUFE = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Positionen für das Entfernen der 'höchsten' Stufe markiert!")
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
        ' L_HOLE_AR is called before the confirmation is built, and T4 of that confirmation shows
        ' ARCHIV_Verzeichnis.
        L_HOLE_AR()
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll die Stufe '" & STUFE & "'  entfernt werden?")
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
        ' After ASK the code reads DollarStatus. Values above 2 stop the action, 2 archives first,
        ' and any value up to 1 goes straight to the renaming.
        If DollarStatus > 2 Then
            Exit Sub
        End If
        If DollarStatus = 2 Then
            ' An empty archive directory ends the whole action, not only the archiving, so
            ' choosing to archive without a directory means no level is removed.
            If ARCHIV_Verzeichnis = "" Then
                Exit Sub
            End If
            Try
                ' A trailing backslash is appended when the path does not end in one, so the
                ' ARCHIV form gets a directory path ready for file names.
                If ARCHIV_Verzeichnis.Substring(ARCHIV_Verzeichnis.Length - 1, 1) <> "\" Then
                    ARCHIV_Verzeichnis = ARCHIV_Verzeichnis & "\"
                End If
            Catch ex As Exception
            End Try
            ' The ARCHIV form gets the current project, the archive directory, AR_ART "A" and all
            ' four CB flags set to True.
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
                ' The form is disabled while the modal dialog is open. The Finally re-enables it
                ' on every path, including the Exit Sub in the Catch.
                Me.Enabled = False
                FRM_ARCHIV.ShowDialog()
                FRM_ARCHIV.Dispose()
            Catch ex As Exception
                Dim StackTrace As StackTrace = New StackTrace
                ' A failure is passed to GL.Fehlermeldung together with the current stack trace,
                ' and the action stops before any table is touched.
                Dim Fehler = New GL.Fehlermeldung(StackTrace, ex, False, "")
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
                ' This confirmation appears whenever ShowDialog returned without an exception. No
                ' result from the dialog is checked.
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

        ' OZ holds the row's current number and OZ_N its rebuilt number. A single command object,
        ' CMD, is reused for every statement below.
        Dim OZ As String = "", OZ_N As String = ""
        Dim CMD As New Odbc.OdbcCommand
        ' The progress display is started with the count of all grid rows, while UPB steps only
        ' once per marked row. It is closed with "AUS" after the loop.
        L_PB_ANZ("EIN", OZANZ.Rows.Count)
        WEG = 0
        ' This pass handles every marked row, including those with a filled DRST cell that were
        ' ignored when the level was chosen.
        For Each Row As UltraGridRow In OZANZ.Rows
            If Row.Cells("MARK").Value = True Then
                WEG += 1
                UPB.PerformStep()
                System.Threading.Thread.Sleep(2)
                OZ = Row.Cells("OZ__").Value
                ' KAS113_LSHIFT is given the number and the shared G_ variables. The G_ST5 to
                ' G_IND values are then fed into KAS113_RSHIFT, and G_OZST5 to G_OZIND are read as
                ' level widths after the loop.
                KAS113_LSHIFT(OZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                ' The slot of the level being removed is passed as "" and every other slot keeps
                ' its value, so the same level is blanked in each marked row, whether or not it is
                ' that row's highest filled level. With STUFE 4 the example row keeps level 3 "
                ' 02", its position and its index. The second argument is "" in every call.
                If STUFE = 5 Then
                    KAS113_RSHIFT(OZ_N, "", "", G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND)
                ElseIf STUFE = 4 Then
                    KAS113_RSHIFT(OZ_N, "", G_ST5, "", G_ST3, G_ST2, G_ST1, G_POS, G_IND)
                ElseIf STUFE = 3 Then
                    KAS113_RSHIFT(OZ_N, "", G_ST5, G_ST4, "", G_ST2, G_ST1, G_POS, G_IND)
                ElseIf STUFE = 2 Then
                    KAS113_RSHIFT(OZ_N, "", G_ST5, G_ST4, G_ST3, "", G_ST1, G_POS, G_IND)
                Else
                    KAS113_RSHIFT(OZ_N, "", G_ST5, G_ST4, G_ST3, G_ST2, "", G_POS, G_IND)
                End If
                ' Parameters are cleared because CMD is reused. ODBC binds the "?" markers by
                ' position, so the Add order must match the text: the new OZ first, then FIRMA,
                ' PROJEKT and the old OZ. The repeated name "OZ" does not matter.
                CMD.Parameters.Clear()
                Try
                    CMD.Connection = cnnPGMKAIBS
                    ' The UPDATE matches on the old number within the company and project. A table
                    ' with no matching rows is simply left unchanged and raises no error.
                    CMD.CommandText = "UPDATE KABTL SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_N
                    CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ
                    CMD.CommandType = CommandType.Text
                    CMD.ExecuteNonQuery()
                Catch ex As Exception
                    ' A failure on KABTL shows the old and new numbers and stops. Earlier rows
                    ' keep their new numbers in all tables, and this row keeps none, because KABTL
                    ' is the first table.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'KABTL'!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Alte Position: " & OZ)
                    PutItemID(ASKText, "T3", "Neue Position: " & OZ_N)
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
                    If Not CMD Is Nothing Then DirectCast(CMD, IDisposable).Dispose()
                End Try
                CMD.Parameters.Clear()
                Try
                    CMD.Connection = cnnPGMKAIBS
                    ' The same rename is repeated for each table that carries OZ. The order
                    ' matters only for what remains changed when a later table fails.
                    CMD.CommandText = "UPDATE KABEKT SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_N
                    CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ
                    CMD.CommandType = CommandType.Text
                    CMD.ExecuteNonQuery()
                Catch ex As Exception
                    ASKText = ""
                    ' Stopping here leaves this row renamed in KABTL but not in KABEKT or any
                    ' later table.
                    PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'KABEKT'!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Alte Position: " & OZ)
                    PutItemID(ASKText, "T3", "Neue Position: " & OZ_N)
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
                    If Not CMD Is Nothing Then DirectCast(CMD, IDisposable).Dispose()
                End Try
                CMD.Parameters.Clear()
                Try
                    CMD.Connection = cnnPGMKAIBS
                    ' A KABMED failure stops the same way, after KABTL and KABEKT were already
                    ' renamed for this row.
                    CMD.CommandText = "UPDATE KABMED SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_N
                    CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ
                    CMD.CommandType = CommandType.Text
                    CMD.ExecuteNonQuery()
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'KABMED'!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Alte Position: " & OZ)
                    PutItemID(ASKText, "T3", "Neue Position: " & OZ_N)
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
                    If Not CMD Is Nothing Then DirectCast(CMD, IDisposable).Dispose()
                End Try
                CMD.Parameters.Clear()
                Try
                    CMD.Connection = cnnPGMKAIBS
                    ' Unlike KABTL, KABEKT, KABMED, KABGOZ, KABPON, OKABPOS and the KABPOS update,
                    ' errors on this table are swallowed and the loop goes on. The same holds for
                    ' KABAOP, KABPOM, KABPOT, KABPOV, KABPOD and KABME4.
                    CMD.CommandText = "UPDATE KABKTM SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_N
                    CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ
                    CMD.CommandType = CommandType.Text
                    CMD.ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    If Not CMD Is Nothing Then DirectCast(CMD, IDisposable).Dispose()
                End Try
                CMD.Parameters.Clear()
                Try
                    CMD.Connection = cnnPGMKAIBS
                    CMD.CommandText = "UPDATE KABAOP SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_N
                    CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ
                    CMD.CommandType = CommandType.Text
                    CMD.ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    If Not CMD Is Nothing Then DirectCast(CMD, IDisposable).Dispose()
                End Try
                CMD.Parameters.Clear()
                Try
                    CMD.Connection = cnnPGMKAIBS
                    CMD.CommandText = "UPDATE KABGOZ SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_N
                    CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ
                    CMD.CommandType = CommandType.Text
                    CMD.ExecuteNonQuery()
                Catch ex As Exception
                    ASKText = ""
                    ' A KABGOZ failure stops the action, with KABTL through KABAOP already renamed
                    ' for this row.
                    PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'KABGOZ'!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Alte Position: " & OZ)
                    PutItemID(ASKText, "T3", "Neue Position: " & OZ_N)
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
                    If Not CMD Is Nothing Then DirectCast(CMD, IDisposable).Dispose()
                End Try
                CMD.Parameters.Clear()
                Try
                    CMD.Connection = cnnPGMKAIBS
                    CMD.CommandText = "UPDATE KABPOM SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_N
                    CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ
                    CMD.CommandType = CommandType.Text
                    CMD.ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    If Not CMD Is Nothing Then DirectCast(CMD, IDisposable).Dispose()
                End Try
                CMD.Parameters.Clear()
                Try
                    CMD.Connection = cnnPGMKAIBS
                    CMD.CommandText = "UPDATE KABPOT SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_N
                    CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ
                    CMD.CommandType = CommandType.Text
                    CMD.ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    If Not CMD Is Nothing Then DirectCast(CMD, IDisposable).Dispose()
                End Try
                CMD.Parameters.Clear()
                Try
                    CMD.Connection = cnnPGMKAIBS
                    CMD.CommandText = "UPDATE KABPON SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_N
                    CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ
                    CMD.CommandType = CommandType.Text
                    CMD.ExecuteNonQuery()
                Catch ex As Exception
                    ASKText = ""
                    ' A KABPON failure stops the action, with this row already renamed in every
                    ' table before it.
                    PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'KABPON'!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Alte Position: " & OZ)
                    PutItemID(ASKText, "T3", "Neue Position: " & OZ_N)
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
                    If Not CMD Is Nothing Then DirectCast(CMD, IDisposable).Dispose()
                End Try
                CMD.Parameters.Clear()
                Try
                    CMD.Connection = cnnPGMKAIBS
                    CMD.CommandText = "UPDATE KABPOV SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_N
                    CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ
                    CMD.CommandType = CommandType.Text
                    CMD.ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    If Not CMD Is Nothing Then DirectCast(CMD, IDisposable).Dispose()
                End Try
                CMD.Parameters.Clear()
                Try
                    CMD.Connection = cnnPGMKAIBS
                    CMD.CommandText = "UPDATE KABPOD SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_N
                    CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ
                    CMD.CommandType = CommandType.Text
                    CMD.ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    If Not CMD Is Nothing Then DirectCast(CMD, IDisposable).Dispose()
                End Try
                CMD.Parameters.Clear()
                Try
                    CMD.Connection = cnnPGMKAIBS
                    CMD.CommandText = "UPDATE KABME4 SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_N
                    CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ
                    CMD.CommandType = CommandType.Text
                    CMD.ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    If Not CMD Is Nothing Then DirectCast(CMD, IDisposable).Dispose()
                End Try
                CMD.Parameters.Clear()
                Try
                    CMD.Connection = cnnPGMKAIBS
                    ' OKABPOS is the last table before KABPOS, and a failure here also ends the
                    ' whole action.
                    CMD.CommandText = "UPDATE OKABPOS SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_N
                    CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ
                    CMD.CommandType = CommandType.Text
                    CMD.ExecuteNonQuery()
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'OKABPOS'!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Alte Position: " & OZ)
                    PutItemID(ASKText, "T3", "Neue Position: " & OZ_N)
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
                    If Not CMD Is Nothing Then DirectCast(CMD, IDisposable).Dispose()
                End Try
                ' A row whose only filled level is the removed one, the heading itself, maps to
                ' the all-blank number. Its KABPOS row gets no UPDATE. The DELETE here is keyed on
                ' the heading's own number OZ, and the heading G_OZ is deleted after the loop.
                If OZ_N = "   :   :   :   :   :        :   " Then
                    CMD.Parameters.Clear()
                    Try
                        CMD.Connection = cnnPGMKAIBS
                        ' Errors on this delete are ignored and the loop continues with the next
                        ' marked row.
                        CMD.CommandText = "DELETE KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                        CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ
                        CMD.CommandType = CommandType.Text
                        CMD.ExecuteNonQuery()
                    Catch ex As Exception
                    Finally
                        If Not CMD Is Nothing Then DirectCast(CMD, IDisposable).Dispose()
                    End Try
                Else
                    CMD.Parameters.Clear()
                    Try
                        CMD.Connection = cnnPGMKAIBS
                        ' Every other row gets its KABPOS number renamed. This is the only KABPOS
                        ' change for the row, and a failure stops the action like the other tables
                        ' that show a message.
                        CMD.CommandText = "UPDATE KABPOS SET OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                        CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_N
                        CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ
                        CMD.CommandType = CommandType.Text
                        CMD.ExecuteNonQuery()
                    Catch ex As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Fehler beim Umbenennen der Tabelle 'KABPOS'!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "Alte Position: " & OZ)
                        PutItemID(ASKText, "T3", "Neue Position: " & OZ_N)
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
                        If Not CMD Is Nothing Then DirectCast(CMD, IDisposable).Dispose()
                    End Try
                End If
            End If
        Next
        ' The progress display is switched off here, after the loop has run through every row.
        L_PB_ANZ("AUS", 0)
        CMD.Parameters.Clear()
        Try
            CMD.Connection = cnnPGMKAIBS
            ' Deletes only the heading taken from the first qualifying row. If the marked rows
            ' span several headings of the removed level, the other marked headings were deleted
            ' in the loop above. Errors are ignored.
            CMD.CommandText = "DELETE KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = G_OZ
            CMD.CommandType = CommandType.Text
            CMD.ExecuteNonQuery()
        Catch ex As Exception
        Finally
            If Not CMD Is Nothing Then DirectCast(CMD, IDisposable).Dispose()
        End Try
        ' The removed level's width is set to 0 in its shared variable so that the new mask built
        ' below leaves that level out.
        Dim S_NEU As String = ""
        If STUFE = 5 Then
            G_OZST5 = 0
        ElseIf STUFE = 4 Then
            G_OZST4 = 0
        ElseIf STUFE = 3 Then
            G_OZST3 = 0
        ElseIf STUFE = 2 Then
            G_OZST2 = 0
        Else
            G_OZST1 = 0
        End If
        ' Worked example after removing level 5 with S4=2, S3=2, S2=0, S1=3, POS=4 and IND=1: S5
        ' is 0, so the S4 branch gives "11" & "22" & "" & "444" & "PPPP" & "I" = "1122444PPPPI".
        Dim S5 As Integer = G_OZST5
        Dim S4 As Integer = G_OZST4
        Dim S3 As Integer = G_OZST3
        Dim S2 As Integer = G_OZST2
        Dim S1 As Integer = G_OZST1
        Dim POS As Integer = G_OZPOS
        Dim IND As Integer = G_OZIND
        ' Each piece is cut from a fixed string. Level widths must therefore be 0 to 3, POS 0 to 8
        ' and IND 0 to 3, or Substring throws an ArgumentOutOfRangeException that nothing in this
        ' method catches.
        Dim Maske As String = "III"
        Dim PosMaske As String = "PPPPPPPP"
        Dim SS5 As String = ""
        Dim SS4 As String = ""
        Dim SS3 As String = ""
        Dim SS2 As String = ""
        Dim SS1 As String = ""

        ' The highest level with a width above 0 gets the digit "1", and each lower level gets the
        ' next digit. A level with width 0 still uses up its digit, as S2 did with "3" in the
        ' example above.
        If S5 > 0 Then
            SS5 = "111"
            SS4 = "222"
            SS3 = "333"
            SS2 = "444"
            SS1 = "555"
            S_NEU = SS5.Substring(0, S5) & SS4.Substring(0, S4) & SS3.Substring(0, S3) & SS2.Substring(0, S2) & SS1.Substring(0, S1) & PosMaske.Substring(0, POS) & Maske.Substring(0, IND)
        Else
            If S4 > 0 Then
                SS4 = "111"
                SS3 = "222"
                SS2 = "333"
                SS1 = "444"
                S_NEU = SS4.Substring(0, S4) & SS3.Substring(0, S3) & SS2.Substring(0, S2) & SS1.Substring(0, S1) & PosMaske.Substring(0, POS) & Maske.Substring(0, IND)
            Else
                If S3 > 0 Then
                    SS3 = "111"
                    SS2 = "222"
                    SS1 = "333"
                    S_NEU = SS3.Substring(0, S3) & SS2.Substring(0, S2) & SS1.Substring(0, S1) & PosMaske.Substring(0, POS) & Maske.Substring(0, IND)
                Else
                    If S2 > 0 Then
                        SS2 = "111"
                        SS1 = "222"
                        S_NEU = SS2.Substring(0, S2) & SS1.Substring(0, S1) & PosMaske.Substring(0, POS) & Maske.Substring(0, IND)
                    Else
                        If S1 > 0 Then
                            SS1 = "111"
                            S_NEU = SS1.Substring(0, S1) & PosMaske.Substring(0, POS) & Maske.Substring(0, IND)
                        Else
                            ' When no level width is left, the mask holds only the position and
                            ' index characters, e.g. POS=4 and IND=1 give "PPPPI".
                            S_NEU = PosMaske.Substring(0, POS) & Maske.Substring(0, IND)
                        End If
                    End If
                End If
            End If
        End If

        ' The project record in KABPRO gets width 0 for the removed level and the rebuilt mask,
        ' matched by FIRMA and NUMMER = PROJEKT_NR. Errors are ignored in every branch.
        If STUFE = 5 Then
            CMD.Parameters.Clear()
            Try
                CMD.Connection = cnnPGMKAIBS
                CMD.CommandText = "UPDATE KABPRO SET OZ_S5_STELLEN = ?, OZ_MASKE = ? WHERE FIRMA = ? AND NUMMER = ?"
                CMD.Parameters.Add("OZ_S5_STELLEN", Odbc.OdbcType.Char).Value = 0
                CMD.Parameters.Add("OZ_MASKE", Odbc.OdbcType.Char).Value = S_NEU
                CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                CMD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
                CMD.CommandType = CommandType.Text
                CMD.ExecuteNonQuery()
            Catch ex As Exception
            Finally
                If Not CMD Is Nothing Then DirectCast(CMD, IDisposable).Dispose()
            End Try
        ElseIf STUFE = 4 Then
            CMD.Parameters.Clear()
            Try
                CMD.Connection = cnnPGMKAIBS
                CMD.CommandText = "UPDATE KABPRO SET OZ_S4_STELLEN = ?, OZ_MASKE = ? WHERE FIRMA = ? AND NUMMER = ?"
                CMD.Parameters.Add("OZ_S4_STELLEN", Odbc.OdbcType.Char).Value = 0
                CMD.Parameters.Add("OZ_MASKE", Odbc.OdbcType.Char).Value = S_NEU
                CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                CMD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
                CMD.CommandType = CommandType.Text
                CMD.ExecuteNonQuery()
            Catch ex As Exception
            Finally
                If Not CMD Is Nothing Then DirectCast(CMD, IDisposable).Dispose()
            End Try
        ElseIf STUFE = 3 Then
            CMD.Parameters.Clear()
            Try
                CMD.Connection = cnnPGMKAIBS
                CMD.CommandText = "UPDATE KABPRO SET OZ_S3_STELLEN = ?, OZ_MASKE = ? WHERE FIRMA = ? AND NUMMER = ?"
                CMD.Parameters.Add("OZ_S3_STELLEN", Odbc.OdbcType.Char).Value = 0
                CMD.Parameters.Add("OZ_MASKE", Odbc.OdbcType.Char).Value = S_NEU
                CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                CMD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
                CMD.CommandType = CommandType.Text
                CMD.ExecuteNonQuery()
            Catch ex As Exception
            Finally
                If Not CMD Is Nothing Then DirectCast(CMD, IDisposable).Dispose()
            End Try
        ElseIf STUFE = 2 Then
            CMD.Parameters.Clear()
            Try
                CMD.Connection = cnnPGMKAIBS
                CMD.CommandText = "UPDATE KABPRO SET OZ_S2_STELLEN = ?, OZ_MASKE = ? WHERE FIRMA = ? AND NUMMER = ?"
                CMD.Parameters.Add("OZ_S2_STELLEN", Odbc.OdbcType.Char).Value = 0
                CMD.Parameters.Add("OZ_MASKE", Odbc.OdbcType.Char).Value = S_NEU
                CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                CMD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
                CMD.CommandType = CommandType.Text
                CMD.ExecuteNonQuery()
            Catch ex As Exception
            Finally
                If Not CMD Is Nothing Then DirectCast(CMD, IDisposable).Dispose()
            End Try
        Else
            CMD.Parameters.Clear()
            Try
                CMD.Connection = cnnPGMKAIBS
                CMD.CommandText = "UPDATE KABPRO SET OZ_S1_STELLEN = ?, OZ_MASKE = ? WHERE FIRMA = ? AND NUMMER = ?"
                CMD.Parameters.Add("OZ_S1_STELLEN", Odbc.OdbcType.Char).Value = 0
                CMD.Parameters.Add("OZ_MASKE", Odbc.OdbcType.Char).Value = S_NEU
                CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                CMD.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
                CMD.CommandType = CommandType.Text
                CMD.ExecuteNonQuery()
            Catch ex As Exception
            Finally
                If Not CMD Is Nothing Then DirectCast(CMD, IDisposable).Dispose()
            End Try
        End If

        ' WEG now equals the number of marked rows handled by the rename loop, counted before each
        ' row's statements ran.
        ASKText = ""
        PutItemID(ASKText, "T0", "Es wurden insgesamt '" & WEG & "' Positionen geändert.")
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
        ' L_OZ_LIST is called last, so it runs only after all table and KABPRO changes of a
        ' completed run.
        L_OZ_LIST()
    End Sub

End Class
