' Copies the values from the form's editors into single-row DataTables and writes them to the
' database through ODBC data adapters, all under the form-level transaction transPGM. Each
' Schreibe function works in the mode set in iBSVariante: Hinzufuegen empties its table and builds
' a new row with a freshly fetched LFDNR, Aendern edits the row already loaded at index 0, and any
' other mode returns False. After the fields and audit columns are filled, the row is passed to
' VerwalteGLTABCHANGE and then the adapter's Update runs; any failure yields False so the caller
' can roll back. SpeichernSB validates, opens the transaction, calls SchreibeGLBESCHEINIGUNG,
' commits or rolls back, then mirrors the saved row into dtHIBESCHEINIGUNG, reactivates the grid
' row and returns the form to level 1.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS

Partial Public Class GLSUBVERW
    Inherits iBSForm

#Region "DB-Tabellen"

#End Region

#Region "Freistellung"

    ''' <summary>
    ''' Fills the single GLBESCHEINIGUNG row from the SB editors and saves it through
    ''' daGLBESCHEINIGUNG inside transPGM, so the caller must have started transPGM first. It
    ''' returns True only if the change log and the adapter update both succeed. Errors while
    ''' filling the row go to Fehlermeldung, and database errors are shown in a message box; in both
    ''' cases False is returned and nothing is committed here.
    ''' </summary>
    Private Function SchreibeGLBESCHEINIGUNG(ByVal ue_LFDNR As Integer) As Boolean
        Dim drGLBESCHEINIGUNG As DataRow = Nothing
        Dim SatzOK As Boolean
        Dim NextLFDNR As Integer

        Try

            ' Adding and changing differ only in how the row is obtained and which adapter command
            ' gets the transaction; everything from ART onward is shared.
            If iBSVariante = iBSEnumVariante.Hinzufuegen Then
                ' A result of 0 is the signal that no next number could be found, so saving stops
                ' before any row is built.
                NextLFDNR = NextSB_LFDNR()
                If NextLFDNR = 0 Then
                    ' Fehlermeldung, dass die höchste lfd.Nr. nicht ermittelt werden kann.
                    MessageBox.Show("Die höchste lfd.Nr. kann nicht ermittelt werden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                '------------------------------------------------------------------------------------------------------------
                ' Anhand der Primär()schlüssel die Transaction zuweisen
                '------------------------------------------------------------------------------------------------------------
                daGLBESCHEINIGUNG.InsertCommand.Transaction = transPGM

                ' Clearing first keeps the table at exactly one row, so Rows(0) in SpeichernSB and
                ' the single Update call both refer to the new record.
                dtGLBESCHEINIGUNG.Rows.Clear()

                drGLBESCHEINIGUNG = dtGLBESCHEINIGUNG.NewRow

                drGLBESCHEINIGUNG.Item("IDENT") = AktIDENT
                ' The new number is pushed back into the editor because SpeichernSB later uses
                ' uneSB_LFDNR to find the grid row and to reload the record.
                uneSB_LFDNR.Value = NextLFDNR
                drGLBESCHEINIGUNG.Item("LFDNR") = NextLFDNR

                dtGLBESCHEINIGUNG.Rows.Add(drGLBESCHEINIGUNG)

            ElseIf iBSVariante = iBSEnumVariante.Aendern Then
                ' In change mode the record must already sit in row 0 from an earlier read; the
                ' row is edited in place so Update issues the UPDATE command.
                daGLBESCHEINIGUNG.UpdateCommand.Transaction = transPGM
                drGLBESCHEINIGUNG = dtGLBESCHEINIGUNG.Rows(0)
            Else
                Return False
            End If

            ' From here both modes write the same columns, so a value changed in an editor always
            ' overwrites the stored one.
            drGLBESCHEINIGUNG.Item("ART") = ucboSB_ART.Value.ToString

            ' An empty date editor has Value Nothing and is stored as DBNull, so the column
            ' becomes NULL instead of a default date; the same pattern repeats for every optional
            ' date below.
            If udteSB_GUELTIG_VON.Value IsNot Nothing Then
                drGLBESCHEINIGUNG.Item("GUELTIG_VON") = udteSB_GUELTIG_VON.DateTime
            Else
                drGLBESCHEINIGUNG.Item("GUELTIG_VON") = DBNull.Value
            End If

            If udteSB_GUELTIG_BIS.Value IsNot Nothing Then
                drGLBESCHEINIGUNG.Item("GUELTIG_BIS") = udteSB_GUELTIG_BIS.DateTime
            Else
                drGLBESCHEINIGUNG.Item("GUELTIG_BIS") = DBNull.Value
            End If

            ' The archive ident is taken from the editor only for this customer code; for everyone
            ' else the row keeps what it already had, which the check further down may then fill.
            If gLDLLVar.KundenKuerzel = "MUSTERKUNDE_A" Then
                drGLBESCHEINIGUNG.Item("IDENT_ARCHIV") = uteSB_IDENT_ARCHIV.Text.TrimEnd
            End If

            drGLBESCHEINIGUNG.Item("KTEXT") = uteSB_KTEXT.Text.TrimEnd
            ' iBSDbl turns the numeric editor's Value into a Double for the amount column.
            drGLBESCHEINIGUNG.Item("BETRAG1") = iBSDbl(uneSB_BETRAG1.Value)

            If udteSB_DAT_WIEDERVORLAGE.Value IsNot Nothing Then
                drGLBESCHEINIGUNG.Item("DAT_WIEDERVORLAGE") = udteSB_DAT_WIEDERVORLAGE.DateTime
            Else
                drGLBESCHEINIGUNG.Item("DAT_WIEDERVORLAGE") = DBNull.Value
            End If
            drGLBESCHEINIGUNG.Item("BEANTRAGT_VON") = uteSB_BEANTRAGT_VON.Text.TrimEnd

            If udteSB_BEANTRAGT_AM.Value IsNot Nothing Then
                drGLBESCHEINIGUNG.Item("BEANTRAGT_AM") = udteSB_BEANTRAGT_AM.DateTime
            Else
                drGLBESCHEINIGUNG.Item("BEANTRAGT_AM") = DBNull.Value
            End If

            If udteSB_ERHALTEN_AM.Value IsNot Nothing Then
                drGLBESCHEINIGUNG.Item("ERHALTEN_AM") = udteSB_ERHALTEN_AM.DateTime
            Else
                drGLBESCHEINIGUNG.Item("ERHALTEN_AM") = DBNull.Value
            End If
            drGLBESCHEINIGUNG.Item("LTEXT") = uteSB_LTEXT.Text.TrimEnd


            ' ToString on DBNull gives an empty string, so a new row, or any row whose archive
            ' ident was left blank, gets a generated one with the prefix "IBS-SB".
            If drGLBESCHEINIGUNG.Item("IDENT_ARCHIV").ToString() = "" Then
                drGLBESCHEINIGUNG.Item("IDENT_ARCHIV") = PGM_SDSModule.NeueIDENT_ARCHIV("IBS-SB")
            End If

            ' On insert the creating user and time are set together with the change fields; on
            ' change only USER_AEND and DAT_AEND move, so the creation stamp is preserved.
            If iBSVariante = iBSEnumVariante.Hinzufuegen Then
                drGLBESCHEINIGUNG.Item("USER_ANL") = gLDLLVar.Benutzer
                drGLBESCHEINIGUNG.Item("USER_AEND") = gLDLLVar.Benutzer
                drGLBESCHEINIGUNG.Item("DAT_ANL") = ZeitMarke()
                drGLBESCHEINIGUNG.Item("DAT_AEND") = ZeitMarke()
            ElseIf iBSVariante = iBSEnumVariante.Aendern Then
                drGLBESCHEINIGUNG.Item("USER_AEND") = gLDLLVar.Benutzer
                drGLBESCHEINIGUNG.Item("DAT_AEND") = ZeitMarke()
            End If
        Catch ex As Exception
            '-------------------------------------------------------------------------------------
            ' Fehler werden ausgegeben.
            '-------------------------------------------------------------------------------------
            Dim objST As New StackTrace
            Dim objFehler As Fehlermeldung

            ' The stack trace captured here is handed to Fehlermeldung together with the
            ' exception, which handles reporting; the function then reports failure to the caller.
            objFehler = New Fehlermeldung(objST, ex, False, "")

            Return False
        End Try

        SatzOK = True

        Try
            ' The change-log entry is written with the same transPGM before the data row is sent,
            ' so a rollback by the caller discards both together.
            Call VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, gLDLLVar.Benutzer, Me.Name, "GLBESCHEINIGUNG", drGLBESCHEINIGUNG, transPGM)

            ' Update picks the command from the row state: a row added via Rows.Add goes through
            ' InsertCommand, an edited row 0 through UpdateCommand.
            daGLBESCHEINIGUNG.Update(dtGLBESCHEINIGUNG)
            Return True

        Catch SQLEx As System.Data.Odbc.OdbcException
            ' A native error code of 1 on the first ODBC error is reported as a record that
            ' already exists; every other ODBC error shows the driver's message.
            If SQLEx.Errors(0).NativeError = 1 Then
                MessageBox.Show("Fehler beim Speichern des Satzes [Satz ist bereits vorhanden]", Me.Text, MessageBoxButtons.OK)
                Return False
            End If

            MessageBox.Show("Fehler beim Speichern des Satzes [" & SQLEx.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
            Return False

        Catch ex As Exception
            MessageBox.Show("Fehler beim Speichern des Satzes[" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Works like SchreibeGLBESCHEINIGUNG, but for an exemption row in GLFREISTELLUNG filled from
    ''' the FS editors, with ART taken from the option set.
    ''' </summary>
    Private Function SchreibeGLFREISTELLUNG(ByVal ue_LFDNR As Integer) As Boolean
        Dim drGLFREISTELLUNG As DataRow = Nothing
        Dim SatzOK As Boolean
        Dim NextLFDNR As Integer

        Try

            If iBSVariante = iBSEnumVariante.Hinzufuegen Then
                ' The number comes from the same function SchreibeGLFREISTELLUNG_UST1TG uses, so
                ' both kinds of exemption rows draw their LFDNR from one source.
                NextLFDNR = NextFS_UST1TG_LFDNR()
                If NextLFDNR = 0 Then
                    ' Fehlermeldung, dass die höchste lfd.Nr. nicht ermittelt werden kann.
                    MessageBox.Show("Die höchste lfd.Nr. kann nicht ermittelt werden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                '------------------------------------------------------------------------------------------------------------
                ' Anhand der Primär()schlüssel die Transaction zuweisen
                '------------------------------------------------------------------------------------------------------------
                daGLFREISTELLUNG.InsertCommand.Transaction = transPGM

                dtGLFREISTELLUNG.Rows.Clear()

                drGLFREISTELLUNG = dtGLFREISTELLUNG.NewRow

                drGLFREISTELLUNG.Item("IDENT") = AktIDENT
                ' The editor is updated with the new number so the form shows the key of the row
                ' just created.
                uneFS_LFDNR.Value = NextLFDNR
                drGLFREISTELLUNG.Item("LFDNR") = NextLFDNR

                dtGLFREISTELLUNG.Rows.Add(drGLFREISTELLUNG)

            ElseIf iBSVariante = iBSEnumVariante.Aendern Then
                daGLFREISTELLUNG.UpdateCommand.Transaction = transPGM
                drGLFREISTELLUNG = dtGLFREISTELLUNG.Rows(0)
            Else
                Return False
            End If

            drGLFREISTELLUNG.Item("ART") = uosFS_ART.Value.ToString
            ' Unlike the SB dates, these two are written straight from the editors' DateTime
            ' without a check for an empty Value.
            drGLFREISTELLUNG.Item("GUELTIG_VON") = udteFS_GUELTIG_VON.DateTime
            drGLFREISTELLUNG.Item("GUELTIG_BIS") = udteFS_GUELTIG_BIS.DateTime

            ' As with the certificate, the archive ident editor is used only for this customer
            ' code.
            If gLDLLVar.KundenKuerzel = "MUSTERKUNDE_A" Then
                drGLFREISTELLUNG.Item("IDENT_ARCHIV") = uteFS_IDENT_ARCHIV.Text.TrimEnd
            End If

            ' Only a positive number counts as entered; 0 or an empty editor, which iBSInt returns
            ' as 0 here, is stored as NULL.
            If iBSInt(uneFS_FIN_NR.Value) > 0 Then
                drGLFREISTELLUNG.Item("FIN_NR") = iBSInt(uneFS_FIN_NR.Value)
            Else
                drGLFREISTELLUNG.Item("FIN_NR") = DBNull.Value
            End If
            ' Combo values are stored as integers through iBSInt, so the combos are expected to
            ' hold numeric keys.
            drGLFREISTELLUNG.Item("BUNDESLAND") = iBSInt(ucboFS_BUNDESLAND.Value)
            drGLFREISTELLUNG.Item("STEUER_NR") = uteFS_STEUER_NR.Text.TrimEnd
            drGLFREISTELLUNG.Item("SICHERHEITS_NR") = uteFS_SICHERHEITS_NR.Text.TrimEnd
            drGLFREISTELLUNG.Item("FIRMA") = iBSInt(ucboFS_FIRMA.Value)
            drGLFREISTELLUNG.Item("FREIBETRAG") = iBSInt(ucboFS_FREIBETRAG.Value)

            ' Rows still without an archive ident get a generated one, here with the prefix
            ' "IBS-FSB".
            If drGLFREISTELLUNG.Item("IDENT_ARCHIV").ToString() = "" Then
                drGLFREISTELLUNG.Item("IDENT_ARCHIV") = PGM_SDSModule.NeueIDENT_ARCHIV("IBS-FSB")
            End If

            If iBSVariante = iBSEnumVariante.Hinzufuegen Then
                drGLFREISTELLUNG.Item("USER_ANL") = gLDLLVar.Benutzer
                drGLFREISTELLUNG.Item("USER_AEND") = gLDLLVar.Benutzer
                drGLFREISTELLUNG.Item("DAT_ANL") = ZeitMarke()
                drGLFREISTELLUNG.Item("DAT_AEND") = ZeitMarke()
            ElseIf iBSVariante = iBSEnumVariante.Aendern Then
                drGLFREISTELLUNG.Item("USER_AEND") = gLDLLVar.Benutzer
                drGLFREISTELLUNG.Item("DAT_AEND") = ZeitMarke()
            End If
        Catch ex As Exception
            '-------------------------------------------------------------------------------------
            ' Fehler werden ausgegeben.
            '-------------------------------------------------------------------------------------
            Dim objST As New StackTrace
            Dim objFehler As Fehlermeldung

            objFehler = New Fehlermeldung(objST, ex, False, "")

            Return False
        End Try

        SatzOK = True

        Try
            ' The change log again uses transPGM and is written before the adapter update, so both
            ' share the caller's commit or rollback.
            Call VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, gLDLLVar.Benutzer, Me.Name, "GLFREISTELLUNG", drGLFREISTELLUNG, transPGM)

            daGLFREISTELLUNG.Update(dtGLFREISTELLUNG)
            Return True

        Catch SQLEx As System.Data.Odbc.OdbcException
            If SQLEx.Errors(0).NativeError = 1 Then
                MessageBox.Show("Fehler beim Speichern des Satzes [Satz ist bereits vorhanden]", Me.Text, MessageBoxButtons.OK)
                Return False
            End If

            MessageBox.Show("Fehler beim Speichern des Satzes [" & SQLEx.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
            Return False

        Catch ex As Exception
            MessageBox.Show("Fehler beim Speichern des Satzes[" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Writes a GLFREISTELLUNG row from the UST1TG editors into the same table and adapter as
    ''' SchreibeGLFREISTELLUNG; the difference is in which columns it fills and with what.
    ''' </summary>
    Private Function SchreibeGLFREISTELLUNG_UST1TG(ByVal ue_LFDNR As Integer) As Boolean
        Dim drGLFREISTELLUNG As DataRow = Nothing
        Dim SatzOK As Boolean
        Dim NextLFDNR As Integer

        Try

            If iBSVariante = iBSEnumVariante.Hinzufuegen Then
                NextLFDNR = NextFS_UST1TG_LFDNR()
                If NextLFDNR = 0 Then
                    ' Fehlermeldung, dass die höchste lfd.Nr. nicht ermittelt werden kann.
                    MessageBox.Show("Die höchste lfd.Nr. kann nicht ermittelt werden.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                '------------------------------------------------------------------------------------------------------------
                ' Anhand der Primär()schlüssel die Transaction zuweisen
                '------------------------------------------------------------------------------------------------------------
                daGLFREISTELLUNG.InsertCommand.Transaction = transPGM

                dtGLFREISTELLUNG.Rows.Clear()

                drGLFREISTELLUNG = dtGLFREISTELLUNG.NewRow

                drGLFREISTELLUNG.Item("IDENT") = AktIDENT
                uneFS_LFDNR.Value = NextLFDNR
                drGLFREISTELLUNG.Item("LFDNR") = NextLFDNR

                dtGLFREISTELLUNG.Rows.Add(drGLFREISTELLUNG)

            ElseIf iBSVariante = iBSEnumVariante.Aendern Then
                daGLFREISTELLUNG.UpdateCommand.Transaction = transPGM
                drGLFREISTELLUNG = dtGLFREISTELLUNG.Rows(0)
            Else
                Return False
            End If

            ' ART is fixed to "U" rather than read from an editor, which sets these rows apart
            ' from the ones SchreibeGLFREISTELLUNG writes.
            drGLFREISTELLUNG.Item("ART") = "U"
            drGLFREISTELLUNG.Item("GUELTIG_VON") = udteUST1TG_GUELTIG_VON.DateTime
            drGLFREISTELLUNG.Item("GUELTIG_BIS") = udteUST1TG_GUELTIG_BIS.DateTime

            ' As in the FS variant, a FIN_NR of 0 or less is stored as NULL.
            If iBSInt(uneUST1TG_FIN_NR.Value) > 0 Then
                drGLFREISTELLUNG.Item("FIN_NR") = iBSInt(uneUST1TG_FIN_NR.Value)
            Else
                drGLFREISTELLUNG.Item("FIN_NR") = DBNull.Value
            End If
            drGLFREISTELLUNG.Item("BUNDESLAND") = iBSInt(ucboUST1TG_BUNDESLAND.Value)
            drGLFREISTELLUNG.Item("STEUER_NR") = uteUST1TG_STEUER_NR.Text.TrimEnd
            ' FIRMA is always 0 here. SICHERHEITS_NR, FREIBETRAG and the editor-based IDENT_ARCHIV
            ' are not set, so a changed row keeps its loaded values and a new row keeps the column
            ' defaults.
            drGLFREISTELLUNG.Item("FIRMA") = 0

            ' There is no editor for the archive ident in this variant, so an empty one is always
            ' generated with the prefix "IBS-FSB".
            If drGLFREISTELLUNG.Item("IDENT_ARCHIV").ToString() = "" Then
                drGLFREISTELLUNG.Item("IDENT_ARCHIV") = PGM_SDSModule.NeueIDENT_ARCHIV("IBS-FSB")
            End If

            If iBSVariante = iBSEnumVariante.Hinzufuegen Then
                drGLFREISTELLUNG.Item("USER_ANL") = gLDLLVar.Benutzer
                drGLFREISTELLUNG.Item("USER_AEND") = gLDLLVar.Benutzer
                drGLFREISTELLUNG.Item("DAT_ANL") = ZeitMarke()
                drGLFREISTELLUNG.Item("DAT_AEND") = ZeitMarke()
            ElseIf iBSVariante = iBSEnumVariante.Aendern Then
                drGLFREISTELLUNG.Item("USER_AEND") = gLDLLVar.Benutzer
                drGLFREISTELLUNG.Item("DAT_AEND") = ZeitMarke()
            End If
        Catch ex As Exception
            '-------------------------------------------------------------------------------------
            ' Fehler werden ausgegeben.
            '-------------------------------------------------------------------------------------
            Dim objST As New StackTrace
            Dim objFehler As Fehlermeldung

            objFehler = New Fehlermeldung(objST, ex, False, "")

            Return False
        End Try

        SatzOK = True

        Try
            Call VerwalteGLTABCHANGE.SchreibeGLTABCHANGE(0, gLDLLVar.Benutzer, Me.Name, "GLFREISTELLUNG", drGLFREISTELLUNG, transPGM)

            daGLFREISTELLUNG.Update(dtGLFREISTELLUNG)
            Return True

        Catch SQLEx As System.Data.Odbc.OdbcException
            If SQLEx.Errors(0).NativeError = 1 Then
                MessageBox.Show("Fehler beim Speichern des Satzes [Satz ist bereits vorhanden]", Me.Text, MessageBoxButtons.OK)
                Return False
            End If

            MessageBox.Show("Fehler beim Speichern des Satzes [" & SQLEx.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
            Return False

        Catch ex As Exception
            MessageBox.Show("Fehler beim Speichern des Satzes[" & ex.Message.ToString & "]", Me.Text, MessageBoxButtons.OK)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Saves the certificate from edit level 2: it validates, writes GLBESCHEINIGUNG in its own
    ''' transaction, copies the result into the grid's source table dtHIBESCHEINIGUNG, reselects the
    ''' row and drops back to level 1. At any other level nothing is saved and True is returned.
    ''' </summary>
    Private Function SpeichernSB() As Boolean
        '-----------------------------------------------------------------------------------------
        ' Kopfdaten
        '-----------------------------------------------------------------------------------------
        Dim drW As DataRow = Nothing
        Dim SatzOK As Boolean = True
        Dim RowNr As Integer = 0

        Try
            ' The wait cursor is set and DoEvents lets it repaint before the database work blocks
            ' the UI thread; Finally restores it.
            Me.Cursor = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            If iBSEbene = 2 Then

                If iBSVariante = iBSEnumVariante.Hinzufuegen OrElse
                   iBSVariante = iBSEnumVariante.Aendern Then

                    ' Validation runs before the transaction is opened, so a rejected input never
                    ' leaves an open transaction.
                    If Not PruefungenSB() Then Return False

                    ' transPGM is the shared field the Schreibe functions attach to their adapter
                    ' commands, so it must be assigned before SchreibeGLBESCHEINIGUNG runs.
                    transPGM = cnnPGMDBIBS.BeginTransaction()

                    SatzOK = SchreibeGLBESCHEINIGUNG(iBSInt(uneSB_LFDNR.Value))

                    If SatzOK Then
                        ' A commit happens only when both the change log and the row update
                        ' succeeded; otherwise the rollback undoes both and focus returns to the
                        ' first SB field.
                        transPGM.Commit()
                    Else
                        transPGM.Rollback()
                        ucboSB_ART.Focus()
                        Return False
                    End If

                    '-----------------------------------------------------------------------------------------
                    ' Positionsdaten
                    '-----------------------------------------------------------------------------------------

                    If SatzOK Then

                        If iBSVariante = iBSEnumVariante.Hinzufuegen Then
                            ' For a new record a row is added to the grid's table with the keys
                            ' from the saved row, for example IDENT from AktIDENT and the LFDNR
                            ' just fetched; the column loop below fills the rest.
                            drW = dtHIBESCHEINIGUNG.NewRow

                            drW.Item("IDENT") = AktIDENT
                            drW.Item("LFDNR") = iBSInt(dtGLBESCHEINIGUNG.Rows(0).Item("LFDNR"))
                            drW.Item("ART") = iBSStr(dtGLBESCHEINIGUNG.Rows(0).Item("ART"))

                            dtHIBESCHEINIGUNG.Rows.Add(drW)

                        ElseIf iBSVariante = iBSEnumVariante.Aendern Then

                            ' In change mode the existing grid row is found by matching its LFDNR
                            ' to the editor value, which holds the key of the record that was
                            ' edited.
                            For RowNr = 0 To dtHIBESCHEINIGUNG.Rows.Count - 1
                                If iBSInt(dtHIBESCHEINIGUNG.Rows(RowNr).Item("LFDNR")) = iBSInt(uneSB_LFDNR.Value) Then
                                    drW = dtHIBESCHEINIGUNG.Rows(RowNr)
                                    Exit For
                                End If
                            Next

                        End If

                        '--------------------------------------------------------------------------------
                        ' Alle Spalten in der übergeordneten Line Tabelle suchen und in die reale
                        ' übertragen.
                        '--------------------------------------------------------------------------------
                        For Each colLine As DataColumn In dtHIBESCHEINIGUNG.Columns
                            ' Only columns present in both tables are copied, so extra columns in
                            ' dtHIBESCHEINIGUNG keep their values.
                            If dtGLBESCHEINIGUNG.Columns.Contains(colLine.ColumnName) Then
                                drW.Item(colLine.ColumnName) = dtGLBESCHEINIGUNG.Rows(0).Item(colLine.ColumnName)
                            End If

                        Next


                        '------------------------------------------------------------------------------------------
                        ' SDicherung des Satzes
                        '------------------------------------------------------------------------------------------
                        If iBSVariante = iBSEnumVariante.Hinzufuegen Then
                            '--------------------------------------------------------------------------------------
                            ' Nach dem Speichern die gerade gespeicherte Zeile wieder anspringen
                            '--------------------------------------------------------------------------------------
                            For RowNr = 0 To ugSB.Rows.Count - 1
                                ' The saved record sits in the first child band of each top-level
                                ' grid row; the matching child row is activated so the next steps
                                ' work on it. Exit For leaves only the inner loop.
                                For Each gridRow As Infragistics.Win.UltraWinGrid.UltraGridRow In ugSB.Rows(RowNr).ChildBands(0).Rows
                                    If iBSInt(gridRow.Cells.Item("LFDNR").Value) = iBSInt(uneSB_LFDNR.Value) Then
                                        gridRow.Activated = True
                                        Exit For
                                    End If
                                Next
                            Next
                        ElseIf iBSVariante = iBSEnumVariante.Aendern Then
                            RowNr = ugSB.ActiveRow.Index
                        End If

                        ' The extra save of the ID addition runs only when this license check
                        ' passes.
                        If LizenzOK("GLSUBVERW", "SDS", True) Then
                            SpeichernSB_ID_ZUSATZ(iBSLng(uneIDENT.Value), iBSStr(ucboSB_ART.Value))
                        End If

                    Else
                        MessageBox.Show("Der Satz wurde nicht gespeichert. Bitte wiederholen Sie den Vorgang", Me.Text, MessageBoxButtons.OK)
                    End If

                Else
                    ' This message is shown only when the form is at level 2 but in neither the
                    ' add nor the change mode.
                    MessageBox.Show("Ungültige Funktion", Me.Text, MessageBoxButtons.OK)
                End If

                '-----------------------------------------------------------------------------------------
                ' Selektierung aufheben und aktive Zeile anwählen veranlasst, den Satz in einen gelesenen
                ' Modus zu bringen, d.h. Textfeldfarbe undÄndern-Schaltfläche aktivieren.
                '-----------------------------------------------------------------------------------------
                ugSB.Selected.Rows.Clear()
                ' Clearing the selection and reselecting the active row puts the grid into the
                ' read state described above; without an active row, nothing is selected.
                If ugSB.ActiveRow IsNot Nothing Then
                    ugSB.ActiveRow.Selected = True
                End If

                If iBSVariante = iBSEnumVariante.Aendern OrElse iBSVariante = iBSEnumVariante.Hinzufuegen Then
                    ' Reloading by LFDNR refreshes the editors from the database so the form shows
                    ' what was actually stored.
                    LeseGLBESCHEINIGUNG(iBSInt(uneSB_LFDNR.Value))
                End If

                ' Setting level 1 and calling Ebene switches the form out of editing mode.
                iBSEbene = 1
                Ebene()

                ucboSB_ART.Select()

            End If

            ' True is also returned when the level was not 2, since that path skips all saving and
            ' reports no error.
            Return True

        Catch ex As Exception
            '-------------------------------------------------------------------------------------
            ' Fehler werden ausgegeben.
            '-------------------------------------------------------------------------------------
            Dim objST As New StackTrace
            Dim objFehler As Fehlermeldung

            objFehler = New Fehlermeldung(objST, ex, False, "")

            Return False

        Finally
            ' Runs on every exit, including the early returns after a failed check or rollback, so
            ' the wait cursor never stays on.
            Me.Cursor = Cursors.Default
        End Try

    End Function


#End Region

End Class
