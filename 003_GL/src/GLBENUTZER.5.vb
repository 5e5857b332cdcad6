' Backs the user-administration form: it loads one ADUSER record into the edit controls, marks
' that user's procedure and company assignments in the assignment grid, builds the record-count
' status text and validates required fields. LeseADUSER fills the controls and then calls
' LeseADFAUSER, which first calls Normiere_ugZuordnung to clear earlier marks before applying the
' ADFAUSER rows. Both loaders share the form's KeineEvents flag and hold it True while they write
' to controls. They also share dtZuVERF and dtZuFIRMA, whose DefaultView filters they set and then
' clear. Errors are handed to Fehlermeldung and signalled through a False return instead of being
' rethrown.
Option Explicit On
Option Strict On
Imports CYLARIA.ENTW.PRINT
Imports SevClientCS_cs
Imports System.Data.Odbc
Imports System.Security.Cryptography
Imports System.Data.SqlClient

Partial Public Class GLBENUTZER
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Verzweigung ADUSER / ADFAUSER"
    ''' <summary>
    ''' Returns True once the record, or its absence, has been shown and LeseADFAUSER has run, and
    ''' False when an exception was caught.
    ''' </summary>
    Private Function LeseADUSER(ByVal ue_BENUTZER As String) As Boolean
        Dim cmdSelectADADUSER As OdbcCommand = Nothing
        Dim dr As DataRow = Nothing

        Try
            ' Clearing the table first means a user that is not found leaves no row from the
            ' previous user, so the Else branch below runs.
            dtADUSER.Rows.Clear()
            InitAdressFelder()

            cmdSelectADADUSER = New OdbcCommand()
            cmdSelectADADUSER.Connection = cnnPGMDBIBS
            cmdSelectADADUSER.CommandText = "SELECT " _
                                            & "* " _
                                            & "FROM ADUSER WHERE " _
                                            & "BENUTZER = ?"
            cmdSelectADADUSER.CommandType = CommandType.Text
            cmdSelectADADUSER.Parameters.Add("BENUTZER", OdbcType.Char).Value = ue_BENUTZER
            daADUSER.SelectCommand = cmdSelectADADUSER
            daADUSER.Fill(dtADUSER)

            ' The flag is set only after the query, so it covers only the writes to the controls;
            ' the Finally resets it to False even when filling fails.
            KeineEvents = True
            If dtADUSER.Rows.Count > 0 Then
                ' BENUTZER is used as a key, so only the first returned row is read.
                dr = dtADUSER.Rows(0)
                uteBENUTZER.Text = iBSStr(dr("BENUTZER")).TrimEnd
                uteNAME.Text = dr("NAME").ToString.TrimEnd
                utePASSWORT.Text = clsPasswort.CodeKlar(dr("PASSWORT").ToString.TrimEnd)
                uchkKZ_ADMIN.Checked = DBIstTF(dr("KZ_ADMIN"), False)
                If iBSStr(dr("IST_PRUEFER")) = "J" Then
                    uchkIst_Pruefer.Checked = True
                Else
                    uchkIst_Pruefer.Checked = False
                End If
                If iBSStr(dr("GUELTIG_VON")) <> "" Then
                    udteGUELTIG_VON.DateTime = iBSDate(dr("GUELTIG_VON"))
                Else
                    udteGUELTIG_VON.Value = Nothing
                End If
                If iBSStr(dr("GUELTIG_BIS")) <> "" Then
                    udteGUELTIG_BIS.DateTime = iBSDate(dr("GUELTIG_BIS"))
                Else
                    udteGUELTIG_BIS.Value = Nothing
                End If
                If iBSLng(dr("REF_ADR")) > 0 Then
                    uneREF_ADR.Value = iBSLng(dr("REF_ADR"))
                    ' The address lookup runs only for a positive REF_ADR. If no address row comes
                    ' back, the four address fields keep whatever InitAdressFelder left in them.
                    Dim drADRESS As DataRow = DBZugriff.GetGLADRES_1ROW(iBSLng(dr("REF_ADR")))
                    If Not drADRESS Is Nothing Then
                        uteAdresseNAME1.Text = iBSStr(drADRESS("NAME1")).TrimEnd
                        uteAdresseSTR.Text = iBSStr(drADRESS("STR")).TrimEnd
                        uteAdressePLZ_STR.Text = iBSStr(drADRESS("PLZ_STR")).TrimEnd
                        uteAdresseORT.Text = iBSStr(drADRESS("ORT")).TrimEnd
                    End If
                End If
                ' The optional field groups are read only when their Mit flag is set, so their
                ' columns are not touched for a disabled feature.
                If MitBearbeiterDaten Then
                    uteBearbeiter.Text = dr("BEARBEITER").ToString.TrimEnd
                    uteBearbeiterEmail.Text = dr("BEARBEITER_EMAIL").ToString.TrimEnd
                    uteBearbeiterTelefon.Text = dr("BEARBEITER_TELEFON").ToString.TrimEnd
                    uteBearbeiterFax.Text = dr("BEARBEITER_FAX").ToString.TrimEnd
                End If
                If MitSystemBenutzer Then
                    uteSystemBenutzer.Text = iBSStr(dr("SYSTEM_BENUTZER"))
                End If
                ' The checkbox is cleared before the MitELO test, so it ends unchecked when ELO is
                ' disabled or when ELO_KEINEMELDUNG is anything but "J".
                uchkELO_KeineMeldung.Checked = False
                If MitELO Then
                    uteELO_RunAs.Text = iBSStr(dr("ELO_RUNAS"))
                    ' The loaded RunAs value is also kept in iBSMerkmal01, next to the editable
                    ' Text.
                    uteELO_RunAs.iBSMerkmal01 = iBSStr(dr("ELO_RUNAS"))
                    If iBSStr(dr("ELO_KEINEMELDUNG")) = "J" Then uchkELO_KeineMeldung.Checked = True
                End If
                If MitSMTP Then
                    uteSMTP_Benutzer.Text = iBSStr(dr("SMTP_BENUTZER"))
                    ' Entschluesseln does not return the plain text; it is read afterwards from
                    ' CLS_IBSCrypt.DecryptedString.
                    CLS_IBSCrypt.Entschluesseln(True, iBSStr(dr("SMTP_PASSWORT")), "SMTP")
                    uteSMTP_Passwort.Text = CLS_IBSCrypt.DecryptedString
                End If
                If iBSStr(dr("KEINEADRESSENVERWALTEN")) = "J" Then
                    uchkKeineAdressenVerwalten.Checked = True
                Else
                    uchkKeineAdressenVerwalten.Checked = False
                End If
            Else
                uteBENUTZER.Text = ""
                uteNAME.Text = ""
                utePASSWORT.Text = ""
                uchkKZ_ADMIN.Checked = False
                uchkIst_Pruefer.Checked = False
                udteGUELTIG_VON.Value = Nothing
                udteGUELTIG_BIS.Value = Nothing
                If MitBearbeiterDaten Then
                    uteBearbeiter.Text = ""
                    uteBearbeiterEmail.Text = ""
                    uteBearbeiterTelefon.Text = ""
                    uteBearbeiterFax.Text = ""
                End If
                If MitSystemBenutzer Then
                    uteSystemBenutzer.Text = ""
                End If
                If MitELO Then
                    uteELO_RunAs.Text = ""
                    uchkELO_KeineMeldung.Checked = True ' Nix gefunden -> dann ist immer keine Meldung
                End If
                If MitSMTP Then
                    uteSMTP_Benutzer.Text = ""
                    uteSMTP_Passwort.Text = ""
                End If
                ' The address fields are not cleared here; only the earlier InitAdressFelder call
                ' resets them for a missing user.
                uchkKeineAdressenVerwalten.Checked = False
            End If
            ' Merkmal setzen für Passwortänderung
            utePASSWORT.iBSMerkmal01 = utePASSWORT.Text

            ' This runs for both found and missing users, so the grid is always reset and then
            ' marked for the requested name. On return KeineEvents still holds True, because
            ' LeseADFAUSER restores the value it found.
            Call LeseADFAUSER(ue_BENUTZER)
            KeineEvents = False

            Return True
        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim myFehlermeldung As New Fehlermeldung(myStackTrace, ex)
            Return False
        Finally
            KeineEvents = False
            If Not cmdSelectADADUSER Is Nothing Then
                cmdSelectADADUSER.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns False only when an exception was caught; a user without ADFAUSER rows still returns
    ''' True and leaves every assignment unmarked.
    ''' </summary>
    Private Function LeseADFAUSER(ByVal ue_BENUTZER As String) As Boolean
        Dim cmdSelectADFAUSER As OdbcCommand = Nothing
        Dim drADFAUSER As DataRow = Nothing
        ' The caller's flag is saved so that the Finally restores it rather than forcing it to
        ' False.
        Dim TmpKeineEvents As Boolean = KeineEvents

        Try
            ' Reset comes first so that marks from the previously shown user do not survive in the
            ' grid.
            Normiere_ugZuordnung()
            dtADFAUSER.Rows.Clear()

            cmdSelectADFAUSER = New OdbcCommand()
            cmdSelectADFAUSER.Connection = cnnPGMDBIBS
            cmdSelectADFAUSER.CommandText = "SELECT " _
                                            & "* " _
                                            & "FROM ADFAUSER WHERE " _
                                            & "BENUTZER = ?"
            cmdSelectADFAUSER.CommandType = CommandType.Text
            cmdSelectADFAUSER.Parameters.Add("BENUTZER", OdbcType.Char).Value = ue_BENUTZER
            daADFAUSER.SelectCommand = cmdSelectADFAUSER
            daADFAUSER.Fill(dtADFAUSER)

            KeineEvents = True
            For i As Integer = 0 To dtADFAUSER.Rows.Count - 1
                ' Rows for AD or AV mark the procedure table when FIRMA is 0. An AD or AV row with
                ' a nonzero FIRMA matches neither branch and is ignored.
                If iBSStr(dtADFAUSER.Rows(i)("VERFAHREN")).TrimEnd = "AD" OrElse
                   iBSStr(dtADFAUSER.Rows(i)("VERFAHREN")).TrimEnd = "AV" Then
                    If iBSInt(dtADFAUSER.Rows(i)("FIRMA")) = 0 Then
                        ' The filter value is the trimmed VERFAHREN. A row is marked only when
                        ' exactly one procedure row matches, so zero or duplicate matches leave it
                        ' unmarked.
                        dtZuVERF.DefaultView.RowFilter = "VERFAHREN='" & iBSStr(dtADFAUSER.Rows(i)("VERFAHREN")).TrimEnd & "'"
                        If dtZuVERF.DefaultView.Count = 1 Then
                            dtZuVERF.DefaultView(0)("XZU") = True
                            ' DATAROW keeps a reference to the loaded ADFAUSER row next to the
                            ' grid entry.
                            dtZuVERF.DefaultView(0)("DATAROW") = dtADFAUSER.Rows(i)
                        End If
                    End If
                Else
                    ' Every other procedure is matched by procedure and company together; for
                    ' example VERFAHREN "XY  " with FIRMA 3 gives the filter VERFAHREN='XY' AND
                    ' FIRMA=3.
                    dtZuFIRMA.DefaultView.RowFilter = "VERFAHREN='" & iBSStr(dtADFAUSER.Rows(i)("VERFAHREN")).TrimEnd & "' AND " _
                                                        & "FIRMA=" & iBSInt(dtADFAUSER.Rows(i)("FIRMA"))
                    If dtZuFIRMA.DefaultView.Count = 1 Then
                        dtZuFIRMA.DefaultView(0)("XZU") = True
                        ' USERLEVEL and both menu names are copied into the grid row only for a
                        ' single match.
                        dtZuFIRMA.DefaultView(0)("USERLEVEL") = iBSStr(dtADFAUSER.Rows(i)("USERLEVEL"))
                        dtZuFIRMA.DefaultView(0)("MENNAME") = iBSStr(dtADFAUSER.Rows(i)("MENNAME"))
                        dtZuFIRMA.DefaultView(0)("MENNAME_DOTNET") = iBSStr(dtADFAUSER.Rows(i)("MENNAME_DOTNET"))
                        dtZuFIRMA.DefaultView(0)("DATAROW") = dtADFAUSER.Rows(i)
                    End If
                End If
            Next
            ' The filters are cleared before the grid is walked so that all rows are visible
            ' again.
            dtZuFIRMA.DefaultView.RowFilter = ""
            dtZuVERF.DefaultView.RowFilter = ""

            ' A parent row with children expands only if at least one child has XZU set. A row
            ' without children is always expanded.
            For Each ugRow As Infragistics.Win.UltraWinGrid.UltraGridRow In ugZuordnung.Rows
                If ugRow.HasChild Then
                    For Each ugRowChild As Infragistics.Win.UltraWinGrid.UltraGridRow In ugRow.ChildBands(0).Rows
                        If iBSBool(ugRowChild.Cells("XZU").Value) = True Then
                            ugRow.Expanded = True
                            Exit For
                        End If
                    Next
                Else
                    ugRow.Expanded = True
                End If
            Next
            Return True
        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim myFehlermeldung As New Fehlermeldung(myStackTrace, ex)
            Return False
        Finally
            KeineEvents = TmpKeineEvents
            dtZuFIRMA.DefaultView.RowFilter = ""
            dtZuVERF.DefaultView.RowFilter = ""
            If Not cmdSelectADFAUSER Is Nothing Then
                cmdSelectADFAUSER.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Turns user input into a LIKE pattern by mapping "*" to "%". Input that then holds any "%" is
    ''' used as given; otherwise it is wrapped. For example "Mei*" gives "Mei%" and "Mei" gives
    ''' "%Mei%". Empty input gives "%%".
    ''' </summary>
    Public Function LikeWert(ByVal ue_Wert As String) As String
        ue_Wert = ue_Wert.Replace("*", "%")
        If InStr(ue_Wert, "%") > 0 Then
            Return ue_Wert
        End If
        Return "%" & ue_Wert & "%"
    End Function

    ''' <summary>
    ''' The delete button is enabled only while the display grid has rows. The total comes from a
    ''' separate COUNT over the whole ADUSER table, so it ignores any display filter.
    ''' </summary>
    Private Sub MacheStatistik()
        Dim cmdAnzahlADUSER As OdbcCommand = Nothing
        Dim iAnzahlADUSER As Integer = 0

        Try
            If ugAnzeige.Rows.Count = 0 Then
                tsbLoeschen.Enabled = False
            Else
                tsbLoeschen.Enabled = True
            End If

            cmdAnzahlADUSER = New OdbcCommand()
            cmdAnzahlADUSER.Connection = cnnPGMDBIBS
            cmdAnzahlADUSER.CommandText = "SELECT COUNT(*) FROM ADUSER"
            cmdAnzahlADUSER.CommandType = CommandType.Text
            iAnzahlADUSER = iBSInt(cmdAnzahlADUSER.ExecuteScalar)
            Dim sAnzahlADUSER As String = ""
            ' The two word forms differ because one count stands before "angezeigt" and the other
            ' after "von". For example, 1 shown of 12 gives "1 Satz von 12 Sätzen angezeigt ".
            If iAnzahlADUSER = 1 Then
                sAnzahlADUSER = "Satz"
            Else
                sAnzahlADUSER = "Sätzen"
            End If

            Dim sAnzahlAngezeigt As String = ""
            If ugAnzeige.Rows.Count = 1 Then
                sAnzahlAngezeigt = "Satz"
            Else
                sAnzahlAngezeigt = "Sätze"
            End If

            iBS_SetStatusText(ugAnzeige.Rows.Count.ToString & " " & sAnzahlAngezeigt & " von " & iAnzahlADUSER & " " & sAnzahlADUSER & " angezeigt ")

        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim myFehlermeldung As New Fehlermeldung(myStackTrace, ex)
        Finally
            If Not cmdAnzahlADUSER Is Nothing Then
                cmdAnzahlADUSER.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Clears every mark and every copied value in both assignment tables and collapses all grid
    ''' rows and their children. It restores the caller's KeineEvents value on exit.
    ''' </summary>
    Private Function Normiere_ugZuordnung() As Boolean
        Dim TmpKeineEvents As Boolean = KeineEvents

        Try
            ugZuordnung.Rows.CollapseAll(True)

            For Each dr As DataRow In dtZuVERF.Rows
                dr("XZU") = False
                ' DATAROW is set to DBNull rather than left in place, so no reference to a row
                ' loaded for the previous user remains.
                dr("DATAROW") = DBNull.Value
            Next
            For Each dr As DataRow In dtZuFIRMA.Rows
                dr("XZU") = False
                dr("USERLEVEL") = DBNull.Value
                dr("MENNAME") = DBNull.Value
                dr("MENNAME_DOTNET") = DBNull.Value
                dr("DATAROW") = DBNull.Value
            Next

        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim myFehlermeldung As New Fehlermeldung(myStackTrace, ex)
        Finally
            KeineEvents = TmpKeineEvents
        End Try
    End Function

    ''' <summary>
    ''' Checks the fields in order and stops at the first empty one, showing a message and moving
    ''' focus to it, so only one error appears at a time. Input made only of blanks counts as empty
    ''' for both fields.
    ''' </summary>
    Private Function Pruefungen() As Boolean
        Try
            'Benutzer 
            If uteBENUTZER.Text.TrimEnd = "" Then
                MessageBox.Show("Bitte einen Benutzer eingeben.", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                uteBENUTZER.Focus()
                Return False
            End If
            'Name
            If uteNAME.Text.Trim = "" Then
                MessageBox.Show("Bitte Name eingeben.", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                uteNAME.Focus()
                Return False
            End If

            Return True
        Catch ex As Exception
            Dim myStackTrace As New StackTrace()
            Dim myFehlermeldung As New Fehlermeldung(myStackTrace, ex)
            Return False
        End Try
    End Function

#End Region

#Region "CryptText"
#End Region

End Class
