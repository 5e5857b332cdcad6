' Part of the KAL602 form: it opens the List & Label designer on a template, sums the cost of a
' position from its KABEKT rows, zeroes project cost types before the KABNR220 dialog runs, lists
' KAL602*.LST templates in the DD_DV dropdown, and sets up the progress bar. The methods share
' form-level adapters and tables (daKABEKT/dtKABEKT, daKABTL/dtKABTL, daKABKOA/dtKABKOA,
' daKABPOA/dtKABPOA), and each query is filtered by PR_FIRMA and PROJEKT_NR over cnnPGMKAIBS.
' L_KA_UP and L_HOLE_KA both replace dtKABKOA and the adapter's select command, so whichever runs
' last decides what the table holds. L_NR runs L_KA_UP before it opens the dialog. Errors are
' either passed to GL.Fehlermeldung or shown to the user through ASK after ASKText has been
' filled.
Imports System.Data.Odbc
Imports GL_EXT
Imports combit.Reporting
Imports GL

Partial Public Class KAL602
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Declarations"

#End Region

#Region "BAR-Designer"
    ''' <summary>
    ''' Opens the designer for the template in _vorlage with LLDRUCK as data source. If the licence
    ''' cannot be set, the error is reported and the method returns without opening the designer.
    ''' </summary>
    Private Sub L_LLDESIGNER(ByVal ue_WOHER As String, ByVal _vorlage As String)
        Try
            Using dfrm1 = New ListLabel()
                Try
                    dfrm1.LicensingInfo = GLDLLVar.LL_LicensingInfo
                Catch ex As Exception
                    Dim st As New StackTrace(True)
                    Dim errmsg As New GL.Fehlermeldung(st, ex, False)
                    Exit Sub
                End Try
                ' KOPF is the master table, and AutoMasterMode.AsFields exposes its columns as
                ' plain fields. AutoShowSelectFile = False opens _vorlage directly, so no
                ' file-selection dialog appears.
                dfrm1.CompressStorage = True
                dfrm1.DataSource = LLDRUCK
                dfrm1.DataMember = "KOPF"
                dfrm1.AutoMasterMode = LlAutoMasterMode.AsFields
                dfrm1.AutoDialogTitle = "Vorlagen-Name: KAL602..."
                dfrm1.AutoProjectType = LlProject.List
                dfrm1.AutoProjectFile = _vorlage
                dfrm1.AutoShowSelectFile = False
                dfrm1.Design()
            End Using
        Catch ex As Exception
            ' Any failure while designing is shown to the user through ASK with the exception
            ' text. ASKText is rebuilt from empty so that texts from an earlier message do not
            ' carry over.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Designer. [" & ex.Message & "]")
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
        End Try
    End Sub
#End Region

