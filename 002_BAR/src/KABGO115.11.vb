' Handles the menu and toolbar actions of the KABGO115 form and a few helpers for address data.
' Most actions open another form as a modal dialog, disable this form while it is open, report
' errors through Fehlermeldung, and some then call an L_HOLE_ routine. The two toolbar buttons
' pass their clicks to menu items with PerformClick, so both paths share the StartMerker guard and
' the dialog handling. L_FONT sets cell font sizes for five grids from counter fields. L_GLADRES
' returns an address ident picked in one of two dialogs, and L_LESE_AD turns one GLADRES row into
' a name, phone and mail. Messages go through BAR_Global.ASKText, built with PutItemID and shown
' by BAR_Subs.ASK, and BAR_Global.DollarStatus carries results between calls.
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports GL


Partial Public Class KABGO115
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Vereinbarungen "

#End Region

#Region " Subs "

#Region " Textanpassungen "
    ''' <summary>
    ''' Sets each grid's cell font size from its matching _zh field. Bigger counts get bigger fonts,
    ''' in steps of one point from 8 to 14.
    ''' </summary>
    Private Sub L_FONT()

        ' Font sizes are changed only while the automatic option is checked. Otherwise every grid
        ' keeps whatever size it already has.
        If Not Me.tsm_FAUTO.Checked Then Exit Sub

        ' The thresholds are strict lower bounds checked from the top down. For example, a count
        ' of 55 fails > 80, > 70 and > 60 but passes > 50, so it gets 11 points. A count of
        ' exactly 30 passes no threshold and falls through to 8 points.
        Dim _kl_8 As Integer = 30
        Dim _kl_9 As Integer = 40
        Dim _kl_10 As Integer = 50
        Dim _kl_11 As Integer = 60
        Dim _kl_12 As Integer = 70
        Dim _kl_13 As Integer = 80

        If Me.pganz_zh > _kl_13 Then
            Me.PGANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 14
        ElseIf Me.pganz_zh > _kl_12 Then
            Me.PGANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 13
        ElseIf Me.pganz_zh > _kl_11 Then
            Me.PGANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
        ElseIf Me.pganz_zh > _kl_10 Then
            Me.PGANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
        ElseIf Me.pganz_zh > _kl_9 Then
            Me.PGANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
        ElseIf Me.pganz_zh > _kl_8 Then
            Me.PGANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
        Else
            Me.PGANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
        End If

        If Me.bianz_zh > _kl_13 Then
            Me.BIANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 14
        ElseIf Me.bianz_zh > _kl_12 Then
            Me.BIANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 13
        ElseIf Me.bianz_zh > _kl_11 Then
            Me.BIANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
        ElseIf Me.bianz_zh > _kl_10 Then
            Me.BIANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
        ElseIf Me.bianz_zh > _kl_9 Then
            Me.BIANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
        ElseIf Me.bianz_zh > _kl_8 Then
            Me.BIANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
        Else
            Me.BIANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
        End If

        If Me.sganz_zh > _kl_13 Then
            Me.SGANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 14
        ElseIf Me.sganz_zh > _kl_12 Then
            Me.SGANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 13
        ElseIf Me.sganz_zh > _kl_11 Then
            Me.SGANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
        ElseIf Me.sganz_zh > _kl_10 Then
            Me.SGANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
        ElseIf Me.sganz_zh > _kl_9 Then
            Me.SGANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
        ElseIf Me.sganz_zh > _kl_8 Then
            Me.SGANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
        Else
            Me.SGANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
        End If

        ' GOANZ uses every threshold doubled, so the bands run from 60 to 160. For example,
        ' goanz_zh = 130 fails > 140 but passes > 120 and gets 12 points.
        If Me.goanz_zh > _kl_13 * 2 Then
            Me.GOANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 14
        ElseIf Me.goanz_zh > _kl_12 * 2 Then
            Me.GOANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 13
        ElseIf Me.goanz_zh > _kl_11 * 2 Then
            Me.GOANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
        ElseIf Me.goanz_zh > _kl_10 * 2 Then
            Me.GOANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
        ElseIf Me.goanz_zh > _kl_9 * 2 Then
            Me.GOANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
        ElseIf Me.goanz_zh > _kl_8 * 2 Then
            Me.GOANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
        Else
            Me.GOANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
        End If

        If Me.ozanz_zh > _kl_13 Then
            Me.OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 14
        ElseIf Me.ozanz_zh > _kl_12 Then
            Me.OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 13
        ElseIf Me.ozanz_zh > _kl_11 Then
            Me.OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 12
        ElseIf Me.ozanz_zh > _kl_10 Then
            Me.OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 11
        ElseIf Me.ozanz_zh > _kl_9 Then
            Me.OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 10
        ElseIf Me.ozanz_zh > _kl_8 Then
            Me.OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 9
        Else
            Me.OZANZ.DisplayLayout.Override.CellAppearance.FontData.SizeInPoints = 8
        End If

    End Sub

    ''' <summary>
    ''' Updates the caption of the bidder-list item each time the menu is hovered, so the caption
    ''' matches the chosen export formats. If neither format is checked, the caption keeps its
    ''' previous text.
    ''' </summary>
    Private Sub tsm_FUNKTIONEN_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        If Me.tsm_EXART_PDF.Checked And Me.tsm_EXART_EXCEL.Checked Then
            Me.tsm_BILI.Text = "Bieterliste --> Excel+PDF"
        ElseIf Me.tsm_EXART_PDF.Checked Then
            Me.tsm_BILI.Text = "Bieterliste --> PDF"
        ElseIf Me.tsm_EXART_EXCEL.Checked Then
            Me.tsm_BILI.Text = "Bieterliste --> Excel"
        End If

    End Sub

    ''' <summary>
    ''' Runs the menu item's handler, so the toolbar button gets the same guard and dialog handling
    ''' as the menu entry.
    ''' </summary>
    Private Sub tsb_KAL280_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_KAL280.Click
        Me.tsm_KAL280.PerformClick()
    End Sub

    Private Sub tsm_KASGW006_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_KASGW006.Click

        ' While StartMerker is set, the action is ignored, so no dialog opens during start-up.
        If Me.StartMerker Then Exit Sub

        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Try

            Dim frmToOpen As New Form

            ' This replaces the Form created on the line above with the project's default instance
            ' of KASGW006, and that instance is what gets shown and disposed.
            frmToOpen = KASGW006

            Try

                ' This form stays disabled while the dialog is open. The Finally block re-enables
                ' it on every path, including the Exit Sub in the Catch.
                Me.Enabled = False
                frmToOpen.AutoScroll = True
                frmToOpen.ShowInTaskbar = False
                frmToOpen.ShowDialog()
                frmToOpen.Dispose()

            Catch ex As Exception
                Dim st As New StackTrace
                Dim fm As New Fehlermeldung(st, ex, False, "")
                ' After a dialog error, the method leaves here, so L_HOLE_SG does not run. Errors
                ' thrown outside the inner Try are swallowed by the empty outer Catch, and
                ' L_HOLE_SG still runs in that case.
                Exit Sub
            Finally
                Me.Enabled = True
            End Try

        Catch ex As Exception
        End Try

        L_HOLE_SG()

    End Sub

    Private Sub tsm_KABDT111_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_KABDT111.Click

        'Bieterdetails maintain
        If Me.StartMerker Then Exit Sub

        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Try

            Dim frmToOpen As New Form

            frmToOpen = KABDT111

            Try

                Me.Enabled = False
                frmToOpen.AutoScroll = True
                frmToOpen.ShowInTaskbar = False
                frmToOpen.ShowDialog()
                frmToOpen.Dispose()

            Catch ex As Exception
                Dim st As New StackTrace
                Dim fm As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                Me.Enabled = True
            End Try

        Catch ex As Exception
        End Try

        ' Builds the question text from scratch. T0 to T5 hold the text lines and B0 to B5 the
        ' button captions, and every key is set, even to an empty value. BI is set as well.
        BAR_Global.ASKText = ""
        PutItemID(BAR_Global.ASKText, "T0", "Sollen die Bieterpreise jetzt neu nachgerechnet werden?")
        PutItemID(BAR_Global.ASKText, "T1", "")
        PutItemID(BAR_Global.ASKText, "T2", "")
        PutItemID(BAR_Global.ASKText, "T3", "")
        PutItemID(BAR_Global.ASKText, "T4", "")
        PutItemID(BAR_Global.ASKText, "T5", "")
        PutItemID(BAR_Global.ASKText, "B0", "OK")
        PutItemID(BAR_Global.ASKText, "B1", "Nein")
        PutItemID(BAR_Global.ASKText, "B2", "")
        PutItemID(BAR_Global.ASKText, "B3", "")
        PutItemID(BAR_Global.ASKText, "B4", "")
        PutItemID(BAR_Global.ASKText, "B5", "")
        PutItemID(BAR_Global.ASKText, "BI", "?")
        ' DollarStatus is cleared before ASK, so a value left over from an earlier call cannot
        ' trigger the check below.
        BAR_Global.DollarStatus = 0

        'Text-Wahl-Message aufrufen
        BAR_Subs.ASK()

        ' When ASK leaves DollarStatus at 2, the recalculation is skipped and the status is left
        ' as ASK set it. Otherwise L_HOLE_BI runs and the status is set back to 0.
        If BAR_Global.DollarStatus = 2 Then Exit Sub

        'Funktion neue BI-Wert holen
        L_HOLE_BI()

        'Status OK
        BAR_Global.DollarStatus = 0

    End Sub

    Private Sub tsm_KABA8730_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_KABA8730.Click

        'Gruppe neu zuweisen

        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' A new KABA8730 instance is created for each call. This handler has no StartMerker check,
        ' so it also runs during start-up.
        Dim frmToOpen As New KABA8730

        frmToOpen.ShowInTaskbar = False

        Try

            Me.Enabled = False
            frmToOpen.ShowDialog()
            frmToOpen.Dispose()

        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

    End Sub

    Private Sub tsm_KABPO113_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_KABPO113.Click

        'Neu nummerieren

        If Me.StartMerker Then Exit Sub

        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        'Gesetzte Markierungen merken
        dtMARK = New DataTable("MARK")
        dtMARK.Columns.Add("OZ", GetType(String))

        ' The MARK flags are saved by OZ__ value into the dtMARK field before the dialog opens.
        ' L_HOLE_OZ rebuilds the grid rows afterwards, and the ticks would otherwise be lost.
        For Each row As UltraGridRow In Me.OZANZ.Rows

            If row.Cells("MARK").Value = True Then
                drMARK = dtMARK.NewRow
                drMARK.Item("OZ") = row.Cells("OZ__").Value
                dtMARK.Rows.Add(drMARK)
            End If

        Next

        Try

            Dim frmToOpen As New Form

            frmToOpen = KABPO113

            Try

                Me.Enabled = False
                frmToOpen.AutoScroll = True
                frmToOpen.ShowInTaskbar = False
                frmToOpen.ShowDialog()
                frmToOpen.Dispose()

            Catch ex As Exception
                Dim st As New StackTrace
                ' Unlike the other handlers, this Catch does not leave the method. L_HOLE_OZ and
                ' the restore of marks still run after a dialog error.
                Dim fm As New Fehlermeldung(st, ex, False, "")
            Finally
                Me.Enabled = True
            End Try

        Catch ex As Exception
        End Try

        'Funktion erneut showen
        L_HOLE_OZ()

        'Gemerkten Markierungen wieder setzen
        Try
            ' The saved marks are matched back to the new rows by OZ__ value. The search compares
            ' each saved value against all grid rows, so the cost grows with marks times rows.
            ' Marks whose OZ__ no longer exists are dropped silently.
            If dtMARK.Rows.Count > 0 Then

                Me.iBS_SetStatusText("Markierungen wieder setzen aktiv...")

                For i As Integer = 0 To dtMARK.Rows.Count - 1

                    For j As Integer = 0 To Me.OZANZ.Rows.Count - 1

                        ' Exit For stops at the first row with a matching OZ__. If the value
                        ' appears in several rows, only the first of them is marked again.
                        If Me.OZANZ.Rows(j).Cells("OZ__").Value = dtMARK.Rows(i).Item("OZ") Then
                            Me.OZANZ.Rows(j).Cells("MARK").Value = True
                            Exit For
                        End If

                    Next

                Next

                Me.iBS_SetStatusText("")

            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub tsm_KAL280_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KAL280.Click

        If Me.StartMerker Then Exit Sub

        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Try

            Dim frmToOpen As New Form

            frmToOpen = KAL280

            Try

                Me.Enabled = False
                frmToOpen.AutoScroll = True
                frmToOpen.ShowInTaskbar = False
                frmToOpen.ShowDialog()
                frmToOpen.Dispose()

            Catch ex As Exception
                Dim st As New StackTrace
                Dim fm As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                Me.Enabled = True
            End Try

        Catch ex As Exception
        End Try

    End Sub

    Private Sub tsb_KAL285_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_KAL285.Click
        Me.tsm_KAL285.PerformClick()
    End Sub

    Private Sub tsm_KAL285_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_KAL285.Click

        If Me.StartMerker Then Exit Sub

        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Try

            Dim frmToOpen As New Form

            frmToOpen = KAL285

            Try

                Me.Enabled = False
                frmToOpen.AutoScroll = True
                frmToOpen.ShowInTaskbar = False
                frmToOpen.ShowDialog()
                frmToOpen.Dispose()

            Catch ex As Exception
                Dim st As New StackTrace
                Dim fm As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                Me.Enabled = True
            End Try

        Catch ex As Exception
        End Try

    End Sub

    Private Sub tsm_KABPS115_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_KABPS115.Click

        'Preisspiegel (Vergabeimport)

        If Me.StartMerker Then Exit Sub

        Try

            Dim frmToOpen As New Form

            frmToOpen = KABPS115

            Try

                Me.Enabled = False
                frmToOpen.AutoScroll = True
                frmToOpen.ShowInTaskbar = False
                frmToOpen.ShowDialog()
                frmToOpen.Dispose()

            Catch ex As Exception
                Dim st As New StackTrace
                Dim fm As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                Me.Enabled = True
            End Try

        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region " Adressverwaltung "

    ''' <summary>
    ''' Lets the user pick an address and writes its ident to _ident. If nothing is picked or the
    ''' dialog fails, _ident keeps the value the caller passed in.
    ''' </summary>
    Private Sub L_GLADRES(ByRef _ident As Integer)


        ' The PASUCH dialog is used when VerboteneVarianten contains "002". Otherwise the
        ' GLADRESSEN dialog is used.
        If Not BAR_Global.VerboteneVarianten.IndexOf("002") < 0 Then


            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Dim frmToOpen As New PASUCH

            frmToOpen.ShowInTaskbar = False

            Try

                Me.Enabled = False
                frmToOpen.ShowDialog()
                frmToOpen.Dispose()

            Catch ex As Exception
                Dim st As New StackTrace
                Dim fm As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                Me.Enabled = True
            End Try

            ' PASUCH returns its result in DollarStatus. The value is copied out and then reset to
            ' 0, so the next caller starts from a clean status.
            _ident = BAR_Global.DollarStatus

            BAR_Global.DollarStatus = 0

        Else

            Me.iBS_SetStatusText("Aufrufen der Adressverwaltung aktiv...")

            Dim frmToOpen As GLADRESSEN = Nothing

            Try
                frmToOpen = New GLADRESSEN
                frmToOpen.EinMitRueckgabe = True
                frmToOpen.EinReiter = ""
                ' The ident is read only when the dialog returns OK. It comes from the first
                ' column of the returned row, converted with iBSInt.
                If frmToOpen.ShowDialog = Windows.Forms.DialogResult.OK Then
                    _ident = iBSInt(frmToOpen.RueckdrGLADRES.ItemArray(0))
                End If
            Catch ex As Exception
                Dim st As New StackTrace
                Dim fm As New Fehlermeldung(st, ex, False, "")
                Exit Sub
            Finally
                ' The dialog is closed and disposed even after an error. The Nothing check covers
                ' the case where the constructor itself failed.
                If Not frmToOpen Is Nothing Then
                    frmToOpen.Close()
                    frmToOpen.Dispose()
                End If
            End Try

        End If

    End Sub

    Private Sub tsm_KABUR255_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_KABUR255.Click


        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim frmToOpen As New KABUR255

        frmToOpen.ShowInTaskbar = False

        Try

            Me.Enabled = False
            frmToOpen.ShowDialog()
            frmToOpen.Dispose()

        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

    End Sub

#End Region

#Region " Adressenanzeige "

    ''' <summary>
    ''' Fills _name, _tel_ and _mail from the GLADRES row whose IDENT equals _ident. If the row is
    ''' missing or the query fails, the method leaves early and all three ByRef values stay
    ''' unchanged.
    ''' </summary>
    Private Sub L_LESE_AD(ByVal _ident As Integer, ByRef _name As String, _
                            ByRef _tel_ As String, ByRef _mail As String)

        BAR_Global.DollarStatus = 0

        Dim dcGLADRES As New OdbcCommand

        Try

            'Holen Adress-Infos
            dcGLADRES.Parameters.Clear()
            dcGLADRES.Connection = cnnPGMDBIBS
            ' The ? placeholder is bound by position to the IDENT parameter added below, so _ident
            ' is never joined into the SQL text.
            dcGLADRES.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
            dcGLADRES.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = _ident
            dcGLADRES.CommandType = CommandType.Text

            BAR_Global.daGLADRES.SelectCommand = dcGLADRES
            ' The shared BAR_Global.dtGLADRES is replaced with a new table on every call. Any
            ' other code reading it afterwards sees this address.
            BAR_Global.dtGLADRES = New DataTable
            BAR_Global.daGLADRES.Fill(BAR_Global.dtGLADRES)

            ' When no row matches, a message naming the ident is shown and the method exits. The
            ' code below relies on Rows(0) existing.
            If BAR_Global.dtGLADRES.Rows.Count = 0 Then

                BAR_Global.DollarStatus = -1
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Die Adresse '" & _ident & "' ist nicht vorhanden!")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0

                'Text-Wahl-Message aufrufen
                BAR_Subs.ASK()
                Exit Sub

            End If

        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            ' The command is disposed on every path, including both early exits.
            If Not dcGLADRES Is Nothing Then
                dcGLADRES.Dispose()
            End If
        End Try

        'Zusammensetzen Vor- und Nachname
        If iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("VNAME")).Trim = "" Then
            _name = iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("NAME1")).Trim
        Else

            ' The length check adds the trimmed lengths of VNAME and NAME1 but not the joining
            ' space. For example, 25 + 20 = 45 is over 40, so the user is warned. A 20 + 20 name
            ' passes and becomes 41 characters long.
            If iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("VNAME")).Trim.Length + iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("NAME1")).Trim.Length > 40 Then
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Vor- und Nachname übersteigen '40' Stellen!")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "W")
                BAR_Global.DollarStatus = 0

                'Text-Wahl-Message aufrufen
                BAR_Subs.ASK()
                ' After the warning, the surname alone is used as the name instead of the combined
                ' one.
                _name = iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("NAME1")).Trim
            Else

                _name = iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("VNAME")).Trim & " " & iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("NAME1")).Trim
            End If
        End If

        _tel_ = iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("TEL")).Trim
        _mail = iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("E_MAIL1")).Trim

        'Neue Adressdetails ab 9.2011
        Try
            ' When the full-bidder option is checked, street, postcode and town are added to the
            ' name, separated by " · ".
            If tsm_BIEUEB_KOMPLETT.Checked Then
                _name = _name & " · " & iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("STR")).Trim & " · " _
                              & iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " _
                              & iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("ORT")).Trim
            End If

            'Kürzen bei Overflow
            If _name.Length > 80 Then
                ' The name is cut to its first 80 characters. For example, a 95-character name
                ' with address keeps only its first 80 characters, which may end mid-word. Any
                ' error in this block is swallowed, and the name built so far is kept.
                _name = _name.Substring(0, 80)
            End If
        Catch ex As Exception
        End Try


    End Sub

#End Region

#End Region

End Class
