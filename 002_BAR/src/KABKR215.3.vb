' Saves a new item into the KABPOS table for the project in ref_anz. It first saves a heading row
' for each of levels 5 to 1 whose number is filled, then saves the item, then copies onto it the
' component list of the item in OZAktuell from PROJEKT_NR. The order is: check the input, build
' the key with KAS113_RSHIFT, look for an item row with that key, insert the headings and the
' item, copy, then call L_ENDE. The SELECT also creates dtKABPOS, and every later NewRow and
' daKABPOS.Update works on that same table and adapter. Each failure fills ASKText, sets
' DollarStatus to 0, calls ASK and leaves the method, so rows written before the failure stay in
' the table.
Imports System.Data.Odbc
Imports GL

Partial Public Class KABKR215
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Aussenrum-Subroutinen"

#Region "L_SPEICHERN - Satz wegschreiben"
    ''' <summary>
    ''' Saves the new item. It checks the number, rejects an existing item with the same number, and
    ''' adds a heading for each filled level from 5 down to 1. Then it adds the item and copies the
    ''' current item's component list to it. Every error shows a message and exits.
    ''' </summary>
    Private Sub L_SPEICHERN()
        ' OZ holds the key that KAS113_RSHIFT hands back and is reused for each level and for the
        ' item. neu_OZ is passed along but never read here.
        Dim OZ As String
        Dim neu_OZ As String

        ' An empty item number stops the save before any database access and puts the cursor back
        ' on NEU_POS.
        If NEU_POS.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Positionsnummer eingegeben!")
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
            NEU_POS.Focus()
            Exit Sub
        End If

        ' Only this one gap is rejected: a level-2 number without a level-1 number. Other gaps,
        ' such as level 3 filled with level 2 empty, pass this check.
        If NEU_ST2.Value <> "" And NEU_ST1.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Positionsnummer ist nicht plausibel!")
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
            NEU_POS.Focus()
            Exit Sub
        End If

        OZ = ""
        neu_OZ = ""
        ' The key is built from all seven parts of the new number. The same call at Stufe_1_Ende
        ' rebuilds the identical key for the insert, so the duplicate check and the saved item row
        ' use the same OZ.
        KAS113.KAS113_RSHIFT(OZ, neu_OZ, NEU_ST5.Value, NEU_ST4.Value, NEU_ST3.Value, NEU_ST2.Value, NEU_ST1.Value, NEU_POS.Value, NEU_IND.Value)

        Dim cmdDB As New OdbcCommand
        cmdDB.Parameters.Clear()
        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KABPOS " &
                                "WHERE FIRMA = ? " &
                                "  AND PROJEKT = ? " &
                                "  AND OZ = ? " &
                                "  AND KZ_STUFE = ?"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            ' The project column takes ref_anz, the same value every inserted row gets. PROJEKT_NR
            ' is used only as the copy source at the end.
            cmdDB.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = ref_anz
            cmdDB.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ

            ' KZ_STUFE False limits the check to item rows, so a heading row with the same OZ is
            ' not reported as a duplicate here.
            MacheCmdParameterBool(cmdDB, "KZ_STUFE", False)

            cmdDB.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdDB
            ' dtKABPOS is created anew on each run and takes its columns from SELECT *. The
            ' heading and item rows below are made with NewRow on this table, so it must be filled
            ' before any insert. A row left unsaved by an earlier failed run is dropped with the
            ' old table.
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            If dtKABPOS.Rows.Count > 0 Then
                ' KAS113_LSHIFT_REF splits the found key into the REF_ fields. This branch uses
                ' only REF_DROZ, as the display form of the number in the message.
                KAS113.KAS113_LSHIFT_REF(OZ, REF_OZST5, REF_OZST4, REF_OZST3, REF_OZST2, REF_OZST1, REF_OZPOS, REF_OZIND, REF_ST5, REF_ST4, REF_ST3, REF_ST2, REF_ST1, REF_POS, REF_IND, REF_DROZ)

                ASKText = ""
                PutItemID(ASKText, "T0", "Die Position '" & REF_DROZ & "' ist schon vorhanden!")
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
                NEU_POS.Focus()
                Exit Sub
            End If
        Catch exDB As Exception
            ' A read error is shown with the F symbol instead of W and sets no focus. Nothing has
            ' been written yet at this point.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Lesen der Position!")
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
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

        ' Levels are written from 5 down to 1, and each is skipped with a GoTo when its number
        ' field is empty. An empty level-5 field therefore writes no level-5 heading.
        If ST5_NR.Value = "" Then
            GoTo Stufe_5_Ende
        End If

        OZ = ""
        neu_OZ = ""
        ' A level-5 heading key carries only the level-5 number, with all lower parts empty.
        KAS113.KAS113_RSHIFT(OZ, neu_OZ, ST5_NR.Value, "", "", "", "", "", "")

        Try
            Dim row_KABPOS As DataRow

            row_KABPOS = dtKABPOS.NewRow()
            ' KAS113_INIPOS fills the new row first. The assignments after it then overwrite
            ' FIRMA, PROJEKT, OZ, TEXT and KZ_STUFE whatever it set there.
            KAS113.KAS113_INIPOS(row_KABPOS)

            row_KABPOS("FIRMA") = PR_FIRMA
            row_KABPOS("PROJEKT") = ref_anz
            row_KABPOS("OZ") = OZ
            row_KABPOS("TEXT") = ST5_TX.Value
            ' KZ_STUFE True marks the row as a heading. The item row at the end is saved with
            ' False, which is the only kind the duplicate check looks for.
            row_KABPOS("KZ_STUFE") = iBSDBBool(True)

            dtKABPOS.Rows.Add(row_KABPOS)
            ' Update sends the table's pending changes. With the adapter's default of accepting
            ' rows after a successful update, each call here writes the one row just added.
            daKABPOS.Update(dtKABPOS)
        Catch exADD As Exception
            ' Any exception in the add or update, not only a duplicate key, is reported as the
            ' level already existing. Headings saved before this one remain.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stufe '" & ST5_NR.Value & "' ist schon vorhanden!")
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
            ST5_NR.Focus()
            Exit Sub
        Finally
        End Try



Stufe_5_Ende:

        If ST4_NR.Value = "" Then
            GoTo Stufe_4_Ende
        End If

        OZ = ""
        ' No statement in this method changes REF_OZST5 to REF_OZST2 on the way here. Example:
        ' REF_OZST5 is 2, ST5_NR is empty, NEU_ST5 is 01 and ST4_NR is 03. No level-5 heading was
        ' written, ST5_NR becomes 01, and the level-4 key is built from 01 and 03.
        If REF_OZST5 > 0 Then
            If ST5_NR.Value = "" Then
                ' The copy changes the form field itself, so the lower levels and the user see the
                ' filled value from now on.
                ST5_NR.Value = NEU_ST5.Value
            End If
        End If

        neu_OZ = ""
        ' The level-4 key carries the level-5 and level-4 numbers, with the lower parts empty.
        KAS113.KAS113_RSHIFT(OZ, neu_OZ, ST5_NR.Value, ST4_NR.Value, "", "", "", "", "")

        Try
            Dim row_KABPOS As DataRow

            row_KABPOS = dtKABPOS.NewRow()
            KAS113.KAS113_INIPOS(row_KABPOS)

            row_KABPOS("FIRMA") = PR_FIRMA
            row_KABPOS("PROJEKT") = ref_anz
            row_KABPOS("OZ") = OZ
            row_KABPOS("TEXT") = ST4_TX.Value
            row_KABPOS("KZ_STUFE") = iBSDBBool(True)

            dtKABPOS.Rows.Add(row_KABPOS)
            daKABPOS.Update(dtKABPOS)
        Catch exADD As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stufe '" & ST4_NR.Value & "' ist schon vorhanden!")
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
            ST4_NR.Focus()
            Exit Sub
        Finally
        End Try

Stufe_4_Ende:

        If ST3_NR.Value = "" Then
            GoTo Stufe_3_Ende
        End If

        OZ = ""
        ' Each higher level the reference number uses is checked, and an empty one is filled
        ' from the new item.
        If REF_OZST5 > 0 Then
            If ST5_NR.Value = "" Then
                ST5_NR.Value = NEU_ST5.Value
            End If
        End If
        If REF_OZST4 > 0 Then
            If ST4_NR.Value = "" Then
                ST4_NR.Value = NEU_ST4.Value
            End If
        End If

        neu_OZ = ""
        ' The level-3 key adds the level-3 number to the two numbers above it.
        KAS113.KAS113_RSHIFT(OZ, neu_OZ, ST5_NR.Value, ST4_NR.Value, ST3_NR.Value, "", "", "", "")

        Try
            Dim row_KABPOS As DataRow

            row_KABPOS = dtKABPOS.NewRow()
            KAS113.KAS113_INIPOS(row_KABPOS)

            row_KABPOS("FIRMA") = PR_FIRMA
            row_KABPOS("PROJEKT") = ref_anz
            row_KABPOS("OZ") = OZ
            row_KABPOS("TEXT") = ST3_TX.Value
            row_KABPOS("KZ_STUFE") = iBSDBBool(True)

            dtKABPOS.Rows.Add(row_KABPOS)
            daKABPOS.Update(dtKABPOS)
        Catch exADD As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stufe '" & ST3_NR.Value & "' ist schon vorhanden!")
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
            ST3_NR.Focus()
            Exit Sub
        Finally
        End Try

Stufe_3_Ende:

        If ST2_NR.Value = "" Then
            GoTo Stufe_2_Ende
        End If

        OZ = ""
        ' The level-5 and level-4 checks repeat those above so that level 2 still gets them when
        ' levels 4 and 3 were skipped by their GoTo.
        If REF_OZST5 > 0 Then
            If ST5_NR.Value = "" Then
                ST5_NR.Value = NEU_ST5.Value
            End If
        End If
        If REF_OZST4 > 0 Then
            If ST4_NR.Value = "" Then
                ST4_NR.Value = NEU_ST4.Value
            End If
        End If
        If REF_OZST3 > 0 Then
            If ST3_NR.Value = "" Then
                ST3_NR.Value = NEU_ST3.Value
            End If
        End If

        neu_OZ = ""
        KAS113.KAS113_RSHIFT(OZ, neu_OZ, ST5_NR.Value, ST4_NR.Value, ST3_NR.Value, ST2_NR.Value, "", "", "")

        Try
            Dim row_KABPOS As DataRow

            row_KABPOS = dtKABPOS.NewRow()
            KAS113.KAS113_INIPOS(row_KABPOS)

            row_KABPOS("FIRMA") = PR_FIRMA
            row_KABPOS("PROJEKT") = ref_anz
            row_KABPOS("OZ") = OZ
            row_KABPOS("TEXT") = ST2_TX.Value
            row_KABPOS("KZ_STUFE") = iBSDBBool(True)

            dtKABPOS.Rows.Add(row_KABPOS)
            daKABPOS.Update(dtKABPOS)
        Catch exADD As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stufe '" & ST2_NR.Value & "' ist schon vorhanden!")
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
            ST2_NR.Focus()
            Exit Sub
        Finally
        End Try


Stufe_2_Ende:

        If ST1_NR.Value = "" Then
            GoTo Stufe_1_Ende
        End If

        OZ = ""
        If REF_OZST5 > 0 Then
            If ST5_NR.Value = "" Then
                ST5_NR.Value = NEU_ST5.Value
            End If
        End If
        If REF_OZST4 > 0 Then
            If ST4_NR.Value = "" Then
                ST4_NR.Value = NEU_ST4.Value
            End If
        End If
        If REF_OZST3 > 0 Then
            If ST3_NR.Value = "" Then
                ST3_NR.Value = NEU_ST3.Value
            End If
        End If
        ' Level 1 checks all four higher levels. REF_OZST2 is tested only here, since only a
        ' level-1 key includes a level-2 part.
        If REF_OZST2 > 0 Then
            If ST2_NR.Value = "" Then
                ST2_NR.Value = NEU_ST2.Value
            End If
        End If

        neu_OZ = ""
        KAS113.KAS113_RSHIFT(OZ, neu_OZ, ST5_NR.Value, ST4_NR.Value, ST3_NR.Value, ST2_NR.Value, ST1_NR.Value, "", "")

        Try
            Dim row_KABPOS As DataRow

            row_KABPOS = dtKABPOS.NewRow()
            KAS113.KAS113_INIPOS(row_KABPOS)

            row_KABPOS("FIRMA") = PR_FIRMA
            row_KABPOS("PROJEKT") = ref_anz
            row_KABPOS("OZ") = OZ
            row_KABPOS("TEXT") = ST1_TX.Value
            row_KABPOS("KZ_STUFE") = iBSDBBool(True)

            dtKABPOS.Rows.Add(row_KABPOS)
            daKABPOS.Update(dtKABPOS)
        Catch exADD As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stufe '" & ST1_NR.Value & "' ist schon vorhanden!")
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
            ST1_NR.Focus()
            Exit Sub
        Finally
        End Try


Stufe_1_Ende:

        OZ = ""
        neu_OZ = ""
        ' The item key is rebuilt from the NEU_ fields, not from the STn_NR fields, so heading
        ' numbers filled in above never change the item's key.
        KAS113.KAS113_RSHIFT(OZ, neu_OZ, NEU_ST5.Value, NEU_ST4.Value, NEU_ST3.Value, NEU_ST2.Value, NEU_ST1.Value, NEU_POS.Value, NEU_IND.Value)
        Try
            Dim row_KABPOS As DataRow

            row_KABPOS = dtKABPOS.NewRow()
            KAS113.KAS113_INIPOS(row_KABPOS)

            row_KABPOS("FIRMA") = PR_FIRMA
            row_KABPOS("PROJEKT") = ref_anz
            row_KABPOS("OZ") = OZ
            row_KABPOS("TEXT") = PO_TEXT.Value
            ' Only the item row gets TEXT, LANG, DIM and LV_MENGE from the PO_ fields. The
            ' headings carry a TEXT only.
            row_KABPOS("LANG") = PO_LANG.Value
            row_KABPOS("DIM") = PO_DIM_.Value
            row_KABPOS("LV_MENGE") = PO_LVME.Value
            row_KABPOS("KZ_STUFE") = iBSDBBool(False)

            dtKABPOS.Rows.Add(row_KABPOS)
            daKABPOS.Update(dtKABPOS)
        Catch exADD As Exception
            ' A failed item save uses the F symbol and returns focus to ST1_NR. The headings
            ' written above stay saved.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Speichern der neuen Position!")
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
            ST1_NR.Focus()
            Exit Sub
        Finally
        End Try

        ' OZ still holds the new item's key from the rebuild above. The component list of
        ' OZAktuell in project PROJEKT_NR is therefore copied to that item in ref_anz, and this
        ' runs only after the item row was saved.
        KAS210.KAS210_KOPIERE_TL(PROJEKT_NR, OZAktuell, ref_anz, OZ, "", True, False)
        ' DollarStatus -1 after the copy is shown as no component list found. The item stays
        ' saved, and the method still goes on to L_ENDE.
        If DollarStatus = -1 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine TL in der Position vorhanden!")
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
        End If
        ' This reset makes L_ENDE start with DollarStatus 0 whether or not the copy returned -1.
        DollarStatus = 0
        L_ENDE()
    End Sub
#End Region

#End Region


End Class
