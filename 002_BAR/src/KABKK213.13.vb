' Sets up a project-bound form: it restores the user's saved window and menu options, fills a
' lookup combo, loads the project header and decides whether the OZANZ grid stays editable.
' L_HOLE_VG is the entry routine and calls L_HOLE_PA part-way through, after the layout has been
' applied and the form shown. Layout options live in one string from the KAVOR row for this
' program and user; they are written with PutItemID and read back with GetItemID. Project data is
' read from KABPRO, and its STATUS is then looked up in KASPST. Either a protected status or the
' user's MENUE setting KAL_L can disable OZANZ.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Partial Public Class KABKK213
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Lokale Tabellen"
#End Region
#Region " Lokale Variable"
#End Region
#Region " Lokale Konstanten"
#End Region
#Region " Lokale Subs & Funktionen"
    ''' <summary>
    ''' Fills dtKABPOA with the rows for PR_FIRMA and PROJEKT_NR, then doubles it so every entry can
    ''' be found by two keys: first by NUMMER, then by a copied row whose KEY is KURZ. This routine
    ''' opens and disposes its own connection from cnnStrgKAIBS instead of using cnnPGMKAIBS. A
    ''' failed Open happens before the Try and goes to the caller.
    ''' </summary>
    Sub L_HOLE_PA()

        Dim cnn As New OdbcConnection
        Dim cmd As New OdbcCommand
        Dim dv As DataView
        Dim drv As DataRowView
        Dim i As Integer
        Dim dr As DataRow
        Dim col As DataColumn

        cnn.ConnectionString = AppVar.cnnStrgKAIBS
        cnn.Open()

        Try
            cmd.Connection = cnn

            cmd.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

            cmd.CommandType = CommandType.Text
            daKABPOA.SelectCommand = cmd
            ' A new table on every call is needed because the KEY column is added below, and
            ' adding it again to a table that already had it would throw.
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)

            'Key aufbereiten
            dtKABPOA.Columns.Add("KEY", GetType(String))

            ' The KEY column starts empty, so each original row first gets its NUMMER as its key.
            For Each dr In dtKABPOA.Rows
                dr.Item("KEY") = dr.Item("NUMMER")
                ' BEZEICHNUNG is trimmed before the copies are made, so the copied rows inherit
                ' the trimmed text.
                dr.Item("BEZEICHNUNG") = GL.GLModule.iBSStr(dr.Item("BEZEICHNUNG")).Trim
            Next

            dv = New DataView(dtKABPOA)
            ' The view covers the same table that rows are appended to, so it grows during the
            ' loop. The bounds are evaluated once, and walking backwards from the last original
            ' index keeps indexes 0 to n-1 on the original rows. Example: rows with NUMMER 1,2,3
            ' and KURZ A,B,C end up as keys 1,2,3,C,B,A.
            For i = dv.Count - 1 To 0 Step -1
                drv = dv.Item(i)
                dr = dtKABPOA.NewRow

                For Each col In dtKABPOA.Columns
                    ' In each copy, KURZ becomes the key and is not copied into its own column, so
                    ' that column stays empty in the copy. KEY is skipped so this assignment is
                    ' not overwritten.
                    If col.ColumnName = "KURZ" Then
                        dr.Item("KEY") = GL.GLModule.iBSStr(drv(col.ColumnName)).Trim
                        Continue For
                    ElseIf col.ColumnName = "KEY" Then
                        Continue For
                    End If
                    dr.Item(col.ColumnName) = drv(col.ColumnName)
                Next

                dtKABPOA.Rows.Add(dr)
            Next

        Catch ex As Exception
            ' The error is only reported and the method returns normally, leaving dtKABPOA with
            ' whatever rows were added before the failure.
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st, ex, False)
        Finally
            cmd.Dispose()
            cnn.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Prepares the form in a fixed order: form colours, size and OZANZ settings; the saved layout
    ''' and menu options; Show; the lookup combo; the project header; the status lock; colours; and
    ''' finally the MENUE flag. A failure while reading the layout or the project ends the routine
    ''' early, and a missing project also calls L_ENDE.
    ''' </summary>
    Private Sub L_HOLE_VG()
        Dim cmd As New OdbcCommand
        Dim Layout As String
        Dim screens As Screen()
        Dim drKAVOR As DataRow
        Dim x_size As Integer
        Dim y_size As Integer
        Dim SetPos As Boolean
        Dim ScreenNamen As String
        Dim pos_x As Integer
        Dim pos_y As Integer
        Dim gr As Integer

        '////////////////////////////////////
        ' Form
        '////////////////////////////////////
        Me.Text = Me_Text
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        ' On short screens the panel is no longer anchored to the bottom and the form is made 50
        ' units shorter than the screen, e.g. SCREEN_VER 900 gives height 850.
        If SCREEN_VER < 991 Then
            Panel1.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Top
            Me.Height = SCREEN_VER - 50
        End If
        '////////////////////////////////////
        'Optionen
        '////////////////////////////////////
        'Firma 
        OZANZ.iBSFirma = AppVar.FIRMA
        OZANZ.iBSProgramm = Me.Name
        OZANZ.iBSBenutzer = AppVar.BENUTZER
        OZANZ.iBSLayoutName = "STANDARD"
        OZANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        OZANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        cmd.Parameters.Clear()
        Try
            'Layout herstellen
            '-------------------
            cmd.Connection = cnnPGMKAIBS
            ' Each program and user pair is expected to have one layout row; only row 0 is read
            ' below.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder supplies insert, update and delete commands so that daKAVOR.Update can
            ' write the default row created below. These commands stay on daKAVOR after the select
            ' command is replaced later.
            Dim cbr1 As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbr1.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbr1.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbr1.GetDeleteCommand(True)

            Layout = ""
            ' With no saved row, a default layout is built, saved at once and then applied below
            ' like a loaded one.
            If dtKAVOR.Rows.Count = 0 Then
                drKAVOR = dtKAVOR.NewRow

                GL.UFModule.PutItemID(Layout, "tsm_TT", "T")
                GL.UFModule.PutItemID(Layout, "ZBV_KA", "")
                GL.UFModule.PutItemID(Layout, "GRAD", "8")
                GL.UFModule.PutItemID(Layout, "PDF_QUER", "F")
                GL.UFModule.PutItemID(Layout, "EXART_EXCEL", "T")
                GL.UFModule.PutItemID(Layout, "EXART_PDF", "F")
                GL.UFModule.PutItemID(Layout, "SCHWARZ_WEISS", "F")
                GL.UFModule.PutItemID(Layout, "OZANZ_ZH", "25")
                GL.UFModule.PutItemID(Layout, "MERKER_MAX", "T")
                GL.UFModule.PutItemID(Layout, "SPLITTER_HOR", "150")
                GL.UFModule.PutItemID(Layout, "SPLITTER_VER", "900")

                GL.UFModule.PutItemID(Layout, "X_POS", "0")
                GL.UFModule.PutItemID(Layout, "Y_POS", "0")
                GL.UFModule.PutItemID(Layout, "ME_X", "1280")
                GL.UFModule.PutItemID(Layout, "ME_Y", "1024")

                GL.UFModule.PutItemID(Layout, "MERKER_MAX", "T")
                drKAVOR.Item("DRVOR") = Layout
                drKAVOR.Item("PROGRAMM") = Me.Name
                drKAVOR.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(drKAVOR)
                daKAVOR.Update(dtKAVOR)
            Else
                Layout = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' A missing MERKER_MAX counts as "T", so the form opens maximized. This only changes
            ' the in-memory string and is not saved.
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "MERKER_MAX")) = "" Then
                GL.UFModule.PutItemID(Layout, "MERKER_MAX", "T")
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else
                ' Fallback size 1280x1024; a saved size under 200 is replaced per axis (ME_X 150
                ' becomes 1280), and a read error gives 1000x500.
                x_size = 1280
                y_size = 1024
                Try
                    x_size = GL.GLModule.iBSInt(GL.UFModule.GetItemID(Layout, "ME_X"))
                    y_size = GL.GLModule.iBSInt(GL.UFModule.GetItemID(Layout, "ME_Y"))
                    'zu kleine Fenster verhindern
                    If x_size < 200 Then x_size = 1280
                    If y_size < 200 Then y_size = 1024
                Catch ex As Exception
                    x_size = 1000
                    y_size = 500
                End Try
                ' x_pos and y_pos are form-level fields. In the maximized branch they are not set
                ' here, so the screen check below uses whatever they already held.
                x_pos = GL.GLModule.iBSInt(GL.UFModule.GetItemID(Layout, "X_POS"))
                y_pos = GL.GLModule.iBSInt(GL.UFModule.GetItemID(Layout, "Y_POS"))
                Me.SetDesktopBounds(x_pos, y_pos, x_size, y_size)
            End If

            ' Only the right and bottom edges are compared, so the position counts as visible if
            ' it lies left of and above the lower-right corner of any screen. Example: a single
            ' screen ending at 1920x1080 with x_pos 2500 triggers tsm_NORM. ScreenNamen is filled
            ' but not read in this routine.
            screens = Screen.AllScreens
            SetPos = False
            ScreenNamen = ""

            For Each sc As Screen In screens
                ScreenNamen += sc.DeviceName
                pos_x = sc.Bounds.Right
                pos_y = sc.Bounds.Bottom
                'Monitor noch eingeschaltet

                If x_pos <= pos_x AndAlso y_pos <= pos_y Then
                    SetPos = True
                End If
            Next
            If Not SetPos Then
                ' StartMerker is False only for the duration of the programmatic click and always
                ' ends True, whatever its earlier value.
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If
            ' Each option below follows the same rule: key absent gives the default, "T" checks
            ' the item, and any other value unchecks it. Defaults are off for SCHRIST, TON,
            ' PDF_QUER, EXART_PDF and SCHWARZ_WEISS, and on for SUM, SYNC, TT and EXART_EXCEL.
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else

                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    ' L_SCHRIST runs only when the saved value is exactly "T", not for the
                    ' default.
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "tsm_TON")) = "" Then
                tsm_TON.Checked = False
            Else

                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "tsm_TON")) = "T" Then
                    tsm_TON.Checked = True
                Else
                    tsm_TON.Checked = False
                End If
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "tsm_SUM")) = "" Then
                tsm_SUM.Checked = True
            Else

                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "tsm_SUM")) = "T" Then
                    tsm_SUM.Checked = True
                Else
                    tsm_SUM.Checked = False
                End If
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "tsm_SYNC")) = "" Then
                tsm_SYNC.Checked = True
            Else

                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "tsm_SYNC")) = "T" Then
                    tsm_SYNC.Checked = True
                Else
                    tsm_SYNC.Checked = False
                End If
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else

                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If
            End If

            'variablen setzen
            '----------------
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If

            ' Values 9 to 12 check the matching item; anything else, including the default "8" or
            ' an unknown value, falls back to tsm_08. Items are only checked here, never
            ' unchecked.
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "GRAD")) = "9" Then
                tsm_09.Checked = True
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "GRAD")) = "10" Then
                tsm_10.Checked = True
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "GRAD")) = "11" Then
                tsm_11.Checked = True
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "GRAD")) = "12" Then
                tsm_12.Checked = True
            Else
                tsm_08.Checked = True
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "SCHWARZ_WEISS")) = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "ZBV_KA")) = "" Then
                zbv_ka = ""
            Else
                zbv_ka = GL.GLModule.iBSStr(GL.UFModule.GetItemID(Layout, "ZBV_KA")).Trim
            End If

            ozanz_zh = GL.GLModule.iBSInt(GL.UFModule.GetItemID(Layout, "OZANZ_ZH"))
            ' Any value under 20 becomes 25, e.g. 12 becomes 25.
            If ozanz_zh < 20 Then ozanz_zh = 25

            gr = 0
            Try
                gr = GL.GLModule.iBSInt(GL.UFModule.GetItemID(Layout, "SPLITTER_VER"))

                ' A stored 0 or an unreadable value falls back to 900 here and to 150 for the
                ' horizontal splitter.
                If gr = 0 Then
                    gr = 900
                End If
            Catch ex As Exception
                gr = 900
            End Try

            ' The assignment sits outside the inner Try, so a distance the control rejects goes to
            ' the outer Catch, which reports it and leaves before any project data is loaded.
            SPLITTER_VER.SplitterDistance = gr

            Try
                gr = GL.GLModule.iBSInt(GL.UFModule.GetItemID(Layout, "SPLITTER_HOR"))

                If gr = 0 Then
                    gr = 150
                End If
            Catch ex As Exception
                gr = 150
            End Try

            SPLITTER_HOR.SplitterDistance = gr

            ' The form is shown before the lookup and project queries, so it is already visible
            ' with the status text while they run.
            Me.Show()
            iBS_SetStatusText("Start aktiv...")
            Me.Refresh()

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            cmd.Dispose()
        End Try

        'PArt
        '////////////////////////////////////
        L_HOLE_PA()
        ' Binding on KEY lets a stored value match either a NUMMER or a KURZ, while BEZEICHNUNG is
        ' displayed for both.
        PART.DataSource = dtKABPOA
        PART.ValueMember = "KEY"
        PART.DisplayMember = "BEZEICHNUNG"

        'Projekt
        '////////////////////////////////////
        Dim cmdKABPRO As New OdbcCommand
        Try
            ' Unlike L_HOLE_PA, this query uses the form's shared cnnPGMKAIBS connection, which
            ' has to be open already.
            cmdKABPRO.Connection = cnnPGMKAIBS
            cmdKABPRO.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmdKABPRO.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABPRO.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR

            cmdKABPRO.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmdKABPRO

            daKABPRO.Fill(dtKABPRO)
            'Projekt pruefen 
            '-----------------
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                ' The project shown in the message comes from dtKAUSER row 0, not from PROJEKT_NR.
                ' If dtKAUSER is empty, the resulting exception goes to the Catch below, which
                ' also calls L_ENDE.
                GL.UFModule.PutItemID(ASKText, "T0", "Projekt " & GL.GLModule.iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden!")
                GL.UFModule.PutItemID(ASKText, "T1", "")
                GL.UFModule.PutItemID(ASKText, "T2", "")
                GL.UFModule.PutItemID(ASKText, "T3", "")
                GL.UFModule.PutItemID(ASKText, "T4", "")
                GL.UFModule.PutItemID(ASKText, "T5", "")
                GL.UFModule.PutItemID(ASKText, "B0", "OK")
                GL.UFModule.PutItemID(ASKText, "B1", "")
                GL.UFModule.PutItemID(ASKText, "B2", "")
                GL.UFModule.PutItemID(ASKText, "B3", "")
                GL.UFModule.PutItemID(ASKText, "B4", "")
                GL.UFModule.PutItemID(ASKText, "B5", "")
                GL.UFModule.PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                ' After the message the form is ended and nothing further in this routine runs.
                L_ENDE()
                Exit Sub
            End If

            Dim nr As String = GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            Dim kubez1 As String = GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            Dim kubez2 As String = GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            Dim kubez3 As String = GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim
            ' The header drops trailing empty parts only. With kubez3 set, an empty kubez2 still
            ' appears: "4711", "A", "", "C" gives "4711 - A -  - C".
            If kubez3 <> "" Then
                A_PROJEKT.Text = nr & " - " & kubez1 & " - " & kubez2 & " - " & kubez3
            Else
                If kubez2 <> "" Then
                    A_PROJEKT.Text = nr & " - " & kubez1 & " - " & kubez2
                Else
                    A_PROJEKT.Text = nr & " - " & kubez1
                End If
            End If
            'Anz. Stellen Ordnungszahl
            '-------------------------
            G_OZST5 = GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            ' These fields are read from row 0, which is guaranteed here by the row check above.
            G_OZST4 = GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            G_OZST3 = GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            G_OZST2 = GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            G_OZST1 = GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            G_OZPOS = GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            G_OZIND = GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st, ex, False)
            L_ENDE()
            Exit Sub
        Finally
            cmdKABPRO.Dispose()
        End Try

        'Status pruefen
        '-------------------
        If GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim <> "" Then

            Dim cmdKASPST As New OdbcCommand

            Try

                cmdKASPST.Parameters.Clear()
                cmdKASPST.Connection = cnnPGMKAIBS
                cmdKASPST.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? AND STATUS = ?"

                ' The status table is keyed by ST_FIRMA, not by the project's PR_FIRMA.
                cmdKASPST.Parameters.Add("FIRMA", OdbcType.Int).Value = ST_FIRMA
                cmdKASPST.Parameters.Add("STATUS", OdbcType.Char).Value = GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim

                cmdKASPST.CommandType = CommandType.Text

                daKASPST.SelectCommand = cmdKASPST
                dtKASPST = New DataTable
                daKASPST.Fill(dtKASPST)


                If dtKASPST.Rows.Count > 0 Then
                    ' Only an ARCHIV value of "T" on the first matching status row locks the grid.
                    ' An unknown status leaves OZANZ enabled.
                    If GL.GLModule.iBSStr(dtKASPST.Rows(0).Item("ARCHIV")).Trim = "T" Then
                        ASKText = ""
                        GL.UFModule.PutItemID(ASKText, "T0", "Die Zuschläge und Kosten dieses Projektes sind geschützt!")
                        GL.UFModule.PutItemID(ASKText, "T1", "")
                        GL.UFModule.PutItemID(ASKText, "T2", "")
                        GL.UFModule.PutItemID(ASKText, "T3", "")
                        GL.UFModule.PutItemID(ASKText, "T4", "")
                        GL.UFModule.PutItemID(ASKText, "T5", "")
                        GL.UFModule.PutItemID(ASKText, "B0", "OK")
                        GL.UFModule.PutItemID(ASKText, "B1", "")
                        GL.UFModule.PutItemID(ASKText, "B2", "")
                        GL.UFModule.PutItemID(ASKText, "B3", "")
                        GL.UFModule.PutItemID(ASKText, "B4", "")
                        GL.UFModule.PutItemID(ASKText, "B5", "")
                        GL.UFModule.PutItemID(ASKText, "BI", "W")
                        DollarStatus = 0
                        ASK()
                        OZANZ.Enabled = False
                    End If
                End If

            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim fm As New GL.Fehlermeldung(st, ex, False)
                ' Leaving here skips the colour setup and the MENUE check below.
                Exit Sub
            End Try

        End If

        ' These colours are applied only when every step above has succeeded.
        A_PROJEKT.Appearance.ForeColor = FARBE_PRO_V
        A_PROJEKT.Appearance.BackColor = FARBE_PRO_H
        ANZ_OZ.ForeColor = FARBE_HIL_V
        ANZ_OZ.BackColor = FARBE_HIL_H
        ANZ_PO.ForeColor = FARBE_HIR_V
        ANZ_PO.BackColor = FARBE_HIR_H

        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        'disable kal_l
        Dim cmdKAVOR As New OdbcCommand
        cmdKAVOR.Parameters.Clear()
        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            ' Reads the menu program's row for the same user into the shared daKAVOR and dtKAVOR.
            ' Afterwards both refer to the MENUE row rather than this form's layout row.
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "MENUE"
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim DrVor As String = ""

            If dtKAVOR.Rows.Count > 0 Then
                DrVor = GL.GLModule.iBSStr(dtKAVOR.Rows(0).Item("DRVOR")).Trim
                ' KAL_L set to "T" disables the grid in addition to an archived status. Errors in
                ' this step are only reported, and the routine still ends normally.
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DrVor, "KAL_L")).Trim = "T" Then
                    OZANZ.Enabled = False
                End If
            End If

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st, ex, False)
        Finally
            cmdKAVOR.Dispose()
        End Try

    End Sub
#End Region


End Class
