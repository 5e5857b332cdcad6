' Handles the address form's keyboard shortcuts, switches its controls between modes, and holds
' helper routines for it. ProcessDialogKey turns function keys into clicks on the form's buttons,
' depending on the current iBSEbene level (1 browse, 2 edit or insert, 99 search). Ebene then
' enables or disables the controls to match that level. EndeSuchen leaves search mode: it resets
' the search, sets level 1, calls Ebene and tidies the result grid. UpdateTabellen adds three
' columns to GLADRES, and GLAdressenNetPhone writes the rows of ADR2TELEKOM into two
' semicolon-separated CSV files in a folder the user picks.
Imports System.Data.Odbc
Imports System.IO

Partial Public Class GLADRESSEN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Taste/Funktionstaste definieren
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Ctrl+F starts a search only in browse level; in any other level the key falls through to
        ' the base handling at the end.
        If keyData = (Keys.Control Or Keys.F) Then
            If iBSEbene = 1 Then
                tsbSuchen.PerformClick()
                Return True
            End If
        ElseIf keyData = Keys.F1 Then
            ' F1 opens help for this form by passing the form's Name together with the
            ' Verfahren_HOME setting, and the key is then consumed.
            Dim iBD As New telleRioGlobal
            iBD.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        ElseIf keyData = Keys.F2 Then
            ' F2 runs TasteF2 but does not return True, so the key still reaches
            ' MyBase.ProcessDialogKey afterwards.
            Call TasteF2()
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            ' F7 and Escape both click the same button, whose caption Ebene sets to "Ende" or
            ' "Abbruch" depending on the level.
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            ' In level 2 the focus moves to the save button before the click, so the control being
            ' edited loses focus first. In level 99 the same button runs the search, because Ebene
            ' labels it "Suchen". In level 1, F8 is not handled here.
            If iBSEbene = 2 Then
                btnSpeichern.Focus()
                btnSpeichern.PerformClick()
                Return True
            ElseIf iBSEbene = 99 Then
                btnSpeichern.PerformClick()
                Return True
            End If
        ElseIf keyData = Keys.F6 OrElse keyData = Keys.F12 Then
            ' F6 and F12 trigger the return of an address only when EinMitRueckgabe is True;
            ' otherwise they pass to the base class.
            If EinMitRueckgabe = True Then
                btnAdresseZuruek.Focus()
                btnAdresseZuruek.PerformClick()
                Return True
            End If
        End If

        ' Any key not consumed above, including one whose level or mode condition failed, gets the
        ' default dialog handling.
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Enter bei Button verhindern
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Enter becomes a Tab only when the message's LParam equals the fixed value checked here;
        ' any other Enter keeps its normal behaviour through the base class.
        If keyData = Keys.Enter Then
            If msg.LParam = 18612225 Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Runs each ALTER TABLE separately, so a failing statement does not stop the next one. The
    ''' "MSS" database type gets VARCHAR columns; every other type gets VARCHAR2.
    ''' </summary>
    Private Sub UpdateTabellen()
        Try
            Dim ls_Datenbank As String

            ls_Datenbank = iBSVariable.GLDLLVar.DBIBS_DBTYP

            Select Case ls_Datenbank
                Case "MSS"

                    Call UpdateTabellenAusfuehren("ALTER TABLE GLADRES ADD NAME3 VARCHAR(35)")
                    Call UpdateTabellenAusfuehren("ALTER TABLE GLADRES ADD NAME4 VARCHAR(35)")
                    Call UpdateTabellenAusfuehren("ALTER TABLE GLADRES ADD ID_DATENGUT VARCHAR(32)")

                Case Else

                    Call UpdateTabellenAusfuehren("ALTER TABLE GLADRES ADD NAME3 VARCHAR2(35)")
                    Call UpdateTabellenAusfuehren("ALTER TABLE GLADRES ADD NAME4 VARCHAR2(35)")
                    Call UpdateTabellenAusfuehren("ALTER TABLE GLADRES ADD ID_DATENGUT VARCHAR2(32)")

            End Select
        Catch ex As Exception
            'nothing
        End Try
    End Sub

    ''' <summary>
    ''' Executes a single statement on cnnPGMDBIBS. Any exception is swallowed, so the caller
    ''' receives neither a result nor an error.
    ''' </summary>
    Private Sub UpdateTabellenAusfuehren(ue_SQL As String)
        Using OdbCCmd As New OdbcCommand
            Try
                OdbCCmd.Connection = cnnPGMDBIBS
                OdbCCmd.CommandText = ue_SQL
                OdbCCmd.ExecuteNonQuery()
            Catch ex As Exception
                'nix
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Sets the controls for the current telleRioEbene: 1 is browse, 2 is edit or insert, 99 is
    ''' search. Any other value changes nothing.
    ''' </summary>
    Private Sub Ebene()
        Try
            ' Browse level resets the variant to telleRioUnbestimmt, so a later switch to level 2
            ' without a preset variant counts as editing.
            If iBSEbene = 1 Then
                'Anzeige
                iBSVariante = iBSEnumVariante.telleRioUnbestimmt
                With ugAnzeige
                    .Enabled = True
                End With
                btnNeu.Enabled = True
                tsbNeu.Enabled = True
                tsmiMaskeNeuerSatz.Enabled = True

                tsbLoeschen.Enabled = True
                ' When the active row belongs to a child band (Band.Index greater than 0), only
                ' the toolbar delete button is disabled here; the menu entry is set separately.
                If ugAnzeige.ActiveRow IsNot Nothing AndAlso ugAnzeige.ActiveRow.Band.Index > 0 Then
                    tsbLoeschen.Enabled = False
                End If
                tsmiMaskeLoeschen.Enabled = True

                btnSpeichern.Enabled = False
                tsbSpeichern.Enabled = False
                tsmiMaskeSpeichern.Enabled = False

                uneIDENT.ReadOnly = True

                utcPGM.Tabs("POST").Enabled = True
                utcPGM.Tabs("GRUPPEN").Enabled = True

                btnEnde.Text = "Ende"
                btnSpeichern.Text = "OK"
                btnSUBVERW.Enabled = True

                Adresse2SDS = False

                ' For this customer code the name and address fields are read-only while browsing.
                ' Level 2 unlocks them only for inserts, and level 99 always unlocks them.
                If iBSVariable.GLDLLVar.KundenKuerzel = "TELVOMEX+DALMEVIA" Then
                    uteNAME1.ReadOnly = True
                    uteNAME2.ReadOnly = True
                    uteNAME3.ReadOnly = True
                    uteNAME4.ReadOnly = True
                    uteVNAME.ReadOnly = True
                    uteSTR.ReadOnly = True
                    ucboLKZ.ReadOnly = True
                    utePLZ_STR.ReadOnly = True
                    uteORT.ReadOnly = True
                End If
            ElseIf iBSEbene = 2 Then
                ' A variant chosen before the switch, such as telleRioEinfuegen for a new record,
                ' is kept; only telleRioUnbestimmt becomes telleRioAendern.
                If iBSVariante = iBSEnumVariante.telleRioUnbestimmt Then
                    iBSVariante = iBSEnumVariante.telleRioAendern
                End If
                btnNeu.Enabled = False
                tsbNeu.Enabled = False
                tsmiMaskeNeuerSatz.Enabled = False
                With ugAnzeige
                    .Enabled = False
                End With
                btnSpeichern.Enabled = True
                tsbSpeichern.Enabled = True
                tsmiMaskeSpeichern.Enabled = True

                'wenn neu dann nicht löschbar
                btnEnde.Text = "Abbruch"
                btnSpeichern.Text = "OK"

                ' A new record cannot be deleted, and its IDENT can be typed in. When an existing
                ' record is edited, IDENT stays read-only and the customer-specific fields keep
                ' their browse-level state.
                If iBSVariante = iBSEnumVariante.telleRioEinfuegen Then
                    tsbLoeschen.Enabled = False
                    tsmiMaskeLoeschen.Enabled = False

                    If iBSVariable.GLDLLVar.KundenKuerzel = "TELVOMEX+DALMEVIA" Then
                        uteNAME1.ReadOnly = False
                        uteNAME2.ReadOnly = False
                        uteNAME3.ReadOnly = False
                        uteNAME4.ReadOnly = False
                        uteVNAME.ReadOnly = False
                        uteSTR.ReadOnly = False
                        ucboLKZ.ReadOnly = False
                        utePLZ_STR.ReadOnly = False
                        uteORT.ReadOnly = False
                    End If

                    uneIDENT.ReadOnly = False
                    ucboANREDE.Focus()
                Else
                    tsbLoeschen.Enabled = True
                    tsmiMaskeLoeschen.Enabled = True

                    uneIDENT.ReadOnly = True
                End If

                btnSUBVERW.Enabled = False

                utcPGM.Tabs("POST").Enabled = True
                utcPGM.Tabs("GRUPPEN").Enabled = True

            ElseIf iBSEbene = 99 Then
                'Suchen

                iBSVariante = iBSEnumVariante.telleRioSuchen

                ' Search level disables the grid but keeps the save button active so it can run
                ' the search; the toolbar and menu save entries stay disabled.
                ugAnzeige.Enabled = False

                btnNeu.Enabled = True
                tsbNeu.Enabled = True
                tsmiMaskeNeuerSatz.Enabled = True
                tsbSpeichern.Enabled = False
                tsmiMaskeSpeichern.Enabled = False
                btnSpeichern.Enabled = True
                btnSpeichern.Text = "Suchen"

                tsbLoeschen.Enabled = False
                tsmiMaskeLoeschen.Enabled = False
                btnSUBVERW.Enabled = False

                btnEnde.Text = "Abbruch"

                uneIDENT.ReadOnly = False

                ' The POST and GRUPPEN tabs are disabled during a search. The postal address text
                ' and all group markings are cleared so nothing from the previous record remains.
                utcPGM.Tabs("POST").Enabled = False
                utcPGM.Tabs("POST").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                utePostAnschrift.Text = ""
                utcPGM.Tabs("GRUPPEN").Enabled = False

                ' alle markierungen zurücksetzen
                For Each dr As System.Data.DataRow In dtGruppen.Rows
                    dr("MIT_ZUORDNUNG") = False
                Next

                For Each dr1 As System.Data.DataRow In dtGruppenInhalt.Rows
                    dr1("IN_KLZW") = False
                    dr1("ANZAHL") = System.DBNull.Value
                    dr1("DATAROW") = System.DBNull.Value
                Next

                ' If one of the tabs just disabled is the active one, KOMM is activated and
                ' selected instead.
                If utcPGM.ActiveTab Is utcPGM.Tabs("POST") OrElse utcPGM.ActiveTab Is utcPGM.Tabs("GRUPPEN") Then
                    utcPGM.Tabs("KOMM").Active = True
                    utcPGM.ActiveTab.Selected = True
                End If

                If iBSVariable.GLDLLVar.KundenKuerzel = "TELVOMEX+DALMEVIA" Then
                    uteNAME1.ReadOnly = False
                    uteNAME2.ReadOnly = False
                    uteNAME3.ReadOnly = False
                    uteNAME4.ReadOnly = False
                    uteVNAME.ReadOnly = False
                    uteSTR.ReadOnly = False
                    ucboLKZ.ReadOnly = False
                    utePLZ_STR.ReadOnly = False
                    uteORT.ReadOnly = False
                End If

                ' While KeineEvents is True, no focus is set at all.
                If KeineEvents = True Then
                    'sonst multiple Aufrufe
                Else
                    Dim scnobjets() As Control
                    ' SuchfeldFocus is looked up by control name in all nested containers. Exactly
                    ' one match receives the focus; zero or several matches fall back to uteNAME1.
                    scnobjets = Me.Controls.Find(SuchfeldFocus, True)
                    If scnobjets.Length = 1 Then
                        scnobjets(0).Select()
                    Else
                        uteNAME1.Focus()
                    End If
                End If
            End If
        Catch ex As Exception
            ' The exception and the current stack trace are handed to Fehlermeldung. The controls
            ' may then be only partly switched.
            Dim st As System.Diagnostics.StackTrace
            st = New System.Diagnostics.StackTrace
            Dim f As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    'Zurück zur Anzeige
    Private Sub EndeSuchen(ue_SucheEinstellen As Boolean)
        Try

            ' With no rows in dtHIADRES the form stays in search mode. When ue_SucheEinstellen is
            ' True, the search button is clicked again.
            If dtHIADRES.Rows.Count = 0 Then
                If ue_SucheEinstellen = True Then
                    tsbSuchen.PerformClick()
                End If
                Exit Sub
            End If

            ' The search state is reset with "ABBRUCH" before the level changes to 1. Ebene then
            ' re-enables the grid before its rows are tidied.
            Call InitSuchen("ABBRUCH")

            iBSEbene = 1
            Call Ebene()

            For Each ugrrow As Infragistics.Win.UltraWinGrid.UltraGridRow In ugAnzeige.Rows
                With ugrrow
                    ' Rows whose XANZ_GLADAP converts to 0 lose their expansion indicator. For
                    ' example, a value of 0 hides it, while a value of 3 leaves the row's
                    ' indicator unchanged.
                    If GLModule.iBSInt(ugrrow.Cells("XANZ_GLADAP").Value) = 0 Then
                        ugrrow.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.Never
                    End If
                End With
            Next

            ' The grid is re-sorted by band 0's sort columns and collapsed, and its first row is
            ' activated and selected. This runs only when rows exist, since Rows(0) is accessed.
            If ugAnzeige.Rows.Count > 0 Then
                ugAnzeige.DisplayLayout.Bands(0).SortedColumns.RefreshSort(True)
                ugAnzeige.Rows.CollapseAll(False)
                ugAnzeige.Rows(0).Activated = True
                ugAnzeige.ActiveRow.Selected = True
            End If

            ' MacheStatistik runs last, after the grid is in its final state.
            Call MacheStatistik()

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace
            st = New System.Diagnostics.StackTrace
            Dim f As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Exports every ADR2TELEKOM row to one file and selected phone numbers to a second, quoted
    ''' file. All objects are released in Finally, including on cancel or error.
    ''' </summary>
    Private Sub GLAdressenNetPhone()
        Dim obj As FolderBrowserDialog = Nothing
        Dim cmd As OdbcCommand = Nothing
        Dim odbRD As OdbcDataReader = Nothing
        Dim fmtVisualContacts As StreamWriter = Nothing
        Dim fmtNetPhone As StreamWriter = Nothing

        Try
            obj = New FolderBrowserDialog
            obj.SelectedPath = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            ' Cancelling the folder dialog writes nothing; the Finally block still disposes the
            ' dialog.
            If obj.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            Else
                ' Both files are overwritten rather than appended to, and are written in the
                ' system's default ANSI code page.
                fmtVisualContacts = New StreamWriter(obj.SelectedPath & "\VisualContacts.CSV", False, System.Text.Encoding.Default)
                fmtNetPhone = New StreamWriter(obj.SelectedPath & "\NetPhoneTelefonbuch.CSV", False, System.Text.Encoding.Default)

                ' The header of the first file lists the twelve columns in the same order as each
                ' data line below, with no quoting.
                fmtVisualContacts.WriteLine("HERKUNFT" & ";" & _
                                            "GLKEY" & ";" & _
                                            "ADRESSNUMMER" & ";" & _
                                            "AP_LFDNR" & ";" & _
                                            "NAME1" & ";" & _
                                            "NAME2" & ";" & _
                                            "ORT" & ";" & _
                                            "ANSPRECHPARTNER" & ";" & _
                                            "TELEFON" & ";" & _
                                            "FAX" & ";" & _
                                            "MOBIL" & ";" & _
                                            "PRIVAT" _
                                           )

                ' In the second file every field, including the header names, is wrapped in double
                ' quotes.
                fmtNetPhone.WriteLine("""Name""" & ";" & _
                                            """Number""" & ";" & _
                                            """Description""" & ";" & _
                                            """Visibility in Phonebook""" _
                                           )

                cmd = New OdbcCommand
                cmd.Connection = cnnPGMDBIBS
                ' Rows are ordered by GLKEY, so both files follow that order.
                cmd.CommandText = "SELECT * FROM ADR2TELEKOM ORDER BY GLKEY ASC"
                cmd.CommandType = CommandType.Text
                odbRD = cmd.ExecuteReader

                Dim strName As String = ""

                ' Each row goes to the first file in full, with every value trimmed. Only some
                ' rows add lines to the second file.
                Do While odbRD.Read
                    'GLKEY adr2telekom, ADRESSNUMMER adr2telekom, NAME1 adr2telekom, NAME2 adr2telekom, ORT adr2telekom, ANSPRECHPARTNER adr2telekom, TELEFON adr2telekom, FAX adr2telekom, MOBIL adr2telekom, PRIVAT
                    fmtVisualContacts.WriteLine(iBSStr(odbRD("HERKUNFT")).Trim() & ";" & _
                                                iBSStr(odbRD("GLKEY")).Trim() & ";" & _
                                                iBSStr(odbRD("ADRESSNUMMER")).Trim() & ";" & _
                                                iBSStr(odbRD("AP_LFDNR")).Trim() & ";" & _
                                                iBSStr(odbRD("NAME1")).Trim() & ";" & _
                                                iBSStr(odbRD("NAME2")).Trim() & ";" & _
                                                iBSStr(odbRD("ORT")).Trim() & ";" & _
                                                iBSStr(odbRD("ANSPRECHPARTNER")).Trim() & ";" & _
                                                iBSStr(odbRD("TELEFON")).Trim() & ";" & _
                                                iBSStr(odbRD("FAX")).Trim() & ";" & _
                                                iBSStr(odbRD("MOBIL")).Trim() & ";" & _
                                                iBSStr(odbRD("PRIVAT")).Trim() _
                                                )

                    ' Only HERKUNFT "AD" and "AP" produce entries in the second file, and only for
                    ' non-empty numbers. Rows with other HERKUNFT values appear only in the first
                    ' file.
                    Select Case iBSStr(odbRD("HERKUNFT")).Trim()
                        Case "AD"
                            If iBSStr(odbRD("TELEFON")).Trim() <> "" Then
                                ' An AD row yields at most one entry: NAME1 with TELEFON, an empty
                                ' description and "Anzeigen".
                                strName = """" & iBSStr(odbRD("NAME1")).Trim() & """" & _
                                            ";" & _
                                            """" & iBSStr(odbRD("TELEFON")).Trim() & """" & _
                                            ";" & _
                                            """" & "" & """" & _
                                            ";" & _
                                            """" & "Anzeigen" & """"
                                fmtNetPhone.WriteLine(strName)
                            End If
                        Case "AP"
                            If iBSStr(odbRD("TELEFON")).Trim() <> "" Then
                                ' An AP row can yield up to three entries. For example, NAME1
                                ' "Muster", ANSPRECHPARTNER "Meier", TELEFON "1", MOBIL "" and
                                ' PRIVAT "2" give "Muster - Meier" with 1 and "Muster -
                                ' Meier(PRIVAT)" with 2.
                                strName = """" & iBSStr(odbRD("NAME1")).Trim() & " - " & iBSStr(odbRD("ANSPRECHPARTNER")).Trim() & """" & _
                               ";" & _
                                          """" & iBSStr(odbRD("TELEFON")).Trim() & """" & _
                                          ";" & _
                                          """" & "" & """" & _
                                          ";" & _
                                          """" & "Anzeigen" & """"
                                fmtNetPhone.WriteLine(strName)
                            End If

                            If iBSStr(odbRD("MOBIL")).Trim() <> "" Then
                                ' The mobile entry appends "(HANDY)" directly after the contact
                                ' name, without a space.
                                strName = """" & iBSStr(odbRD("NAME1")).Trim() & " - " & iBSStr(odbRD("ANSPRECHPARTNER")).Trim() & "(HANDY)" & """" & _
                               ";" & _
                                          """" & iBSStr(odbRD("MOBIL")).Trim() & """" & _
                                          ";" & _
                                          """" & "" & """" & _
                                          ";" & _
                                          """" & "Anzeigen" & """"
                                fmtNetPhone.WriteLine(strName)
                            End If

                            If iBSStr(odbRD("PRIVAT")).Trim() <> "" Then
                                strName = """" & iBSStr(odbRD("NAME1")).Trim() & " - " & iBSStr(odbRD("ANSPRECHPARTNER")).Trim() & "(PRIVAT)" & """" & _
                               ";" & _
                                          """" & iBSStr(odbRD("PRIVAT")).Trim() & """" & _
                                          ";" & _
                                          """" & "" & """" & _
                                          ";" & _
                                          """" & "Anzeigen" & """"
                                fmtNetPhone.WriteLine(strName)
                            End If
                    End Select
                Loop

                ' The message reports the chosen folder, and answering Yes opens it in Explorer.
                If MessageBox.Show("Es wurden zwei Dateien im Ordner " & obj.SelectedPath & " erstellt. Ordner im Explorer öffnen?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Process.Start("explorer.exe", obj.SelectedPath)
                End If
            End If

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace
            st = New System.Diagnostics.StackTrace
            ' An error while writing leaves both files with whatever was written up to that point;
            ' Finally still closes them.
            Dim ff As New Fehlermeldung(st, ex, False, "")
        Finally
            If obj IsNot Nothing Then
                obj.Dispose()
            End If

            ' Closing the writers flushes their buffered text to disk before they are disposed.
            If fmtVisualContacts IsNot Nothing Then
                fmtVisualContacts.Close()
                fmtVisualContacts.Dispose()
            End If

            If fmtNetPhone IsNot Nothing Then
                fmtNetPhone.Close()
                fmtNetPhone.Dispose()
            End If

            ' The reader is closed only if it is still open, and the command is disposed after it.
            If odbRD IsNot Nothing Then
                If odbRD.IsClosed = False Then
                    odbRD.Close()
                End If
                odbRD = Nothing
            End If

            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub

End Class
