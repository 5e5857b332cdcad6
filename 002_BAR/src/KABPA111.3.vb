' Manages a project's position types in table KABPOA from this form: one record is shown in the
' display fields, an existing record is copied under a new number, a record is deleted after
' confirmation, and the controls are switched between list level and edit level. Every query is
' scoped by PR_FIRMA and PROJEKT_AKT. dtKABPOA holds the record last loaded by L_ANZ or L_ANL_NEU,
' and L_LOESCHEN reads its first row. DollarStatus does two jobs: it carries the result of each
' ASK dialog, and L_ANZ sets it to -1 to tell L_SCHALTEN that no such type exists.
Imports System.Data.Odbc
Imports System.IO

Partial Friend Class KABPA111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Loads the type numbered _pnr and fills the display fields from it. On return DollarStatus is
    ''' 0 after a successful load or a query error, and -1 when no row was found.
    ''' </summary>
    Public Sub L_ANZ(ByVal _pnr As Integer)
        Dim kom As OdbcCommand = New OdbcCommand
        ' Cleared first so that only the not-found branch below leaves a nonzero value.
        DollarStatus = 0
        Try

            kom.Connection = cnnPGMKAIBS
            kom.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?"
            kom.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            kom.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
            kom.Parameters.Add("NUMMER", OdbcType.Char).Value = _pnr
            kom.CommandType = CommandType.Text
            daKABPOA.SelectCommand = kom
            ' A new table for each call, so Rows(0) is always the record just queried.
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)

        Catch ex As Exception
            ' A query error is reported and the fields keep their previous contents.
            Dim Fehler As New GL.Fehlermeldung(New StackTrace(), ex)
            Exit Sub
        Finally
            If Not kom Is Nothing Then kom.Dispose()
        End Try

        ' Rows(0) throws on an empty result, so this Try is also the existence check. The message
        ' quotes H_NUMMER.Value, which still holds the entered text because the assignment never
        ' ran.
        Try
            H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
            H_NUMMER.Appearance.BackColor = FARBE_WIF_H
            ' Mid from position 1 returns the whole value as a string, which is then trimmed.
            H_NUMMER.Value = Mid(dtKABPOA.Rows(0).Item("NUMMER"), 1).Trim
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Positionsart '" & H_NUMMER.Value & "'" + "existiert nicht.")
            PutItemID(ASKText, "T1", "Bitte zur Neuanlage: Neue Nummer eingeben, dann mit 'Enter' auslösen!")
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
            ' ASK starts with DollarStatus at 0. Whatever ASK leaves there is then overwritten
            ' with -1, so callers can detect the missing type.
            DollarStatus = 0
            ASK()
            DollarStatus = -1
            Exit Sub
        End Try

        ' The display fields use the FARBE_ANZ pair, while the number field above got the
        ' FARBE_WIF pair.
        BEZEICHNUNG.Appearance.ForeColor = FARBE_ANZ_V
        BEZEICHNUNG.Appearance.BackColor = FARBE_ANZ_H
        BEZEICHNUNG.Value = iBSStr(dtKABPOA.Rows(0).Item("BEZEICHNUNG")).Trim
        KURZ.Appearance.ForeColor = FARBE_ANZ_V
        KURZ.Appearance.BackColor = FARBE_ANZ_H

        KURZ.Value = iBSStr(dtKABPOA.Rows(0).Item("KURZ")).Trim
        DRNEP.Appearance.ForeColor = FARBE_ANZ_V
        DRNEP.Appearance.BackColor = FARBE_ANZ_H
        DRNEP.Value = iBSStr(dtKABPOA.Rows(0).Item("DRNEP")).Trim
        GAEB.Appearance.ForeColor = FARBE_ANZ_V
        GAEB.Appearance.BackColor = FARBE_ANZ_H
        GAEB.Value = iBSStr(dtKABPOA.Rows(0).Item("GAEB")).Trim
        ASTRA.Appearance.ForeColor = FARBE_ANZ_V
        ASTRA.Appearance.BackColor = FARBE_ANZ_H
        ASTRA.Value = iBSStr(dtKABPOA.Rows(0).Item("ASTRA")).Trim
        ' The NEP column drives two controls: whether DRNEP is visible here, and the CB_NEP
        ' checkbox below.
        If iBSBool(dtKABPOA.Rows(0).Item("NEP")) = True Then
            DRNEP.Show()
        Else
            DRNEP.Hide()
        End If
        If iBSBool(dtKABPOA.Rows(0).Item("DRUCKBEZ")) = True Then
            CB_DRUCKBEZ.Checked = True
        Else
            CB_DRUCKBEZ.Checked = False
        End If
        If iBSBool(dtKABPOA.Rows(0).Item("NEP")) = True Then
            CB_NEP.Checked = True
        Else
            CB_NEP.Checked = False
        End If
        If iBSBool(dtKABPOA.Rows(0).Item("NACHTRAG")) = True Then
            CB_NACHTRAG.Checked = True
        Else
            CB_NACHTRAG.Checked = False
        End If
        If iBSBool(dtKABPOA.Rows(0).Item("ENTFAELLT")) = True Then
            CB_ENTFAELLT.Checked = True
        Else
            CB_ENTFAELLT.Checked = False
        End If
        If iBSBool(dtKABPOA.Rows(0).Item("ZULAGE")) = True Then
            CB_ZULAGE.Checked = True
        Else
            CB_ZULAGE.Checked = False
        End If
        If iBSBool(dtKABPOA.Rows(0).Item("NURTEXT")) = True Then
            CB_NURTEXT.Checked = True
        Else
            CB_NURTEXT.Checked = False
        End If
        If iBSBool(dtKABPOA.Rows(0).Item("REGIE")) = True Then
            CB_REGIE.Checked = True
        Else
            CB_REGIE.Checked = False
        End If
        If iBSBool(dtKABPOA.Rows(0).Item("NICHT_UM")) = True Then
            CB_NICHT_UM.Checked = True
        Else
            CB_NICHT_UM.Checked = False
        End If
        If iBSBool(dtKABPOA.Rows(0).Item("FIKTIV")) = True Then
            CB_FIKTIV.Checked = True
        Else
            CB_FIKTIV.Checked = False
        End If
        If iBSBool(dtKABPOA.Rows(0).Item("PAUSCHAL")) = True Then
            CB_PAUSCHAL.Checked = True
        Else
            CB_PAUSCHAL.Checked = False
        End If
        KOMMENTAR.Appearance.ForeColor = FARBE_ANZ_V
        KOMMENTAR.Appearance.BackColor = FARBE_ANZ_H
        KOMMENTAR.Value = iBSStr(dtKABPOA.Rows(0).Item("KOMMENTAR")).Trim
        ' Focus goes to SUEIN, with the caret at the end, only when it holds text and SUEIN_AKTIV
        ' is set. Otherwise focus returns to the number field.
        If SUEIN.Value <> "" And SUEIN_AKTIV = True Then
            SUEIN.Focus()
            SUEIN.SelectionStart = SUEIN.TextLength
        Else
            H_NUMMER.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Creates a new type, using record _apa as the template. Every column is copied, NUMMER is
    ''' taken from H_NUMMER and KURZ is blanked, and the row is inserted through the adapter. The
    ''' list is then reloaded and the new row selected. A missing template returns silently without
    ''' inserting anything.
    ''' </summary>
    Public Sub L_ANL_NEU(ByVal _apa As String)
        Dim kom As OdbcCommand = New OdbcCommand

        Try
            kom.Parameters.Clear()
            kom.Connection = cnnPGMKAIBS
            kom.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?"
            kom.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            kom.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
            kom.Parameters.Add("NUMMER", OdbcType.Int).Value = _apa
            kom.CommandType = CommandType.Text
            daKABPOA.SelectCommand = kom
            dtKABPOA.Clear()
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)

            ' No template row means nothing is copied and no message is shown.
            If dtKABPOA.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim Fehler As New GL.Fehlermeldung(New StackTrace(), ex)
            Exit Sub
        Finally
            If Not kom Is Nothing Then kom.Dispose()

        End Try


        Dim VorlageRW As DataRow
        VorlageRW = dtKABPOA.Rows(0)

        Dim NeuAnlageRW As DataRow
        NeuAnlageRW = dtKABPOA.NewRow
        Dim Datenspalte As DataColumn
        ' The copy runs column by column, so the new record inherits every template value,
        ' including FIRMA and PROJEKT. Only NUMMER and KURZ are overwritten next.
        For Each Datenspalte In dtKABPOA.Columns
            NeuAnlageRW(Datenspalte.ColumnName) = VorlageRW(Datenspalte.ColumnName)
        Next
        Try
            ' Example: template 10 with H_NUMMER at 25 gives a row 25 holding 10's values and an
            ' empty KURZ.
            NeuAnlageRW("NUMMER") = H_NUMMER.Value
            NeuAnlageRW("KURZ") = ""
            dtKABPOA.Rows.Add(NeuAnlageRW)
            Try
                ' Update inserts the added row through the adapter's InsertCommand. If the insert
                ' fails, the error is shown, the added row is discarded and the method returns
                ' before the list is reloaded.
                daKABPOA.Update(dtKABPOA)
            Catch ex As Exception
                dtKABPOA.RejectChanges()
                Dim Fehler As New GL.Fehlermeldung(New StackTrace(), ex)
                Exit Sub
            End Try

        Catch ex As Exception
            ' Errors while setting values or adding the row land here, before Update, so nothing
            ' reaches the database.
            Dim Fehler As New GL.Fehlermeldung(New StackTrace(), ex)
            Exit Sub
        Finally
        End Try

        ' H_NUMMER is saved in cnr and restored after L_HOLE_PA, so the steps below use the new
        ' number whatever the reload leaves in the field. StartMerker is True only while the
        ' reload runs.
        StartMerker = True
        Dim cnr As Integer = iBSInt(H_NUMMER.Value)
        L_HOLE_PA()
        H_NUMMER.Value = cnr
        StartMerker = False

        ' After the new record is shown, grid rows are deactivated until the first row whose
        ' NUMMER matches. That row is activated and the loop stops.
        L_ANZ(iBSInt(H_NUMMER.Value))
        For Each gr In PAANZ.Rows
            If iBSInt(gr.Cells("NUMMER").Value) = iBSInt(H_NUMMER.Value) Then
                Me.PAANZ.Rows(gr.Index).Activated = True
                Exit For
            Else
                Me.PAANZ.Rows(gr.Index).Activated = False
            End If
        Next
        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Deletes the current type after confirmation. It refuses when any KABPOS position still uses
    ''' the type, and instead writes those positions to a text file and opens it. Otherwise it
    ''' deletes the KABPOA row and reloads the list.
    ''' </summary>
    Private Sub L_LOESCHEN()
        Dim OK As Integer
        ' The confirmation names the number from the loaded record, while the usage check and the
        ' delete below use H_NUMMER.Value.
        OK = iBSStr(dtKABPOA.Rows(0).Item("NUMMER")).Trim

        ASKText = ""
        PutItemID(ASKText, "T0", "Soll die Positionsart")
        PutItemID(ASKText, "T1", "'" & OK & "'")
        PutItemID(ASKText, "T2", "gelöscht werden?")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Abbrechen")
        PutItemID(ASKText, "B1", "Positionsart löschen")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        ' A status of 1 from ASK ends here with nothing deleted; any other value continues.
        If DollarStatus = 1 Then
            Exit Sub
        End If

        Dim kom As OdbcCommand = New OdbcCommand

        kom.Parameters.Clear()

        Try
            kom.Connection = cnnPGMKAIBS
            ' Finds positions whose POSART is this type. ORDER BY OZ makes the listing follow OZ
            ' order.
            kom.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND POSART = ? ORDER BY OZ"
            kom.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            kom.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
            kom.Parameters.Add("POSART", OdbcType.Char).Value = (H_NUMMER.Value)
            kom.CommandType = CommandType.Text
            daKABPOS.SelectCommand = kom
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

        Catch ex As Exception
            Dim Fehler As New GL.Fehlermeldung(New StackTrace(), ex)
            Exit Sub
        Finally
            If Not kom Is Nothing Then kom.Dispose()
        End Try

        ' A single referencing position blocks deletion. Example: with 3 such positions the
        ' message cites '3' and the file gets 3 lines.
        If dtKABPOS.Rows.Count > 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Positionsart '" & H_NUMMER.Value & "' kann nicht gelöscht werden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Es existieren noch '" & dtKABPOS.Rows.Count & "' Positionen mit dieser Positionsart!")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK und anzeigen")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
            dtPROTO = New DataTable("PROTO")
            dtPROTO.Columns.Add("TEXT", Type.GetType("System.String"))
            Dim zn As Integer
            For zn = 0 To dtKABPOS.Rows.Count - 1 Step 1
                drPROTO = dtPROTO.NewRow
                ' Of the globals KAS113_LSHIFT fills from OZ, only G_DROZ is used here, as the
                ' line prefix.
                KAS113_LSHIFT(dtKABPOS.Rows(zn).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, _
                          G_OZIND, _
                          G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                ' Chr(32) & Chr(45) & Chr(32) put " - " between G_DROZ and the trimmed position
                ' text.
                drPROTO.Item("TEXT") = G_DROZ & Chr(32) & Chr(45) & Chr(32) & _
                    Mid(dtKABPOS.Rows(zn).Item("TEXT"), 1).Trim
                dtPROTO.Rows.Add(drPROTO)
            Next zn
            Dim _f As String
            ' The file name is per user in TMPDIR. File.CreateText overwrites a previous listing.
            _f = TMPDIR & "\PA111_" & BENUTZER & ".txt"
            Dim sw As StreamWriter
            sw = File.CreateText(_f)
            Dim DocRow As DataRow
            For Each DocRow In dtPROTO.Rows
                sw.Write(DocRow.Item("TEXT") & vbNewLine)
            Next
            sw.Close()
            ' The path is quoted so that spaces in TMPDIR survive. The method then returns without
            ' deleting.
            System.Diagnostics.Process.Start("notepad.exe", ControlChars.Quote & _f & ControlChars.Quote)

            Exit Sub
        End If


        ' The delete runs directly on the connection rather than through daKABPOA, so dtKABPOA is
        ' not updated by it.
        Dim kom1 As OdbcCommand = New OdbcCommand
        Try
            kom1.Connection = cnnPGMKAIBS
            kom1.Parameters.Clear()

            kom1.CommandText = "DELETE FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?"
            kom1.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            kom1.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
            kom1.Parameters.Add("NUMMER", OdbcType.Char).Value = iBSInt(H_NUMMER.Value)
            kom1.CommandType = CommandType.Text
            kom1.ExecuteNonQuery()
        Catch ex As Exception

            ' Only a generic message is shown here; unlike the other catches, the exception is not
            ' passed to Fehlermeldung.
            ASKText = ""
            PutItemID(ASKText, "T0", "Löschen der Positionsart fehlgeschlagen!")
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
            Exit Sub
        Finally
            If Not kom1 Is Nothing Then kom1.Dispose()
        End Try

        ' The list is reloaded only after a successful delete.
        L_HOLE_PA()
        Me.H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Sets the controls for the level in ebene. Level 1 is the list: the grid and number field are
    ''' usable and F7 reads "Ende". Any other level loads the record first, and locks the grid and
    ''' number field only when that record exists.
    ''' </summary>
    Private Sub L_SCHALTEN()
        ' Enabled up front, so on the not-found exit below the number field and grid stay usable.
        H_NUMMER.Enabled = True
        PAANZ.Enabled = True

        If ebene = 1 Then
            Me.F7.Text = "F7: Ende"
            F5.Enabled = True
            F6.Enabled = True
            F8.Enabled = False
            F11.Enabled = True
            F12.Enabled = True
        Else
            ' This reload is what decides whether the switch to edit level goes ahead.
            L_ANZ(iBSInt(H_NUMMER.Value))
            ' A -1 here comes from L_ANZ finding no such type (its message is shown), and the
            ' level switch is then abandoned.
            If DollarStatus < 0 Then
                ' Cleared so the -1 does not carry over into later dialog checks.
                DollarStatus = 0
                Exit Sub
            End If
            PAANZ.Enabled = False
            Me.F7.Text = "F7: Abbruch"
            H_NUMMER.Enabled = False
            F5.Enabled = False
            F6.Enabled = False
            F7.Enabled = True
            F8.Enabled = True
            F11.Enabled = False
            F12.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' On entering the number field: DollarStatus is reset, the active colour pair and status text
    ''' are set, and Refresh repaints at once.
    ''' </summary>
    Private Sub H_NUMMER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_NUMMER.Enter
        DollarStatus = 0
        Me.H_NUMMER.Appearance.ForeColor = FARBE_AKT_V
        Me.H_NUMMER.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Nummer der Positionsart")
        Me.Refresh()

    End Sub


End Class
