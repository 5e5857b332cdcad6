' Reads KABPOS rows for PR_FIRMA and PROJEKT_NR, optionally only those linked through KABEKT to
' the KA chosen in tscb_KA, and shows them in OZANZ as a flat list or through one of L_OZ_TREE1 to
' L_OZ_TREE5. L_HOLE_OZ is the entry point: it calls L_OZ_TREE, which either goes straight to
' L_OZ_LIST or calls L_OZ_LESEN and picks a tree builder by the deepest G_OZST level above zero.
' L_OZ_LIST builds dtPOS row by row and splits each OZ through KAS113.KAS113_LSHIFT into the
' shared G_ST*, G_POS, G_IND and G_DROZ fields. It then fills the _VON editors from the first kept
' position and the _BIS editors from the last. The methods pass data to each other through form
' fields such as dtKABPOS, dtPOS, P_TRE and LetzteOZ.
Imports GL
Imports System.Data.Odbc
Imports System.Drawing

Partial Public Class KAL250
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Builds the view first so the range editors already hold values. It then gives all fourteen
    ''' _VON/_BIS editors the display colours and disables the level pairs that the OZ structure
    ''' does not use.
    ''' </summary>
    Private Sub L_HOLE_OZ()
        '-----------------------
        L_OZ_TREE()

        ST5_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST5_VON.Appearance.BackColor = FARBE_ANZ_H
        ST4_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST4_VON.Appearance.BackColor = FARBE_ANZ_H
        ST3_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST3_VON.Appearance.BackColor = FARBE_ANZ_H
        ST2_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST2_VON.Appearance.BackColor = FARBE_ANZ_H
        ST1_VON.Appearance.ForeColor = FARBE_ANZ_V
        ST1_VON.Appearance.BackColor = FARBE_ANZ_H
        POS_VON.Appearance.ForeColor = FARBE_ANZ_V
        POS_VON.Appearance.BackColor = FARBE_ANZ_H
        IND_VON.Appearance.ForeColor = FARBE_ANZ_V
        IND_VON.Appearance.BackColor = FARBE_ANZ_H

        ST5_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST5_BIS.Appearance.BackColor = FARBE_ANZ_H
        ST4_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST4_BIS.Appearance.BackColor = FARBE_ANZ_H
        ST3_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST3_BIS.Appearance.BackColor = FARBE_ANZ_H
        ST2_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST2_BIS.Appearance.BackColor = FARBE_ANZ_H
        ST1_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST1_BIS.Appearance.BackColor = FARBE_ANZ_H
        POS_BIS.Appearance.ForeColor = FARBE_ANZ_V
        POS_BIS.Appearance.BackColor = FARBE_ANZ_H
        IND_BIS.Appearance.ForeColor = FARBE_ANZ_V
        IND_BIS.Appearance.BackColor = FARBE_ANZ_H

        ' The first G_OZST level above zero, checked from 5 down, is the deepest level in use;
        ' every pair above it is disabled and its _VON editor gets focus. For example, G_OZST5 = 0
        ' and G_OZST4 = 2 disables only the ST5 pair and focuses ST4_VON. This block only disables
        ' editors and never enables them again.
        If G_OZST5 > 0 Then
            ST5_VON.Focus()
        ElseIf G_OZST4 > 0 Then
            ST5_VON.Enabled = False
            ST5_BIS.Enabled = False
            ST4_VON.Focus()
        ElseIf G_OZST3 > 0 Then
            ST5_VON.Enabled = False
            ST5_BIS.Enabled = False
            ST4_VON.Enabled = False
            ST4_BIS.Enabled = False
            ST3_VON.Focus()
        ElseIf G_OZST2 > 0 Then
            ST5_VON.Enabled = False
            ST5_BIS.Enabled = False
            ST4_VON.Enabled = False
            ST4_BIS.Enabled = False
            ST3_VON.Enabled = False
            ST3_BIS.Enabled = False
            ST2_VON.Focus()
        ElseIf G_OZST1 > 0 Then
            ST5_VON.Enabled = False
            ST5_BIS.Enabled = False
            ST4_VON.Enabled = False
            ST4_BIS.Enabled = False
            ST3_VON.Enabled = False
            ST3_BIS.Enabled = False
            ST2_VON.Enabled = False
            ST2_BIS.Enabled = False
            ST1_VON.Focus()
        Else
            ST5_VON.Enabled = False
            ST5_BIS.Enabled = False
            ST4_VON.Enabled = False
            ST4_BIS.Enabled = False
            ST3_VON.Enabled = False
            ST3_BIS.Enabled = False
            ST2_VON.Enabled = False
            ST2_BIS.Enabled = False
            ST1_VON.Enabled = False
            ST1_BIS.Enabled = False
            POS_VON.Focus()
        End If

    End Sub


    ''' <summary>
    ''' Replaces dtKABPOS on every call with rows for PR_FIRMA and PROJEKT_NR. OZANZ stays hidden
    ''' until L_OZ_LIST binds it again.
    ''' </summary>
    Private Sub L_OZ_LESEN()
        '----------------------------

        OZANZ.Hide()
        Cursor.Current = Cursors.WaitCursor
        Dim cmdKABPOS As OdbcCommand = New OdbcCommand
        ' A non-blank tscb_KA entry switches to the filtered query. The KA code is the text before
        ' the first '·', so an entry without that mark is used whole.
        If iBSStr(tscb_KA.Text.Trim) <> "" Then
            ' Nach einer Kostenart
            Dim Teile() As String = tscb_KA.Text.Split("·"c)
            Dim KA As String = iBSStr(Teile(0)).Trim
            Try
                cmdKABPOS.Parameters.Clear()
                ' The selected columns are exactly the ones L_OZ_LIST reads from dtKABPOS, so any
                ' column used there must also be listed in this query.
                cmdKABPOS.Connection = cnnPGMKAIBS
                ' DISTINCT only drops rows that agree in every selected column. Only KABPOS
                ' columns are selected, so a position with several KABEKT lines appears once.
                cmdKABPOS.CommandText = "SELECT DISTINCT KABPOS.KZ_STUFE,KABPOS.OZ,KABPOS.TEXT,KABPOS.DIM,KABPOS.LV_MENGE,KABPOS.EP_KAL,KABPOS.EP_ZIEL,KABPOS.POSART" _
                                        & " FROM KABPOS,KABEKT" _
                                        & " WHERE KABPOS.FIRMA = ?" _
                                        & " AND KABPOS.PROJEKT = ?" _
                                        & " AND KABEKT.PROJEKT = ?" _
                                        & " AND KABPOS.OZ = KABEKT.OZ" _
                                        & " AND KABEKT.KA = ?" _
                                        & " ORDER BY KABPOS.OZ"
                ' ODBC binds parameters by position, not by name, so PROJEKT_NR is added twice to
                ' match both PROJEKT placeholders. The Add order must follow the question marks.
                cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOS.Parameters.Add("KA", OdbcType.Char).Value = KA
                cmdKABPOS.CommandType = CommandType.Text
                daKABPOS.SelectCommand = cmdKABPOS
                dtKABPOS.Clear()
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                ' With no match, a one-button message is shown and the method returns. The Finally
                ' block still disposes the command, and the caller carries on with the empty
                ' table.
                If dtKABPOS.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Positionen mit der gewünschten Kostenart '" + KA + "' gefunden")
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
                    Exit Sub
                End If
            Catch ex As Exception
                ' Errors are handed to Fehlermeldung and not rethrown, so the caller continues
                ' with whatever dtKABPOS holds.
                Dim SFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Finally
                If cmdKABPOS IsNot Nothing Then
                    cmdKABPOS.Dispose()
                End If
            End Try
        Else
            '-- ohne Ka's
            cmdKABPOS.Parameters.Clear()
            Try
                cmdKABPOS.Connection = cnnPGMKAIBS
                ' OZ is compared as character data, so only rows whose OZ sorts above this fixed
                ' literal are read, in OZ order.
                cmdKABPOS.CommandText = "SELECT * from KABPOS where FIRMA = ? AND PROJEKT = ? AND OZ > ? order by OZ"
                cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                cmdKABPOS.CommandType = Data.CommandType.Text
                daKABPOS.SelectCommand = cmdKABPOS
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
            Catch ex As Exception
                Dim SFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Finally
                If cmdKABPOS IsNot Nothing Then
                    cmdKABPOS.Dispose()
                End If
            End Try
        End If


    End Sub


    ''' <summary>
    ''' Reads the data, converts each position row of dtKABPOS into a display row of dtPOS, binds it
    ''' to OZANZ and switches the side controls to the Gewerk layout.
    ''' </summary>
    Private Sub L_OZ_LIST()
        '----------------------
        L_OZ_LESEN()

        Cursor.Current = Cursors.WaitCursor
        dtPOS = New DataTable("POS")
        dtPOS.Columns.Add("MARK", GetType(Boolean))
        dtPOS.Columns.Add("DROZ", GetType(String))
        dtPOS.Columns.Add("LVM_", GetType(String))
        dtPOS.Columns.Add("DIM_", GetType(String))
        dtPOS.Columns.Add("KURZ", GetType(String))
        dtPOS.Columns.Add("NEP_", GetType(String))
        dtPOS.Columns.Add("PART", GetType(String))
        dtPOS.Columns.Add("EP__", GetType(String))
        dtPOS.Columns.Add("OZ__", GetType(String))

        Dim MODULO As Integer = 0
        Dim NEP As Boolean = False
        ' The progress bar is stepped every MODULO-th row, with the interval growing with the row
        ' count.
        L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
        For i As Integer = 0 To dtKABPOS.Rows.Count - 1
            ' Below 50 rows MODULO stays 0, so every row after the first steps the bar. With 300
            ' rows the bar steps at i = 50, 100, 150, 200 and 250, which is five steps.
            If dtKABPOS.Rows.Count < 50 Then
                MODULO = 0
            ElseIf dtKABPOS.Rows.Count < 100 Then
                MODULO = i Mod 10
            ElseIf dtKABPOS.Rows.Count < 500 Then
                MODULO = i Mod 50
            ElseIf dtKABPOS.Rows.Count < 1000 Then
                MODULO = i Mod 100
            ElseIf dtKABPOS.Rows.Count < 2000 Then
                MODULO = i Mod 200
            ElseIf dtKABPOS.Rows.Count < 3000 Then
                MODULO = i Mod 300
            ElseIf dtKABPOS.Rows.Count < 4000 Then
                MODULO = i Mod 400
            ElseIf dtKABPOS.Rows.Count < 5000 Then
                MODULO = i Mod 500
            Else
                MODULO = i Mod 1000
            End If
            If MODULO = 0 And i > 0 Then
                UPB.PerformStep()
                iBS_SetStatusText("Einlesen der Positionen ['" & CStr(i) & "' von'" & CStr(dtKABPOS.Rows.Count) & "'] aktiv...")
                Me.Refresh()
            End If

            ' The code after this call reads G_POS, G_ST*, G_IND and G_DROZ, so it relies on this
            ' call to set them from the row's OZ.
            KAS113.KAS113_LSHIFT(dtKABPOS.Rows(i)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND _
                                , G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            ' Rows without a position part, or flagged by KZ_STUFE, are skipped and never reach
            ' dtPOS or LetzteOZ.
            If G_POS = "" Or iBSBool(dtKABPOS.Rows(i)("KZ_STUFE")) Then Continue For

            drPOS = dtPOS.NewRow
            ' Only the first kept position fills the _VON editors. IND_VON is not set here.
            If G_POS <> "" And POS_VON.Value = "" Then
                ST5_VON.Value = G_ST5
                ST4_VON.Value = G_ST4
                ST3_VON.Value = G_ST3
                ST2_VON.Value = G_ST2
                ST1_VON.Value = G_ST1
                POS_VON.Value = G_POS
            End If
            drPOS("MARK") = False
            ' When the list is already filtered by a KA, every row starts marked.
            If iBSStr(tscb_KA.Text.Trim) <> "" Then
                drPOS("MARK") = True
            End If
            drPOS("DROZ") = G_DROZ
            drPOS("KURZ") = iBSStr(dtKABPOS.Rows(i)("TEXT")).Trim
            ' The format uses culture separators; 1234.5 becomes "1,234.500" under an English
            ' culture, and 0 becomes "0.000".
            drPOS("LVM_") = iBSDec(dtKABPOS.Rows(i)("LV_MENGE")).ToString("###,###,##0.000")
            drPOS("DIM_") = iBSStr(dtKABPOS.Rows(i)("DIM")).Trim
            drPOS("OZ__") = iBSStr(dtKABPOS.Rows(i)("OZ"))
            ' POSART "N" or numeric 1 is a normal position and clears NEP. Any other value is
            ' looked up through L_LESE_PA, which also receives NEP.
            If iBSStr(dtKABPOS.Rows(i)("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(i)("POSART")) = 1 Then
                drPOS("PART") = "Normalposition"
                NEP = False
            Else
                L_LESE_PA(iBSStr(dtKABPOS.Rows(i)("POSART")).Trim, "", NEP)
                ' An empty dtKABPOA makes Rows(0) throw, which is taken as an unknown position
                ' type.
                Try
                    drPOS("PART") = iBSStr(dtKABPOA.Rows(0)("BEZEICHNUNG")).Trim
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Unbekannte Positionsart '" + iBSStr(dtKABPOS.Rows(i)("POSART")).Trim + "' bei der Position '" + G_DROZ + "'!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "Abbruch")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ASK()
                    ' A DollarStatus above 1 ends the whole method, which skips the binding and
                    ' the cleanup after the loop. Otherwise the type text stays empty and the row
                    ' is still added.
                    If DollarStatus > 1 Then
                        Exit Sub
                    Else
                        drPOS("PART") = ""
                    End If
                End Try
            End If
            If NEP Then
                drPOS("NEP_") = "***NEP"
            Else
                drPOS("NEP_") = ""
            End If
            ' A zero EP_ZIEL falls back to EP_KAL. For example, EP_ZIEL 0 and EP_KAL 12.5 show
            ' "12.50".
            If iBSDec(dtKABPOS.Rows(i)("EP_ZIEL")) = 0 Then
                drPOS("EP__") = iBSDec(dtKABPOS.Rows(i)("EP_KAL")).ToString("###,###,##0.00")
            Else
                drPOS("EP__") = iBSDec(dtKABPOS.Rows(i)("EP_ZIEL")).ToString("###,###,##0.00")
            End If


            dtPOS.Rows.Add(drPOS)
            ' If no row is added, LetzteOZ keeps whatever it held before this call.
            LetzteOZ = iBSStr(dtKABPOS.Rows(i)("OZ"))

        Next

        ' Clearing P_TRE makes the next L_OZ_TREE call go straight back to this list.
        P_TRE = False
        OZANZ.DataSource = dtPOS
        iBS_SetStatusText("Fertig")
        Me.Refresh()
        OZANZ.Focus()
        ' Splitting the last kept OZ again overwrites the shared G_* fields. The _BIS editors,
        ' including IND_BIS, show that last position.
        KAS113.KAS113_LSHIFT(LetzteOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND _
                            , G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
        ST5_BIS.Value = G_ST5
        ST4_BIS.Value = G_ST4
        ST3_BIS.Value = G_ST3
        ST2_BIS.Value = G_ST2
        ST1_BIS.Value = G_ST1
        POS_BIS.Value = G_POS
        IND_BIS.Value = G_IND

        Cursor.Current = Cursors.Arrow
        L_PB_ANZ("AUS", 0)
        ' The list view replaces the BIETER control with the Gewerk controls and relabels
        ' LB_BIETER.
        BIETER.Visible = False
        DD_GW.Visible = True
        B_GW.Visible = True
        B_MARK.Visible = True
        LB_BIETER.Text = "Gewerk"
        LB_BIETER.ForeColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Chooses between the flat list and a tree. The list path reads the data itself, so it returns
    ''' at once.
    ''' </summary>
    Private Sub L_OZ_TREE()
        '------------------------

        If Not P_TRE Then
            L_OZ_LIST()
            Exit Sub
        End If

        L_OZ_LESEN()
        ' The deepest level whose G_OZST value is above zero selects the tree builder, in the same
        ' order L_HOLE_OZ uses.
        If G_OZST5 > 0 Then
            L_OZ_TREE5()
        ElseIf G_OZST4 > 0 Then
            L_OZ_TREE4()
        ElseIf G_OZST3 > 0 Then
            L_OZ_TREE3()
        ElseIf G_OZST2 > 0 Then
            L_OZ_TREE2()
        ElseIf G_OZST1 > 0 Then
            L_OZ_TREE1()
        Else
            ' L_OZ_LIST calls L_OZ_LESEN again, so this fallback queries the database twice.
            L_OZ_LIST()
        End If

    End Sub
End Class
