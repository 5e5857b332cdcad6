' Builds a level-grouped DataSet from the rows of dtKABPOS and binds it to OZANZ, in three
' variants that place one, two or three heading levels above the positions. Each row's OZ is
' passed to KAS113_LSHIFT, which fills the BAR_Global fields G_ST1 to G_ST5, G_POS, G_IND and
' G_DROZ; which of those are non-empty decides the table that receives the row. During the loop
' the VON controls are filled once and LetzteOZ records the last position, which later fills the
' BIS controls. If anything throws, L_OZ_LIST is called instead, and the BIS values, cursor and
' progress reset still run afterwards.
Imports GL

Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "List anlegen - TREE1"
	''' <summary>
	''' Two-table variant: st1 holds level-1 headings and pos holds positions, linked by S1.
	''' </summary>
	Private Sub L_OZ_TREE1()
		Try
			Dim myDataSet As DataSet = New DataSet
			Dim dt As DataTable 'ST1
			dt = New DataTable
			dt.TableName = "st1"
			' S1 is the key, TX the display text (formatted OZ plus text) and OZ the raw number.
			dt.Columns.Add("S1", GetType(String))
			dt.Columns.Add("TX", GetType(String))
			dt.Columns.Add("OZ", GetType(String))
			myDataSet.Tables.Add(dt)

			Dim dt2 As DataTable 'Pos
			dt2 = New DataTable
			dt2.TableName = "pos"
			' pos repeats its parent's key in S1, and S0 holds the position itself, with an index
			' suffix where one exists.
			dt2.Columns.Add("S1", GetType(String))
			dt2.Columns.Add("S0", GetType(String))
			dt2.Columns.Add("TX", GetType(String))
			dt2.Columns.Add("OZ", GetType(String))
			myDataSet.Tables.Add(dt2)

			Dim myCol() As DataColumn
			Dim myreferencedCol() As DataColumn
			Dim relS1_S0 As DataRelation
			Dim zl As Integer = 0
			Dim z As Integer

			Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
			' "EIN" switches the progress display on, sized to the row count; the matching "AUS"
			' call comes at the end of the method.
			L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

			Dim OZ As String
			Dim TX As String
			Dim OZTX As String

			For i = 0 To dtKABPOS.Rows.Count - 1
				' Sets how often the progress bar steps, with larger inputs using wider intervals.
				' For example, 750 rows fall under Mod 100, so it steps at i = 100 through 700,
				' seven times. Below 50 rows z is always 0, so every row after the first steps.
				If dtKABPOS.Rows.Count < 50 Then
					z = 0
				ElseIf dtKABPOS.Rows.Count < 100 Then
					z = i Mod 10
				ElseIf dtKABPOS.Rows.Count < 500 Then
					z = i Mod 50
				ElseIf dtKABPOS.Rows.Count < 1000 Then
					z = i Mod 100
				ElseIf dtKABPOS.Rows.Count < 2000 Then
					z = i Mod 200
				ElseIf dtKABPOS.Rows.Count < 3000 Then
					z = i Mod 300
				ElseIf dtKABPOS.Rows.Count < 4000 Then
					z = i Mod 400
				ElseIf dtKABPOS.Rows.Count < 5000 Then
					z = i Mod 500
				Else
					z = i Mod 1000
				End If

				' i > 0 skips row 0, where every Mod result is also 0.
				If (z = 0 And i > 0) Then
					UPB.PerformStep()
					iBS_SetStatusText("Einlesen der Positionen ['" & CStr(i) & "' von'" & CStr(dtKABPOS.Rows.Count) & "'] aktiv...")
					' Repaints so the status text is visible while the loop holds the UI thread.
					Me.Refresh()
				End If

				OZ = iBSStr(dtKABPOS.Rows(i)("OZ"))
				TX = iBSStr(dtKABPOS.Rows(i)("TEXT"))

				' The checks below read the G_ fields that this parse leaves behind for the
				' current row.
				KAS113_LSHIFT(OZ, BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND, BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND, BAR_Global.G_DROZ)
				OZTX = BAR_Global.G_DROZ & " " & TX

				'*Wenn Position gefüllt und Von Position leer -> Von setzen
				If G_POS <> "" And POS_VON.Value = "" Then
					' Runs only while POS_VON is still empty, so the VON range comes from the
					' first row that has a position.
					ST5_VON.Value = G_ST5
					ST4_VON.Value = G_ST4
					ST3_VON.Value = G_ST3
					ST2_VON.Value = G_ST2
					ST1_VON.Value = G_ST1
					POS_VON.Value = G_POS
				End If

				' A row with a position always goes to pos, even when heading levels are also set;
				' the heading branches only see rows without a position.
				If G_POS <> "" Then
					' After the loop this holds the OZ of the last row with a position, not of the
					' last row overall.
					LetzteOZ = iBSStr(dtKABPOS.Rows(i)("OZ"))
					' In VB, a String compared to Nothing with = is also true for "", so an empty
					' index gives the plain position. Otherwise the index is appended: position
					' 0010 with index A becomes 0010_A.
					If G_IND = Nothing Then
						dt2.Rows.Add(New Object() {G_ST1, G_POS, OZTX, OZ})
					Else
						dt2.Rows.Add(New Object() {G_ST1, G_POS & "_" & G_IND, OZTX, OZ})
					End If
					zl = 0

				ElseIf G_ST1 <> "" Then
					dt.Rows.Add(New Object() {G_ST1, OZTX, OZ})
					zl = 0

				ElseIf G_POS = "" And G_IND <> "" Then
					' A row with neither position nor ST1 but with an index becomes a top-level
					' entry keyed by the index itself.
					dt.Rows.Add(New Object() {G_IND, G_IND & " " & OZTX, OZ})

				End If

			Next i

			iBS_SetStatusText("Positionen aufbereiten aktiv...")
			myCol = New DataColumn() {myDataSet.Tables("st1").Columns("S1")}
			myreferencedCol = New DataColumn() {myDataSet.Tables("pos").Columns("S1")}
			' Adding this relation creates a unique constraint on st1.S1 and a foreign key on
			' pos.S1. A duplicate heading key, or a position whose S1 has no heading, throws here
			' and ends in the L_OZ_LIST fallback.
			relS1_S0 = New DataRelation("S1_S0", myCol, myreferencedCol)
			myDataSet.Relations.Add(relS1_S0)

			OZANZ.DataSource = myDataSet

		Catch ex As Exception
			' Any failure while reading rows or linking tables falls back to the plain list.
			L_OZ_LIST()
		End Try

		'Letzten Satz (Last-ST1-Position) übernehmen
		KAS113_LSHIFT(LetzteOZ, BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND, BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND, BAR_Global.G_DROZ)
		ST5_BIS.Value = G_ST5 'letzter Satz
		ST4_BIS.Value = G_ST4
		ST3_BIS.Value = G_ST3
		ST2_BIS.Value = G_ST2
		ST1_BIS.Value = G_ST1
		POS_BIS.Value = G_POS
		IND_BIS.Value = G_IND

		' These lines run after both success and fallback, so the cursor and progress display are
		' always reset.
		Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Arrow
		L_PB_ANZ("AUS", 0)
	End Sub
#End Region

#Region "List anlegen - TREE2"
	''' <summary>
	''' Three-table variant: st2 headings, st1 headings and positions, chained by S2 and then by
	''' (S2, S1).
	''' </summary>
	Private Sub L_OZ_TREE2()
		Try
			Dim myDataSet As DataSet = New DataSet
			Dim dt As DataTable 'ST2
			dt = New DataTable
			dt.TableName = "st2"
			dt.Columns.Add("S2", GetType(String))
			dt.Columns.Add("TX", GetType(String))
			dt.Columns.Add("OZ", GetType(String))
			myDataSet.Tables.Add(dt)

			Dim dt1 As DataTable 'St1
			dt1 = New DataTable
			dt1.TableName = "st1"
			dt1.Columns.Add("S2", GetType(String))
			dt1.Columns.Add("S1", GetType(String))
			dt1.Columns.Add("TX", GetType(String))
			dt1.Columns.Add("OZ", GetType(String))
			myDataSet.Tables.Add(dt1)

			Dim dt2 As DataTable 'Pos
			dt2 = New DataTable
			dt2.TableName = "pos"
			dt2.Columns.Add("S2", GetType(String))
			dt2.Columns.Add("S1", GetType(String))
			dt2.Columns.Add("S0", GetType(String))
			dt2.Columns.Add("TX", GetType(String))
			dt2.Columns.Add("OZ", GetType(String))
			myDataSet.Tables.Add(dt2)

			Dim myCol() As DataColumn
			Dim myreferencedCol() As DataColumn
			Dim relS1_S0 As DataRelation
			' zl = 1 means the last heading was an ST2 and no ST1 or position has followed it yet.
			' It is set only in the ST2 branch, cleared by the position and ST1 branches, and left
			' unchanged by index rows.
			Dim zl As Integer = 0
			Dim z As Integer

			Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
			L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

			Dim OZ As String
			Dim TX As String
			Dim OZTX As String

			For i = 0 To dtKABPOS.Rows.Count - 1
				If dtKABPOS.Rows.Count < 50 Then
					z = 0
				ElseIf dtKABPOS.Rows.Count < 100 Then
					z = i Mod 10
				ElseIf dtKABPOS.Rows.Count < 500 Then
					z = i Mod 50
				ElseIf dtKABPOS.Rows.Count < 1000 Then
					z = i Mod 100
				ElseIf dtKABPOS.Rows.Count < 2000 Then
					z = i Mod 200
				ElseIf dtKABPOS.Rows.Count < 3000 Then
					z = i Mod 300
				ElseIf dtKABPOS.Rows.Count < 4000 Then
					z = i Mod 400
				ElseIf dtKABPOS.Rows.Count < 5000 Then
					z = i Mod 500
				Else
					z = i Mod 1000
				End If

				If (z = 0 And i > 0) Then
					UPB.PerformStep()
					iBS_SetStatusText("Einlesen der Positionen ['" & CStr(i) & "' von'" & CStr(dtKABPOS.Rows.Count) & "'] aktiv...")
					Me.Refresh()
				End If

				OZ = iBSStr(dtKABPOS.Rows(i)("OZ"))
				TX = iBSStr(dtKABPOS.Rows(i)("TEXT"))

				KAS113_LSHIFT(OZ, BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND, BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND, BAR_Global.G_DROZ)
				OZTX = BAR_Global.G_DROZ & " " & TX

				'*Wenn Position gefüllt und Von Position leer -> Von setzen
				If G_POS <> "" And POS_VON.Value = "" Then
					ST5_VON.Value = G_ST5
					ST4_VON.Value = G_ST4
					ST3_VON.Value = G_ST3
					ST2_VON.Value = G_ST2
					ST1_VON.Value = G_ST1
					POS_VON.Value = G_POS
				End If

				If G_POS <> "" Then
					LetzteOZ = iBSStr(dtKABPOS.Rows(i)("OZ"))
					'Fehlende Stufe berücksichtigen
					If zl = 1 Then
						' A position that follows an ST2 directly would have no st1 parent, so a
						' placeholder st1 row is added. Its key is taken from the position, its
						' text is "ST2.ST1" and its OZ is "Fehlstufe". Resetting zl afterwards
						' keeps later positions from adding a second copy, which would break the
						' unique key.
						dt1.Rows.Add(New Object() {G_ST2, G_ST1, G_ST2 & "." & G_ST1, "Fehlstufe"})
					End If

					If G_IND = Nothing Then
						dt2.Rows.Add(New Object() {G_ST2, G_ST1, G_POS, OZTX, OZ})
					Else
						dt2.Rows.Add(New Object() {G_ST2, G_ST1, G_POS & "_" & G_IND, OZTX, OZ})
					End If
					zl = 0

				ElseIf G_ST1 <> "" Then
					dt1.Rows.Add(New Object() {G_ST2, G_ST1, OZTX, OZ})
					zl = 0

				ElseIf G_ST2 <> "" Then
					' Records that a level-2 heading is open so the next position can detect the
					' missing level.
					dt.Rows.Add(New Object() {G_ST2, OZTX, OZ})
					zl = 1

				ElseIf G_POS = "" And G_IND <> "" Then
					dt.Rows.Add(New Object() {G_IND, G_IND & " " & OZTX, OZ})

				End If
			Next i

			iBS_SetStatusText("Positionen aufbereiten aktiv...")

			'S2_S1
			myCol = New DataColumn() {myDataSet.Tables("st2").Columns("S2")}
			myreferencedCol = New DataColumn() {myDataSet.Tables("st1").Columns("S2")}
			relS1_S0 = New DataRelation("S2_S1", myCol, myreferencedCol)
			myDataSet.Relations.Add(relS1_S0)

			'S1_S0
			myCol = New DataColumn() {myDataSet.Tables("st1").Columns("S2"), myDataSet.Tables("st1").Columns("S1")}
			myreferencedCol = New DataColumn() {myDataSet.Tables("pos").Columns("S2"), myDataSet.Tables("pos").Columns("S1")}
			relS1_S0 = New DataRelation("S1_S0", myCol, myreferencedCol)
			myDataSet.Relations.Add(relS1_S0)


			OZANZ.DataSource = myDataSet

		Catch ex As Exception
			' Same fallback as in the two-table variant.
			L_OZ_LIST()
		End Try

		'Letzten Satz (Last-ST1-Position) übernehmen
		KAS113_LSHIFT(LetzteOZ, BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND, BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND, BAR_Global.G_DROZ)
		ST5_BIS.Value = G_ST5 'letzter Satz
		ST4_BIS.Value = G_ST4
		ST3_BIS.Value = G_ST3
		ST2_BIS.Value = G_ST2
		ST1_BIS.Value = G_ST1
		POS_BIS.Value = G_POS
		IND_BIS.Value = G_IND

		Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Arrow
		L_PB_ANZ("AUS", 0)
	End Sub
#End Region

#Region "List anlegen - TREE3"
	''' <summary>
	''' Four-table variant: st3, st2, st1 and pos, linked by growing composite keys. zl is 2 after
	''' an ST3 heading and 1 after an ST2 heading.
	''' </summary>
	Private Sub L_OZ_TREE3()
		Try
			Dim myDataSet As DataSet = New DataSet
			Dim dt As DataTable 'ST3
			dt = New DataTable
			dt.TableName = "st3"
			dt.Columns.Add("S3", GetType(String))
			dt.Columns.Add("TX", GetType(String))
			dt.Columns.Add("OZ", GetType(String))
			myDataSet.Tables.Add(dt)

			Dim dt1 As DataTable 'St2
			dt1 = New DataTable
			dt1.TableName = "st2"
			dt1.Columns.Add("S3", GetType(String))
			dt1.Columns.Add("S2", GetType(String))
			dt1.Columns.Add("TX", GetType(String))
			dt1.Columns.Add("OZ", GetType(String))
			myDataSet.Tables.Add(dt1)

			Dim dt2 As DataTable 'St1
			dt2 = New DataTable
			dt2.TableName = "st1"
			dt2.Columns.Add("S3", GetType(String))
			dt2.Columns.Add("S2", GetType(String))
			dt2.Columns.Add("S1", GetType(String))
			dt2.Columns.Add("TX", GetType(String))
			dt2.Columns.Add("OZ", GetType(String))
			myDataSet.Tables.Add(dt2)

			Dim dt3 As DataTable 'Pos
			dt3 = New DataTable
			dt3.TableName = "pos"
			dt3.Columns.Add("S3", GetType(String))
			dt3.Columns.Add("S2", GetType(String))
			dt3.Columns.Add("S1", GetType(String))
			dt3.Columns.Add("S0", GetType(String))
			dt3.Columns.Add("TX", GetType(String))
			dt3.Columns.Add("OZ", GetType(String))
			myDataSet.Tables.Add(dt3)

			Dim myCol() As DataColumn
			Dim myreferencedCol() As DataColumn
			Dim relS1_S0 As DataRelation
			Dim zl As Integer = 0
			Dim z As Integer

			Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
			L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

			Dim OZ As String
			Dim TX As String
			Dim OZTX As String

			For i = 0 To dtKABPOS.Rows.Count - 1
				If dtKABPOS.Rows.Count < 50 Then
					z = 0
				ElseIf dtKABPOS.Rows.Count < 100 Then
					z = i Mod 10
				ElseIf dtKABPOS.Rows.Count < 500 Then
					z = i Mod 50
				ElseIf dtKABPOS.Rows.Count < 1000 Then
					z = i Mod 100
				ElseIf dtKABPOS.Rows.Count < 2000 Then
					z = i Mod 200
				ElseIf dtKABPOS.Rows.Count < 3000 Then
					z = i Mod 300
				ElseIf dtKABPOS.Rows.Count < 4000 Then
					z = i Mod 400
				ElseIf dtKABPOS.Rows.Count < 5000 Then
					z = i Mod 500
				Else
					z = i Mod 1000
				End If

				If (z = 0 And i > 0) Then
					UPB.PerformStep()
					iBS_SetStatusText("Einlesen der Positionen ['" & CStr(i) & "' von'" & CStr(dtKABPOS.Rows.Count) & "'] aktiv...")
					Me.Refresh()
				End If

				OZ = iBSStr(dtKABPOS.Rows(i)("OZ"))
				TX = iBSStr(dtKABPOS.Rows(i)("TEXT"))

				KAS113_LSHIFT(OZ, BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND, BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND, BAR_Global.G_DROZ)
				OZTX = BAR_Global.G_DROZ & " " & TX

				'*Wenn Position gefüllt und Von Position leer -> Von setzen
				If G_POS <> "" And POS_VON.Value = "" Then
					ST5_VON.Value = G_ST5
					ST4_VON.Value = G_ST4
					ST3_VON.Value = G_ST3
					ST2_VON.Value = G_ST2
					ST1_VON.Value = G_ST1
					POS_VON.Value = G_POS
				End If

				If G_POS <> "" Then
					LetzteOZ = iBSStr(dtKABPOS.Rows(i)("OZ"))

					'Fehlende Stufe berücksichtigen
					If zl = 2 Then
						dt1.Rows.Add(New Object() {G_ST3, G_ST2, G_ST3 & "." & G_ST2, "Fehlstufe"})
						dt2.Rows.Add(New Object() {G_ST3, G_ST2, G_ST1, G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe"})
					End If
					' A position directly after an ST2 lacks only st1. The two zl checks cannot
					' both hold, so at most one placeholder set is written.
					If zl = 1 Then
						dt2.Rows.Add(New Object() {G_ST3, G_ST2, G_ST1, G_ST3 & "." & G_ST2 & "." & G_ST1, "Fehlstufe"})
					End If

					If G_IND = Nothing Then
						dt3.Rows.Add(New Object() {G_ST3, G_ST2, G_ST1, G_POS, OZTX, OZ})
					Else
						dt3.Rows.Add(New Object() {G_ST3, G_ST2, G_ST1, G_POS & "_" & G_IND, OZTX, OZ})
					End If
					zl = 0

				ElseIf G_ST1 <> "" Then
					'Fehlende Stufe berücksichtigen
					If zl = 2 Then
						dt1.Rows.Add(New Object() {G_ST3, G_ST2, G_ST3 & "." & G_ST2, "Fehlstufe"})
					End If

					dt2.Rows.Add(New Object() {G_ST3, G_ST2, G_ST1, OZTX, OZ})
					zl = 0

				ElseIf G_ST2 <> "" Then
					dt1.Rows.Add(New Object() {G_ST3, G_ST2, OZTX, OZ})
					' Marks that an ST2 heading is open, with st1 still missing below it.
					zl = 1

				ElseIf G_ST3 <> "" Then
					dt.Rows.Add(New Object() {G_ST3, OZTX, OZ})
					' Marks that an ST3 heading is open, with st2 and st1 still missing below it.
					zl = 2

				ElseIf G_POS = "" And G_IND <> "" Then
					dt.Rows.Add(New Object() {G_IND, G_IND & " " & OZTX, OZ})

				End If

			Next i

			iBS_SetStatusText("Positionen aufbereiten aktiv...")

			'S3_S2
			myCol = New DataColumn() {myDataSet.Tables("st3").Columns("S3")}
			myreferencedCol = New DataColumn() {myDataSet.Tables("st2").Columns("S3")}
			relS1_S0 = New DataRelation("S3_S2", myCol, myreferencedCol)
			myDataSet.Relations.Add(relS1_S0)
			'S2_S1
			myCol = New DataColumn() {myDataSet.Tables("st2").Columns("S3"), myDataSet.Tables("st2").Columns("S2")}
			myreferencedCol = New DataColumn() {myDataSet.Tables("st1").Columns("S3"), myDataSet.Tables("st1").Columns("S2")}
			relS1_S0 = New DataRelation("S2_S1", myCol, myreferencedCol)
			myDataSet.Relations.Add(relS1_S0)

			' S1_S0
			myCol = New DataColumn() {myDataSet.Tables("st1").Columns("S3"), myDataSet.Tables("st1").Columns("S2"), myDataSet.Tables("st1").Columns("S1")}
			myreferencedCol = New DataColumn() {myDataSet.Tables("pos").Columns("S3"), myDataSet.Tables("pos").Columns("S2"), myDataSet.Tables("pos").Columns("S1")}
			relS1_S0 = New DataRelation("S1_S0", myCol, myreferencedCol)
			myDataSet.Relations.Add(relS1_S0)


			OZANZ.DataSource = myDataSet

		Catch ex As Exception
			L_OZ_LIST()
		End Try

		'Letzten Satz (Last-ST1-Position) übernehmen
		KAS113_LSHIFT(LetzteOZ, BAR_Global.G_OZST5, BAR_Global.G_OZST4, BAR_Global.G_OZST3, BAR_Global.G_OZST2, BAR_Global.G_OZST1, BAR_Global.G_OZPOS, BAR_Global.G_OZIND, BAR_Global.G_ST5, BAR_Global.G_ST4, BAR_Global.G_ST3, BAR_Global.G_ST2, BAR_Global.G_ST1, BAR_Global.G_POS, BAR_Global.G_IND, BAR_Global.G_DROZ)
		ST5_BIS.Value = G_ST5 'letzter Satz
		ST4_BIS.Value = G_ST4
		ST3_BIS.Value = G_ST3
		ST2_BIS.Value = G_ST2
		ST1_BIS.Value = G_ST1
		POS_BIS.Value = G_POS
		IND_BIS.Value = G_IND

		' Always reached, so the wait cursor and progress display are reset on both paths.
		Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Arrow
		L_PB_ANZ("AUS", 0)
	End Sub
#End Region


End Class
