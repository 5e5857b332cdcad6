' Handles address master data on the form: it looks up a bank record by BLZ, turns search text
' into LIKE patterns, deletes one bank connection, refreshes the status bar counts, validates
' input before saving, and writes remark, classification and postal address rows. The Schreibe
' functions bind the shared transPGM to their adapter commands, so the caller must have begun it,
' and they leave committing to that caller. They stage changes in the in-memory tables first and
' then send them in one adapter Update. LoescheGLBANKVERB instead opens and commits its own
' transaction. Failures are reported through Fehlermeldung or a message box and signalled by
' returning False or Nothing.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid


Partial Public Class GLADRESSEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "BANK/SWITH-Daten lesen"
    ''' <summary>
    ''' Picks one GLBANKDB row for a BLZ. No match returns Nothing and a single match is returned
    ''' directly. With several matches, the row with the given LFDNR wins, else the only row flagged
    ''' KZ_BLZ_EIGEN = '1', else the first row. Example: three rows, none with the LFDNR and two
    ''' flagged as eigen, falls through to the first row. Any error is logged and returns Nothing.
    ''' </summary>
    Private Function LeseGLBANKDB(ByVal ue_BLZ As String, ByVal ue_BLZ_LFDNR As String) As DataRow

        Dim cmdGLBANKDB As OdbcCommand = Nothing
        Dim daGLBANKDB As OdbcDataAdapter = Nothing
        Dim dtGLBANKDB As New DataTable

        Try
            cmdGLBANKDB = New OdbcCommand
            cmdGLBANKDB.Connection = cnnPGMDBIBS
            ' ODBC placeholders are positional, so parameters bind by the order they are added,
            ' not by name.
            cmdGLBANKDB.CommandText = "SELECT * FROM GLBANKDB WHERE BLZ = ?"

            cmdGLBANKDB.CommandType = CommandType.Text

            cmdGLBANKDB.Parameters.Add("BLZ", OdbcType.Char).Value = ue_BLZ

            daGLBANKDB = New OdbcDataAdapter(cmdGLBANKDB)

            daGLBANKDB.Fill(dtGLBANKDB)

            If dtGLBANKDB.Rows.Count = 0 Then
                Return Nothing
            End If

            If dtGLBANKDB.Rows.Count = 1 Then
                Return dtGLBANKDB.Rows(0)
            End If

            ' The filter compares LFDNR as text, and only exactly one hit is accepted; zero or
            ' several hits move on to the next rule.
            dtGLBANKDB.DefaultView.RowFilter = "LFDNR='" & ue_BLZ_LFDNR & "'"

            If dtGLBANKDB.DefaultView.Count = 1 Then
                Return dtGLBANKDB.DefaultView(0).Row
            End If

            ' Setting a new RowFilter replaces the LFDNR filter rather than narrowing it.
            dtGLBANKDB.DefaultView.RowFilter = "KZ_BLZ_EIGEN='1'"

            If dtGLBANKDB.DefaultView.Count = 1 Then
                Return dtGLBANKDB.DefaultView(0).Row
            End If

            ' The query has no ORDER BY, so this is simply the first row in the order the database
            ' delivered.
            Return dtGLBANKDB.Rows(0)

        Catch ex As Exception
            Dim objST As New StackTrace
            Dim objFehlermeldung As New Fehlermeldung(objST, ex, False)

            Return Nothing
        Finally
            ' Runs on the early Returns too; the DataTable is not disposed because the returned
            ' row belongs to it.
            If Not daGLBANKDB Is Nothing Then
                daGLBANKDB.Dispose()
            End If
            If Not cmdGLBANKDB Is Nothing Then
                cmdGLBANKDB.Dispose()
            End If
        End Try

    End Function
#End Region

