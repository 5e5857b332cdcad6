' Partial form logic for a position list: it resets the entry fields for a new position, loads a
' position's note, deletes a position after confirmation, and fills fields from a referenced
' position. The methods share the form's data tables and adapters (dtKABPOS, dtKABPON, dtKABMED,
' dtKABPOS_REF) and the ODBC connection cnnPGMKAIBS. Every query filters by PR_FIRMA and
' PROJEKT_NR. L_LOE_OZ reads the current position's OZ from the first row of dtKABPOS and then
' replaces that table with the project's remaining positions, so dtKABPOS must hold the current
' position before a delete.
Imports System.Data.Odbc
Imports GL

Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' Deklarationen DATAPORT ITEMS und TABLEITEMS

    ' Deklarationen TABELLEN KABPOS zur Ausgabe - speziell für TREEVIEW -> kellner(t1)

    ' Deklarationen TABELLEN KABPON zur Ausgabe - speziell für TREEVIEW -> kellner(t1)

    ' Deklarationen TABELLEN KABMED zur Ausgabe - speziell für TREEVIEW -> kellner(t1)

#Region "neues Leistungsverzeichnis Anzeigen"
    ''' <summary>
    ''' Puts the entry controls into a blank state for a new position. Numeric fields become 0, text
    ''' fields empty, DD_PA becomes "N", DD_GR becomes "A", and all check boxes are cleared. If RTF
    ''' editing is on, the rich text is also cleared and the chosen font menu entry is applied.
    ''' </summary>
    Public Sub L_ANZ_NEU()

        ' Combo deselektieren
        DD_PAneu.SelectedIndex = 0

        LV_MENGE.Value = 0
        H_ME.Value = ""
        DD_PA.Value = "N"
        H_TEXT.Value = ""
        H_LANG.Value = ""
        NOTIZ.Value = ""
        SF_MENGE.Value = 0
        EP_ZIEL.Value = 0
        EP_FAK.Value = 0
        EP_KAL.Value = 0
        PROZENT.Value = 0
        VA_MENGE.Value = 0
        NACH_NR.Value = 0
        DRUCK_OZ.Value = ""
        DD_GR.Value = "A"
        DD_GW.Value = ""
        CB_BIE.Checked = False
        MW_AUS.Checked = False
        NEUE_SEITE.Checked = False
        CB_EFB.Checked = False
        KZ_ZUSCHLAG.Checked = False

        ' RTF font sizes are in half points, so fs18/fs20/fs22/fs24 mean 9/10/11/12 pt, matching
        ' the menu entries. Each ElseIf chain rewrites only the first family and the first size it
        ' finds. For example, with Arial 9 checked and content holding both fs24 and fs20, only
        ' fs24 becomes fs18.
        If RTF_AKTIV Then

            ' Any exception in the font rewrite is swallowed by the empty Catch, so clearing the
            ' fields always completes and the call to L_SCHALTEN_EA below still runs.
            Try
                RTF_TEXT.Content = Nothing
                RichTextBox.Clear()

                If tsm_RTF_ARIAL_09.Checked Then

                    ' Replace works on the whole RTF string, so each occurrence of the family name
                    ' is changed, in the font table and anywhere else.
                    If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Arial")
                    ElseIf RTF_TEXT.Content.IndexOf("Courier New") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Courier New", "Arial")
                    End If

                    If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs18")
                    ElseIf RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs18")
                    ElseIf RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs18")
                    End If

                ElseIf tsm_RTF_ARIAL_10.Checked Then

                    If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Arial")
                    ElseIf RTF_TEXT.Content.IndexOf("Courier New") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Courier New", "Arial")
                    End If

                    If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs20")
                    ElseIf RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs20")
                    ElseIf RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs20")
                    End If

                ElseIf tsm_RTF_ARIAL_11.Checked Then


                    If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Arial")
                    ElseIf RTF_TEXT.Content.IndexOf("Courier New") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Courier New", "Arial")
                    End If

                    If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs22")
                    ElseIf RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs22")
                    ElseIf RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs22")
                    End If

                ElseIf tsm_RTF_ARIAL_12.Checked Then


                    If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Arial")
                    ElseIf RTF_TEXT.Content.IndexOf("Courier New") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Courier New", "Arial")
                    End If

                    If RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs24")
                    ElseIf RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs24")
                    ElseIf RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs24")
                    End If

                ElseIf tsm_RTF_COURIER_09.Checked Then


                    ' The Courier branches mirror the Arial ones, converting Microsoft Sans Serif
                    ' or Arial to Courier New.
                    If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Courier New")
                    ElseIf RTF_TEXT.Content.IndexOf("Arial") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Arial", "Courier New")
                    End If

                    If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs18")
                    ElseIf RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs18")
                    ElseIf RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs18")
                    End If

                ElseIf tsm_RTF_COURIER_10.Checked Then


                    If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Courier New")
                    ElseIf RTF_TEXT.Content.IndexOf("Arial") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Arial", "Courier New")
                    End If

                    If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs20")
                    ElseIf RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs20")
                    ElseIf RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs20")
                    End If

                ElseIf tsm_RTF_COURIER_11.Checked Then


                    If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Courier New")
                    ElseIf RTF_TEXT.Content.IndexOf("Arial") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Arial", "Courier New")
                    End If

                    If RTF_TEXT.Content.IndexOf("fs24") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs24", "fs22")
                    ElseIf RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs22")
                    ElseIf RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs22")
                    End If

                ElseIf tsm_RTF_COURIER_12.Checked Then

                    If RTF_TEXT.Content.IndexOf("Microsoft Sans Serif") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Microsoft Sans Serif", "Courier New")
                    ElseIf RTF_TEXT.Content.IndexOf("Arial") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("Arial", "Courier New")
                    End If

                    If RTF_TEXT.Content.IndexOf("fs22") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs22", "fs24")
                    ElseIf RTF_TEXT.Content.IndexOf("fs20") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs20", "fs24")
                    ElseIf RTF_TEXT.Content.IndexOf("fs18") >= 0 Then
                        RTF_TEXT.Content = RTF_TEXT.Content.Replace("fs18", "fs24")
                    End If

                End If
            Catch ex As Exception
            End Try

        End If

        ' With no current position in H_POS, the input is switched off through
        ' L_SCHALTEN_EA("AUS").
        If H_POS.Value = "" Then L_SCHALTEN_EA("AUS")

    End Sub
#End Region

#Region "NOTIZ einlesen"
    ''' <summary>
    ''' Loads the note for position key _oz from KABPON into NOTIZ. It also sets nicht_da_no, which
    ''' stays True unless a note row exists. _oz is untyped, so Substring is late-bound.
    ''' </summary>
    Private Sub L_ANZ_NO(_oz)

        NOTIZ.Text = ""

        ' falls in ersten Spalte ein kein Leerzeichen steht wieder anhängen
        ' DIES kann passieren, wenn am Klient direkt Tastendruck beendet wird!!
        nicht_da_no = True
        ' OZ keys are 32 characters with a colon at index 28, as LV_VON in L_LOE_OZ shows. If a
        ' space sits there, the key is rebuilt as its first 28 characters plus ":" and three
        ' spaces, which gives 32 characters again. A key shorter than 29 characters makes
        ' Substring throw. The error is reported through Fehlermeldung, and the lookup continues
        ' with the unchanged key.
        Try
            If _oz.substring(28, 1) = " " Then
                _oz = _oz.substring(0, 28) & ":" & "   "
            End If
            ' nur zu Debugzwecken
        Catch ex As Exception
            Dim stack As New Diagnostics.StackTrace()
            Dim objFehler As New Fehlermeldung(stack, ex)
        End Try

        Dim SQLCMD As New OdbcCommand

#Region "Ansätze lesen"
        ' A failed query is reported, and NOTIZ stays empty with nicht_da_no still True.
        Try

            ' Werte in KABPON null
            ' ==================
            SQLCMD.Connection = cnnPGMKAIBS
            SQLCMD.CommandText = "SELECT * FROM KABPON WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            SQLCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            SQLCMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            SQLCMD.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            SQLCMD.CommandType = CommandType.Text
            daKABPON.SelectCommand = SQLCMD
            dtKABPON = New DataTable
            daKABPON.Fill(dtKABPON)

            ' Only the first matching row is used, and its note is trimmed before display.
            If dtKABPON.Rows.Count > 0 Then
                nicht_da_no = False
                NOTIZ.Text = iBSStr(dtKABPON.Rows(0).Item("NOTIZ")).Trim
            End If

        Catch ex As Exception
            Dim stack As New Diagnostics.StackTrace()
            Dim objFehler As New Fehlermeldung(stack, ex)
        Finally
            ' The command is disposed only when the connection reference is set. The connection
            ' itself is left as it is.
            If cnnPGMKAIBS IsNot Nothing Then
                SQLCMD.Dispose()
            End If
        End Try
#End Region

    End Sub
#End Region

#Region "Sub LOESCHEN OZ"
    ''' <summary>
    ''' Deletes the current position after one or two confirmations. It then reloads the project's
    ''' positions so the B_VB button color reflects whether any remain.
    ''' </summary>
    Private Sub L_LOE_OZ()

        ' ASKText is a keyed parameter string for the ASK dialog: text lines T0–T5, buttons B0–B5,
        ' and icon BI. Empty entries are set explicitly so values from an earlier dialog do not
        ' carry over.
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll die Position")
        PutItemID(ASKText, "T1", "'" & G_DROZ & "' " & H_TEXT.Value)
        PutItemID(ASKText, "T2", "gelöscht werden?")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Abbrechen")
        PutItemID(ASKText, "B1", "Position löschen")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")

        ' DollarStatus is reset before ASK so a stale value cannot decide the outcome. A result of
        ' 1 ends the method before anything is deleted.
        DollarStatus = 0
        ASK()
        If DollarStatus = 1 Then Exit Sub

        ' Falls EBENE_3 Position Check ob darunter Ansätze existieren
        Dim SQLCMD As New OdbcCommand
        SQLCMD.Parameters.Clear()

        ' Looks for calculation rows in KABMED under the OZ in the first row of dtKABPOS. If this
        ' query fails, the error is reported and the method exits without deleting.
        Try
            ' Werte in KABMED null
            ' ==================
            SQLCMD.Connection = cnnPGMKAIBS
            SQLCMD.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            SQLCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            SQLCMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            SQLCMD.Parameters.Add("OZ", OdbcType.Char).Value = dtKABPOS.Rows(0).Item("OZ")
            SQLCMD.CommandType = CommandType.Text
            daKABMED.SelectCommand = SQLCMD
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)

        Catch ex As Exception
            Dim stack As New Diagnostics.StackTrace()
            Dim objFehler As New Fehlermeldung(stack, ex)
            Exit Sub
        Finally
            If cnnPGMKAIBS IsNot Nothing Then
                SQLCMD.Dispose()
            End If
        End Try

        ' When dependent rows exist, a second warning shows their count. For example, with three
        ' rows it says '3' Rechenansätze, and the user must confirm again.
        If dtKABMED.Rows.Count > 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "In dieser Position sind noch '" & dtKABMED.Rows.Count & "' Rechenansätze (->Mengenermittlung) vorhanden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Abbrechen")
            PutItemID(ASKText, "B1", "Trotzdem löschen")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")

            DollarStatus = 0
            ASK()
            If DollarStatus = 1 Then Exit Sub

        End If

        ' Refresh repaints the form so the status text is visible while the stored procedure runs.
        iBS_SetStatusText("Löschen der Position aktiv...")
        Refresh()

        ' StoPro ausführen
        KAS113.KAS113_LOEPOS(PROJEKT_NR, LEPO)

        ' The bounds keep the 32-character key layout. The lower bound is all spaces between the
        ' colons, and the upper bound ends in "zzz", so the range covers every key with that colon
        ' pattern.
        Dim LV_VON As String = "   :   :   :   :   :        :   "
        Dim LV_BIS As String = "   :   :   :   :   :        :zzz"
        Dim SQLCMD02 As New OdbcCommand

        Try
            ' neu einlesen um zu erfahren ob noch Positionen da sind, wenn nicht deaktivieren!
            SQLCMD02.Parameters.Clear()
            SQLCMD02.Connection = cnnPGMKAIBS
            ' ODBC binds "?" placeholders by position, so the two parameters that share the name
            ' "OZ" fill the lower and upper bound in the order they are added.
            SQLCMD02.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? ORDER BY OZ"
            SQLCMD02.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            SQLCMD02.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            SQLCMD02.Parameters.Add("OZ", OdbcType.Char).Value = LV_VON
            SQLCMD02.Parameters.Add("OZ", OdbcType.Char).Value = LV_BIS
            SQLCMD02.CommandType = CommandType.Text
            daKABPOS.SelectCommand = SQLCMD02
            ' dtKABPOS is replaced by the project's full list ordered by OZ. Later code that reads
            ' dtKABPOS.Rows(0) sees the first remaining position, not the deleted one.
            dtKABPOS = New DataTable

            daKABPOS.Fill(dtKABPOS)

            ' The button turns light gray when no position is left and green-yellow otherwise. If
            ' the reload fails, the empty Catch leaves the color unchanged.
            If dtKABPOS.Rows.Count = 0 Then
                B_VB.BackColor = Color.LightGray
            Else
                B_VB.BackColor = Color.GreenYellow
            End If

        Catch ex As Exception
        Finally
            If cnnPGMKAIBS IsNot Nothing Then
                SQLCMD02.Dispose()
            End If
        End Try



    End Sub

#End Region

#Region "Falls Verweis die Restliche Datnberücksichtigen"
    ''' <summary>
    ''' Fills the display fields from the referenced position in dtKABPOS_REF. Every field it fills
    ''' is colored with FARBE_HIR_V/FARBE_HIR_H so referenced values stand out from values typed in
    ''' directly.
    ''' </summary>
    Sub L_ANZ_REF()

        ' The short text is taken from the reference only if it is empty, already shows the
        ' reference color, or the tsm_REF_KT option is checked. Otherwise text entered by the user
        ' is kept.
        If H_TEXT.Value = "" _
        Or H_TEXT.Appearance.ForeColor = FARBE_HIR_V _
        Or tsm_REF_KT.Checked Then
            ' Reading row 0 throws when dtKABPOS_REF has no rows. The handler then calls L_RO_TREE
            ' and leaves.
            Try
                H_TEXT.Appearance.ForeColor = FARBE_HIR_V
                H_TEXT.Appearance.BackColor = FARBE_HIR_H
                H_TEXT.Value = iBSStr(dtKABPOS_REF.Rows(0).Item("TEXT")).Trim
            Catch ex As Exception
                L_RO_TREE()
                Exit Sub
            End Try
        End If

        ' The row check is repeated here because the short-text block may have been skipped, and
        ' the following reads also need row 0.
        If dtKABPOS_REF.Rows.Count = 0 Then
            L_RO_TREE()
            Exit Sub
        End If
        H_LANG.Appearance.ForeColor = FARBE_HIR_V
        H_LANG.Appearance.BackColor = FARBE_HIR_H
        H_LANG.Value = iBSStr(dtKABPOS_REF.Rows(0).Item("LANG")).Trim

        If RTF_AKTIV Then
            Try
                ' RTF_LANG is used when present; otherwise the plain long text is used. If the
                ' comparison or the read throws, the Catch falls back to the plain long text as
                ' well.
                If dtKABPOS_REF.Rows(0).Item("RTF_LANG") = Nothing Then
                    RTF_TEXT.Content = iBSStr(dtKABPOS_REF.Rows(0).Item("LANG")).Trim
                Else
                    RTF_TEXT.Content = dtKABPOS_REF.Rows(0).Item("RTF_LANG")
                End If
            Catch ex As Exception
                RTF_TEXT.Content = iBSStr(dtKABPOS_REF.Rows(0).Item("LANG")).Trim
            End Try
        End If

        ' Without REF_POS, only the texts are taken over. Unit, prices and quantity keep their
        ' current values.
        If REF_POS = "" Then Exit Sub

        H_ME.Appearance.ForeColor = FARBE_HIR_V
        H_ME.Appearance.BackColor = FARBE_HIR_H
        H_ME.Value = iBSStr(dtKABPOS_REF.Rows(0).Item("DIM")).Trim

        ' Each numeric field has its own Try, so a bad value sets only that field to 0 and the
        ' others are still filled. The colors are set before the value, so a failed field keeps
        ' the reference color and shows 0.
        Try
            EP_ZIEL.Appearance.ForeColor = FARBE_HIR_V
            EP_ZIEL.Appearance.BackColor = FARBE_HIR_H
            EP_ZIEL.Value = iBSDec(dtKABPOS_REF.Rows(0).Item("EP_ZIEL"))
        Catch ex As Exception
            EP_ZIEL.Value = 0
        End Try

        Try
            EP_KAL.Appearance.ForeColor = FARBE_HIR_V
            EP_KAL.Appearance.BackColor = FARBE_HIR_H
            EP_KAL.Value = iBSDec(dtKABPOS_REF.Rows(0).Item("EP_KAL"))
        Catch ex As Exception
            EP_KAL.Value = 0
        End Try

        Try
            EP_FAK.Appearance.ForeColor = FARBE_HIR_V
            EP_FAK.Appearance.BackColor = FARBE_HIR_H
            EP_FAK.Value = iBSDec(dtKABPOS_REF.Rows(0).Item("EP_FAK"))
        Catch ex As Exception
            EP_FAK.Value = 0
        End Try

        Try
            VA_MENGE.Appearance.ForeColor = FARBE_HIR_V
            VA_MENGE.Appearance.BackColor = FARBE_HIR_H
            VA_MENGE.Value = iBSDec(dtKABPOS_REF.Rows(0).Item("VA_MENGE"))
        Catch ex As Exception
            VA_MENGE.Value = 0
        End Try

    End Sub
#End Region

End Class
