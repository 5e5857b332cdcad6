' Prints a per-sheet summary for the current firm and project through a report template chosen in
' DD_DV. L_DRUCKEN_HVAB checks that the template file exists and reads sheet and item-number pairs
' from KABMED and KABMEK over cnnPGMKAIBS. It folds consecutive rows of one sheet into a single
' row of LLDRUCK's POSITION table, holding the sheet, its capture date and a comma-separated list
' of formatted item numbers. L_AUSGABE is called only after every sheet has been added, and the
' shared flag drucken_aktiv lets the user stop the loop between rows.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Data.Odbc
Imports combit.ListLabel27
Imports iBS = CYLARIA.ENTW.iBS
Imports BAR.BAR_Global
Imports GL.GLModule
Imports GL.UFModule

Partial Public Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_DRUCKEN_HVAB()
        '# Inputparameter
        Dim TR As String() = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
        Dim DRUCKVORLAGEN_ITEM As String = DRUCKVORLAGEN & "\" & TR(0) & ".LST"
        ' If the template is missing, a one-button message quotes the whole selected value, and
        ' the method returns before any query or change of form state.
        If Not File.Exists(DRUCKVORLAGEN_ITEM) Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Druckvorlagendatei '" & DD_DV.Value & "' ist nicht vorhanden!")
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
        End If
        Dim cmdKABPOS As New OdbcCommand
        Try
            cmdKABPOS.Parameters.Clear()
            cmdKABPOS.Connection = cnnPGMKAIBS
            ' ODBC binds the ? markers by position, so the four parameters below must stay in this
            ' order and their names play no part. ORDER BY BLATT, OZ brings all rows of a sheet
            ' together, and the grouping loop relies on that.
            cmdKABPOS.CommandText = "SELECT DISTINCT KABMED.BLATT, KABMED.OZ, KABMEK.DATUM_ERF FROM KABMED, KABMEK " & _
                                    "WHERE KABMED.FIRMA = ? AND KABMED.PROJEKT = ? AND " & _
                                    "KABMEK.FIRMA = ? AND KABMEK.PROJEKT = ? AND KABMEK.BLATT = KABMED.BLATT " & _
                                    "ORDER BY BLATT, OZ"

            cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            daKABPOS.SelectCommand = cmdKABPOS
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            ' No rows means there is nothing to print, so focus goes back to POS_VON. Exit Sub
            ' here still runs the Finally block.
            If dtKABPOS.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Blätter gefunden.")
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
                POS_VON.Focus()
                Exit Sub
            End If
        Catch ex As Exception
            ' Any query failure is reported through GL.Fehlermeldung with the current stack trace,
            ' and the print is abandoned.
            Dim st As New StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmdKABPOS Is Nothing Then
                cmdKABPOS.Dispose()
            End If
        End Try

        ' This puts the form into printing mode. The progress bar gets one step per row, F7
        ' becomes the cancel key, and the loop polls drucken_aktiv.
        L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
        Dim hvab_rohdaten As Boolean = False
        drucken_aktiv = True
        Verbindung = "Position"
        iBS_SetStatusText("Drucken HVAB aktiv...")
        F7.Text = "F7: Abbrechen"
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        L_DEF_TAB()
        L_DEF_KOP()


        F8.Text = "F8: OK [" & verteiler_nr & "]"
        '# HVAB
        Dim blatt_temp As String = iBSStr(dtKABPOS.Rows(0)("BLATT")).Trim
        Dim OZ_temp As String = dtKABPOS.Rows(0)("OZ")
        KAS113.KAS113_LSHIFT(dtKABPOS.Rows(0)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
        Dim HVAB_OZ As String = G_DROZ
        Dim HVAB_Datum As String = iBSDate(dtKABPOS.Rows(0)("DATUM_ERF"))
        Dim z As Integer
        ' The loop starts again at row 0, which meets an equal OZ_temp and is not appended twice.
        ' For example, rows (1,A),(1,B),(2,C) give a sheet-1 row with "A', B'" and the date of its
        ' first row, then a sheet-2 row with "C'". Here X' is the G_DROZ form of X.
        For z = 0 To dtKABPOS.Rows.Count - 1
            UPB.PerformStep()
            If blatt_temp = iBSStr(dtKABPOS.Rows(z)("BLATT")).Trim Then
                ' An item number that comes back on several adjacent rows is listed only once.
                If OZ_temp = dtKABPOS.Rows(z)("OZ") Then
                Else
                    KAS113.KAS113_LSHIFT(dtKABPOS.Rows(z)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    HVAB_OZ += ", " & G_DROZ
                    OZ_temp = dtKABPOS.Rows(z)("OZ")
                End If
            Else

                ' When the sheet changes, the finished group is written out first. The state is
                ' then reset from the current row, which opens the next group.
                Dim HVAB_LLPOS As DataRow
                HVAB_LLPOS = LLDRUCK.Tables("POSITION").NewRow
                HVAB_LLPOS = LLDRUCK.Tables("POSITION").NewRow
                HVAB_LLPOS("GRUPPE") = "HVAB"
                HVAB_LLPOS("Verbindung") = Verbindung
                HVAB_LLPOS("Verteiler") = verteiler_nr
                HVAB_LLPOS("HVAB_Blatt") = blatt_temp
                HVAB_LLPOS("HVAB_Datum") = HVAB_Datum
                HVAB_LLPOS("HVAB_OZ") = HVAB_OZ
                LLDRUCK.Tables("POSITION").Rows.Add(HVAB_LLPOS)
                blatt_temp = iBSStr(dtKABPOS.Rows(z)("BLATT")).Trim
                OZ_temp = dtKABPOS.Rows(z)("OZ")
                KAS113.KAS113_LSHIFT(dtKABPOS.Rows(z)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                HVAB_OZ = G_DROZ
                HVAB_Datum = iBSDate(dtKABPOS.Rows(z)("DATUM_ERF"))
            End If
            ' DoEvents lets queued UI input run mid-loop, so drucken_aktiv can become False
            ' between rows.
            Application.DoEvents()
            If drucken_aktiv = False Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Druckvorgang wird vom Benutzer abgebrochen!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Nicht abbrechen")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()
                ' When ASK leaves DollarStatus at 1, the run ends through L_ENDE without calling
                ' L_AUSGABE for the rows already added. Any other answer resumes the loop.
                If DollarStatus = 1 Then
                    F7.Text = "F7: Ende"
                    drucken_aktiv = False
                    L_PB_ANZ("AUS", 0)
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    L_ENDE()
                    Exit Sub
                Else
                    drucken_aktiv = True
                End If
            End If
        Next
        ' Inside the loop a group is written only when the next sheet begins, so the last sheet is
        ' added here. With a single sheet, this is the only row.
        Dim HVAB_LLPOS_letzte As DataRow
        HVAB_LLPOS_letzte = LLDRUCK.Tables("POSITION").NewRow
        HVAB_LLPOS_letzte = LLDRUCK.Tables("POSITION").NewRow
        HVAB_LLPOS_letzte("GRUPPE") = "HVAB"
        HVAB_LLPOS_letzte("Verbindung") = Verbindung
        HVAB_LLPOS_letzte("Verteiler") = verteiler_nr
        HVAB_LLPOS_letzte("HVAB_Blatt") = blatt_temp
        HVAB_LLPOS_letzte("HVAB_Datum") = HVAB_Datum
        HVAB_LLPOS_letzte("HVAB_OZ") = HVAB_OZ
        LLDRUCK.Tables("POSITION").Rows.Add(HVAB_LLPOS_letzte)

        L_PB_ANZ("AUS", 0)
        L_AUSGABE()

        ' When CB_ENDE is checked, the form stays open in its finished state. Otherwise L_ENDE
        ' runs, unless LLDesignerAufrufen is set.
        If CB_ENDE.Checked Then
            F7.Text = "F7: Ende"
            drucken_aktiv = False
            L_PB_ANZ("AUS", 0)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Else
            If LLDesignerAufrufen = False Then
                L_ENDE()
            End If
        End If

    End Sub

End Class