#Region "LikeWert"
    ''' <summary>
    ''' Converts user search text into a LIKE pattern: * becomes %. If any % is then present, the
    ''' text is used as typed; otherwise it is wrapped for a substring match. Example: "Mei*" gives
    ''' "Mei%", while "Mei" gives "%Mei%".
    ''' </summary>
    Public Function LikeWert(ByVal ue_Wert As String) As String
        ue_Wert = ue_Wert.Replace("*", "%")
        If InStr(ue_Wert, "%") > 0 Then
            Return ue_Wert
        Else
            Return "%" & ue_Wert & "%"

        End If
    End Function
#End Region

#Region "LoescheGLBANKVERB"
    ''' <summary>
    ''' The grid row's DATAROW cell holds its backing GLBANKVERB DataRow. A row without one returns
    ''' False and nothing is touched in the database.
    ''' </summary>
    Private Function LoescheGLBANKVERB(ByRef ue_UDR As UltraGridRow) As Boolean
        Try

            If ue_UDR.Cells("DATAROW").Value Is DBNull.Value Then
                Return False
            End If

            '------------------------------------------------------------
            ' Start Transaction
            '------------------------------------------------------------
            transPGM = cnnPGMDBIBS.BeginTransaction

            ' The delete runs in the same transaction as the change log entry, so both commit or
            ' roll back together.
            daGLBANKVERB.DeleteCommand.Transaction = transPGM

            Dim drGLBANKVERB As DataRow = DirectCast(ue_UDR.Cells("DATAROW").Value, DataRow)
            drGLBANKVERB.Delete()

            ' The change log is written inside the transaction before the delete is sent.
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, MyBase.Name, "GLBANKVERB", drGLBANKVERB, transPGM)

            ' Only rows in Deleted state are passed, so other pending edits in dtGLBANKVERB are
            ' not sent by this call.
            daGLBANKVERB.Update(dtGLBANKVERB.Select("", "", DataViewRowState.Deleted))

            transPGM.Commit()

            Return True

        Catch ex As Exception
            ' Rolling back undoes both the change log entry and the delete.
            transPGM.Rollback()
            Dim objST As New StackTrace
            Dim objFehlermeldung As New Fehlermeldung(objST, ex, False)
            Return False
        End Try
    End Function
#End Region


#Region "MacheStatistik"
    ''' <summary>
    ''' Enables the delete button only when the grid shows rows, counts all GLADRES rows, and writes
    ''' a status text such as "1 Satz von 250 Sätzen angezeigt". The total uses "Sätzen" because it
    ''' follows "von".
    ''' </summary>
    Private Sub MacheStatistik()

        Dim CMD As OdbcCommand = Nothing
        Dim AnzahlGesamt As Integer = 0


        Try

            If ugAnzeige.Rows.Count = 0 Then
                tsbLoeschen.Enabled = False
            Else
                tsbLoeschen.Enabled = True
            End If

            CMD = New OdbcCommand
            CMD.Connection = cnnPGMDBIBS
            CMD.CommandText = "SELECT COUNT(*) FROM GLADRES"
            CMD.CommandType = CommandType.Text
            AnzahlGesamt = iBSInt(CMD.ExecuteScalar)

            Dim strSaetzeGesamt As String = ""
            If AnzahlGesamt = 1 Then
                strSaetzeGesamt = "Satz"
            Else
                strSaetzeGesamt = "Sätzen"
            End If

            Dim strSaetze As String = ""
            If ugAnzeige.Rows.Count = 1 Then
                strSaetze = "Satz"
            Else
                strSaetze = "Sätze"
            End If

            Me.iBS_SetStatusText(ugAnzeige.Rows.Count.ToString & " " & strSaetze & " von " & AnzahlGesamt & " " & strSaetzeGesamt & " angezeigt ")

        Catch ex As Exception
            Dim objST As New StackTrace
            Dim objFehlermeldung As New Fehlermeldung(objST, ex, False)
        Finally
            If Not CMD Is Nothing Then
                CMD.Dispose()
            End If
        End Try

    End Sub
#End Region