#Region "L_HOLE_KOS"
    ''' <summary>
    ''' Returns in _kos the cost summed over every KABEKT row of position _oz and cost type _ka, in
    ''' NR order. Each row adds either STD * _ml * kol or, when its KOS is non-zero, KOS * kol. The
    ''' running total is rounded to 2 places after each row.
    ''' </summary>
    Public Sub L_HOLE_KOS(ByVal _oz As String, ByVal _ka As String, ByVal _ml As Decimal, ByVal _mif As String, ByVal _mil As String, ByRef _kos As Decimal)
        Dim fak As Decimal
        Dim lei As Decimal
        Dim kol As Decimal

        Dim l_kof As Decimal
        Dim l_lei As Decimal
        Dim l_fak As Decimal


        ' _kos is reset first, so it stays 0 when no KABEKT rows exist or the first query fails.
        _kos = 0
        Dim cmdKABEKT As New OdbcCommand

        Dim cmd1 As New OdbcCommand
        Try
            cmdKABEKT.Parameters.Clear()
            cmdKABEKT.Connection = cnnPGMKAIBS
            cmdKABEKT.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND KA = ? ORDER BY NR ASC"

            cmdKABEKT.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABEKT.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdKABEKT.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            cmdKABEKT.Parameters.Add("KA", OdbcType.Char).Value = _ka

            cmdKABEKT.CommandType = CommandType.Text

            daKABEKT.SelectCommand = cmdKABEKT
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)
            If dtKABEKT.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim errmsg As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            If Not cmdKABEKT Is Nothing Then
                cmdKABEKT.Dispose()
            End If
        End Try

        ' For each KABEKT row, the KABTL row named by its TL column supplies the factors fak and
        ' lei. If that row is missing, both factors default to 1.
        For i As Integer = 0 To dtKABEKT.Rows.Count - 1
            Try
                cmd1.Parameters.Clear()
                cmd1.Connection = cnnPGMKAIBS
                cmd1.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"
                cmd1.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmd1.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmd1.Parameters.Add("OZ", OdbcType.Char).Value = _oz
                cmd1.Parameters.Add("NR", OdbcType.Int).Value = iBSInt(dtKABEKT.Rows(i)("TL"))
                cmd1.CommandType = CommandType.Text

                daKABTL.SelectCommand = cmd1
                dtKABTL = New DataTable
                daKABTL.Fill(dtKABTL)
                If dtKABTL.Rows.Count = 0 Then
                    fak = 1
                    lei = 1
                Else
                    fak = iBSDec(dtKABTL.Rows(0)("FAK"))
                    lei = iBSDec(dtKABTL.Rows(0)("LEI"))
                    ' A zero divisor is replaced by 1, here and for l_lei below, so the division
                    ' in kol cannot divide by zero.
                    If lei = 0 Then lei = 1
                End If
            Catch ex As Exception
                Dim st As New StackTrace(True)
                Dim errmsg As New GL.Fehlermeldung(st, ex, False)
                ' A failed KABTL query leaves _kos with the rows summed so far.
                Exit Sub
            Finally
                If Not cmd1 Is Nothing Then
                    cmd1.Dispose()
                End If
            End Try

            l_fak = iBSDec(dtKABEKT.Rows(i)("FAK"))
            l_lei = iBSDec(dtKABEKT.Rows(i)("LEI"))
            If l_lei = 0 Then l_lei = 1
            ' A zero KOF counts as 1, so it leaves the factor unchanged instead of zeroing the
            ' row.
            l_kof = iBSDec(dtKABEKT.Rows(i)("KOF"))
            If l_kof = 0 Then
                l_kof = 1
            End If

            ' Passing "F" in _mif or _mil ignores the KABTL factor or divisor, so only the KABEKT
            ' values count.
            If _mif = "F" Then fak = 1
            If _mil = "F" Then lei = 1


            ' Worked example: fak=2, l_fak=1.5, l_kof=1, lei=1, l_lei=3 gives kol = 3/3 =
            ' 1.000000, rounded to 6 places.
            kol = Math.Round(((fak * l_fak * l_kof) / (lei * l_lei)), 6, MidpointRounding.AwayFromZero)

            ' With KOS=0, STD=4, _ml=10.5 and kol=1, the row adds 42.00. With KOS=12.345 and
            ' kol=1, it adds 12.35, because AwayFromZero rounds the midpoint up.
            If iBSDec(dtKABEKT.Rows(i)("KOS")) = 0 Then
                _kos = Math.Round(_kos + (iBSDec(dtKABEKT.Rows(i)("STD")) * _ml * kol), 2, MidpointRounding.AwayFromZero)
            Else
                _kos = Math.Round(_kos + (iBSDec(dtKABEKT.Rows(i)("KOS")) * kol), 2, MidpointRounding.AwayFromZero)
            End If

        Next
    End Sub
#End Region

#Region "L_NR"
    ''' <summary>
    ''' Starts the recalculation: it checks the project lock, zeroes the cost types and then runs
    ''' KABNR220 modally. The progress bar stays hidden while this runs.
    ''' </summary>
    Private Sub L_NR()
        UPB.Visible = False
        Try
            ' ARCHIV = "T" in the first KASPST row blocks the recalculation. Any exception from
            ' this check, for example when dtKASPST has no rows, is swallowed and processing
            ' continues.
            If iBSStr(dtKASPST.Rows(0)("ARCHIV")).Trim = "T" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Nachrechnung möglich, da das Projekt über den Projektstatus gesperrt ist!")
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
        Catch ex As Exception
        End Try

        ' The cost-type totals are reset before the dialog runs, so it starts from zero values.
        L_KA_UP()

        Dim Kal1 As New KABNR220
        Kal1.ShowInTaskbar = False
        Try
            ' The form is disabled while the dialog is open. The Finally block re-enables it even
            ' if ShowDialog throws.
            Me.Enabled = False
            Kal1.ShowDialog()
            Kal1.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim errmsg As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        ' The progress bar is shown again only on the normal path. After an exception the method
        ' exits and the bar stays hidden.
        UPB.Visible = True

    End Sub
#End Region

#Region "L_KA_UP"
    ''' <summary>
    ''' Loads every KABKOA cost type of the project and sets all its cost and hour columns to 0. It
    ''' then writes the rows back through daKABKOA.Update.
    ''' </summary>
    Public Sub L_KA_UP()

        iBS_SetStatusText("Nullsetzen der Kostenarten aktiv...")
        Me.Refresh()

        Dim cmd1 As New OdbcCommand
        Try
            cmd1.Parameters.Clear()
            cmd1.Connection = cnnPGMKAIBS
            cmd1.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY NUMMER"
            cmd1.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd1.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd1.CommandType = CommandType.Text

            daKABKOA.SelectCommand = cmd1
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
            ' A project with no cost types gets a message and nothing is written.
            If dtKABKOA.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Kostenarten gefunden!")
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
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim errmsg As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            If Not cmd1 Is Nothing Then
                cmd1.Dispose()
            End If
        End Try

        ' Each of the 16 KOS_ and STD columns is set to 0 in memory. Nothing reaches the database
        ' until the Update below.
        For i As Integer = 0 To dtKABKOA.Rows.Count - 1
            dtKABKOA.Rows(i)("KOS_D") = 0
            dtKABKOA.Rows(i)("KOS_I") = 0
            dtKABKOA.Rows(i)("KOS_U") = 0
            dtKABKOA.Rows(i)("KOS_F") = 0
            dtKABKOA.Rows(i)("KOS_V") = 0
            dtKABKOA.Rows(i)("KOS_NEP") = 0
            dtKABKOA.Rows(i)("KOS_VA") = 0
            dtKABKOA.Rows(i)("KOS_FA") = 0
            dtKABKOA.Rows(i)("KOS_GS") = 0
            dtKABKOA.Rows(i)("KOS_IST") = 0
            dtKABKOA.Rows(i)("STUNDEN") = 0
            dtKABKOA.Rows(i)("STUNDEN_F") = 0
            dtKABKOA.Rows(i)("STD_VA") = 0
            dtKABKOA.Rows(i)("STD_FA") = 0
            dtKABKOA.Rows(i)("STD_GS") = 0
            dtKABKOA.Rows(i)("STD_IST") = 0
        Next

        Try
            ' On a failed Update the error is reported and the status text "Nullsetzen..." is left
            ' in place.
            daKABKOA.Update(dtKABKOA)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim errmsg As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        End Try

        iBS_SetStatusText("")
        Me.Refresh()

    End Sub
#End Region

#Region "L_HOLE_DV"
    ''' <summary>
    ''' Builds dtAnzeige from the KAL602*.LST files found directly in DRUCKVORLAGEN and binds it to
    ''' DD_DV. If the folder is missing or holds no such file, the user is warned and the form
    ''' closes.
    ''' </summary>
    Private Sub L_HOLE_DV()
        Dim tmpSTD As String = ""
        dtAnzeige = New DataTable
        dtAnzeige.Columns.Add("KEY_", GetType(String))
        dtAnzeige.Columns.Add("TEXT", GetType(String))
        dtAnzeige.Columns.Add("PFAD", GetType(String))
        dtAnzeige.Columns.Add("VERZ", GetType(String))
        dtAnzeige.Columns.Add("KOMM", GetType(String))

        Dim stmpVORLAGE As String = ""
        Dim stmpKOMM As String = ""
        Dim stmpDEF As String = ""
        Dim iAnzahl As Integer = 0

        Dim _LLKomm As New LLKommentar
        If My.Computer.FileSystem.DirectoryExists(DRUCKVORLAGEN) Then
            For Each crFound As String In My.Computer.FileSystem.GetFiles(DRUCKVORLAGEN, FileIO.SearchOption.SearchTopLevelOnly, "KAL602*.LST")
                stmpVORLAGE = crFound
                drAnzeige = dtAnzeige.NewRow
                drAnzeige("KEY_") = iBSStr(System.IO.Path.GetFileNameWithoutExtension(stmpVORLAGE)).Trim
                drAnzeige("TEXT") = "Drucken von LV Positionen"
                drAnzeige("PFAD") = iBSStr(stmpVORLAGE).Trim
                drAnzeige("VERZ") = System.IO.Path.GetDirectoryName(stmpVORLAGE)
                ' KOMM holds the file name without extension. When stmpDEF is not empty, "-->" and
                ' stmpDEF are appended to it.
                If iBSStr(stmpDEF).Trim = "" Then
                    drAnzeige("KOMM") = iBSStr(System.IO.Path.GetFileNameWithoutExtension(stmpVORLAGE)).Trim
                Else
                    drAnzeige("KOMM") = iBSStr(System.IO.Path.GetFileNameWithoutExtension(stmpVORLAGE)).Trim & "-->" & iBSStr(stmpDEF).Trim
                End If
                dtAnzeige.Rows.Add(drAnzeige)
                iAnzahl = iAnzahl + 1
                ' tmpSTD keeps the KOMM of the first template found. It becomes the preselected
                ' value of DD_DV.
                If tmpSTD = "" Then tmpSTD = drAnzeige("KOMM")
            Next
        End If

        If iAnzahl = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Für das Programm existiert keine Druckvorlage!")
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
            ' The form cannot print without a template, so it closes after the warning.
            Me.Close()
        Else
            DD_DV.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            DD_DV.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

            DD_DV.DataSource = dtAnzeige
            DD_DV.ValueMember = "KEY_"
            DD_DV.DisplayMember = "KOMM"
            ' DD_DV.Value is matched against ValueMember KEY_. It selects the first row when that
            ' row's KOMM equals its KEY_, as it does when stmpDEF is empty.
            DD_DV.Value = tmpSTD

            ' A missing KAL602.PDF only produces a warning. Unlike a missing template, it does not
            ' close the form.
            If Not System.IO.File.Exists(DRUCKVORLAGEN & "\" & "KAL602.PDF") Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Formular 'KAL602.PDF' fehlt in den Druckvorlagen.")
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
            End If

        End If

    End Sub
    ''' <summary>
    ''' Changes during startup (StartMerker) are ignored. Any later change toggles the dropdown's
    ''' open state.
    ''' </summary>
    Private Sub DD_DV_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_DV.ValueChanged
        If StartMerker = True Then Exit Sub
        DD_DV.ToggleDropdown()
    End Sub
    ''' <summary>
    ''' Hides the headers and every column except KOMM, which is shown 500 wide in the display
    ''' colours. The list therefore shows only the template comment.
    ''' </summary>
    Private Sub DD_DRV_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_DV.InitializeLayout
        Try
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

            band.ColHeadersVisible = False

            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In band.Columns


                column.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                column.Header.Appearance.BackColor = HeaderFarbe
                column.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                Select Case column.Key.ToLower
                    Case "komm"
                        column.Header.Caption = "Kommentar"
                        column.Width = 500
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.CellAppearance.ForeColor = FARBE_ANZ_V
                        column.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        column.Hidden = True
                End Select
            Next

            ' pos starts at -1 and is incremented once, which places KOMM at visible position 0.
            Dim pos As Integer = -1
            pos += 1
            e.Layout.Bands(0).Columns("KOMM").Header.VisiblePosition = pos


        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim errmsg As New GL.Fehlermeldung(st, ex, False)
        End Try
    End Sub
