' Builds a four-level tree view from the rows of dtKASLON_ALL by cutting each NUMMER into
' fixed-length segments and binding the result to XXANZ in place of LOANZ. Each row goes into the
' table for its deepest non-empty segment, and the four tables are linked by DataRelations on
' their shared key columns. Any exception, such as a number too short for the segment lengths,
' ends in an error message shown through ASK.
Imports GL

Partial Class KASLO024

    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "L_LO_TREE3"
	''' <summary>
	''' lost3, lost2 and lost1 are the character lengths of the top, second and third segments, and
	''' whatever follows them forms the position segment.
	''' </summary>
	Private Sub L_LO_TREE3(lost1, lost2, lost3)

		' 28.07.2021 als Baumansicht
		Dim S3 As String = ""
		Dim S2 As String = ""
		Dim S1 As String = ""
		Dim S0 As String = ""
		Dim cLevel As Integer = 0

		Try
			' 03.04.2020
			Dim Dataset1 As New DataSet()

			Dim Table3 As New System.Data.DataTable()
			Table3.TableName = "st3"
			Table3.Columns.Add("S3", GetType(String))
			Table3.Columns.Add("TX", GetType(String))
			Table3.Columns.Add("OZ", GetType(String))
			Dataset1.Tables.Add(Table3)

			Dim Table2 As New System.Data.DataTable()
			Table2.TableName = "st2"
			Table2.Columns.Add("S3", GetType(String))
			Table2.Columns.Add("S2", GetType(String))
			Table2.Columns.Add("TX", GetType(String))
			Table2.Columns.Add("OZ", GetType(String))
			Dataset1.Tables.Add(Table2)

			Dim Table1 As New System.Data.DataTable()
			Table1.TableName = "st1"
			Table1.Columns.Add("S3", GetType(String))
			Table1.Columns.Add("S2", GetType(String))
			Table1.Columns.Add("S1", GetType(String))
			Table1.Columns.Add("TX", GetType(String))
			Table1.Columns.Add("OZ", GetType(String))
			Dataset1.Tables.Add(Table1)

			Dim TableP As New System.Data.DataTable()
			TableP.TableName = "pos"
			TableP.Columns.Add("S3", GetType(String))
			TableP.Columns.Add("S2", GetType(String))
			TableP.Columns.Add("S1", GetType(String))
			TableP.Columns.Add("S0", GetType(String))
			TableP.Columns.Add("TX", GetType(String))
			TableP.Columns.Add("OZ", GetType(String))
			Dataset1.Tables.Add(TableP)

			' Records the level of the previous row: 2 after a top-level row, 1 after a
			' second-level row, and 0 otherwise. This is used to insert placeholder parents.
			Dim irowold As Integer = 0
			Dim Nummer As String
			Dim Bezeichnung As String
			Dim TX As String, OZ As String
			Dim StdDec As Double

			' Struktur zusammenstellen
			For i1 As Integer = 0 To dtKASLON_ALL.Rows.Count - 1

				Nummer = GL.GLModule.iBSStr(Me.dtKASLON_ALL.Rows(i1).Item("NUMMER")).Trim()
				Bezeichnung = GL.GLModule.iBSStr(Me.dtKASLON_ALL.Rows(i1).Item("BEZ")).Trim()
				TX = Nummer & " " & Bezeichnung
				OZ = GL.GLModule.iBSStr(Me.dtKASLON_ALL.Rows(i1).Item("ME")).Trim()
				StdDec = CType(GL.GLModule.iBSDec(Me.dtKASLON_ALL.Rows(i1).Item("STD")).ToString("###,###,##0.0000"), Double)

				' For example, with lengths 2/2/2, "0102030405" splits into S3 "01", S2 "02", S1
				' "03" and S0 "0405", while "0102" yields only S3 and S2. A number whose length
				' falls inside a segment makes Substring throw.
				S3 = Nummer.Substring(0, lost3)
				cLevel = Nummer.Length
				If cLevel > lost3 Then
					S2 = Nummer.Substring(CInt(lost3), CInt(lost2))
				Else
					S2 = ""
				End If
				If cLevel > lost3 + lost2 Then
					S1 = Nummer.Substring(CInt(lost3 + lost2), CInt(lost1))
				Else
					S1 = ""
				End If

				If cLevel > lost1 + lost2 + lost3 Then
					S0 = Nummer.Substring(CInt(lost3 + lost2 + lost1), CInt(cLevel - lost1 - lost2 - lost3))
				Else
					S0 = ""
				End If

				If S0 <> "" Then
					' A position that directly follows a top-level row gets "Fehlstufe" rows for
					' the two missing levels, so that its relation keys have parents.
					If irowold = 2 Then
						Table2.Rows.Add(S3, S2, S3 & "." & S2, "Fehlstufe")
						Table1.Rows.Add(S3, S2, S1, S3 & "." & S2, "Fehlstufe")
					End If
					' A position that directly follows a second-level row lacks only the third
					' level.
					If irowold = 1 Then
						Table1.Rows.Add(S3, S2, S1, S3 & "." & S2, "Fehlstufe")
					End If
					TableP.Rows.Add(S3, S2, S1, S0, TX, Nummer)
					irowold = 0
				ElseIf S1 <> "" Then
					Table1.Rows.Add(S3, S2, S1, TX, Nummer)
					irowold = 0
				ElseIf S2 <> "" Then
					Table2.Rows.Add(S3, S2, TX, Nummer)
					irowold = 1
				ElseIf S3 <> "" Then
					Table3.Rows.Add(S3, TX, Nummer)
					irowold = 2
				End If

			Next	' i1 = 0 To dtKASLON_ALL.Rows.Count - 1

			' WICHTIG: Beziehungen zwischen den Tabellen
			Dim parentColumn1() As DataColumn = {Dataset1.Tables("st3").Columns("S3")}
			' Adding each relation also creates constraints that check the existing rows.
			' Duplicate parent keys, or child keys without a parent, throw here and show the error
			' message.
			Dim childColumn1() As DataColumn = {Dataset1.Tables("st2").Columns("S3")}
			Dim relation1 As DataRelation = New DataRelation("S3_S2", parentColumn1, childColumn1)
			Dataset1.Relations.Add(relation1)
			Dim parentColumn2() As DataColumn = {Dataset1.Tables("st2").Columns("S3"), Dataset1.Tables("st2").Columns("S2")}
			Dim childColumn2() As DataColumn = {Dataset1.Tables("st1").Columns("S3"), Dataset1.Tables("st1").Columns("S2")}
			Dim relation2 As DataRelation = New DataRelation("S2_S1", parentColumn2, childColumn2)
			Dataset1.Relations.Add(relation2)
			Dim parentColumn3() As DataColumn = {Dataset1.Tables("st1").Columns("S3"), Dataset1.Tables("st1").Columns("S2"), Dataset1.Tables("st1").Columns("S1")}
			Dim childColumn3() As DataColumn = {Dataset1.Tables("pos").Columns("S3"), Dataset1.Tables("pos").Columns("S2"), Dataset1.Tables("pos").Columns("S1")}
			Dim relation3 As DataRelation = New DataRelation("S1_S0", parentColumn3, childColumn3)
			Dataset1.Relations.Add(relation3)

			' als Datasource zuordnen
			Me.XXANZ.DataSource = Dataset1
			' The DataSet with its three relations lets the control show st3 as the root with
			' nested child rows.
			Me.XXANZ.Show()

			Me.LOANZ.Hide()

		Catch ex As Exception

			' Fills the message fields: T0 holds the text, B0 is the only button, and the other
			' entries are left empty.
			ASKText = ""
			PutItemID(ASKText, "T0", "Die Struktur der Lohnnummer ist fehlerhaft!")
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

		Finally


		End Try


	End Sub
#End Region


End Class