#Region "Prüfungen"
    ''' <summary>
    ''' Runs the save checks in order and stops at the first failure, showing a message, focusing
    ''' the control and returning False. It returns True only when all checks pass. It can also fill
    ''' in empty bank connection names as a side effect.
    ''' </summary>
    Private Function Pruefungen() As Boolean

        Dim cmdIstVorhanden As OdbcCommand = Nothing

        Try

            '------------------------------------------------------------
            ' Inland
            '------------------------------------------------------------

            If uosKZ_LAND.Value Is Nothing Then
                MessageBox.Show("Bitte Inland / EU-Land / Ausland eingeben", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)

                utcPGM.Tabs("SONST").Active = True
                utcPGM.ActiveTab.Selected = True
                uosKZ_LAND.Focus()
                Return False
            End If

            '------------------------------------------------------------
            ' ANREDE
            '------------------------------------------------------------

            If iBSStr(ucboANREDE.Text).TrimEnd().Length > 10 Then
                MessageBox.Show("Die Anrede darf nur 10 Stellen lang sein.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ucboANREDE.Focus()
                Return False
            End If

            '------------------------------------------------------------
            ' MC prüfen
            '------------------------------------------------------------
            If (m_EinstAdressenSonstiges.MC_DUPLIKAT = "J" OrElse m_EinstAdressenSonstiges.MC_DUPLIKAT = "A") AndAlso uteMC.Text.Trim <> "" Then

                ' The matchcode check runs only when MC_DUPLIKAT is "J" or "A" and a matchcode was
                ' entered.
                cmdIstVorhanden = New OdbcCommand
                cmdIstVorhanden.Connection = cnnPGMDBIBS
                ' Lowercasing both sides makes the comparison case-insensitive. Excluding the
                ' record's own IDENT stops an edited record from clashing with itself.
                cmdIstVorhanden.CommandText = "SELECT COUNT(*) FROM GLADRES WHERE LOWER(MC) = ? " & _
                                              "  AND IDENT <> ?"
                cmdIstVorhanden.CommandType = CommandType.Text
                cmdIstVorhanden.Parameters.Add("MC", OdbcType.Char).Value = uteMC.Text.Trim.ToLower
                cmdIstVorhanden.Parameters.Add("IDENT", OdbcType.Numeric).Value = iBSLng(uneIDENT.Value)

                If m_EinstAdressenSonstiges.MC_DUPLIKAT = "A" Then
                    ' Appending the condition after the parameters were added is fine, because it
                    ' adds no placeholder. With "A", only rows whose STATUS sorts at or below 'M'
                    ' count as duplicates.
                    cmdIstVorhanden.CommandText += " AND STATUS <= 'M'"
                End If

                If iBSInt(cmdIstVorhanden.ExecuteScalar) > 0 Then
                    MessageBox.Show("Der Matchcode ist bereits vergeben.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    uteMC.Focus()
                    Return False
                End If
            End If

            ' Hidden grid rows are skipped, so they need no name.
            For Each ugRow In ugBANKVERB.Rows
                If ugRow.Hidden Then Continue For
                If ugRow.Cells("BEZ").Value.ToString.Trim = "" Then
                    If iBSStr(ugRow.Cells("T_BLZ").Value).Trim <> "" Then
                        ' An empty name is taken from the T_BLZ text, cut to its first 50
                        ' characters; a 60-character bank name keeps its first 50.
                        ugRow.Cells("BEZ").Value = Mid(iBSStr(ugRow.Cells("T_BLZ").Value).TrimEnd, 1, 50)
                    Else
                        ' With no fallback name, the bank tab is shown, the row is selected and
                        ' the name cell opens in edit mode for the user.
                        utcPGM.Tabs("BANKVERB").Active = True
                        utcPGM.ActiveTab.Selected = True
                        ugRow.Activate()
                        ugRow.Selected = True

                        MessageBox.Show("Bitte eine Bezeichnung eingeben", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ugRow.Cells("BEZ").Activate()
                        ugBANKVERB.PerformAction(UltraGridAction.EnterEditMode)
                        Return False
                    End If
                End If
            Next


            '------------------------------------------------------------
            ' Weiter
            '------------------------------------------------------------

            Return True

        Catch ex As Exception
            Dim objST As New StackTrace
            Dim objFehlermeldung As New Fehlermeldung(objST, ex, False)
            Return False
        Finally
            If Not cmdIstVorhanden Is Nothing Then
                cmdIstVorhanden.Dispose()
            End If
        End Try

    End Function
#End Region


#Region " Datenbehandlung "

#Region "Schreibe GLADBEM"
    ''' <summary>
    ''' Keeps at most one remark row per address. With no row, blank text does nothing and non-blank
    ''' text inserts a row with fixed VERFAHREN, BENUTZER and U_VERSION values. With one row, the
    ''' text is updated if it changed or the row is deleted if the text was cleared. With more than
    ''' one row, it returns True without changes. Text that is only whitespace counts as blank.
    ''' </summary>
    Private Function SchreibeGLADBEM(ByVal ue_IDENT As Long) As Boolean
        Dim drWork As DataRow = Nothing
        Try
            daGLADBEM.DeleteCommand.Transaction = transPGM
            daGLADBEM.InsertCommand.Transaction = transPGM
            daGLADBEM.UpdateCommand.Transaction = transPGM

            If dtGLADBEM.Rows.Count = 0 Then
                If uteBEMERKUNG.Text.Trim <> "" Then
                    drWork = dtGLADBEM.NewRow
                    drWork.Item("IDENT") = ue_IDENT
                    drWork.Item("VERFAHREN") = "**"
                    drWork.Item("BENUTZER") = "GLUSER"
                    drWork.Item("U_VERSION") = "!"
                    drWork.Item("DATEN") = uteBEMERKUNG.Text.TrimEnd()
                    dtGLADBEM.Rows.Add(drWork)
                Else
                    Return True
                End If
            ElseIf dtGLADBEM.Rows.Count = 1 Then
                drWork = dtGLADBEM.Rows(0)
                If uteBEMERKUNG.Text.Trim <> "" Then
                    If iBSStr(drWork.Item("DATEN")) <> uteBEMERKUNG.Text.TrimEnd Then
                        drWork.Item("DATEN") = uteBEMERKUNG.Text.TrimEnd
                    End If
                Else
                    drWork.Delete()
                End If
            Else
                Return True
            End If
        Catch ex As Exception
            Dim objST As New StackTrace
            Dim objFehlermeldung As New Fehlermeldung(objST, ex, False)
            Return False
        End Try

        Try

            ' Sends the staged insert, update or delete through the adapter within transPGM; the
            ' commit is left to the caller.
            daGLADBEM.Update(dtGLADBEM)

            Return True

        Catch ex As System.Data.Odbc.OdbcException
            ' Native error code 1 is shown as "record already exists"; every other ODBC error
            ' shows its own message.
            If ex.Errors(0).NativeError = 1 Then
                MessageBox.Show("Fehler beim Speichern des Satzes [Satz ist bereits vorhanden]", Me.Text, MessageBoxButtons.OK)
                Return False
            Else
                MessageBox.Show("Fehler beim Speichern des Satzes [" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show("Fehler beim Speichern des Satzes[" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
            Return False
        End Try

    End Function
#End Region

#Region "Schreibe GLADKLZW"
    ''' <summary>
    ''' Syncs classification assignments from dtGruppenInhalt, where IN_KLZW marks a wanted
    ''' assignment and DATAROW links an existing GLADKLZW row. Checked without a link inserts a row,
    ''' checked with a link updates ANZAHL only if it differs, and unchecked with a link deletes.
    ''' Unchecked without a link does nothing. The change log is written for the whole table before
    ''' the adapter update.
    ''' </summary>
    Private Function SchreibeGLADKLZW(ByVal ue_IDENT As Long) As Boolean
        Dim drWork As DataRow = Nothing
        Try

            '------------------------------------------------------------
            ' Datenadapter initialisieren
            '------------------------------------------------------------
            daGLADKLZW.DeleteCommand.Transaction = transPGM
            daGLADKLZW.InsertCommand.Transaction = transPGM
            daGLADKLZW.UpdateCommand.Transaction = transPGM

            '------------------------------------------------------------
            ' Alle Gruppen/Inhalteitems lesen
            '------------------------------------------------------------
            For Each drGruppenInhalt As DataRow In dtGruppenInhalt.Rows

                '------------------------------------------------------------
                ' Neu zu schreibende Zuordnung
                '------------------------------------------------------------
                If iBSBool(drGruppenInhalt("IN_KLZW")) = True AndAlso drGruppenInhalt("DATAROW") Is DBNull.Value Then
                    drWork = dtGLADKLZW.NewRow
                    drWork.Item("NR_GLADTEXT") = iBSInt(drGruppenInhalt("GRUPPEN_NR"))
                    drWork.Item("NR_GLADKLW") = iBSInt(drGruppenInhalt("INHALT_NR"))
                    drWork.Item("IDENT") = ue_IDENT
                    drWork.Item("U_VERSION") = "!"
                    drWork.Item("ANZAHL") = iBSInt(drGruppenInhalt("ANZAHL"))
                    dtGLADKLZW.Rows.Add(drWork)
                    '------------------------------------------------------------
                    ' Zu aktualisierende Zuordnung
                    '------------------------------------------------------------
                ElseIf iBSBool(drGruppenInhalt("IN_KLZW")) = True AndAlso Not drGruppenInhalt("DATAROW") Is DBNull.Value Then
                    ' DATAROW is stored as an Object and converted to DataRow here, so changes go
                    ' straight into dtGLADKLZW.
                    drWork = drGruppenInhalt("DATAROW")
                    If iBSInt(drWork.Item("ANZAHL")) = iBSInt(drGruppenInhalt("ANZAHL")) Then
                        'kein Handlungsbedarf
                    Else
                        drWork.Item("ANZAHL") = iBSInt(drGruppenInhalt("ANZAHL"))
                    End If
                    '------------------------------------------------------------
                    ' Zu löschende Zuordnung
                    '------------------------------------------------------------
                ElseIf iBSBool(drGruppenInhalt("IN_KLZW")) = False AndAlso Not drGruppenInhalt("DATAROW") Is DBNull.Value Then
                    drWork = drGruppenInhalt("DATAROW")
                    drWork.Delete()
                End If
            Next

        Catch ex As Exception
            Dim objST As New StackTrace
            Dim objFehlermeldung As New Fehlermeldung(objST, ex, False)
            Return False
        End Try

        '------------------------------------------------------------
        ' Zuordnung verarbeiten
        '------------------------------------------------------------
        Try
            '------------------------------------------------------------
            ' GLTABCHANGE schreiben
            '------------------------------------------------------------
            VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, iBSVariable.GLDLLVar.Benutzer, MyBase.Name, "GLADKLZW", dtGLADKLZW, transPGM)
            ' Runs after the log is written, so dtGLADKLZW still holds its pending changes when
            ' passed to SchreibeGLTABCHANGE.
            daGLADKLZW.Update(dtGLADKLZW)
            Return True

        Catch ex As System.Data.Odbc.OdbcException
            If ex.Errors(0).NativeError = 1 Then
                MessageBox.Show("Fehler beim Speichern des Satzes [Satz ist bereits vorhanden]", Me.Text, MessageBoxButtons.OK)
                Return False
            Else
                MessageBox.Show("Fehler beim Speichern des Satzes [" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show("Fehler beim Speichern des Satzes[" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
            Return False
        End Try

    End Function
#End Region

#Region "Schreibe GLADPOST"
    ''' <summary>
    ''' Rewrites the postal address completely. All existing lines are marked deleted and one new
    ''' row per text line is added with ZL numbered from 1. Because rows are never modified, only
    ''' the delete and insert commands join the transaction.
    ''' </summary>
    Private Function SchreibeGLADPOST(ByVal ue_IDENT As Long) As Boolean

        Dim drWork As DataRow
        Try

            '------------------------------------------------------------
            ' Datenadapter initialisieren
            '------------------------------------------------------------
            daGLADPOST.DeleteCommand.Transaction = transPGM
            daGLADPOST.InsertCommand.Transaction = transPGM


            '------------------------------------------------------------
            ' Tabelle leeren
            '------------------------------------------------------------
            For x As Integer = dtGLADPOST.Rows.Count - 1 To 0 Step -1
                dtGLADPOST.Rows(x).Delete()
            Next

            ' CRLF is reduced to CR so the split yields one element per line. TrimEnd drops
            ' trailing blank lines first.
            Dim strPostAnschrift As String = utePostAnschrift.Text.TrimEnd.Replace(vbCrLf, vbCr)
            Dim lstString() As String = strPostAnschrift.Split(vbCr.ToCharArray)

            For x As Integer = 0 To lstString.Length - 1
                ' After TrimEnd, the last element can only be blank when the whole text is empty,
                ' so empty text writes no rows. Blank lines in the middle are kept: "A", "" and
                ' "B" become ZL 1, 2 and 3.
                If x = lstString.Length - 1 AndAlso lstString(x).Trim = "" Then Continue For
                drWork = dtGLADPOST.NewRow
                drWork.Item("FIRMA") = 0
                drWork.Item("VERFAHREN") = "**"
                drWork.Item("BENUTZER") = "GLUSER"
                drWork.Item("IDENT") = ue_IDENT
                drWork.Item("ZL") = x + 1
                drWork.Item("TEXT") = lstString(x).TrimEnd
                dtGLADPOST.Rows.Add(drWork)
            Next

        Catch ex As Exception
            Dim objST As New StackTrace
            Dim objFehlermeldung As New Fehlermeldung(objST, ex, False)
            Return False
        End Try

        Try

            ' Sends the deletes and inserts in one Update within transPGM; an error here leaves
            ' the caller's transaction open for it to roll back.
            daGLADPOST.Update(dtGLADPOST)

            Return True

        Catch ex As System.Data.Odbc.OdbcException
            If ex.Errors(0).NativeError = 1 Then
                MessageBox.Show("Fehler beim Speichern des Satzes [Satz ist bereits vorhanden]", Me.Text, MessageBoxButtons.OK)
                Return False
            Else
                MessageBox.Show("Fehler beim Speichern des Satzes [" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show("Fehler beim Speichern des Satzes[" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
            Return False
        End Try

    End Function
#End Region
#End Region
End Class