#End Region

#Region "L_PB_ANZ"
    ''' <summary>
    ''' With ART = "AUS" the progress bar is hidden. Any other value resets it to 0 and sets its
    ''' width to match DD_DRU, its maximum to V_MAX and its step to 1.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        ' ProgressBar
        If ART = "AUS" Then
            UPB.Hide()
        Else
            UPB.Value = 0
            UPB.Width = DD_DRU.Width
            UPB.Show()
            UPB.Maximum = V_MAX

            ' UPB_WiN chooses between the themed fill and a transparent theme with the colours
            ' UPB_FARBE_V and UPB_FARBE_H.
            If UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If
            UPB.Step = 1
        End If

    End Sub
#End Region

#Region "L_LESE_PA"
    ''' <summary>
    ''' Loads into dtKABPOA the KABPOA rows whose NUMMER equals iBSInt(_part) or whose KURZ equals
    ''' _part. One argument can therefore be either a number or a short code.
    ''' </summary>
    Private Sub L_LESE_PA(ByVal _part As String)
        Dim cmd As New OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER = ? OR KURZ = ?)"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("NUMMER", OdbcType.Int).Value = iBSInt(_part)
            cmd.Parameters.Add("KURZ", OdbcType.Char).Value = _part
            cmd.CommandType = CommandType.Text

            daKABPOA.SelectCommand = cmd
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)
            ' No match leaves dtKABPOA as an empty table. Errors are reported and not passed on,
            ' so callers see an empty or stale table.
            If dtKABPOA.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim errmsg As New GL.Fehlermeldung(st, ex, False)
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
    End Sub
#End Region

#Region "L_HOLE_KA"
    ''' <summary>
    ''' Replaces dtKABKOA with the project's group "A" cost types, ordered by NUMMER. This
    ''' overwrites any table L_KA_UP loaded before.
    ''' </summary>
    Private Sub L_HOLE_KA()
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"
            cmd.CommandType = CommandType.Text

            daKABKOA.SelectCommand = cmd
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim errmsg As New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
    End Sub
#End Region

End Class
