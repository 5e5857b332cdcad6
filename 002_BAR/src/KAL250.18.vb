' Loads and applies the opening, closing and heading texts for the document type chosen in DD_ART.
' L_HOLE_AE reads two KAVOR rows over ODBC, both keyed by the form's name and by the BENUTZER tags
' "KAL250_ANF" and "KAL250_END". If a row is missing, it first inserts one with default entries.
' It then puts each row's packed DRVOR string into ListeAnfang or ListeEnde. L_HOLE_ATX picks
' entries out of ListeHtext, ListeAnfang and ListeEnde by the DD_ART letter and fills H_TEXT,
' H_ANFANG and H_ENDE. It therefore sees new opening and closing texts only after L_HOLE_AE has
' run.
Imports GL

Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Datenfelder"

#End Region

#Region "Hole_HtextF"
    ''' <summary>
    ''' Each branch reads the keys whose suffix is the DD_ART letter; for example "E" reads TEXT_E,
    ''' ANFANG_E and ENDE_E. If the letter matches no branch, only the number fields are reset and
    ''' the text fields keep their content.
    ''' </summary>
    Private Sub L_HOLE_ATX()

        ' The number range is disabled and zeroed for every type, and only the "N" branch turns it
        ' back on.
        SB_NRVON.Enabled = False
        SB_NRBIS.Enabled = False

        SB_NRVON.Value = 0
        SB_NRBIS.Value = 0

        If DD_ART.Value = "F" Then
            Me.H_TEXT.Value = GL.iBSStr(GL.GetItemID(ListeHtext, "TEXT_F")).Trim
            ' Because the value is trimmed first, a missing or whitespace-only TEXT_F entry also
            ' falls back to the fixed heading.
            If Me.H_TEXT.Value = "" Then Me.H_TEXT.Value = "A n g e b o t"
            ' A disabled text box is never overwritten, so it keeps whatever it already shows.
            If H_ANFANG.Enabled Then
                Try
                    ' If assigning the stored value as RTF throws, the catch writes the same
                    ' trimmed value into Text, so the entry still appears as plain text.
                    H_ANFANG.Rtf = GL.iBSStr(GL.GetItemID(ListeAnfang, "ANFANG_F")).Trim
                Catch ex As Exception
                    H_ANFANG.Text = GL.iBSStr(GL.GetItemID(ListeAnfang, "ANFANG_F")).Trim
                End Try
            End If
            If H_ENDE.Enabled Then
                Try
                    H_ENDE.Rtf = GL.iBSStr(GL.GetItemID(ListeEnde, "ENDE_F")).Trim
                Catch ex As Exception
                    H_ENDE.Text = GL.iBSStr(GL.GetItemID(ListeEnde, "ENDE_F")).Trim
                End Try
            End If

        ElseIf DD_ART.Value = "E" Then
            Me.H_TEXT.Value = GL.iBSStr(GL.GetItemID(ListeHtext, "TEXT_E")).Trim
            If Me.H_TEXT.Value = "" Then Me.H_TEXT.Value = "A n g e b o t"
            If H_ANFANG.Enabled Then
                Try
                    H_ANFANG.Rtf = GL.iBSStr(GL.GetItemID(ListeAnfang, "ANFANG_E")).Trim
                Catch ex As Exception
                    H_ANFANG.Text = GL.iBSStr(GL.GetItemID(ListeAnfang, "ANFANG_E")).Trim
                End Try
            End If
            If H_ENDE.Enabled Then
                Try
                    H_ENDE.Rtf = GL.iBSStr(GL.GetItemID(ListeEnde, "ENDE_E")).Trim
                Catch ex As Exception
                    H_ENDE.Text = GL.iBSStr(GL.GetItemID(ListeEnde, "ENDE_E")).Trim
                End Try
            End If

        ElseIf DD_ART.Value = "N" Then
            Me.H_TEXT.Value = GL.iBSStr(GL.GetItemID(ListeHtext, "TEXT_N")).Trim
            If Me.H_TEXT.Value = "" Then Me.H_TEXT.Value = "Nachtragsangebot"
            ' Only a supplementary offer ("N") lets the user enter a number range; both fields
            ' start again at 0.
            SB_NRVON.Enabled = True
            SB_NRBIS.Enabled = True
            SB_NRVON.Value = 0
            SB_NRBIS.Value = 0
            If H_ANFANG.Enabled Then
                Try
                    H_ANFANG.Rtf = GL.iBSStr(GL.GetItemID(ListeAnfang, "ANFANG_N")).Trim
                Catch ex As Exception
                    H_ANFANG.Text = GL.iBSStr(GL.GetItemID(ListeAnfang, "ANFANG_N")).Trim
                End Try
            End If
            If H_ENDE.Enabled Then
                Try
                    H_ENDE.Rtf = GL.iBSStr(GL.GetItemID(ListeEnde, "ENDE_N")).Trim
                Catch ex As Exception
                    H_ENDE.Text = GL.iBSStr(GL.GetItemID(ListeEnde, "ENDE_N")).Trim
                End Try
            End If

        ElseIf DD_ART.Value = "M" Then
            Me.H_TEXT.Value = GL.iBSStr(GL.GetItemID(ListeHtext, "TEXT_M")).Trim
            If Me.H_TEXT.Value = "" Then Me.H_TEXT.Value = "A n g e b o t"
            If H_ANFANG.Enabled Then
                Try
                    H_ANFANG.Rtf = GL.iBSStr(GL.GetItemID(ListeAnfang, "ANFANG_M")).Trim
                Catch ex As Exception
                    H_ANFANG.Text = GL.iBSStr(GL.GetItemID(ListeAnfang, "ANFANG_M")).Trim
                End Try
            End If
            If H_ENDE.Enabled Then
                Try
                    H_ENDE.Rtf = GL.iBSStr(GL.GetItemID(ListeEnde, "ENDE_M")).Trim
                Catch ex As Exception
                    H_ENDE.Text = GL.iBSStr(GL.GetItemID(ListeEnde, "ENDE_M")).Trim
                End Try
            End If

        ElseIf DD_ART.Value = "B" Then
            Me.H_TEXT.Value = GL.iBSStr(GL.GetItemID(ListeHtext, "TEXT_B")).Trim
            If Me.H_TEXT.Value = "" Then Me.H_TEXT.Value = "B i e t e r g e m e i n s c h a f t"
            If H_ANFANG.Enabled Then
                Try
                    H_ANFANG.Rtf = GL.iBSStr(GL.GetItemID(ListeAnfang, "ANFANG_B")).Trim
                Catch ex As Exception
                    H_ANFANG.Text = GL.iBSStr(GL.GetItemID(ListeAnfang, "ANFANG_B")).Trim
                End Try
            End If
            If H_ENDE.Enabled Then
                Try
                    H_ENDE.Rtf = GL.iBSStr(GL.GetItemID(ListeEnde, "ENDE_B")).Trim
                Catch ex As Exception
                    H_ENDE.Text = GL.iBSStr(GL.GetItemID(ListeEnde, "ENDE_B")).Trim
                End Try
            End If

        ElseIf DD_ART.Value = "P" Then
            Me.H_TEXT.Value = GL.iBSStr(GL.GetItemID(ListeHtext, "TEXT_P")).Trim
            If Me.H_TEXT.Value = "" Then Me.H_TEXT.Value = "A n g e b o t"
            If H_ANFANG.Enabled Then
                Try
                    H_ANFANG.Rtf = GL.iBSStr(GL.GetItemID(ListeAnfang, "ANFANG_P")).Trim
                Catch ex As Exception
                    H_ANFANG.Text = GL.iBSStr(GL.GetItemID(ListeAnfang, "ANFANG_P")).Trim
                End Try
            End If
            If H_ENDE.Enabled Then
                Try
                    H_ENDE.Rtf = GL.iBSStr(GL.GetItemID(ListeEnde, "ENDE_P")).Trim
                Catch ex As Exception
                    H_ENDE.Text = GL.iBSStr(GL.GetItemID(ListeEnde, "ENDE_P")).Trim
                End Try
            End If

        ElseIf DD_ART.Value = "G" Then
            Me.H_TEXT.Value = GL.iBSStr(GL.GetItemID(ListeHtext, "TEXT_G")).Trim
            If Me.H_TEXT.Value = "" Then Me.H_TEXT.Value = "Auftragsbestätigung"
            If H_ANFANG.Enabled Then
                Try
                    H_ANFANG.Rtf = GL.iBSStr(GL.GetItemID(ListeAnfang, "ANFANG_G")).Trim
                Catch ex As Exception
                    H_ANFANG.Text = GL.iBSStr(GL.GetItemID(ListeAnfang, "ANFANG_G")).Trim
                End Try
            End If
            If H_ENDE.Enabled Then
                Try
                    H_ENDE.Rtf = GL.iBSStr(GL.GetItemID(ListeEnde, "ENDE_G")).Trim
                Catch ex As Exception
                    H_ENDE.Text = GL.iBSStr(GL.GetItemID(ListeEnde, "ENDE_G")).Trim
                End Try
            End If
            ' In VB, a string compared with Nothing is equal when it is empty, so an empty or
            ' missing DRUCKVORLAGE_G leaves DD_DV unchanged. Only type "G" can change DD_DV here.
            If GL.iBSStr(GL.GetItemID(ListeHtext, "DRUCKVORLAGE_G")).Trim = Nothing Then
            Else
                DD_DV.Value = GL.iBSStr(GL.GetItemID(ListeHtext, "DRUCKVORLAGE_G")).Trim
            End If

        ElseIf DD_ART.Value = "A" Then
            Me.H_TEXT.Value = GL.iBSStr(GL.GetItemID(ListeHtext, "TEXT_A")).Trim
            If Me.H_TEXT.Value = "" Then Me.H_TEXT.Value = "Preisanfrage/Ausschreibung"
            If H_ANFANG.Enabled Then
                Try
                    H_ANFANG.Rtf = GL.iBSStr(GL.GetItemID(ListeAnfang, "ANFANG_A")).Trim
                Catch ex As Exception
                    H_ANFANG.Text = GL.iBSStr(GL.GetItemID(ListeAnfang, "ANFANG_A")).Trim
                End Try
            End If
            If H_ENDE.Enabled Then
                Try
                    H_ENDE.Rtf = GL.iBSStr(GL.GetItemID(ListeEnde, "ENDE_A")).Trim
                Catch ex As Exception
                    H_ENDE.Text = GL.iBSStr(GL.GetItemID(ListeEnde, "ENDE_A")).Trim
                End Try
            End If

        End If

        ' TextUeberschrift receives the heading as finally set, including a fallback default, or
        ' the unchanged value when no branch matched.
        TextUeberschrift = Me.H_TEXT.Value

    End Sub

#End Region

#Region "BeiLoad Stammdaten"
    ''' <summary>
    ''' Runs two lookups, one after the other, on one command object and on the shared
    ''' daKAVOR/dtKAVOR pair. The first gives ListeAnfang and the second gives ListeEnde.
    ''' </summary>
    Private Sub L_HOLE_AE()

        ' Returns before any database access when the opening text is disabled, so both lists keep
        ' their earlier values.
        If H_ANFANG.Enabled = False Then Exit Sub

        ' Kopftext oder Kalkulationstext ?

        Dim command As Odbc.OdbcCommand = New Odbc.OdbcCommand

        command.Parameters.Clear()
        Try

            command.Connection = cnnPGMKAIBS

            ' The settings row is keyed by the form's Name plus a fixed tag, so each text group
            ' has its own row per form.
            command.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            command.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            command.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "KAL250_ANF"
            command.CommandType = CommandType.Text
            daKAVOR.SelectCommand = command
            ' Clearing first stops rows from an earlier fill from mixing with this result, since
            ' dtKAVOR is reused.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cb As System.Data.Odbc.OdbcCommandBuilder
            ' The command builder derives insert, update and delete commands from the current
            ' select. These commands stay on daKAVOR and also serve the insert in the second
            ' lookup, which builds none of its own.
            cb = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim Eintrag As String = ""

            ' No row yet: an entry is created with empty opening texts for all eight type letters
            ' and saved at once, so the next load reads it instead.
            If dtKAVOR.Rows.Count = 0 Then
                Dim DR As DataRow
                DR = dtKAVOR.NewRow

                Call PutItemID(Eintrag, "ANFANG_F", "")
                Call PutItemID(Eintrag, "ANFANG_E", "")
                Call PutItemID(Eintrag, "ANFANG_N", "")
                Call PutItemID(Eintrag, "ANFANG_M", "")
                Call PutItemID(Eintrag, "ANFANG_B", "")
                Call PutItemID(Eintrag, "ANFANG_P", "")
                Call PutItemID(Eintrag, "ANFANG_G", "")
                Call PutItemID(Eintrag, "ANFANG_A", "")


                ' DRVOR carries the packed key/value string, while PROGRAMM and BENUTZER repeat
                ' the query keys so the new row is found next time.
                DR.Item("DRVOR") = Eintrag
                DR.Item("PROGRAMM") = Me.Name
                DR.Item("BENUTZER") = "KAL250_ANF"
                dtKAVOR.Rows.Add(DR)
                daKAVOR.Update(dtKAVOR)

            Else
                ' Only the first row is used if more than one matches.
                Eintrag = dtKAVOR.Rows(0).Item("DRVOR")

            End If

            ListeAnfang = Eintrag

        Catch ex As Exception
            ' After a failure the error is reported and the method leaves early. The closing-text
            ' lookup is skipped and ListeEnde keeps its previous value.
            Dim FE = New GL.Fehlermeldung(New StackTrace(), ex, False, "")
            command.Dispose()
            Exit Sub
        Finally

        End Try

        ' Kopftext oder Kalkulationstext ?

        command.Parameters.Clear()
        ' Same steps as above for the closing texts. The filled adapter and the cleared parameter
        ' list are reused, and only the tag changes.
        Try

            command.Connection = cnnPGMKAIBS

            command.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            command.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            command.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "KAL250_END"
            command.CommandType = CommandType.Text
            daKAVOR.SelectCommand = command
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)


            Dim Eintrag As String = ""

            If dtKAVOR.Rows.Count = 0 Then
                ' This default is stored only for ENDE_F, and all other type letters start empty.
                Dim E_TEXT1 As String = "Ich/Wir erkenne(n) den vom Auftraggeber verfassten Wortlaut der Urschrift des " +
                    "Leistungsverzeichnisses als allein verbindlich an." + ControlChars.CrLf + ControlChars.CrLf +
                    "Dieser Kurztext gilt nicht als Wortlaut der Urschrift."

                ' The #S and #P markers are stored exactly as written, and nothing in this method
                ' replaces them.
                Dim E_TEXT2 As String = "Dieses Leistungsverzeichnis besteht aus Seite 1 bis Seite #S und enthält #P Positionen."

                Dim DR As DataRow
                DR = dtKAVOR.NewRow

                Call PutItemID(Eintrag, "ENDE_F", E_TEXT1)
                Call PutItemID(Eintrag, "ENDE_E", "")
                Call PutItemID(Eintrag, "ENDE_N", "")
                Call PutItemID(Eintrag, "ENDE_M", "")
                Call PutItemID(Eintrag, "ENDE_B", "")
                Call PutItemID(Eintrag, "ENDE_P", "")
                Call PutItemID(Eintrag, "ENDE_G", "")
                Call PutItemID(Eintrag, "ENDE_A", "")
                ' K032 is an extra entry in the closing-text row beyond the eight per-type keys,
                ' and it holds the page and position sentence.
                Call PutItemID(Eintrag, "K032", E_TEXT2)

                DR.Item("DRVOR") = Eintrag
                DR.Item("PROGRAMM") = Me.Name
                DR.Item("BENUTZER") = "KAL250_END"
                dtKAVOR.Rows.Add(DR)
                daKAVOR.Update(dtKAVOR)

            Else
                Eintrag = dtKAVOR.Rows(0).Item("DRVOR")

            End If

            ListeEnde = Eintrag

        Catch ex As Exception
            ' A failure here comes after ListeAnfang was already set. The opening texts stay
            ' updated while ListeEnde keeps its old value.
            Dim FE = New GL.Fehlermeldung(New StackTrace(), ex, False, "")
        Finally
            ' The one command object serves both lookups and is disposed here once both have run.
            If command IsNot Nothing Then
                command.Dispose()
            End If
        End Try

    End Sub
#End Region

End Class
