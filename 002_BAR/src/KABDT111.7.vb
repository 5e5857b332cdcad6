' Imports one GAEB 90 tender file into the shared GAEB_EIN table by reading it line by line and
' branching on each record's leading type code. Position records are handed to L_GAEB90_01,
' L_GAEB90_11 and L_GAEB90_21. Later text, price and hint records write into the last row of
' GAEB_EIN, so they rely on an earlier record having added one. Hint texts are carried from record
' to record in the HT_90_* flags and texts, and higher-level and hint records are logged in dtHT.
' After the loop it reports the count, warns about higher-level records and opens the log in
' Notepad.
Imports BAR.BAR_Global
Imports BAR.BAR_Subs
Imports System.IO
Imports GL.GLModule
Imports GL.UFModule
Imports CYLARIA.ENTW.iBS
Imports System.Data
Imports System.Data.SqlClient
Imports iBSGLModule
Imports GL


Partial Class KABDT111
	Inherits CYLARIA.ENTW.iBS.iBSForm

	''' <summary>
	''' A start record that leaves DollarStatus below zero, a failed price parse in 84 mode or a
	''' read failure ends the import early, skipping the summary, the cursor reset and HITS.
	''' </summary>
	Private Sub L_GAEB90(ByVal OFD As String)
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		' dtHT is rebuilt on each call, so the log holds only this file; nrHT counts attempted
		' entries and decides at the end whether a log file is written.
		dtHT = New DataTable("HT")
		dtHT.Columns.Add("TEXT", GetType(String))                                                   ' der TEXT (String)
		nrHT = 0

		Dim ANZAHL As Integer = 0
		Dim REST As Integer = 0
		' Clear drops the old rows but keeps the columns that the positional Rows.Add calls below
		' rely on.
		GAEB_EIN.Clear()
		GAEB_TYP = "90"
		GAEB_00 = False
		GAEB_21 = False
		GAEB90_10 = ""    	' Durch L_GAEB90_11 Füllung möglich
		GAEB90_20 = ""   ' Durch L_GAEB90_21 Füllung möglich
		If Me.tsm_CP858.Checked = True Then
			Code_Page = 858
		ElseIf Me.tsm_CP1252.Checked = True Then
			Code_Page = 1252
		ElseIf Me.tsm_UTF7.Checked = True Then
			Code_Page = 65000
		ElseIf Me.tsm_UTF8.Checked = True Then
			Code_Page = 65001
		ElseIf Me.tsm_UTF32.Checked = True Then
			Code_Page = System.Text.Encoding.UTF32.CodePage
		Else
			Code_Page = 858
		End If

		Dim decEP As Decimal = 0.0
		Dim ee As System.Exception

		Try
			Using FileStream As TextReader = New StreamReader(OFD, System.Text.Encoding.GetEncoding(Code_Page))
				SATZ_EIN = FileStream.ReadLine()
				Dim Zusatz As String = ""
				While Not SATZ_EIN Is Nothing
					' Every 100 lines (ANZAHL 100, 200, ...) the status is updated and pending UI
					' messages are processed, then the wait cursor is set again.
					REST = (ANZAHL Mod 100)
					If REST = 0 And ANZAHL > 0 Then
						iBS_SetStatusText("Einlesen der Datensätze ['" & ANZAHL & "'] aktiv... ('" & OFD & "').")
						Refresh()
						System.Windows.Forms.Application.DoEvents()
						System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
					End If
					Try
						' Sonderbehandlung für ANFANG: 
						If SATZ_EIN.Substring(0, 2) = "00" Then
							' "84" in columns 10–11 of a start record switches the rest of the
							' loop into 84 mode; this method never sets GAEB_84 back to False.
							If SATZ_EIN.Substring(10, 2) = "84" Then
								GAEB_84 = True
							End If
							GAEB_00 = True
							L_GAEB90_00()
							If DollarStatus < 0 Then
								Exit Sub
							End If
						End If
					Catch eee As System.Exception
						' A line too short for a Substring range throws here; the exception is
						' only stored, and the same line still goes through the dispatch below.
						ee = eee
					End Try

					ANZAHL = (ANZAHL + 1)

					Try
						' Neue Sonderbehandlung Mengen auf OZ Ebene 01 
						If GAEB_84 = True Then
							' In 84 mode only 22 and 23 records are used and all others are
							' skipped; each such record adds one more to ANZAHL, so it counts
							' twice.
							If SATZ_EIN.Substring(0, 2) = "23" Or SATZ_EIN.Substring(0, 2) = "22" Then
								ANZAHL = (ANZAHL + 1)
								L_GAEB90_21()        ' Tausch alter und neuer EP //  Einheitspreis + Einheit
								Try
									' Columns 12–21 hold the price in hundredths and column 11 the
									' sign: "0000012345" with "-" gives -123.45.
									decEP = (iBSDec(SATZ_EIN.Substring(12, 10)) / 100)
									If SATZ_EIN.Substring(11, 1) = "-" Then
										decEP = (decEP * -1)
									End If
								Catch ein_Fehler As System.Exception
									Dim s As New System.Diagnostics.StackTrace()
									Dim ein_Msg As String = ""
									Dim ein = New Fehlermeldung(s, ein_Fehler, False, ein_Msg)
									Exit Sub
								End Try
								' With an empty GAEB_EIN, Rows(-1) throws and the per-line handler
								' drops the record.
								GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("EP") = decEP.ToString("###,###,##0.00")
							End If
						Else
							' Sonderbehandlung für TEXT  
							If SATZ_EIN.Substring(0, 1) = "T" Then
								If CB_VB.Checked = True Then
									' A row is added only when CB_VB is checked. The record type
									' goes in the first column, "001" in the eighth and 72 text
									' characters in the thirteenth.
									GAEB_EIN.Rows.Add(SATZ_EIN.Substring(0, 2), "", "", "", "", "", "", "001", "", "", "", "", SATZ_EIN.Substring(2, 72), "", "", "")
								End If

								' Sonderbehandlung für NEUE POSITION   
							ElseIf SATZ_EIN.Substring(0, 2) = "01" Then
								L_GAEB90_01()
							ElseIf SATZ_EIN.Substring(0, 2) = "02" Then
								L_GAEB90_01()
							ElseIf SATZ_EIN.Substring(0, 2) = "03" Then
								L_GAEB90_01()

								' Sonderbehandlung für 10 nur feststellen, wenn in Text geparkt  
							ElseIf SATZ_EIN.Substring(0, 2) = "10" Then
								' Higher-level records are not imported. They are only counted in
								' GAEB90_10Z for the closing warning and logged with columns 2–3
								' and 4–58.
								GAEB90_10Z = (GAEB90_10Z + 1)
								nrHT = nrHT + 1
								Try
									drHT = dtHT.NewRow
									drHT("TEXT") = "Übergeordnete Stufe: " & iBSStr(SATZ_EIN.Substring(2, 2)).Trim & " - " & iBSStr(SATZ_EIN.Substring(4, 55)).Trim
									dtHT.Rows.Add(drHT)
								Catch eeee As System.Exception
								End Try

								' Sonderbehandlung für 11 nur feststellen, wenn in Text geparkt  
							ElseIf SATZ_EIN.Substring(0, 2) = "11" Then
								HTMerker = False
								L_GAEB90_11()

								' Sonderbehandlung für KURZTEXT
							ElseIf SATZ_EIN.Substring(0, 2) = "12" Then
								' Each line adds its trimmed 72-character slice to KT, joined by
								' line breaks.
								If GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("KT") = "" Then
									GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("KT") = SATZ_EIN.Substring(2, 72).Trim
								Else
									GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("KT") = (GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("KT") & vbCrLf & SATZ_EIN.Substring(2, 72).Trim)
								End If

								' Sonderbehandlung für Hinweistexte
							ElseIf SATZ_EIN.Substring(0, 2) = "20" Then
								If Me.tsm_HT.Checked = True Then
									nrHT = nrHT + 1
									Try
										drHT = dtHT.NewRow
										drHT("TEXT") = "Hinweistext in Position: " & OZAktuell
										dtHT.Rows.Add(drHT)
									Catch eeee As System.Exception
									End Try

									GAEB90_20 = vbCrLf & vbCrLf & "ACHTUNG: HINWEISTEXTE FÜR DIE FOLGENDEN POSITION(EN)###" & vbCrLf
									GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("LT") = (GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("LT") & GAEB90_20)
								End If
								' Set even with hints disabled; it stays True until the next 11 or
								' 21 record and is the only path by which 26 lines reach HT and LT
								' below.
								HTMerker = True

								' Logik für den folgenden Text, da vor den eigentlichen Text 21 + 11er als Satz eingehängt sind
							ElseIf SATZ_EIN.Substring(0, 2) = "21" Then
								' A 21 record turns a collected hint into a pending one, which is
								' written at the next 26 record into whatever row is last by then.
								If HT_90_M11 = True Then
									HT_90_M12 = True
								End If
								If HT_90_M21 = True Then
									HT_90_M22 = True
								End If
								HTMerker = False
								L_GAEB90_21()

							ElseIf SATZ_EIN.Substring(0, 2) = "23" Then
								If st62_merker = False Then
									If iBSStr(SATZ_EIN.Substring(12, 10)).Trim = "" Then
										' Dividing the substring by 100 converts it to a number
										' before iBSDec, so "0000012345" gives 123.45; blank
										' columns 12–21 fall back to columns 24–35.
										GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("EP") = (iBSDec(SATZ_EIN.Substring(24, 12) / 100)).ToString("#######0.00")
									Else
										GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("EP") = (iBSDec(SATZ_EIN.Substring(12, 10) / 100)).ToString("#######0.00")
									End If
								End If

							ElseIf SATZ_EIN.Substring(0, 2) = "22" Then
								If st62_merker = False Then
									If iBSStr(SATZ_EIN.Substring(11, 11)).Trim = "" Then
										' As for 23 records, but with columns 11–21 and the
										' fallback columns 24–34.
										GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("EP") = (iBSDec(SATZ_EIN.Substring(24, 11) / 100)).ToString("#######0.00")
									Else
										GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("EP") = (iBSDec(SATZ_EIN.Substring(11, 11) / 100)).ToString("#######0.00")
									End If
								End If

							ElseIf SATZ_EIN.Substring(0, 2) = "25" Then
								If st62_merker = False Then
									If GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("KT") = "" Then
										GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("KT") = SATZ_EIN.Substring(2, 72).Trim
									Else
										GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("KT") = (GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("KT") & vbCrLf & SATZ_EIN.Substring(2, 72).Trim)
									End If
								End If

							ElseIf SATZ_EIN.Substring(0, 2) = "26" Then
								'Sonderbehandlung für Hinweistexte mit Hinweiszuordnung

								If HT_90_M12 = True Then
									' A pending hint replaces LT of the last row instead of
									' appending to it. Its flags and text are then reset, so the
									' 26 line that triggered the write is not collected.
									GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("LT") = "H i n w e i s:" & vbCrLf & HT_90_T01 & vbCrLf
									HT_90_M11 = False
									HT_90_M12 = False
									HT_90_T01 = ""
								End If
								' The marker line only starts collection: lines after it are
								' gathered in HT_90_T01 until the first 26 line after the next 21
								' record. The two hint kinds below follow the same pattern with
								' their own flags and text.
								If SATZ_EIN.IndexOf("Hinweis zur nachfolgenden Position") >= 0 Then
									HT_90_M11 = True
								End If
								If HT_90_M11 = True And SATZ_EIN.IndexOf("Hinweis zur nachfolgenden Position") < 0 Then
									If HT_90_T01 = "" Then
										HT_90_T01 = iBSStr(SATZ_EIN.Substring(2, 72)).Trim
									Else
										HT_90_T01 = (HT_90_T01 & vbCrLf & iBSStr(SATZ_EIN.Substring(2, 72)).Trim)
									End If
								End If

								If HT_90_M22 = True Then
									GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("LT") = "H i n w e i s:" & vbCrLf & HT_90_T02 & vbCrLf
									HT_90_M21 = False
									HT_90_M22 = False
									HT_90_T02 = ""
								End If
								If SATZ_EIN.IndexOf("Hinweis zu Position") >= 0 Then
									HT_90_M21 = True
								End If
								If HT_90_M21 = True And SATZ_EIN.IndexOf("Hinweis zu Position") < 0 Then
									If HT_90_T02 = "" Then
										HT_90_T02 = iBSStr(SATZ_EIN.Substring(2, 72)).Trim
									Else
										HT_90_T02 = (HT_90_T02 & vbCrLf & iBSStr(SATZ_EIN.Substring(2, 72)).Trim)
									End If
								End If

								If HT_90_M32 = True Then
									GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("LT") = "H i n w e i s:" & vbCrLf & HT_90_T03 & vbCrLf
									HT_90_M31 = False
									HT_90_M32 = False
									HT_90_T03 = ""
								End If
								If SATZ_EIN.IndexOf("Hinweis zur OZ") >= 0 Then
									HT_90_M31 = True
								End If
								If HT_90_M31 = True And SATZ_EIN.IndexOf("Hinweis zur OZ") < 0 Then
									If HT_90_T03 = "" Then
										HT_90_T03 = iBSStr(SATZ_EIN.Substring(2, 72)).Trim
									Else
										HT_90_T03 = (HT_90_T03 & vbCrLf & iBSStr(SATZ_EIN.Substring(2, 72)).Trim)
									End If
								End If


								If st62_merker = False Then
									' ANZAHL already includes this line, so 1 means the file
									' begins with a 26 record, which becomes a T1 row when CB_VB
									' is checked.
									If ANZAHL = 1 Then
										If CB_VB.Checked = True Then
											GAEB_EIN.Rows.Add("T1", "", "", "", "", "", "", "", "", "", "", "", SATZ_EIN.Substring(2, 72), "", "", "")
										End If
									Else
										If HTMerker = True Then
											If Me.tsm_HT.Checked = True Then
												' Comparing a string to Nothing with = treats
												' Nothing as an empty string, so this tests for an
												' empty HT.
												If iBSStr(GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("HT")).Trim = Nothing Then
													GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("HT") = SATZ_EIN.Substring(5, 68).Trim
												Else
													GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("HT") = (GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("HT") & vbCrLf & SATZ_EIN.Substring(5, 68).Trim)
												End If
											End If
											If CB_LT.Checked = True Then
												If GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("LT") = "" Then
													GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("LT") = SATZ_EIN.Substring(5, 68).Trim
												Else
													' The text is columns 5–72. When column 4 is "B",
													' the trimmed columns 2–4 are kept behind a "♦", so
													' " 1B" gives "♦1B " before the text; the first line
													' of an empty LT gets no such prefix.
													If SATZ_EIN.Substring(4, 1) = "B" Then
														Zusatz = "♦" & SATZ_EIN.Substring(2, 3).Trim & " " & SATZ_EIN.Substring(5, 68).Trim
													Else
														Zusatz = SATZ_EIN.Substring(5, 68).Trim
													End If

													' CB_LT_FO joins lines with a space into running
													' text instead of a line break.
													If CB_LT_FO.Checked = True Then
														GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("LT") = (GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("LT") & " " & Zusatz)
													Else
														GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("LT") = (GAEB_EIN.Rows(GAEB_EIN.Rows.Count - 1)("LT") & vbCrLf & Zusatz)
													End If
												End If
											End If
										End If
									End If
								End If

							End If
						End If
					Catch eee As Exception
					End Try
					SATZ_EIN = FileStream.ReadLine()
				End While
			End Using
		Catch eee As Exception
			' Only failures outside the per-line handlers reach here, such as opening the file,
			' the code page lookup or reading; GAEB_EIN keeps whatever rows were already added.
			ASKText = ""
			PutItemID(ASKText, "T0", "Ausnahme beim Einlesen der GAEB Datei!")
			PutItemID(ASKText, "T1", "")
			PutItemID(ASKText, "T2", "Wahrscheinlich ist eine falsche Code Page eingestellt!?")
			PutItemID(ASKText, "T3", "Bitte in den Optionen die Option 'GAEB 90' auf '858' einstellen und Programm schließen und neu öffnen!")
			PutItemID(ASKText, "T4", "")
			PutItemID(ASKText, "T5", "")
			PutItemID(ASKText, "B0", "OK")
			PutItemID(ASKText, "B1", "")
			PutItemID(ASKText, "B2", "")
			PutItemID(ASKText, "B3", "")
			PutItemID(ASKText, "B4", "")
			PutItemID(ASKText, "B5", "")
			PutItemID(ASKText, "BI", "W")

			ASK()
			Exit Sub
		End Try
		iBS_SetStatusText("'" & ANZAHL & "' Ordnungszahlen einlesen")
		Refresh()

		If GAEB90_10Z > 0 Then
			ASKText = ""
			PutItemID(ASKText, "T0", "Es wurden '" & GAEB90_10Z & "' übergeordnete Lose festgestellt!")
			PutItemID(ASKText, "T1", "")
			PutItemID(ASKText, "T2", "Bitte per Metastufe manuell ergänzen!")
			PutItemID(ASKText, "T3", "")
			PutItemID(ASKText, "T4", "")
			PutItemID(ASKText, "T5", "")
			PutItemID(ASKText, "B0", "OK")
			PutItemID(ASKText, "B1", "")
			PutItemID(ASKText, "B2", "")
			PutItemID(ASKText, "B3", "")
			PutItemID(ASKText, "B4", "")
			PutItemID(ASKText, "B5", "")
			PutItemID(ASKText, "BI", "!")

			ASK()
		End If

		If nrHT > 0 Then
			' There is one log file per user in TMPDIR, overwritten by CreateText each time. It is
			' written outside the Try, so a write error goes to the caller.
			Dim strFile As String = TMPDIR & "\DAxx_" & AppVar.BENUTZER & ".txt"
			Dim sw As StreamWriter = File.CreateText(strFile)
			sw.Write("Protokoll der eingelesenen Positionen mit Hinweistexten: " & System.DateTime.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf & vbCrLf)
			For Each row As DataRow In dtHT.Rows
				sw.Write(row("TEXT") & vbCrLf)
			Next
			sw.Close()

			Process.Start("notepad.exe", strFile)
		End If
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		' HITS gets the line count, including the 84-mode double counts, not the row count of
		' GAEB_EIN.
		HITS = ANZAHL
	End Sub

End Class
