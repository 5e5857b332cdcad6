' Turns the flat reference rows in dtKABPOS into a tree of one, two or three OZ levels plus
' positions, and binds that tree to ROANZ. Each routine passes every row's OZ through
' KAS113.KAS113_LSHIFT_REF, which fills the shared REF_* fields; these are overwritten for each
' row and read straight after the call. It then builds a display text and files the row into the
' table of its deepest non-empty level. After the loop, DataRelations join each level table to the
' next on the level keys. Any exception, including a relation the data cannot satisfy, shows a
' message through ASK and falls back to L_RO_LIST.
Imports combit.ListLabel27

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinEditors

Imports iBSWindowsControls2.Base.DB.Access
Imports iBSWindowsControls2.Base.DB.Events
Imports iBSWindowsControls2.Base.DB.Base
Imports iBSWindowsControls2.Base.VB
Imports iBSWindowsControls2.Controls.iBS.Forms

Imports iBS = GL.iBSBase
Imports iBSStatic = GL.GLModule
Imports iBSFormularFelder = GL.UFModule
Imports iBSConvert = GL.iBSConvertBase

Partial Friend Class KABEX215
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Objektdeklarationen "

#End Region

#Region " Deklarationen "

#End Region

#Region " Implementierung MustOverride RO_TREE"

	''' <summary>
	''' Single-level variant with two tables, st1 for level rows and pos for positions, related on
	''' S1. A row whose OZ yields neither a position nor a level-1 part is added to neither table.
	''' </summary>
	Private Sub L_RO_TREE1()
		Try

			'--------------------------------------------------------------------------------------
			Dim KABROANZ As New DataSet

			' The Rows.Add calls below pass values by position, so the column order here (S1, TX,
			' OZ) must match the argument order used in the loop.
			Dim DT_OZST1 As New DataTable
			DT_OZST1.TableName = "st1"
			DT_OZST1.Columns.Add("S1", GetType(String))
			DT_OZST1.Columns.Add("TX", GetType(String))
			DT_OZST1.Columns.Add("OZ", GetType(String))
			KABROANZ.Tables.Add(DT_OZST1)
			Dim DT_KABPOS As New DataTable
			DT_KABPOS.TableName = "pos"
			DT_KABPOS.Columns.Add("S1", GetType(String))
			DT_KABPOS.Columns.Add("S0", GetType(String))
			DT_KABPOS.Columns.Add("TX", GetType(String))
			DT_KABPOS.Columns.Add("OZ", GetType(String))
			KABROANZ.Tables.Add(DT_KABPOS)
			'--------------------------------------------------------------------------------------

			Dim ErrProgAnz As Integer
			Dim SuchString_OZ As String
			Dim SuchString_TXT As String

			Dim ST_ST1 As Integer = 0

			For I As Integer = 0 To dtKABPOS.Rows.Count - 1

				' Picks a progress interval from the total row count. With 250 rows, I Mod 50 is
				' zero at 50, 100, 150 and 200, so UPB steps four times. Under 50 rows ErrProgAnz
				' stays 0, so every row after the first steps.
				If dtKABPOS.Rows.Count < 50 Then
					ErrProgAnz = 0
				ElseIf dtKABPOS.Rows.Count < 100 Then
					ErrProgAnz = I Mod 10
				ElseIf dtKABPOS.Rows.Count < 500 Then
					ErrProgAnz = I Mod 50
				ElseIf dtKABPOS.Rows.Count < 1000 Then
					ErrProgAnz = I Mod 100
				ElseIf dtKABPOS.Rows.Count < 2000 Then
					ErrProgAnz = I Mod 200
				ElseIf dtKABPOS.Rows.Count < 3000 Then
					ErrProgAnz = I Mod 300
				ElseIf dtKABPOS.Rows.Count < 4000 Then
					ErrProgAnz = I Mod 400
				ElseIf dtKABPOS.Rows.Count < 5000 Then
					ErrProgAnz = I Mod 500
				Else
					ErrProgAnz = I Mod 1000
				End If

				' I > 0 skips the first row, where every modulus is zero. Refresh repaints the
				' form so the status text is visible while the loop is still running.
				If ErrProgAnz = 0 And I > 0 Then
					UPB.PerformStep()
					iBS_SetStatusText("Einlesen der Positionen ['" & I & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
					Me.Refresh()
				End If

				' The source text column is TEXT, but the target tables store the built text in
				' TX.
				SuchString_OZ = iBSStatic.iBSStr(dtKABPOS.Rows(I)("OZ"))
				SuchString_TXT = iBSStatic.iBSStr(dtKABPOS.Rows(I)("TEXT"))

				' Fills the REF_* fields by reference from the OZ. Only REF_ST1 to REF_ST3,
				' REF_POS, REF_IND and REF_DROZ are read afterwards in these routines.
				KAS113.KAS113_LSHIFT_REF(SuchString_OZ,
							REF_OZST5,
							REF_OZST4,
							REF_OZST3,
							REF_OZST2,
							REF_OZST1,
							REF_OZPOS,
							REF_OZIND,
							REF_ST5,
							REF_ST4,
							REF_ST3,
							REF_ST2,
							REF_ST1,
							REF_POS,
							REF_IND,
							REF_DROZ)

				Dim TextPos As String
				Dim TextPos2 As String
				Dim TextPos3 As String

				' An empty REF_POS marks a level row, whose text is just the printed OZ and the
				' row text. Position rows also get quantity, unit and unit price in brackets.
				If REF_POS = "" Then
					TextPos = REF_DROZ & " " & SuchString_TXT
				Else
					' Formatting uses the current culture's separators. Under an English culture,
					' a quantity of 1234.5 with unit m2 becomes [1,234.500 m2]. A zero quantity
					' still prints 0.000 because of the fixed 0 digits.
					TextPos2 = "[" & iBSStatic.iBSDec(dtKABPOS.Rows(I)("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStatic.iBSStr(dtKABPOS.Rows(I)("DIM")).Trim & "]"

					' The calculated unit price EP_KAL is shown; only when it is exactly zero does
					' the target price EP_ZIEL appear instead.
					If iBSStatic.iBSDec(dtKABPOS.Rows(I)("EP_KAL")) = 0 Then
						TextPos3 = "[" & iBSStatic.iBSDec(dtKABPOS.Rows(I)("EP_ZIEL")).ToString("###,###,###0.00") & " €]"
					Else
						TextPos3 = "[" & iBSStatic.iBSDec(dtKABPOS.Rows(I)("EP_KAL")).ToString("###,###,###0.00") & " €]"
					End If

					TextPos = REF_DROZ & " " & TextPos2 & TextPos3 & " " & SuchString_TXT
				End If


				If REF_POS <> "" Then
					' VB string comparison treats an empty string as equal to Nothing, so both
					' give the plain position key. Otherwise the key joins position and index,
					' e.g. 0010 and A become 0010_A.
					If REF_IND = Nothing Then
						DT_KABPOS.Rows.Add(REF_ST1, REF_POS, TextPos, SuchString_OZ)
					Else
						DT_KABPOS.Rows.Add(REF_ST1, REF_POS & "_" & REF_IND, TextPos, SuchString_OZ)
					End If
					ST_ST1 = 0
				ElseIf REF_ST1 <> "" Then
					DT_OZST1.Rows.Add(REF_ST1, TextPos, SuchString_OZ)
					ST_ST1 = 0
				End If

			Next

			iBS_SetStatusText("Positionen aufbereiten aktiv...")
			Me.Refresh()

			Dim KeysKABPOS(0) As DataColumn
			Dim KeysOZST1(0) As DataColumn

			' Despite the variable names, the parent side is st1.S1 and the child side is pos.S1.
			KeysKABPOS(0) = KABROANZ.Tables("st1").Columns("S1")
			KeysOZST1(0) = KABROANZ.Tables("pos").Columns("S1")

			Dim relKABPOS As DataRelation

			' Adding the relation with default constraints puts a unique constraint on the parent
			' key and a foreign key on the child. Two level rows with the same S1, or a position
			' whose S1 has no level row, therefore throw and end in the Catch.
			relKABPOS = New DataRelation("S1_S0", KeysKABPOS, KeysOZST1)
			KABROANZ.Relations.Add(relKABPOS)

			' ROANZ receives the DataSet only after every relation has been added, so a failure
			' leaves its previous data source in place.
			ROANZ.DataSource = KABROANZ

		Catch ex As Exception

			' The message for ASK is assembled in ASKText as ID-tagged fields: T0 carries the
			' text, B0 is the only labelled button, and the remaining text and button slots are
			' set empty.
			ASKText = ""

			iBSFormularFelder.PutItemID(ASKText, "T0", "Die OZ Struktur des Referenzprojektes ist fehlerhaft! Es wird eine Liste erzeugt!")
			iBSFormularFelder.PutItemID(ASKText, "T1", "")
			iBSFormularFelder.PutItemID(ASKText, "T2", "")
			iBSFormularFelder.PutItemID(ASKText, "T3", "")
			iBSFormularFelder.PutItemID(ASKText, "T4", "")
			iBSFormularFelder.PutItemID(ASKText, "T5", "")

			iBSFormularFelder.PutItemID(ASKText, "B0", "OK")
			iBSFormularFelder.PutItemID(ASKText, "B1", "")
			iBSFormularFelder.PutItemID(ASKText, "B2", "")
			iBSFormularFelder.PutItemID(ASKText, "B3", "")
			iBSFormularFelder.PutItemID(ASKText, "B4", "")
			iBSFormularFelder.PutItemID(ASKText, "B5", "")
			iBSFormularFelder.PutItemID(ASKText, "BI", "F")
			DollarStatus = 0
			' L_RO_LIST then runs as the fallback the message announces.
			ASK()
			L_RO_LIST()

		Finally

		End Try

	End Sub

	''' <summary>
	''' Two-level variant: st2 relates to st1 on S2, and st1 relates to pos on the pair (S2, S1). A
	''' position therefore finds its level-1 parent only within the same level-2 group.
	''' </summary>
	Private Sub L_RO_TREE2()
		Try

			'--------------------------------------------------------------------------------------
			Dim KABROANZ As New DataSet

			Dim DT_OZST2 As New DataTable
			DT_OZST2.TableName = "st2"
			DT_OZST2.Columns.Add("S2", GetType(String))
			DT_OZST2.Columns.Add("TX", GetType(String))
			DT_OZST2.Columns.Add("OZ", GetType(String))

			KABROANZ.Tables.Add(DT_OZST2)
			Dim DT_OZST1 As New DataTable
			DT_OZST1.TableName = "st1"
			DT_OZST1.Columns.Add("S2", GetType(String))
			DT_OZST1.Columns.Add("S1", GetType(String))
			DT_OZST1.Columns.Add("TX", GetType(String))
			DT_OZST1.Columns.Add("OZ", GetType(String))
			KABROANZ.Tables.Add(DT_OZST1)
			Dim DT_KABPOS As New DataTable
			DT_KABPOS.TableName = "pos"
			DT_KABPOS.Columns.Add("S2", GetType(String))
			DT_KABPOS.Columns.Add("S1", GetType(String))
			DT_KABPOS.Columns.Add("S0", GetType(String))
			DT_KABPOS.Columns.Add("TX", GetType(String))
			DT_KABPOS.Columns.Add("OZ", GetType(String))
			KABROANZ.Tables.Add(DT_KABPOS)
			'--------------------------------------------------------------------------------------

			Dim ErrProgAnz As Integer
			Dim SuchString_OZ As String
			Dim SuchString_TXT As String

			' Index records what the previous stored row was: 1 after a level-2 row, 0 after a
			' level-1 or position row. It keeps its value across rows that match no branch.
			Dim Index As Integer = 0
			For I As Integer = 0 To dtKABPOS.Rows.Count - 1

				If dtKABPOS.Rows.Count < 50 Then
					ErrProgAnz = 0
				ElseIf dtKABPOS.Rows.Count < 100 Then
					ErrProgAnz = I Mod 10
				ElseIf dtKABPOS.Rows.Count < 500 Then
					ErrProgAnz = I Mod 50
				ElseIf dtKABPOS.Rows.Count < 1000 Then
					ErrProgAnz = I Mod 100
				ElseIf dtKABPOS.Rows.Count < 2000 Then
					ErrProgAnz = I Mod 200
				ElseIf dtKABPOS.Rows.Count < 3000 Then
					ErrProgAnz = I Mod 300
				ElseIf dtKABPOS.Rows.Count < 4000 Then
					ErrProgAnz = I Mod 400
				ElseIf dtKABPOS.Rows.Count < 5000 Then
					ErrProgAnz = I Mod 500
				Else
					ErrProgAnz = I Mod 1000
				End If

				If ErrProgAnz = 0 And I > 0 Then
					UPB.PerformStep()
					iBS_SetStatusText("Einlesen der Positionen ['" & I & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
					Me.Refresh()
				End If

				SuchString_OZ = iBSStatic.iBSStr(dtKABPOS.Rows(I)("OZ"))
				SuchString_TXT = iBSStatic.iBSStr(dtKABPOS.Rows(I)("TEXT"))

				KAS113.KAS113_LSHIFT_REF(SuchString_OZ,
							REF_OZST5,
							REF_OZST4,
							REF_OZST3,
							REF_OZST2,
							REF_OZST1,
							REF_OZPOS,
							REF_OZIND,
							REF_ST5,
							REF_ST4,
							REF_ST3,
							REF_ST2,
							REF_ST1,
							REF_POS,
							REF_IND,
							REF_DROZ)

				Dim TextPos As String
				Dim TextPos2 As String
				Dim TextPos3 As String

				If REF_POS = "" Then
					TextPos = REF_DROZ & " " & SuchString_TXT
				Else
					TextPos2 = "[" & iBSStatic.iBSDec(dtKABPOS.Rows(I)("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStatic.iBSStr(dtKABPOS.Rows(I)("DIM")).Trim & "]"

					If iBSStatic.iBSDec(dtKABPOS.Rows(I)("EP_KAL")) = 0 Then
						TextPos3 = "[" & iBSStatic.iBSDec(dtKABPOS.Rows(I)("EP_ZIEL")).ToString("###,###,###0.00") & " €]"
					Else
						TextPos3 = "[" & iBSStatic.iBSDec(dtKABPOS.Rows(I)("EP_KAL")).ToString("###,###,###0.00") & " €]"
					End If

					TextPos = REF_DROZ & " " & TextPos2 & TextPos3 & " " & SuchString_TXT
				End If

				If REF_POS <> "" Then

					' A position directly after a level-2 row has no level-1 row above it. A
					' placeholder st1 row is added, with TX ST2.ST1 and OZ Fehlstufe, so the (S2,
					' S1) relation finds a parent. For example, ST2 = 01 with an empty ST1 adds
					' (01, '', 01., Fehlstufe).
					If Index = 1 Then
						DT_OZST1.Rows.Add(
					REF_ST2, REF_ST1, REF_ST2 & "." & REF_ST1, "Fehlstufe")
					End If

					If REF_IND = Nothing Then
						DT_KABPOS.Rows.Add(
					REF_ST2, REF_ST1, REF_POS, TextPos, SuchString_OZ)
					Else
						DT_KABPOS.Rows.Add(
					REF_ST2, REF_ST1, REF_POS & "_" & REF_IND, TextPos, SuchString_OZ)
					End If
					' Resetting Index stops later positions of the same group from adding a second
					' placeholder, which would break the unique parent key.
					Index = 0

				ElseIf REF_ST1 <> "" Then

					' A real level-1 row provides the parent for the positions that follow, so no
					' placeholder is needed.
					DT_OZST1.Rows.Add(
			REF_ST2, REF_ST1, TextPos, SuchString_OZ)
					Index = 0

				ElseIf REF_ST2 <> "" Then

					DT_OZST2.Rows.Add(
			REF_ST2, TextPos, SuchString_OZ)
					' Marks that the next position, if it comes directly, is missing its level-1
					' parent.
					Index = 1

				End If

			Next

			iBS_SetStatusText("Positionen aufbereiten aktiv...")
			Me.Refresh()

			Dim KeysOZST2(0) As DataColumn
			Dim KeysOZST1(0) As DataColumn

			KeysOZST2(0) = KABROANZ.Tables("st2").Columns("S2")
			KeysOZST1(0) = KABROANZ.Tables("st1").Columns("S2")

			Dim relOZST2 As DataRelation
			' The first relation joins level 2 to level 1 on S2 alone.
			relOZST2 = New DataRelation("S2_S1", KeysOZST2, KeysOZST1)
			KABROANZ.Relations.Add(relOZST2)

			Dim KeysOZST1_2(1) As DataColumn
			Dim KeysKABPOS_2(1) As DataColumn

			KeysOZST1_2(0) = KABROANZ.Tables("st1").Columns("S2")
			KeysOZST1_2(1) = KABROANZ.Tables("st1").Columns("S1")

			KeysKABPOS_2(0) = KABROANZ.Tables("pos").Columns("S2")
			KeysKABPOS_2(1) = KABROANZ.Tables("pos").Columns("S1")

			Dim relKABPOS As DataRelation

			' Because the key is composite, equal S1 values under different S2 groups remain
			' separate parents.
			relKABPOS = New DataRelation("S1_S0", KeysOZST1_2, KeysKABPOS_2)
			KABROANZ.Relations.Add(relKABPOS)

			ROANZ.DataSource = KABROANZ

		Catch ex As Exception

			ASKText = ""

			iBSFormularFelder.PutItemID(ASKText, "T0", "Die OZ Struktur des Referenzprojektes ist fehlerhaft! Es wird eine Liste erzeugt!")
			iBSFormularFelder.PutItemID(ASKText, "T1", "")
			iBSFormularFelder.PutItemID(ASKText, "T2", "")
			iBSFormularFelder.PutItemID(ASKText, "T3", "")
			iBSFormularFelder.PutItemID(ASKText, "T4", "")
			iBSFormularFelder.PutItemID(ASKText, "T5", "")

			iBSFormularFelder.PutItemID(ASKText, "B0", "OK")
			iBSFormularFelder.PutItemID(ASKText, "B1", "")
			iBSFormularFelder.PutItemID(ASKText, "B2", "")
			iBSFormularFelder.PutItemID(ASKText, "B3", "")
			iBSFormularFelder.PutItemID(ASKText, "B4", "")
			iBSFormularFelder.PutItemID(ASKText, "B5", "")
			iBSFormularFelder.PutItemID(ASKText, "BI", "F")
			DollarStatus = 0
			ASK()
			L_RO_LIST()

		Finally

		End Try

	End Sub

	''' <summary>
	''' Three-level variant. Index is 2 after a level-3 row and 1 after a level-2 row, and missing
	''' intermediate levels receive Fehlstufe placeholders so that each relation has a parent.
	''' </summary>
	Private Sub L_RO_TREE3()
		Try

			'--------------------------------------------------------------------------------------
			Dim KABROANZ As New DataSet

			Dim DT_OZST3 As New DataTable
			DT_OZST3.TableName = "st3"
			DT_OZST3.Columns.Add("S3", GetType(String))
			DT_OZST3.Columns.Add("TX", GetType(String))
			DT_OZST3.Columns.Add("OZ", GetType(String))
			KABROANZ.Tables.Add(DT_OZST3)
			Dim DT_OZST2 As New DataTable
			DT_OZST2.TableName = "st2"
			DT_OZST2.Columns.Add("S3", GetType(String))
			DT_OZST2.Columns.Add("S2", GetType(String))
			DT_OZST2.Columns.Add("TX", GetType(String))
			DT_OZST2.Columns.Add("OZ", GetType(String))
			KABROANZ.Tables.Add(DT_OZST2)
			Dim DT_OZST1 As New DataTable
			DT_OZST1.TableName = "st1"
			DT_OZST1.Columns.Add("S3", GetType(String))
			DT_OZST1.Columns.Add("S2", GetType(String))
			DT_OZST1.Columns.Add("S1", GetType(String))
			DT_OZST1.Columns.Add("TX", GetType(String))
			DT_OZST1.Columns.Add("OZ", GetType(String))
			KABROANZ.Tables.Add(DT_OZST1)
			Dim DT_KABPOS As New DataTable
			DT_KABPOS.TableName = "pos"
			DT_KABPOS.Columns.Add("S3", GetType(String))
			DT_KABPOS.Columns.Add("S2", GetType(String))
			DT_KABPOS.Columns.Add("S1", GetType(String))
			DT_KABPOS.Columns.Add("S0", GetType(String))
			DT_KABPOS.Columns.Add("TX", GetType(String))
			DT_KABPOS.Columns.Add("OZ", GetType(String))
			KABROANZ.Tables.Add(DT_KABPOS)
			'--------------------------------------------------------------------------------------

			Dim ErrProgAnz As Integer
			Dim SuchString_OZ As String
			Dim SuchString_TXT As String

			Dim Index As Integer = 0
			For I As Integer = 0 To dtKABPOS.Rows.Count - 1

				If dtKABPOS.Rows.Count < 50 Then
					ErrProgAnz = 0
				ElseIf dtKABPOS.Rows.Count < 100 Then
					ErrProgAnz = I Mod 10
				ElseIf dtKABPOS.Rows.Count < 500 Then
					ErrProgAnz = I Mod 50
				ElseIf dtKABPOS.Rows.Count < 1000 Then
					ErrProgAnz = I Mod 100
				ElseIf dtKABPOS.Rows.Count < 2000 Then
					ErrProgAnz = I Mod 200
				ElseIf dtKABPOS.Rows.Count < 3000 Then
					ErrProgAnz = I Mod 300
				ElseIf dtKABPOS.Rows.Count < 4000 Then
					ErrProgAnz = I Mod 400
				ElseIf dtKABPOS.Rows.Count < 5000 Then
					ErrProgAnz = I Mod 500
				Else
					ErrProgAnz = I Mod 1000
				End If

				If ErrProgAnz = 0 And I > 0 Then
					UPB.PerformStep()
					iBS_SetStatusText("Einlesen der Positionen ['" & I & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
					Me.Refresh()
				End If

				SuchString_OZ = iBSStatic.iBSStr(dtKABPOS.Rows(I)("OZ"))
				SuchString_TXT = iBSStatic.iBSStr(dtKABPOS.Rows(I)("TEXT"))

				KAS113.KAS113_LSHIFT_REF(SuchString_OZ,
							REF_OZST5,
							REF_OZST4,
							REF_OZST3,
							REF_OZST2,
							REF_OZST1,
							REF_OZPOS,
							REF_OZIND,
							REF_ST5,
							REF_ST4,
							REF_ST3,
							REF_ST2,
							REF_ST1,
							REF_POS,
							REF_IND,
							REF_DROZ)

				Dim TextPos As String
				Dim TextPos2 As String
				Dim TextPos3 As String

				If REF_POS = "" Then
					TextPos = REF_DROZ & " " & SuchString_TXT
				Else
					TextPos2 = "[" & iBSStatic.iBSDec(dtKABPOS.Rows(I)("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStatic.iBSStr(dtKABPOS.Rows(I)("DIM")).Trim & "]"

					If iBSStatic.iBSDec(dtKABPOS.Rows(I)("EP_KAL")) = 0 Then
						TextPos3 = "[" & iBSStatic.iBSDec(dtKABPOS.Rows(I)("EP_ZIEL")).ToString("###,###,###0.00") & " €]"
					Else
						TextPos3 = "[" & iBSStatic.iBSDec(dtKABPOS.Rows(I)("EP_KAL")).ToString("###,###,###0.00") & " €]"
					End If

					TextPos = REF_DROZ & " " & TextPos2 & TextPos3 & " " & SuchString_TXT
				End If


				'--------------------------------------------------------------------------------------
				' With Blank Spaces in the structure, Several levels may wrongly be filled. This part
				' of the loop fills all the levels above when there is a hierarchy structure from blank 
				' structure like this example:

				'1
				'...11.101
				'...11.102
				'...11.103
				'...11.104
				'...11.110
				'...11.120
				'...11.130
				'...11.140
				'...11.200 ... this is right structure example
				'...11.299 ... this is the error coming
				'...11.2.201
				'...11.3.201
				'...11.4.201
				'...11.5.201
				'---------------------------------------------------

				If REF_POS <> "" Then

					' A position straight after a level-3 row is missing both intermediate levels.
					' Placeholders go into st2 keyed (S3, S2) and into st1 keyed (S3, S2, S1).
					If Index = 2 Then
						DT_OZST2.Rows.Add(
						REF_ST3, REF_ST2, REF_ST3 & "." & REF_ST2, "Fehlstufe")

						DT_OZST1.Rows.Add(
						REF_ST3, REF_ST2, REF_ST1, REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
					End If

					' After a level-2 row, only the level-1 placeholder is missing.
					If Index = 1 Then
						DT_OZST1.Rows.Add(
						REF_ST3, REF_ST2, REF_ST1, REF_ST3 & "." & REF_ST2 & "." & REF_ST1, "Fehlstufe")
					End If

					If REF_IND = Nothing Then
						DT_KABPOS.Rows.Add(
					REF_ST3, REF_ST2, REF_ST1, REF_POS, TextPos, SuchString_OZ)
					Else
						DT_KABPOS.Rows.Add(
					REF_ST3, REF_ST2, REF_ST1, REF_POS & "_" & REF_IND, TextPos, SuchString_OZ)
					End If

					' Cleared so that later rows in the same group add no duplicate placeholders.
					Index = 0

				ElseIf REF_ST1 <> "" Then
					' A level-1 row straight after a level-3 row lacks only its level-2 parent.
					If Index = 2 Then
						DT_OZST2.Rows.Add(
						REF_ST3, REF_ST2, REF_ST3 & "." & REF_ST2, "Fehlstufe")
					End If

					DT_OZST1.Rows.Add(
					REF_ST3, REF_ST2, REF_ST1, TextPos, SuchString_OZ)
					Index = 0

				ElseIf REF_ST2 <> "" Then

					DT_OZST2.Rows.Add(
					REF_ST3, REF_ST2, TextPos, SuchString_OZ)
					' A following position or level-1 row now knows that level 1 is still open.
					Index = 1

				ElseIf REF_ST3 <> "" Then

					' This branch is reached only when POS, ST1 and ST2 are all empty.
					DT_OZST3.Rows.Add(
					REF_ST3, TextPos, SuchString_OZ)
					Index = 2

				End If

			Next

			iBS_SetStatusText("Positionen aufbereiten aktiv...")
			Me.Refresh()

			Dim KeysOZST3(0) As DataColumn
			Dim KeysOZST2(0) As DataColumn

			' The relations chain st3 to st2 on S3, st2 to st1 on (S3, S2), and st1 to pos on (S3,
			' S2, S1). Each step adds one key column, so every child repeats the full key path of
			' its parents.
			KeysOZST3(0) = KABROANZ.Tables("st3").Columns("S3")
			KeysOZST2(0) = KABROANZ.Tables("st2").Columns("S3")

			Dim relOZST3 As DataRelation
			relOZST3 = New DataRelation("S3_S2", KeysOZST3, KeysOZST2)
			KABROANZ.Relations.Add(relOZST3)

			Dim KeysOZST2_2(1) As DataColumn
			Dim KeysOZST1_2(1) As DataColumn

			KeysOZST2_2(0) = KABROANZ.Tables("st2").Columns("S3")
			KeysOZST2_2(1) = KABROANZ.Tables("st2").Columns("S2")

			KeysOZST1_2(0) = KABROANZ.Tables("st1").Columns("S3")
			KeysOZST1_2(1) = KABROANZ.Tables("st1").Columns("S2")

			Dim relOZST2 As DataRelation
			relOZST2 = New DataRelation("S2_S1", KeysOZST2_2, KeysOZST1_2)
			KABROANZ.Relations.Add(relOZST2)

			Dim KeysOZST1_3(2) As DataColumn
			Dim KeysKABPOS_2(2) As DataColumn

			KeysOZST1_3(0) = KABROANZ.Tables("st1").Columns("S3")
			KeysOZST1_3(1) = KABROANZ.Tables("st1").Columns("S2")
			KeysOZST1_3(2) = KABROANZ.Tables("st1").Columns("S1")

			KeysKABPOS_2(0) = KABROANZ.Tables("pos").Columns("S3")
			KeysKABPOS_2(1) = KABROANZ.Tables("pos").Columns("S2")
			KeysKABPOS_2(2) = KABROANZ.Tables("pos").Columns("S1")

			Dim relKABPOS As DataRelation

			relKABPOS = New DataRelation("S1_S0", KeysOZST1_3, KeysKABPOS_2)
			KABROANZ.Relations.Add(relKABPOS)

			' This line runs only if all three relations were added without a constraint error.
			ROANZ.DataSource = KABROANZ

		Catch ex As Exception

			' This Catch mirrors the other variants: it shows the same message and then runs the
			' list fallback.
			ASKText = ""

			iBSFormularFelder.PutItemID(ASKText, "T0", "Die OZ Struktur des Referenzprojektes ist fehlerhaft! Es wird eine Liste erzeugt!")
			iBSFormularFelder.PutItemID(ASKText, "T1", "")
			iBSFormularFelder.PutItemID(ASKText, "T2", "")
			iBSFormularFelder.PutItemID(ASKText, "T3", "")
			iBSFormularFelder.PutItemID(ASKText, "T4", "")
			iBSFormularFelder.PutItemID(ASKText, "T5", "")

			iBSFormularFelder.PutItemID(ASKText, "B0", "OK")
			iBSFormularFelder.PutItemID(ASKText, "B1", "")
			iBSFormularFelder.PutItemID(ASKText, "B2", "")
			iBSFormularFelder.PutItemID(ASKText, "B3", "")
			iBSFormularFelder.PutItemID(ASKText, "B4", "")
			iBSFormularFelder.PutItemID(ASKText, "B5", "")
			iBSFormularFelder.PutItemID(ASKText, "BI", "F")
			DollarStatus = 0
			ASK()
			' The list fallback runs after ASK has returned.
			L_RO_LIST()

		Finally

		End Try

	End Sub

#End Region

End Class
