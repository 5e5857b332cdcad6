' Fills the position grid OZANZ from the rows in dtKABPOS, either as a flat list or as a one- or
' two-level tree of stage rows with their positions. L_OZ_TREE chooses the layout from the stage
' counts G_OZST5 to G_OZST1; every layout splits each OZ with KAS113.KAS113_LSHIFT into the shared
' fields G_ST5 to G_ST1, G_POS, G_IND and G_DROZ. While rows are read, the first position fills
' the VON range fields, and LetzteOZ keeps the last position's OZ, which is split once more at the
' end to fill the BIS fields. A progress bar is switched on with L_PB_ANZ("EIN", count) before the
' loop and off with L_PB_ANZ("AUS", 0) after it.
Imports GL

Partial Public Class KAL374K
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' Status handed to ASK before its notices; ASK sets the pressed button's number itself.
    Private Const RetOK As Integer = 0

    ''' <summary>
    ''' Shows every row of dtKABPOS as a flat list, adding formatted display columns to the table
    ''' itself and binding its DefaultView to OZANZ.
    ''' </summary>
    Private Sub L_OZ_LIST()

        '#######################################################################
        '-----------------------------------------------------------------------
        'Einlesen der Datenbasistabelle
        '#######################################################################

        L_OZ_LESEN()

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' Display columns are added to the data table in place and filled row by row below.
        dtKABPOS.Columns.Add("DROZ", GetType(String))
        dtKABPOS.Columns.Add("LVM_", GetType(String))
        dtKABPOS.Columns.Add("DIM_", GetType(String))
        dtKABPOS.Columns.Add("KURZ", GetType(String))
        dtKABPOS.Columns.Add("EP__", GetType(String))

        Dim PBA As Integer = 0
        ' The step interval depends on the row count, so the bar moves only a few times. For
        ' example, 250 rows use I Mod 50, which steps at I = 50, 100, 150 and 200.
        Call L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
        For I = 0 To dtKABPOS.Rows.Count - 1

            If dtKABPOS.Rows.Count < 100 Then
                PBA = I Mod 10
            ElseIf dtKABPOS.Rows.Count < 500 Then
                PBA = I Mod 50
            ElseIf dtKABPOS.Rows.Count < 1000 Then
                PBA = I Mod 100
            ElseIf dtKABPOS.Rows.Count < 2000 Then
                PBA = I Mod 200
            ElseIf dtKABPOS.Rows.Count < 3000 Then
                PBA = I Mod 300
            ElseIf dtKABPOS.Rows.Count < 4000 Then
                PBA = I Mod 400
            ElseIf dtKABPOS.Rows.Count < 5000 Then
                PBA = I Mod 500
            Else
                PBA = I Mod 1000
            End If
            ' Zur Verkürzung der Prozesszeit (Graphische Darstellung des ProgressBar
            If PBA = 0 And I > 0 Then
                ' The I > 0 test skips the first row, where I Mod n is always 0.
                UPB.PerformStep()
                iBS_SetStatusText("Einlesen der Positionen ['" & I & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                Me.Refresh()
            End If

            With dtKABPOS.Rows(I)

                Dim CNT As Integer = dtKABPOS.Rows.Count

                ' Splits the row's OZ according to the structure widths G_OZST5 to G_OZIND and
                ' writes the parts into G_ST5 to G_IND and the display form into G_DROZ. These
                ' shared fields are overwritten on every call.
                Call KAS113.KAS113_LSHIFT _
                    (CStr(dtKABPOS.Rows(I).Item("OZ")),
                    G_OZST5,
                    G_OZST4,
                    G_OZST3,
                    G_OZST2,
                    G_OZST1,
                    G_OZPOS,
                    G_OZIND,
                    G_ST5,
                    G_ST4,
                    G_ST3,
                    G_ST2,
                    G_ST1,
                    G_POS,
                    G_IND,
                    G_DROZ)

                ' Only the first row with a position part fills the VON fields, and only while
                ' POS_VON is still empty, so a value already in POS_VON is kept. IND_VON is not
                ' set here.
                If G_POS <> "" And POS_VON.Value = "" Then
                    ST5_VON.Value = G_ST5
                    ST4_VON.Value = G_ST4
                    ST3_VON.Value = G_ST3
                    ST2_VON.Value = G_ST2
                    ST1_VON.Value = G_ST1
                    POS_VON.Value = G_POS

                End If

                .Item("DROZ") = G_DROZ
                .Item("KURZ") = iBSStr(dtKABPOS.Rows(I).Item("TEXT")).Trim

                ' Stage rows get blank quantity, unit and price; only position rows update
                ' LetzteOZ.
                If iBSBool(dtKABPOS.Rows(I).Item("KZ_STUFE")) Then
                    .Item("LVM_") = ""
                    .Item("DIM_") = ""
                    .Item("EP__") = ""
                Else
                    LetzteOZ = iBSStr(dtKABPOS.Rows(I).Item("OZ"))

                    ' The format gives three decimals with group separators from the current
                    ' culture, for example 1234.5 becomes 1,234.500 under an English culture.
                    .Item("LVM_") = iBSDec(dtKABPOS.Rows(I).Item("LV_MENGE")).ToString("###,###,##0.000")
                    .Item("DIM_") = iBSStr(dtKABPOS.Rows(I).Item("DIM")).Trim
                    ' The target price EP_ZIEL is shown unless it is 0, in which case the
                    ' calculated price EP_KAL is shown instead.
                    If iBSDec(dtKABPOS.Rows(I).Item("EP_ZIEL")) = 0 Then .Item("EP__") = iBSDec(dtKABPOS.Rows(I).Item("EP_KAL")).ToString("###,###,##0.000") Else .Item("EP__") = iBSDec(dtKABPOS.Rows(I).Item("EP_ZIEL")).ToString("###,###,##0.000")

                End If

            End With
        Next

        ' Clearing P_TRE makes later calls to L_OZ_TREE go straight to this list.
        P_TRE = False
        'Zuweisen der Werte zum UG zur Anzeige

        OZANZ.DataSource = dtKABPOS.DefaultView

        iBS_SetStatusText("Fertig")
        Me.Refresh()
        OZANZ.Focus()

        ' Splits the last position OZ again so the BIS fields show the end of the range, including
        ' the index. If the table held no position, LetzteOZ keeps whatever value it had before.
        Call KAS113.KAS113_LSHIFT _
            (LetzteOZ,
            G_OZST5,
            G_OZST4,
            G_OZST3,
            G_OZST2,
            G_OZST1,
            G_OZPOS,
            G_OZIND,
            G_ST5,
            G_ST4,
            G_ST3,
            G_ST2,
            G_ST1,
            G_POS,
            G_IND,
            G_DROZ)

        ST5_BIS.Value = G_ST5
        ST4_BIS.Value = G_ST4
        ST3_BIS.Value = G_ST3
        ST2_BIS.Value = G_ST2
        ST1_BIS.Value = G_ST1
        POS_BIS.Value = G_POS
        IND_BIS.Value = G_IND

        System.Windows.Forms.Cursor.Current = Cursors.Arrow

        Call L_PB_ANZ("AUS", 0)


    End Sub

    ''' <summary>
    ''' Picks the display. With P_TRE off it shows the list. Otherwise it reads again and branches
    ''' on the deepest stage count that is above 0.
    ''' </summary>
    Private Sub L_OZ_TREE()
        If P_TRE = False Then
            Call L_OZ_LIST()
        Else
            Call L_OZ_LESEN()

            ' The tests run from five stages down to one, and the first positive count wins; with
            ' no stages at all the list is used.
            If (G_OZST5 > 0) Then
                ' ASKText is rebuilt from empty: T0 holds the message, B0 the only button label,
                ' and the other slots are set empty.
                ASKText = ""
                PutItemID(ASKText, "T0", "Die OZ Struktur hat fünf Stufen! Es wird eine Liste erzeugt!")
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
                DollarStatus = RetOK
                ASK()

                ' After the notice, a five-stage structure is shown as a list.
                Call L_OZ_LIST()
            ElseIf (G_OZST4 > 0) Then

                Call L_OZ_TREE4()
            ElseIf (G_OZST3 > 0) Then

                Call L_OZ_TREE3()
            ElseIf (G_OZST2 > 0) Then

                Call L_OZ_TREE2()
            ElseIf (G_OZST1 > 0) Then

                Call L_OZ_TREE1()
            Else

                Call L_OZ_LIST()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Builds a one-level tree in a DataSet: stage rows in table st1, positions in table pos,
    ''' linked through column S1. Any exception falls back to the flat list.
    ''' </summary>
    Private Sub L_OZ_TREE1()

        Try

            'ZUERST DATEN EINLESEN!
            Dim ds As New DataSet

            'TABELLE 1
            Dim dtOZ1 As New DataTable
            dtOZ1.TableName = "st1"

            dtOZ1.Columns.Add("S1", GetType(String))
            dtOZ1.Columns.Add("TX", GetType(String))
            dtOZ1.Columns.Add("OZ", GetType(String))

            ds.Tables.Add(dtOZ1)

            'TABELLE 2
            Dim dtOZ0 As New DataTable
            ' S0 holds the position key shown under its stage; S1 repeats the parent stage for the
            ' relation.
            dtOZ0.TableName = "pos"

            dtOZ0.Columns.Add("S1", GetType(String))
            dtOZ0.Columns.Add("S0", GetType(String))

            dtOZ0.Columns.Add("TX", GetType(String))
            dtOZ0.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtOZ0)

            Dim oNr As Integer
            'ProgressBarInitialisieren
            Dim PBA As Integer = 0
            Call L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            ' While the loop runs, the user can stop it through F7, which is checked only at
            ' progress steps.
            iBS_SetStatusText("Einlesen der Positionen aktiv...(Abbruch mit F7!)")
            Me.Refresh()

            For I = 0 To dtKABPOS.Rows.Count - 1

                ' Falls Abzubrechen ist. => > Dialog Abfradungen
                If dtKABPOS.Rows.Count < 100 Then
                    oNr = I Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    oNr = I Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    oNr = I Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    oNr = I Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    oNr = I Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    oNr = I Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    oNr = I Mod 500
                Else
                    oNr = I Mod 1000
                End If

                ' Zur Verkürzung der Prozesszeit (Graphische Darstellung des ProgressBar
                If oNr = 0 And I > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & I & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                    ' DoEvents lets pending input run here, which is how a change to DruckenAktiv
                    ' can arrive during the loop.
                    System.Windows.Forms.Application.DoEvents()

                    ' When DruckenAktiv is False at a progress step, a notice is shown and the
                    ' loop ends. The rows read so far are still linked and bound below. If
                    ' DruckenAktiv is already False on entry, this happens at the first step.
                    If DruckenAktiv = False Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Der Druckvorgang wurde vom Benutzer abgebrochen!")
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
                        DollarStatus = RetOK

                        ASK()
                        ' Resets the F7 caption and leaves DruckenAktiv False after the stop.
                        F7.Text = "F7: Ende"
                        DruckenAktiv = False

                        Exit For
                    End If
                End If

                Dim strOZx1 As String = iBSStr(dtKABPOS.Rows(I).Item("OZ"))
                Dim strTEXT As String = iBSStr(dtKABPOS.Rows(I).Item("TEXT"))

                Call KAS113.KAS113_LSHIFT _
                    (strOZx1,
                     G_OZST5,
                     G_OZST4,
                     G_OZST3,
                     G_OZST2,
                     G_OZST1,
                     G_OZPOS,
                     G_OZIND,
                     G_ST5,
                     G_ST4,
                     G_ST3,
                     G_ST2,
                     G_ST1,
                     G_POS,
                     G_IND,
                     G_DROZ)

                ' Tree text is the display OZ followed by a space and the position text.
                Dim DROZ_TEXT As String = String.Concat(G_DROZ, " ", strTEXT)

                If G_POS <> "" And POS_VON.Value = "" Then
                    ST5_VON.Value = G_ST5
                    ST4_VON.Value = G_ST4
                    ST3_VON.Value = G_ST3
                    ST2_VON.Value = G_ST2
                    ST1_VON.Value = G_ST1
                    POS_VON.Value = G_POS
                End If
                ' Rows are sorted by which part of the OZ is filled: a position goes to pos, a
                ' stage to st1, and an index with no position becomes a stage row keyed by the
                ' index.
                If G_POS <> "" Then

                    LetzteOZ = iBSStr(dtKABPOS.Rows(I).Item("OZ"))

                    ' For a String, = Nothing is also true for an empty string, so an empty index
                    ' gives the plain position. With position 10 and index A, the key is 10_A.
                    If G_IND = Nothing Then
                        dtOZ0.Rows.Add(G_ST1, G_POS, DROZ_TEXT, strOZx1)
                    Else
                        dtOZ0.Rows.Add(G_ST1, G_POS & "_" & G_IND, DROZ_TEXT, strOZx1)
                    End If
                    oNr = 0

                ElseIf G_ST1 <> "" Then
                    dtOZ1.Rows.Add(G_ST1, DROZ_TEXT, strOZx1)
                    oNr = 0

                ElseIf G_POS = "" And G_IND <> "" Then
                    dtOZ1.Rows.Add(G_IND, G_IND & " " & DROZ_TEXT, strOZx1)
                End If

            Next
            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Dim parentCol1(0) As DataColumn
            Dim childCol1(0) As DataColumn
            Dim Link1 As DataRelation

            parentCol1(0) = ds.Tables("st1").Columns("S1")
            childCol1(0) = ds.Tables("pos").Columns("S1")

            ' A DataRelation built this way also creates a unique constraint on st1.S1 and a
            ' foreign key on pos.S1. A duplicate stage key, or a position whose stage row is
            ' missing, throws here and leads to the list fallback.
            Link1 = New DataRelation("S1_S0", parentCol1, childCol1)
            ds.Relations.Add(Link1)

            ' Binding the whole DataSet lets OZANZ show st1 as the top band and pos rows under
            ' each stage through the relation.
            OZANZ.DataSource = ds

        Catch ex As Exception
            'Beim Fehler zur Darstellung in Liste
            L_OZ_LIST()
        Finally
        End Try

        ' Runs on both the tree path and the fallback path, setting the BIS fields from LetzteOZ.
        Call KAS113.KAS113_LSHIFT _
                    (LetzteOZ,
                     G_OZST5,
                     G_OZST4,
                     G_OZST3,
                     G_OZST2,
                     G_OZST1,
                     G_OZPOS,
                     G_OZIND,
                     G_ST5,
                     G_ST4,
                     G_ST3,
                     G_ST2,
                     G_ST1,
                     G_POS,
                     G_IND,
                     G_DROZ)
        ST5_BIS.Value = G_ST5
        ST4_BIS.Value = G_ST4
        ST3_BIS.Value = G_ST3
        ST2_BIS.Value = G_ST2
        ST1_BIS.Value = G_ST1
        POS_BIS.Value = G_POS
        IND_BIS.Value = G_IND

        Call L_PB_ANZ("AUS", 0)

    End Sub
    ''' <summary>
    ''' Builds a two-level tree with tables st2, st1 and pos. Stage-1 rows are linked to stage 2 by
    ''' S2, and positions to stage 1 by the pair S2 and S1. Any exception falls back to the flat
    ''' list.
    ''' </summary>
    Private Sub L_OZ_TREE2()

        Try

            'ZUERST DATEN EINLESEN!
            Dim ds As New DataSet

            'TABELLE1
            Dim dtOZ2 As New DataTable
            dtOZ2.TableName = "st2"

            dtOZ2.Columns.Add("S2", GetType(String))
            dtOZ2.Columns.Add("TX", GetType(String))
            dtOZ2.Columns.Add("OZ", GetType(String))

            ds.Tables.Add(dtOZ2)

            'TABELLE 2
            Dim dtOZ1 As New DataTable
            dtOZ1.TableName = "st1"

            dtOZ1.Columns.Add("S2", GetType(String))
            dtOZ1.Columns.Add("S1", GetType(String))

            dtOZ1.Columns.Add("TX", GetType(String))
            dtOZ1.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtOZ1)

            'TABELLE 3
            Dim dtOZ0 As New DataTable
            dtOZ0.TableName = "pos"

            dtOZ0.Columns.Add("S2", GetType(String))
            dtOZ0.Columns.Add("S1", GetType(String))
            dtOZ0.Columns.Add("S0", GetType(String))

            dtOZ0.Columns.Add("TX", GetType(String))
            dtOZ0.Columns.Add("OZ", GetType(String))
            ds.Tables.Add(dtOZ0)

            Dim oNr As Integer
            'ProgressBarInitialisieren
            Dim PBA As Integer = 0
            ' Unlike L_OZ_TREE1, this loop has no DoEvents and no F7 stop check.
            Call L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

            For I = 0 To dtKABPOS.Rows.Count - 1

                If dtKABPOS.Rows.Count < 100 Then
                    oNr = I Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then
                    oNr = I Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then
                    oNr = I Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then
                    oNr = I Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then
                    oNr = I Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then
                    oNr = I Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then
                    oNr = I Mod 500
                Else
                    oNr = I Mod 1000
                End If

                ' Zur Verkürzung der Prozesszeit (Graphische Darstellung des ProgressBar
                If oNr = 0 And I > 0 Then
                    UPB.PerformStep()
                    iBS_SetStatusText("Einlesen der Positionen ['" & I & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()

                End If



                Dim strOZx1 As String = iBSStr(dtKABPOS.Rows(I).Item("OZ"))
                Dim strTEXT As String = iBSStr(dtKABPOS.Rows(I).Item("TEXT"))

                Call KAS113.KAS113_LSHIFT _
                    (strOZx1,
                     G_OZST5,
                     G_OZST4,
                     G_OZST3,
                     G_OZST2,
                     G_OZST1,
                     G_OZPOS,
                     G_OZIND,
                     G_ST5,
                     G_ST4,
                     G_ST3,
                     G_ST2,
                     G_ST1,
                     G_POS,
                     G_IND,
                     G_DROZ)

                Dim DROZ_TEXT As String = G_DROZ & " " & strTEXT
                If G_POS <> "" And POS_VON.Value = "" Then
                    ST5_VON.Value = G_ST5
                    ST4_VON.Value = G_ST4
                    ST3_VON.Value = G_ST3
                    ST2_VON.Value = G_ST2
                    ST1_VON.Value = G_ST1
                    POS_VON.Value = G_POS
                End If

                If G_POS <> "" Then

                    LetzteOZ = iBSStr(dtKABPOS.Rows(I).Item("OZ"))
                    ' PBA is used here as a flag, not for the progress bar: it is 1 right after a
                    ' stage-2 row. A position that directly follows a stage-2 row gets a
                    ' placeholder stage-1 row, with G_ST2.G_ST1 as its text and Fehlstufe in the
                    ' OZ column, so the position still has a parent.
                    If PBA = 1 Then dtOZ1.Rows.Add(G_ST2, G_ST1, G_ST2 & "." & G_ST1, "Fehlstufe")

                    If G_IND = Nothing Then
                        dtOZ0.Rows.Add(G_ST2, G_ST1, G_POS, DROZ_TEXT, strOZx1)
                    Else
                        dtOZ0.Rows.Add(G_ST2, G_ST1, G_POS & "_" & G_IND, DROZ_TEXT, strOZx1)
                    End If
                    ' After a position or stage-1 row, another position needs no placeholder.
                    PBA = 0

                ElseIf G_ST1 <> "" Then
                    dtOZ1.Rows.Add(G_ST2, G_ST1, DROZ_TEXT, strOZx1)
                    PBA = 0

                ElseIf G_ST2 <> "" Then

                    dtOZ2.Rows.Add(G_ST2, DROZ_TEXT, strOZx1)
                    ' Arms the placeholder check for the next position.
                    PBA = 1

                ElseIf G_POS = "" And G_IND <> "" Then
                    ' An index with no position becomes a top-level row keyed by the index.
                    dtOZ2.Rows.Add(G_IND, G_IND & " " & DROZ_TEXT, strOZx1)
                End If

            Next

            iBS_SetStatusText("Positionen aufbereiten aktiv...")
            Dim parentCol1(0) As DataColumn
            Dim childCol1(0) As DataColumn
            Dim Link1 As DataRelation

            parentCol1(0) = ds.Tables("st2").Columns("S2")
            childCol1(0) = ds.Tables("st1").Columns("S2")

            Link1 = New DataRelation("S2_S1", parentCol1, childCol1)
            ds.Relations.Add(Link1)

            ' The second relation uses two columns, so the same stage-1 number under different
            ' stage-2 numbers stays unique. For example, keys (01, 01) and (02, 01) can both
            ' exist.
            Dim parentCol2(1) As DataColumn
            Dim childCol2(1) As DataColumn

            Dim Link2 As DataRelation

            parentCol2(0) = ds.Tables("st1").Columns("S2")
            parentCol2(1) = ds.Tables("st1").Columns("S1")

            childCol2(0) = ds.Tables("pos").Columns("S2")
            childCol2(1) = ds.Tables("pos").Columns("S1")

            ' Adding this relation throws if pos holds an S2 and S1 pair with no matching st1 row,
            ' or if st1 repeats a pair; either case ends in the list fallback.
            Link2 = New DataRelation("S1_S0", parentCol2, childCol2)
            ds.Relations.Add(Link2)

            OZANZ.DataSource = ds

        Catch ex As Exception

            'Beim Fehler zur Darstellung in Liste
            L_OZ_LIST()
        Finally
        End Try

        ' As in L_OZ_TREE1, this runs after the tree or the fallback and sets the BIS fields from
        ' the last position OZ.
        Call KAS113.KAS113_LSHIFT _
                    (LetzteOZ,
                     G_OZST5,
                     G_OZST4,
                     G_OZST3,
                     G_OZST2,
                     G_OZST1,
                     G_OZPOS,
                     G_OZIND,
                     G_ST5,
                     G_ST4,
                     G_ST3,
                     G_ST2,
                     G_ST1,
                     G_POS,
                     G_IND,
                     G_DROZ)
        ST5_BIS.Value = G_ST5
        ST4_BIS.Value = G_ST4
        ST3_BIS.Value = G_ST3
        ST2_BIS.Value = G_ST2
        ST1_BIS.Value = G_ST1
        POS_BIS.Value = G_POS
        IND_BIS.Value = G_IND
        Call L_PB_ANZ("AUS", 0)


    End Sub

End Class
