' Builds the device list shown in GEANZ as a tree. Each row of dtKASGER_ALL has its NUMMER cut
' into fixed-length segments, and the number of non-empty segments decides which level table the
' row goes into. L_GE_TREE1, L_GE_TREE2 and L_GE_TREE3 handle one, two and three grouping levels.
' Each fills a fresh DataSet whose tables are chained parent to child by DataRelations on the
' shared segment columns, then binds it to GEANZ. Any exception shows a message through ASK and
' hands over to L_GE_EIN.
Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Code, der in Zusammenhang mit Geräte eo."

#Region " Geräteliste aufbauen "
	''' <summary>
	''' One grouping level: the first gest1 characters of NUMMER are the group key S1 and the rest
	''' is S0. The label TX is BEZ, with the number in front when tsm_NR is checked, and OZ keeps
	''' the full number.
	''' </summary>
	Private Sub L_GE_TREE1(ByVal gest1 As Object)

		Dim gs11, gs12 As String
		Dim BL As Integer
		gs11 = "" : gs12 = "" : BL = 0
		Try
			Dim ds As New DataSet
			Dim st1 As New DataTable
			st1.TableName = "st1"
			st1.Columns.Add("S1", GetType(String))
			st1.Columns.Add("TX", GetType(String))
			st1.Columns.Add("OZ", GetType(String))
			ds.Tables.Add(st1)
			Dim pos As New DataTable
			pos.TableName = "pos"
			pos.Columns.Add("S1", GetType(String))
			pos.Columns.Add("S0", GetType(String))
			pos.Columns.Add("TX", GetType(String))
			pos.Columns.Add("OZ", GetType(String))
			ds.Tables.Add(pos)
			Dim zei As Integer = 0
			Dim gv1, gv2, gv3, gv4 As String

			For a As Integer = 0 To dtKASGER_ALL.Rows.Count - 1
				gv1 = iBSStr(dtKASGER_ALL.Rows(a).Item("NUMMER")).Trim
				gv2 = iBSStr(dtKASGER_ALL.Rows(a).Item("BEZ")).Trim
				If tsm_NR.Checked = True Then gv3 = gv1 & " " & gv2 Else gv3 = gv2
				gv4 = iBSStr(dtKASGER_ALL.Rows(a).Item("ME")).Trim
				' Throws when NUMMER is shorter than gest1, which sends the whole build to the
				' Catch. With gest1 = 2, "1005" gives group "10" and remainder "05", while "10"
				' gives remainder "" and becomes a group row.
				gs11 = gv1.Substring(0, gest1)
				BL = gv1.Length
				gs12 = gv1.Substring(gest1, BL - gest1)
				If gs12 <> "" Then 'c2
					pos.Rows.Add(gs11, gs12, gv3, gv1)
					zei = 0
				Else 'c2
					If gs11 <> "" Then 'c3
						st1.Rows.Add(gs11, gv3, gv1)
						zei = 0
					End If
				End If
			Next

			Dim pk1(0) As DataColumn
			pk1(0) = ds.Tables("st1").Columns("S1")
			Dim fk1(0) As DataColumn
			fk1(0) = ds.Tables("pos").Columns("S1")
			Dim dbRel1 As New DataRelation("S1_S0", pk1, fk1)
			' Adding the relation also adds a unique constraint on st1.S1 and a foreign key on
			' pos.S1. Two group rows with the same prefix, or a position whose prefix has no group
			' row, make this throw and end in the Catch.
			ds.Relations.Add(dbRel1)
			' Reached only when every step above succeeded; on any exception GEANZ keeps its
			' previous data source.
			GEANZ.DataSource = ds
		Catch ex As Exception
			' Builds the parameter string for ASK: T0 carries the message, B0 the only button
			' label, the other T and B entries are blanked and BI is set to "I". After ASK, getre
			' is cleared and L_GE_EIN is called instead of showing the tree.
			ASKText = ""
			PutItemID(ASKText, "T0", "Die Struktur der Gerätenummer ist fehlerhaft! Es wird eine Liste erzeugt!")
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
			PutItemID(ASKText, "BI", "I")
			DollarStatus = 0
			ASK()
			getre = False
			L_GE_EIN()
		Finally
		End Try
	End Sub

	''' <summary>
	''' Two grouping levels. Note the order: gest2 is the length of the outer segment S2 and gest1
	''' of the inner segment S1, and whatever follows both is S0.
	''' </summary>
	Private Sub L_GE_TREE2(ByVal gest1 As Object, ByVal gest2 As Object)

		Dim gs11, gs12, gs13 As String
		Dim BL As Integer
		gs11 = "" : gs12 = "" : gs13 = "" : BL = 0
		Try
			Dim ds As New DataSet
			Dim st2 As New DataTable
			st2.TableName = "st2"
			st2.Columns.Add("S2", GetType(String))
			st2.Columns.Add("TX", GetType(String))
			st2.Columns.Add("OZ", GetType(String))
			ds.Tables.Add(st2)
			Dim st1 As New DataTable
			st1.TableName = "st1"
			st1.Columns.Add("S2", GetType(String))
			st1.Columns.Add("S1", GetType(String))
			st1.Columns.Add("TX", GetType(String))
			st1.Columns.Add("OZ", GetType(String))
			ds.Tables.Add(st1)
			Dim pos As New DataTable
			pos.TableName = "pos"
			pos.Columns.Add("S2", GetType(String))
			pos.Columns.Add("S1", GetType(String))
			pos.Columns.Add("S0", GetType(String))
			pos.Columns.Add("TX", GetType(String))
			pos.Columns.Add("OZ", GetType(String))
			ds.Tables.Add(pos)
			Dim zei As Integer = 0
			Dim gv1, gv2, gv3, gv4 As String

			For a As Integer = 0 To dtKASGER_ALL.Rows.Count - 1
				gv1 = iBSStr(dtKASGER_ALL.Rows(a).Item("NUMMER")).Trim
				gv2 = iBSStr(dtKASGER_ALL.Rows(a).Item("BEZ")).Trim
				gv4 = iBSStr(dtKASGER_ALL.Rows(a).Item("ME")).Trim

				If tsm_NR.Checked = True Then gv3 = gv1 & " " & gv2 Else gv3 = gv2
				' With gest2 = 2 and gest1 = 3, "1020030" gives "10", "200" and "30" and becomes a
				' position, "10200" becomes an st1 row, and "10" becomes an st2 row.
				gs11 = gv1.Substring(0, gest2)
				BL = gv1.Length

				' A number longer than gest2 but shorter than gest2 + gest1, such as "102" in the
				' example, makes Substring throw and ends in the Catch.
				If BL > gest2 Then gs12 = gv1.Substring(gest2, gest1) Else gs12 = ""
				If BL > (gest1 + gest2) Then gs13 = gv1.Substring(gest2 + gest1, BL - gest1 - gest2) Else gs13 = ""

				' zei remembers the level of the row added just before. A value of 1 means an st2
				' header was added directly before this position, with no st1 row between them.
				If gs13 <> "" Then  'c1
					' Inserts a placeholder st1 row marked "Fehlstufe" so that the position has a
					' parent for the S1_S0 relation. Its text is the two keys joined by a dot.
					If zei = 1 Then st1.Rows.Add(gs11, gs12, gs11 & "." & gs12, "Fehlstufe") ' Fehlstufe
					pos.Rows.Add(gs11, gs12, gs13, gv3, gv1)
					zei = 0
				Else 'c1
					If gs12 <> "" Then 'c2
						st1.Rows.Add(gs11, gs12, gv3, gv1)
						zei = 0
					Else 'c2
						If gs11 <> "" Then 'c3
							st2.Rows.Add(gs11, gv3, gv1)
							zei = 1
						End If
					End If
				End If
			Next

			Dim pk1(0) As DataColumn
			pk1(0) = ds.Tables("st2").Columns("S2")
			Dim fk1(0) As DataColumn
			fk1(0) = ds.Tables("st1").Columns("S2")
			Dim dbRel1 As New DataRelation("S2_S1", pk1, fk1)
			ds.Relations.Add(dbRel1)

			' The middle level is only unique together with its outer key, so this relation joins
			' on both S2 and S1.
			Dim pk2(1) As DataColumn
			pk2(0) = ds.Tables("st1").Columns("S2")
			pk2(1) = ds.Tables("st1").Columns("S1")
			Dim fk2(1) As DataColumn
			fk2(0) = ds.Tables("pos").Columns("S2")
			fk2(1) = ds.Tables("pos").Columns("S1")
			Dim dbRel2 As New DataRelation("S1_S0", pk2, fk2)
			ds.Relations.Add(dbRel2)

			GEANZ.DataSource = ds
		Catch ex As Exception
			' Same ASK message and fallback to L_GE_EIN as in L_GE_TREE1.
			ASKText = ""
			PutItemID(ASKText, "T0", "Die Struktur der Gerätenummer ist fehlerhaft! Es wird eine Liste erzeugt!")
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
			PutItemID(ASKText, "BI", "I")
			DollarStatus = 0
			ASK()
			getre = False
			L_GE_EIN()
		Finally
		End Try
	End Sub

	''' <summary>
	''' Three grouping levels. The segments are taken in the order gest3, gest2, gest1 into S3, S2
	''' and S1, and any remainder is the position key S0.
	''' </summary>
	Private Sub L_GE_TREE3(ByVal gest1 As Object, ByVal gest2 As Object, ByVal gest3 As Object)

		Dim gs11, gs12, gs13, gs33 As String
		Dim BL As Integer
		gs11 = "" : gs12 = "" : gs13 = "" : gs33 = "" : BL = 0
		Try
			Dim ds As New DataSet
			Dim st3 As New DataTable
			st3.TableName = "st3"
			st3.Columns.Add("S3", GetType(String))
			st3.Columns.Add("TX", GetType(String))
			st3.Columns.Add("OZ", GetType(String))
			ds.Tables.Add(st3)
			Dim st2 As New DataTable
			st2.TableName = "st2"
			st2.Columns.Add("S3", GetType(String))
			st2.Columns.Add("S2", GetType(String))
			st2.Columns.Add("TX", GetType(String))
			st2.Columns.Add("OZ", GetType(String))
			ds.Tables.Add(st2)
			Dim st1 As New DataTable
			st1.TableName = "st1"
			st1.Columns.Add("S3", GetType(String))
			st1.Columns.Add("S2", GetType(String))
			st1.Columns.Add("S1", GetType(String))
			st1.Columns.Add("TX", GetType(String))
			st1.Columns.Add("OZ", GetType(String))
			ds.Tables.Add(st1)
			Dim pos As New DataTable
			pos.TableName = "pos"
			pos.Columns.Add("S3", GetType(String))
			pos.Columns.Add("S2", GetType(String))
			pos.Columns.Add("S1", GetType(String))
			pos.Columns.Add("S0", GetType(String))
			pos.Columns.Add("TX", GetType(String))
			pos.Columns.Add("OZ", GetType(String))
			ds.Tables.Add(pos)
			Dim zei As Integer = 0
			Dim gv1, gv2, gv3, gv4 As String

			For a As Integer = 0 To dtKASGER_ALL.Rows.Count - 1
				gv1 = iBSStr(dtKASGER_ALL.Rows(a).Item("NUMMER")).Trim
				gv2 = iBSStr(dtKASGER_ALL.Rows(a).Item("BEZ")).Trim
				If tsm_NR.Checked = True Then gv3 = gv1 & " " & gv2 Else gv3 = gv2
				gv4 = iBSStr(dtKASGER_ALL.Rows(a).Item("ME")).Trim

				' With gest3 = 1, gest2 = 2 and gest1 = 2, "1020305" gives "1", "02", "03" and
				' "05". A length between the cut points, such as "102", makes Substring throw.
				gs11 = gv1.Substring(0, gest3)
				BL = gv1.Length

				If BL > gest3 Then gs12 = gv1.Substring(gest3, gest2) Else gs12 = ""
				If BL > (gest3 + gest2) Then gs13 = gv1.Substring(gest3 + gest2, gest1) Else gs13 = ""
				If BL > (gest1 + gest2 + gest3) Then gs33 = gv1.Substring(gest3 + gest2 + gest1, BL - gest1 - gest2 - gest3) Else gs33 = ""

				If gs33 <> "" Then 'c1
					' zei = 2 means the previous row was an st3 header. A placeholder st2 row is
					' added and zei drops to 1, so the next statement also adds the missing st1
					' placeholder.
					If zei = 2 Then
						st2.Rows.Add(gs11, gs12, gs11 & "." & gs12, "Fehlstufe") ' Fehlstufe
						zei = 1
					End If
					If zei = 1 Then st1.Rows.Add(gs11, gs12, gs13, gs11 & "." & gs12, "Fehlstufe") ' Fehlstufe
					pos.Rows.Add(gs11, gs12, gs13, gs33, gv3, gv1)
					zei = 0
				Else 'c1
					' Placeholders are created only in the position branch above, so an st1 row
					' that directly follows an st3 header gets no st2 parent.
					If gs13 <> "" Then 'c2
						st1.Rows.Add(gs11, gs12, gs13, gv3, gv1)
						zei = 0
					Else 'c2
						If gs12 <> "" Then 'c3
							st2.Rows.Add(gs11, gs12, gv3, gv1)
							zei = 1
						Else 'c3
							If gs11 <> "" Then 'c4
								st3.Rows.Add(gs11, gv3, gv1)
								zei = 2
							End If
						End If
					End If
				End If
			Next

			Dim pk1(0) As DataColumn
			pk1(0) = ds.Tables("st3").Columns("S3")
			Dim fk1(0) As DataColumn
			fk1(0) = ds.Tables("st2").Columns("S3")
			Dim dbRel1 As New DataRelation("S3_S2", pk1, fk1)
			ds.Relations.Add(dbRel1)

			Dim pk2(1) As DataColumn
			pk2(0) = ds.Tables("st2").Columns("S3")
			pk2(1) = ds.Tables("st2").Columns("S2")
			Dim fk2(1) As DataColumn
			fk2(0) = ds.Tables("st1").Columns("S3")
			fk2(1) = ds.Tables("st1").Columns("S2")
			Dim dbRel2 As New DataRelation("S2_S1", pk2, fk2)
			ds.Relations.Add(dbRel2)

			' Positions link to st1 over all three key columns, as each inner key is only unique
			' within its outer keys.
			Dim pk3(2) As DataColumn
			pk3(0) = ds.Tables("st1").Columns("S3")
			pk3(1) = ds.Tables("st1").Columns("S2")
			pk3(2) = ds.Tables("st1").Columns("S1")
			Dim fk3(2) As DataColumn
			fk3(0) = ds.Tables("pos").Columns("S3")
			fk3(1) = ds.Tables("pos").Columns("S2")
			fk3(2) = ds.Tables("pos").Columns("S1")
			Dim dbRel3 As New DataRelation("S1_S0", pk3, fk3)
			ds.Relations.Add(dbRel3)

			GEANZ.DataSource = ds
		Catch ex As Exception
			' Same ASK message and fallback to L_GE_EIN as in the other two builders.
			ASKText = ""
			PutItemID(ASKText, "T0", "Die Struktur der Gerätenummer ist fehlerhaft! Es wird eine Liste erzeugt!")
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
			PutItemID(ASKText, "BI", "I")
			DollarStatus = 0
			ASK()
			getre = False
			L_GE_EIN()
		Finally
		End Try
	End Sub

#End Region

#End Region
End Class
