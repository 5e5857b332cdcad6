' Loads the data behind this form from the ODBC databases and saves part of it back. Text blocks
' come from GLRTFTEXT, keyed "BAR-" plus the block number, when RTF_AKTIV is set; otherwise they
' come from KASTEX under firm 0. Each text-block lookup fills one of two fields: the short heading
' or the full text. Project loading reads KABPRO and the KABPRZ settings row and pulls in
' addresses through L_LESE_MW, L_LESE_AD and L_LESE_FI. It also creates the KABPRZ row if none
' exists, which L_SETZE_PR needs, so L_HOLE_PR must run before L_SETZE_PR.
Imports GL

Partial Public Class KAL280
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Puts the heading of text block _txnr into H_ASTICH when _typ is "A" and into H_ESTICH for
    ''' any other _typ. A missing block is reported through ASK, and the field keeps its old value.
    ''' </summary>
    Private Sub L_HOLE_ST(ByVal _typ As String, ByVal _txnr As String)

        ' An empty number is not looked up, so no message appears and neither field changes.
        If _txnr = "" Then Exit Sub

        ' es gibt zwei Varianten: RTF oder Grundtext
        If RTF_AKTIV = True Then
            Dim objCommand As New Odbc.OdbcCommand
            objCommand.Parameters.Clear()
            Try
                objCommand.Connection = cnnPGMDBIBS
                objCommand.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM = ?"
                ' RTF blocks are stored under a program key made of "BAR-" plus the number, e.g.
                ' block "12" is looked up as "BAR-12".
                objCommand.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "BAR-" & _txnr
                objCommand.CommandType = CommandType.Text
                daGLRTFTEXT.SelectCommand = objCommand
                dtGLRTFTEXT = New DataTable
                dtGLRTFTEXT.Clear()
                daGLRTFTEXT.Fill(dtGLRTFTEXT)
                ' ASK shows the message built in ASKText: T0 holds the text, B0 names the one
                ' button, and every other slot is set to empty.
                If dtGLRTFTEXT.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Textbaustein '" & _txnr & "' ist nicht vorhanden!")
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

                    ' DollarStatus is reset before ASK is called, in the same way as every other
                    ' message in this file.
                    DollarStatus = 0
                    ASK()
                    Exit Sub
                End If
                If _typ = "A" Then
                    ' In RTF mode the heading comes from the BEZ column of the first matching row,
                    ' whichever LFDNR it has.
                    H_ASTICH.Value = iBSStr(dtGLRTFTEXT.Rows(0).Item("BEZ")).Trim
                Else
                    H_ESTICH.Value = iBSStr(dtGLRTFTEXT.Rows(0).Item("BEZ")).Trim
                End If
            Catch ex As Exception
                Dim st As New StackTrace()
                ' A database failure is reported through Fehlermeldung and the method returns, so
                ' neither heading field changes.
                Dim einMerker As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                ' The command is disposed on every path, including the early Exit Sub after the
                ' message.
                objCommand.Dispose()
            End Try
        Else
            Dim objCommand As New Odbc.OdbcCommand
            objCommand.Parameters.Clear()
            Try
                objCommand.Connection = cnnPGMKAIBS
                objCommand.CommandText = "SELECT * FROM KASTEX WHERE FIRMA = ? AND NUMMER = ?"
                ' Basic texts are always read for firm 0, not for PR_FIRMA.
                objCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 0
                objCommand.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _txnr
                objCommand.CommandType = CommandType.Text
                daKASTEX.SelectCommand = objCommand
                dtKASTEX = New DataTable
                dtKASTEX.Clear()
                daKASTEX.Fill(dtKASTEX)
                If dtKASTEX.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Textbaustein '" & _txnr & "' ist nicht vorhanden!")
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
                    ' Only the basic-text branch shows BIETER again after the message; the RTF
                    ' branch does not.
                    BIETER.Show()
                    Exit Sub
                End If
                If _typ = "A" Then
                    ' In basic-text mode the heading comes from the STICH column.
                    H_ASTICH.Value = iBSStr(dtKASTEX.Rows(0).Item("STICH")).Trim
                Else
                    H_ESTICH.Value = iBSStr(dtKASTEX.Rows(0).Item("STICH")).Trim
                End If
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim einMerker As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                objCommand.Dispose()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Returns the body of text block _tnr through _tex, as RTF from GLRTFTEXT or as trimmed text
    ''' from KASTEX's TEXT column. No message is shown when the block is missing.
    ''' </summary>
    Private Sub L_LESE_TX(ByVal _tnr As String, ByRef _tex As String)

        ' _tex is cleared first, so an empty number, a missing block or a failed read all give the
        ' caller an empty string.
        _tex = ""

        If _tnr = "" Then Exit Sub

        ' es gibt zwei Varianten: RTF oder Grundtext
        If RTF_AKTIV = True Then
            Dim objCommand As New Odbc.OdbcCommand
            Try
                objCommand.Connection = cnnPGMDBIBS
                objCommand.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM = ? AND LFDNR = ?"
                objCommand.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "BAR-" & _tnr
                ' Only the entry with LFDNR 0 is read for the RTF body.
                objCommand.Parameters.Add("LFDNR", Odbc.OdbcType.Int).Value = 0
                objCommand.CommandType = CommandType.Text
                daGLRTFTEXT.SelectCommand = objCommand
                dtGLRTFTEXT = New DataTable
                daGLRTFTEXT.Fill(dtGLRTFTEXT)
                ' Leaving here still runs the Finally block, so the command is disposed even when
                ' no row is found.
                If dtGLRTFTEXT.Rows.Count = 0 Then Exit Sub
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim einMerker As New Fehlermeldung(st, ex, False, "")
            Finally
                objCommand.Dispose()
            End Try
            ' The column value is taken without iBSStr or Trim, so RTF text keeps its exact
            ' content; any failure in reading it, including an empty table, gives "".
            Try
                _tex = dtGLRTFTEXT.Rows(0).Item("RTFTEXT")
            Catch ex As Exception
                _tex = ""
            End Try
        Else
            Dim objCommand As New Odbc.OdbcCommand
            objCommand.Parameters.Clear()
            Try
                objCommand.Connection = cnnPGMKAIBS
                objCommand.CommandText = "SELECT * FROM KASTEX WHERE FIRMA = ? AND NUMMER = ?"
                objCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 0
                objCommand.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _tnr
                objCommand.CommandType = CommandType.Text
                daKASTEX.SelectCommand = objCommand
                dtKASTEX = New DataTable
                dtKASTEX.Clear()
                daKASTEX.Fill(dtKASTEX)
                ' A missing row makes Rows(0) throw; this inner catch turns that into an empty
                ' text without calling Fehlermeldung.
                Try
                    _tex = iBSStr(dtKASTEX.Rows(0).Item("TEXT")).Trim
                Catch ex As Exception
                    _tex = ""
                End Try
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim einMerker As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                objCommand.Dispose()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Loads project PROJEKT_NR of firm PR_FIRMA. It sets the window title and the OZ digit counts,
    ''' reads VAT data and addresses, and makes sure a KABPRZ row exists. It then fills the form
    ''' fields from that row's DATEN string.
    ''' </summary>
    Private Sub L_HOLE_PR()
        Dim objCommand As New Odbc.OdbcCommand

        Try
            objCommand.Connection = cnnPGMKAIBS
            objCommand.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            objCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            objCommand.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
            objCommand.CommandType = CommandType.Text
            daKABPRO.SelectCommand = objCommand
            ' dtKABPRO is filled as it is, not replaced by a new table, and every later step reads
            ' its first row.
            daKABPRO.Fill(dtKABPRO)
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                ' The message takes the project number from dtKAUSER, not from PROJEKT_NR.
                PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden!")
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
                ' BI is "F" here, while a missing text block uses "W"; in both cases the form is
                ' closed afterwards through L_ENDE.
                PutItemID(ASKText, "BI", "F")

                DollarStatus = 0
                ASK()
                L_ENDE()
                Exit Sub
            End If

            Dim _nummer As String = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            Dim _kubez1 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            Dim _kubez2 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            Dim _kubez3 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim

            ' For example, with Me_Text "Angebot", NUMMER "P12" and KUBEZ1 "Muster", the title
            ' becomes "Angebot [P12 / Muster]".
            Me.Text = Me_Text & " [" & _nummer & " / " & _kubez1 & "]"
            ' These digit counts are stored in the G_OZ fields for the other methods of the class
            ' to use.
            G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim einMerker As New Fehlermeldung(st, ex, False, "")
            ' Any error while loading the project closes the form, because the later steps all
            ' need the project row.
            L_ENDE()
            Exit Sub
        Finally
            objCommand.Dispose()
        End Try

        Dim _kasfirma As String = ""
        Dim _kaskurz As String = ""
        Dim _kasaufnam As String = ""

        ' These reads happen outside the Try blocks, so their own error handling applies.
        L_LESE_MW(iBSInt(dtKABPRO.Rows(0).Item("USTNR")))
        ' A bidder number above 0 loads that address as "AB"; 0 falls back to L_LESE_FI; a
        ' negative value loads neither.
        If iBSInt(dtKABPRO.Rows(0).Item("BIETER")) > 0 Then L_LESE_AD(iBSInt(dtKABPRO.Rows(0).Item("BIETER")), "AB")
        If iBSInt(dtKABPRO.Rows(0).Item("BIETER")) = 0 Then L_LESE_FI()

        Dim daKABPRZclassic As Odbc.OdbcCommand = New Odbc.OdbcCommand
        daKABPRZclassic.Parameters.Clear()
        Try
            daKABPRZclassic.Connection = cnnPGMKAIBS
            daKABPRZclassic.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            daKABPRZclassic.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            daKABPRZclassic.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            daKABPRZclassic.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = daKABPRZclassic
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
            ' A new project gets an empty settings row at once. This lets the reads below and
            ' L_SETZE_PR rely on Rows(0) being there.
            If dtKABPRZ.Rows.Count = 0 Then
                If dtKABPRZ.Rows.Count = 0 Then
                    Dim dRow As DataRow = dtKABPRZ.NewRow()
                    dRow.Item("DATEN") = ""
                    dRow.Item("FIRMA") = PR_FIRMA
                    dRow.Item("PROJEKT") = PROJEKT_NR
                    dtKABPRZ.Rows.Add(dRow)
                    ' The command builder supplies the INSERT for Update; without it the new row
                    ' could not be written.
                    Dim objCommandBuilder As New Odbc.OdbcCommandBuilder(daKABPRZ)
                    daKABPRZ.Update(dtKABPRZ)
                End If
            End If

            Try
                ' DATEN holds values stored under item keys; if AB_DATUM is missing or cannot be
                ' turned into a date, today's date is used.
                AB_DATUM.Value = iBSDate(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "AB_DATUM"))
            Catch ex As Exception
                AB_DATUM.Value = Date.Today
            End Try
            H_AUSF.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "AUSF")).Trim
            ' AD_TEXT4 and AD_TEXT5 are read here, but L_SETZE_PR does not write them back.
            ad_text4 = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "AD_TEXT4")).Trim
            ad_text5 = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "AD_TEXT5")).Trim
            VERGABEART.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "VERGABEART")).Trim
            ANLAGEN.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "ANLAGEN")).Trim
            KOMMENTAR.Value = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "KOMMENTAR")).Trim
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim einMerker As New Fehlermeldung(st, ex, False, "")
            ' After a KABPRZ error the method returns before the builder-owner addresses are
            ' loaded.
            Exit Sub
        Finally
            daKABPRZclassic.Dispose()
        End Try

        ' Baubeteiligte in den Form_to_...Editoren besorgen
        If iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1")) > 0 Then L_LESE_AD(iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1")), "BH")

        ' BAUHERR2 is loaded under the "PL" role; BAUHERR1 is loaded under "BH".
        If iBSInt(dtKABPRO.Rows(0).Item("BAUHERR2")) > 0 Then L_LESE_AD(iBSInt(dtKABPRO.Rows(0).Item("BAUHERR2")), "PL")

    End Sub

    ''' <summary>
    ''' Writes the form's AB_DATUM, AUSF, VERGABEART, ANLAGEN and KOMMENTAR values into the DATEN
    ''' string of the project's KABPRZ row and saves it.
    ''' </summary>
    Private Sub L_SETZE_PR()

        Dim objCommand As New Odbc.OdbcCommand
        objCommand.Parameters.Clear()

        Try
            objCommand.Connection = cnnPGMKAIBS
            objCommand.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            objCommand.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            objCommand.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            objCommand.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = objCommand
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            Dim objCommandBuilder As New Odbc.OdbcCommandBuilder(daKABPRZ)
            ' Passing True makes the generated commands name their parameters after the columns.
            daKABPRZ.InsertCommand = objCommandBuilder.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = objCommandBuilder.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = objCommandBuilder.GetDeleteCommand(True)

            ' The row is expected to exist already, because L_HOLE_PR created it; with an empty
            ' table Rows(0) throws and the catch below reports the error.
            Dim _daten As String = iBSStr(dtKABPRZ.Rows(0).Item("DATEN"))
            ' Each PutItemID call sets one key in the existing DATEN string; keys that are not
            ' named here are not written by this method.
            PutItemID(_daten, "AB_DATUM", AB_DATUM.Value)
            PutItemID(_daten, "AUSF", H_AUSF.Value)
            PutItemID(_daten, "VERGABEART", VERGABEART.Value)
            PutItemID(_daten, "ANLAGEN", ANLAGEN.Value)
            PutItemID(_daten, "KOMMENTAR", KOMMENTAR.Value)
            dtKABPRZ.Rows(0).Item("DATEN") = _daten
            dtKABPRZ.Rows(0).Item("FIRMA") = PR_FIRMA
            dtKABPRZ.Rows(0).Item("PROJEKT") = PROJEKT_NR
            ' Update writes the changed row back through the generated UPDATE command.
            daKABPRZ.Update(dtKABPRZ)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim einMerker As New Fehlermeldung(st, ex, False, "")
            ' A failed save is only reported through Fehlermeldung; the form stays open and its
            ' values are not reset.
            Exit Sub
        Finally
            objCommand.Dispose()
        End Try

    End Sub

End Class
