' Loads, checks and saves one GLME row with FIRMA 0 through the data adapter daGLME and the table
' dtGLME. It keeps the edit controls, their enabled state and two dependent grids in step with the
' loaded ART value. LeseGLME fills dtGLME and the controls, then calls Einstellen_ART to set which
' fields are editable; for ART "G" it also fills the synonym grid from dtAlleME and the udgMEZO
' grid from dtGLMEZO. Pruefungen checks the controls, and SchreibeGLME writes either the row left
' in dtGLME or a new one inside transPGM, together with a change-log entry. MacheStatistik updates
' the status line with shown and total row counts, and the DB2 helpers copy a DataRow field into
' an editor, turning empty values into Nothing.
Imports CYLARIA.ENTW.iBS
Imports telleRioWinControls2

Partial Public Class GLME
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Returns True once the controls reflect the query result, including when no row matches and
    ''' every field is blanked. It returns False only when an exception is reported through
    ''' Fehlermeldung. The row left in dtGLME is what SchreibeGLME later edits in Edit mode.
    ''' </summary>
    Private Function LeseGLME(ByVal ue_ME As String) As Boolean
        Dim cmdDB As System.Data.Odbc.OdbcCommand = Nothing
        Dim dr As DataRow = Nothing
        Try
            ' Cleared first so Fill leaves only this query's rows and Rows(0) below is the current
            ' record, not a stale one.
            dtGLME.Rows.Clear()

            cmdDB = New System.Data.Odbc.OdbcCommand
            cmdDB.Connection = cnnPGMDBIBS

            cmdDB.CommandText = "SELECT * FROM GLME WHERE FIRMA = 0 AND ME = ? "
            cmdDB.CommandType = CommandType.Text
            ' The value is bound to the ? placeholder by position, as ODBC parameters are
            ' positional.
            cmdDB.Parameters.Add("ME", Odbc.OdbcType.Char).Value = ue_ME

            daGLME.SelectCommand = cmdDB
            daGLME.Fill(dtGLME)


            ' The previous KeineEvents value is kept and restored after filling, so a caller that
            ' already set it keeps its setting.
            Dim alteEvent As Boolean
            alteEvent = KeineEvents
            KeineEvents = True

            If dtGLME.Rows.Count > 0 Then
                dr = dtGLME.Rows(0)
                uteME.Value = iBSStr(dr.Item("ME")).TrimEnd
                ' Zero, negative or NULL stored values are shown as an empty editor rather than 0;
                ' SchreibeGLME maps an empty or non-positive value back to NULL, so the pair
                ' round-trips.
                If iBSInt(dr.Item("KZ_ME")) > 0 Then
                    uneKZ_ME.Value = iBSInt(dr.Item("KZ_ME"))
                Else
                    uneKZ_ME.Value = DBNull.Value
                End If
                uteTEXT.Value = iBSStr(dr.Item("TEXT")).TrimEnd
                uosArt.Value = iBSStr(dr.Item("ART")).TrimEnd
                uteGRUND_ME.Value = iBSStr(dr.Item("GRUND_ME")).TrimEnd
                ucboGRUND_ME_Text.Value = iBSStr(dr.Item("GRUND_ME"))

                ucboKATEGORIE.Value = iBSStr(dr.Item("KATEGORIE")).TrimEnd

                ' Runs after the fields are filled, so for ART "G" it blanks the GRUND_ME controls
                ' just loaded, and for "S" it blanks KATEGORIE.
                Einstellen_ART()

                If iBSBool(dr.Item("KALK_ME")) Then
                    uchkKALK_ME.Checked = True
                Else
                    uchkKALK_ME.Checked = False
                End If
                If iBSInt(dr.Item("KALK_NK")) > 0 Then
                    uneKALK_NK.Value = iBSInt(dr.Item("KALK_NK"))
                Else
                    uneKALK_NK.Value = DBNull.Value
                End If
                If iBSInt(dr.Item("KALK_AE")) > 0 Then
                    uneKALK_AE.Value = iBSInt(dr.Item("KALK_AE"))
                Else
                    uneKALK_AE.Value = DBNull.Value
                End If
                ' Both grids are unbound first so a record of another ART does not keep the
                ' previous record's lists.
                udgSynonym.DataSource = Nothing
                udgMEZO.DataSource = Nothing
                ' Only ART "G" records get their synonym and MEZO lists filled, and only then is
                ' ubtnZuordnen enabled.
                If iBSStr(uosArt.Value) = "G" Then
                    fuelle_udgSYNONYME(iBSStr(dr.Item("ME")))
                    fuelle_udgMEZO(iBSStr(dr.Item("ME")))
                    ubtnZuordnen.Enabled = True
                Else
                    udgMEZO.DataSource = Nothing

                    ubtnZuordnen.Enabled = False
                End If
            Else
                ' No matching row: every field is blanked and ubtnZuordnen disabled, but True is
                ' still returned.
                uteME.Value = System.DBNull.Value
                uneKZ_ME.Value = DBNull.Value
                uteTEXT.Value = System.DBNull.Value
                uosArt.Value = System.DBNull.Value
                uteGRUND_ME.Value = System.DBNull.Value
                ucboKATEGORIE.Value = System.DBNull.Value
                uchkKALK_ME.Checked = False
                uneKALK_NK.Value = DBNull.Value
                uneKALK_AE.Value = DBNull.Value
                ubtnZuordnen.Enabled = False
            End If
            KeineEvents = alteEvent
            ' ART is unlocked by default and locked only when a "G" record has MEZO rows in the
            ' grid, so a record with such rows cannot change its ART.
            uosArt.Enabled = True
            If udgMEZO.Rows.Count > 0 Then
                If iBSStr(uosArt.Value) = "G" Then
                    uosArt.Enabled = False
                End If
            End If

            ' KATEGORIE follows the same rule and is re-enabled here even where Einstellen_ART
            ' disabled it for ART "S" or "L".
            ucboKATEGORIE.Enabled = True
            If udgMEZO.Rows.Count > 0 Then
                If iBSStr(uosArt.Value) = "G" Then
                    ucboKATEGORIE.Enabled = False
                End If
            End If
            Return True
        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return False
        Finally
            ' Only the command is disposed, on every path; the shared connection cnnPGMDBIBS is
            ' left as it is.
            If cmdDB IsNot Nothing Then
                cmdDB.Dispose()
            End If
        End Try
    End Function


    ''' <summary>
    ''' Reloads dtGLMEZO through LeseGLMEZO on each call, then shows in udgMEZO the rows where the
    ''' given value appears as either QUELL_ME or ZIEL_ME, sorted by QUELL_ME.
    ''' </summary>
    Private Sub fuelle_udgMEZO(ByVal ue_ME As String)
        Try
            Call LeseGLMEZO()
            Dim DTV As DataView
            DTV = New DataView(dtGLMEZO)
            DTV.Sort = "QUELL_ME "
            ' Single quotes are doubled inside the RowFilter literal, so O'K becomes 'O''K' and
            ' the filter expression stays valid.
            DTV.RowFilter = " QUELL_ME = '" & Replace(ue_ME, "'", "''") & "' OR  ZIEL_ME = '" & Replace(ue_ME, "'", "''") & "'"
            udgMEZO.DataSource = Nothing
            udgMEZO.DataSource = DTV
        Catch ex As Exception
            Dim neuerFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Lists every dtAlleME row whose GRUND_ME equals the given value, sorted by ME; dtAlleME is
    ''' used as already loaded and is not refreshed here.
    ''' </summary>
    Private Sub fuelle_udgSYNONYME(ByVal ue_ME As String)
        Try

            Dim DTV As DataView
            DTV = New DataView(dtAlleME)
            DTV.Sort = "ME"
            DTV.RowFilter = " GRUND_ME = '" & Replace(ue_ME, "'", "''") & "'"
            udgSynonym.DataSource = DTV

        Catch ex As Exception
            Dim neuerFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Sets which fields can be edited for the current ART: "G" enables KATEGORIE and clears the
    ''' GRUND_ME fields, "S" enables GRUND_ME and clears KATEGORIE, and "L" or empty clears and
    ''' disables both. Any other value leaves the controls unchanged.
    ''' </summary>
    Private Sub Einstellen_ART()
        Try
            Select Case iBSStr(uosArt.Value)
                Case "G"
                    ucboKATEGORIE.Enabled = True
                    uteGRUND_ME.Enabled = False
                    uteGRUND_ME.Value = DBNull.Value
                    ucboGRUND_ME_Text.Enabled = False
                    ucboGRUND_ME_Text.Value = DBNull.Value
                Case "S"
                    uteGRUND_ME.Enabled = True
                    ucboGRUND_ME_Text.Enabled = True
                    ucboKATEGORIE.Enabled = False
                    ucboKATEGORIE.Value = DBNull.Value
                Case "L", ""
                    ucboKATEGORIE.Enabled = False
                    ucboKATEGORIE.Value = DBNull.Value
                    uteGRUND_ME.Enabled = False
                    uteGRUND_ME.Value = DBNull.Value
                    ucboGRUND_ME_Text.Enabled = False
                    ucboGRUND_ME_Text.Value = DBNull.Value
            End Select
        Catch ex As Exception
            Dim neuerFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Turns search text into an SQL LIKE pattern: each * becomes %, and text without a wildcard is
    ''' wrapped to match anywhere. For example "kg" gives "%kg%", "k*" gives "k%", and an empty
    ''' string gives "%%".
    ''' </summary>
    Public Function LikeWert(ByVal ue_Wert As String) As String
        ue_Wert = ue_Wert.Replace("*", "%")
        If InStr(ue_Wert, "%") > 0 Then
            Return ue_Wert
        Else
            Return "%" & ue_Wert & "%"
        End If
    End Function


    ''' <summary>
    ''' Enables the delete button only when the grid has rows. It then writes a status text
    ''' comparing the shown rows with the count of all GLME rows, which is taken without any FIRMA
    ''' condition.
    ''' </summary>
    Private Sub MacheStatistik()
        Dim cmdDB As System.Data.Odbc.OdbcCommand = Nothing
        Dim SWert As Integer = 0

        Try
            If udgAnzeige.Rows.Count = 0 Then
                tsbLoeschen.Enabled = False
            Else
                tsbLoeschen.Enabled = True
            End If

            cmdDB = New System.Data.Odbc.OdbcCommand
            cmdDB.Connection = cnnPGMDBIBS

            cmdDB.CommandText = "SELECT COUNT(*) FROM GLME"
            cmdDB.CommandType = CommandType.Text

            Dim Wert As Integer = iBSInt(cmdDB.ExecuteScalar())
            Dim einWort As String = ""
            ' Singular and plural are chosen separately for each count: 3 shown of a total of 1
            ' reads "3 Sätze von 1 Satz angezeigt", and a total of 5 gives "von 5 Sätzen".
            If Wert = 1 Then
                einWort = "Satz"
            Else
                einWort = "Sätzen"
            End If
            Dim einSWort As String = ""
            If udgAnzeige.Rows.Count = 1 Then
                einSWort = "Satz"
            Else
                einSWort = "Sätze"
            End If

            iBS_SetStatusText(udgAnzeige.Rows.Count.ToString & " " & einSWort & " von " & Wert & " " & einWort & " angezeigt ")

        Catch ex As Exception
            Dim neuerFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If cmdDB IsNot Nothing Then
                cmdDB.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks the inputs in a fixed order and stops at the first failure, showing a message and
    ''' focusing that control. KATEGORIE is required only for ART "G" and a GRUND_ME choice only for
    ''' ART "S".
    ''' </summary>
    Private Function Pruefungen() As Boolean
        Try
            If uteME.Text.Trim = "" Then
                MessageBox.Show("Bitte Mengeneinheit eingeben.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                uteME.Focus()
                Return False
            End If
            If uteTEXT.Text.Trim = "" Then
                MessageBox.Show("Bitte Text eingeben.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                uteTEXT.Focus()
                Return False
            End If
            If iBSStr(uosArt.Value) = "" Then
                MessageBox.Show("Bitte Art / Zuordnung eingeben.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                uosArt.Focus()
                Return False
            End If
            If iBSStr(uosArt.Value) = "G" Then
                If ucboKATEGORIE.Value Is Nothing OrElse IsDBNull(ucboKATEGORIE.Value) Then
                    MessageBox.Show("Bitte Kategorie auswählen.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ucboKATEGORIE.Focus()
                    Return False
                End If

            End If

            If iBSStr(uosArt.Value) = "S" Then
                ' Validation reads ucboGRUND_ME_Text, while SchreibeGLME stores uteGRUND_ME;
                ' LeseGLME fills both from GRUND_ME.
                If iBSStr(ucboGRUND_ME_Text.Value) = "" Then
                    MessageBox.Show("Bitte Grund - ME (Synonym für ...) auswählen.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ucboGRUND_ME_Text.Focus()
                    Return False
                End If

            End If
            Return True
        Catch ex As Exception
            Dim neuerFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the form's values into dtGLME and pushes the table through daGLME within transPGM;
    ''' the transaction is neither committed nor rolled back here. Neu builds a fresh row with key
    ''' and creation stamps, Edit reuses the row at dtGLME.Rows(0), and any other mode returns False
    ''' without writing.
    ''' </summary>
    Private Function SchreibeGLME(ByVal ue_ME As String) As Boolean
        Try
            Dim dr As DataRow = Nothing

            If iBSVariante = iBSForm.iBSEnumVariante.Neu Then
                daGLME.InsertCommand.Transaction = transPGM

                ' Rows.Clear removes rows without marking them deleted, so Update inserts only the
                ' new row and deletes nothing.
                dtGLME.Rows.Clear()

                dr = dtGLME.NewRow
                ' The key passed in is also written back to the ME editor.
                uteME.Value = ue_ME
                dr.Item("FIRMA") = 0
                dr.Item("ME") = ue_ME
                dr.Item("DAT_ANL") = ZeitMarke()
                dr.Item("USER_ANL") = GLDLLVar.Benutzer
                dr.Item("DAT_AEND") = ZeitMarke()
                dr.Item("USER_AEND") = GLDLLVar.Benutzer
                dtGLME.Rows.Add(dr)
            ElseIf iBSVariante = iBSForm.iBSEnumVariante.Edit Then
                daGLME.UpdateCommand.Transaction = transPGM

                ' Requires that LeseGLME left the record here; on an empty table this throws, and
                ' the outer handler reports it and returns False.
                dr = dtGLME.Rows(0)
                dr.Item("DAT_AEND") = ZeitMarke()
                dr.Item("USER_AEND") = GLDLLVar.Benutzer
            Else
                Return False
            End If

            ' Non-positive or empty inputs are stored as NULL, so KZ_ME 0 becomes NULL, matching
            ' how LeseGLME shows NULL and 0 as empty.
            If iBSInt(uneKZ_ME.Value) > 0 Then
                dr.Item("KZ_ME") = iBSInt(uneKZ_ME.Value)
            Else
                dr.Item("KZ_ME") = DBNull.Value
            End If
            dr.Item("TEXT") = iBSStr(uteTEXT.Value).TrimEnd

            dr.Item("ART") = iBSStr(uosArt.Value).TrimEnd
            dr.Item("GRUND_ME") = iBSStr(uteGRUND_ME.Value).TrimEnd
            ' KATEGORIE is stored as an integer; a result of 0 or less from iBSInt is stored as
            ' NULL.
            If iBSInt(ucboKATEGORIE.Value) > 0 Then
                dr.Item("KATEGORIE") = iBSInt(ucboKATEGORIE.Value)
            Else
                dr.Item("KATEGORIE") = DBNull.Value
            End If

            If uchkKALK_ME.Checked Then
                dr.Item("KALK_ME") = iBSDBBool(True)
            Else
                dr.Item("KALK_ME") = iBSDBBool(False)
            End If
            If iBSInt(uneKALK_NK.Value) > 0 Then
                dr.Item("KALK_NK") = iBSInt(uneKALK_NK.Value)
            Else
                dr.Item("KALK_NK") = DBNull.Value
            End If
            If iBSInt(uneKALK_AE.Value) > 0 Then
                dr.Item("KALK_AE") = iBSInt(uneKALK_AE.Value)
            Else
                dr.Item("KALK_AE") = DBNull.Value
            End If


            Dim bLief As Boolean = True
            Try
                ' The change-log entry gets the same row and transaction before the update, so
                ' both writes belong to transPGM.
                Call SchreibeGLTABCHANGE(0, GLDLLVar.Benutzer, Me.Name, "GLME", dr, transPGM)
                daGLME.Update(dtGLME)
                Return True
            Catch odbEx As System.Data.Odbc.OdbcException
                ' Native error 1 on the first ODBC error is reported as an existing record, and
                ' any other ODBC error shows its message; the method returns False in both cases.
                If odbEx.Errors(0).NativeError = 1 Then
                    MessageBox.Show("Fehler beim Speichern des Satzes [Satz ist bereits vorhanden]", Me.Text, MessageBoxButtons.OK)
                Else
                    MessageBox.Show("Fehler beim Speichern des Satzes [" & odbEx.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
                End If
                Return False
            Catch ex As Exception
                MessageBox.Show("Fehler beim Speichern des Satzes[" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
                Return False
            End Try
        Catch ex As Exception
            Dim neuerFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return False
        End Try
    End Function

    Private Sub TasteF2()
    End Sub

    'DB2UCBO
    'ue_dr -> Zeile aus der DB
    'ue_FeldName -> Name des Datenbankfeldes
    'ue_UCBO -> Name des uComboFelds
    '_______________________________________________________________________________________________________________________
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo)
        '_____________________________________________________________________________________________________________________________________

        If ue_dr(ue_FeldName).ToString <> "" Then
            ' DBNull.ToString gives an empty string, so a NULL field sets the combo to Nothing;
            ' unlike the numeric helpers, a zero is kept as 0.
            ue_UCBO.Value = CType(ue_dr(ue_FeldName), Int32)
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

    'DB2UDTP
    'ue_dr -> Zeile aus der DB
    'ue_FeldName -> Name des Datenbankfeldes
    'ue_UDT -> Name des uDateTimeFelds
    '_______________________________________________________________________________________________________________________
    Private Sub DB2UDTPDate(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UDTP As iBSuDateTimeEditor)
        '_____________________________________________________________________________________________________________________________________

        If ue_dr(ue_FeldName).ToString <> "" Then
            ' A NULL field clears the editor; otherwise the value must convert with CDate, and a
            ' failed conversion throws to the caller because nothing here catches it.
            ue_UDTP.Value = CDate(ue_dr(ue_FeldName))
        Else
            ue_UDTP.Value = Nothing
        End If

    End Sub

    'DB2UNE
    'ue_dr -> Zeile aus der DB
    'ue_FeldName -> Name des Datenbankfeldes
    'ue_UNE -> Name des uNumericFelds
    '_______________________________________________________________________________________________________________________
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        '____________________________________________________________

        If ue_dr(ue_FeldName).ToString <> "" Then
            ' A stored 0 clears the editor just like NULL, so both look the same: 0.0 gives
            ' Nothing and 2.5 gives 2.5.
            If CType(ue_dr(ue_FeldName), Double) <> 0 Then
                ue_UNE.Value = CType(ue_dr(ue_FeldName), Double)

            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    'DB2UNE
    'ue_dr -> Zeile aus der DB
    'ue_FeldName -> Name des Datenbankfeldes
    'ue_UNE -> Name des uNumericFelds
    '_______________________________________________________________________________________________________________________
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        '________________________________________________________________________________________________________

        If ue_dr(ue_FeldName).ToString <> "" Then
            ' Same rule with Integer conversion; a value outside the Integer range makes CType
            ' throw an overflow.
            If CType(ue_dr(ue_FeldName), Integer) <> 0 Then
                ue_UNE.Value = CType(ue_dr(ue_FeldName), Integer)
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    'DB2UNE
    'ue_dr -> Zeile aus der DB
    'ue_FeldName -> Name des Datenbankfeldes
    'ue_UNE -> Name des uNumericFelds
    '_______________________________________________________________________________________________________________________
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        '________________________________________________________________________________________________________

        If ue_dr(ue_FeldName).ToString <> "" Then
            ' Int64 form of the same rule: NULL and 0 both clear the editor.
            If CType(ue_dr(ue_FeldName), Int64) <> 0 Then
                ue_UNE.Value = CType(ue_dr(ue_FeldName), Int64)

            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

End Class
