' Part of the KASTL030 form that handles its print templates and its stem-number lookup. L_HOLE_DV
' scans the template directory for TL030*.LST files into dtAnzeige and binds them to the DD_DV
' dropdown, whose layout handler shows only the comment column. L_LLDESIGNER opens the List &
' Label designer on a given template, with LLDRUCK as the data source. tsm_S_Click switches the
' form into search mode, and L_SUCH queries KASEKT for the entered stem number, writes the hits to
' a per-user text file, opens it in Notepad and then leaves search mode through F7. Messages go
' through the shared ASKText/DollarStatus/ASK convention, and unexpected errors go to
' Fehlermeldung.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System
Imports System.Drawing
Imports System.Data
Imports System.Windows.Forms
Imports combit.Reporting
Imports System.Data.Odbc
Imports BAR.BAR_Global
Imports BAR.BAR_Subs
Imports GL
Imports GL.GLModule
Imports GL.UFModule
Imports GL.iBSVariable
Partial Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Opens the designer for the template file _vorlage, bound to the KOPF member of LLDRUCK.
    ''' </summary>
    Private Sub L_LLDESIGNER(ByVal ue_WOHER As String, ByVal _vorlage As String)
        Dim ll As combit.Reporting.ListLabel = Nothing
        Try
            Try
                ' Creation and licensing have their own handler so that a failure here is reported
                ' and the method returns before Design is reached. The outer Finally still runs
                ' and disposes ll if it was created.
                ll = New combit.Reporting.ListLabel
                ll.LicensingInfo = GLDLLVar.LL_LicensingInfo
            Catch ex As Exception
                Dim st As New System.Diagnostics.StackTrace(),
                ssst As System.Exception = ex,
                booMsg As Boolean = False,
                zMeld As New Fehlermeldung(st, ssst, booMsg, "")
                Exit Sub
            End Try
            ll.CompressStorage = True
            ll.DataSource = LLDRUCK
            ll.DataMember = "KOPF"

            ' With AsVariables, the fields of the KOPF rows are offered as variables in the
            ' designer rather than as a table.
            ll.AutoMasterMode = combit.Reporting.LlAutoMasterMode.AsVariables
            ll.AutoDialogTitle = "Vorlagen-Name: TL030..."
            ll.AutoProjectType = combit.Reporting.LlProject.List
            ll.AutoProjectFile = _vorlage
            ' The designer opens _vorlage directly instead of first showing a file-selection
            ' dialog.
            ll.AutoShowSelectFile = False

            ll.Design()
        Catch ex As Exception
            ' Uses the ASK message convention: T0 to T5 are text lines, B0 to B5 are buttons and
            ' BI is the icon code. Every slot is written so that nothing left over in ASKText from
            ' an earlier message remains; DollarStatus is reset before ASK is called.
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
        Finally
            ' Disposes the ListLabel whether Design returned normally or threw.
            If ll IsNot Nothing Then ll.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds one dtAnzeige row per TL030*.LST file found directly in DRUCKVORLAGEN. KEY_ is the
    ''' file name without extension, PFAD the full path, VERZ the folder and KOMM the text displayed
    ''' in DD_DV.
    ''' </summary>
    Private Sub L_HOLE_DV()

        Dim strVorausKommentar As String = ""
        dtAnzeige = New DataTable
        dtAnzeige.Columns.Add("KEY_", GetType(String))
        dtAnzeige.Columns.Add("TEXT", GetType(String))
        dtAnzeige.Columns.Add("PFAD", GetType(String))
        dtAnzeige.Columns.Add("VERZ", GetType(String))
        dtAnzeige.Columns.Add("KOMM", GetType(String))

        Dim Dateiname As String = ""
        Dim strKomment As String = ""
        Dim strKommTmp As String = ""

        Dim intZaehler As Integer = 0

        Dim komm As New LLKommentar

        If My.Computer.FileSystem.DirectoryExists(BAR_Global.DRUCKVORLAGEN) = True Then
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(DRUCKVORLAGEN,
      FileIO.SearchOption.SearchTopLevelOnly, "TL030*.LST")
                Dateiname = foundFile

                drAnzeige = dtAnzeige.NewRow()
                drAnzeige.Item("KEY_") = iBSStr(System.IO.Path.GetFileNameWithoutExtension(Dateiname)).Trim
                drAnzeige.Item("TEXT") = "Drucken der Stammteilleistungen"
                drAnzeige.Item("PFAD") = iBSStr(Dateiname).Trim
                drAnzeige.Item("VERZ") = System.IO.Path.GetDirectoryName(Dateiname)
                ' While strKomment is blank, KOMM equals KEY_. For example, a file TL030A.LST
                ' gives "TL030A" for both columns; otherwise KOMM would read "TL030A-->" followed
                ' by the comment.
                If iBSStr(strKomment).Trim = "" Then
                    drAnzeige.Item("KOMM") = iBSStr(System.IO.Path.GetFileNameWithoutExtension(Dateiname)).Trim
                Else
                    drAnzeige.Item("KOMM") = iBSStr(System.IO.Path.GetFileNameWithoutExtension(Dateiname)).Trim & "-->" & (iBSStr(strKomment).Trim)
                End If
                dtAnzeige.Rows.Add(drAnzeige)
                intZaehler = intZaehler + 1
                ' Keeps the KOMM of the first file found as the default selection. It is later
                ' assigned to the dropdown's Value, which matches a KEY_ only because KOMM equals
                ' KEY_ while strKomment is blank.
                If strVorausKommentar = "" Then
                    strVorausKommentar = CStr(drAnzeige.Item("KOMM"))
                End If

                ' Shows each file in the status bar and repaints so that progress is visible
                ' during the scan.
                iBS_SetStatusText("Lesen der Druckvorlagen...(" & iBSStr(Dateiname).Trim & ")")
                Me.Refresh()
            Next
        End If

        ' When no file was found, the user is told which template name is expected; the dropdown
        ' stays unbound and focus is not moved.
        If intZaehler = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Für dieses Programm existiert 'noch' keine Druckvorlage!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Benötigte Druckvorlage: 'TL030.LST'")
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
        Else

            DD_DV.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
            DD_DV.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

            ' The grid keeps KEY_ as the value and shows KOMM. A default is filled in only if
            ' nothing is selected yet.
            DD_DV.DataSource = dtAnzeige
            DD_DV.ValueMember = "KEY_"
            DD_DV.DisplayMember = "KOMM"

            If DD_DV.Value = "" Then
                DD_DV.Value = strVorausKommentar
            End If
            STL_VON.Focus()
        End If

    End Sub

    ''' <summary>
    ''' While StartMerker is True the handler does nothing. Otherwise every value change toggles the
    ''' dropdown, so picking an entry closes the open list.
    ''' </summary>
    Private Sub DD_DV_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DD_DV.ValueChanged
        If StartMerker = True Then
            Exit Sub
        End If
        DD_DV.ToggleDropdown()

    End Sub
    ''' <summary>
    ''' Hides the column headers and every column except KOMM, which gets a width of 500 and the
    ''' display colours.
    ''' </summary>
    Private Sub DD_DV_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_DV.InitializeLayout

        Try
            Dim newBand As UltraGridBand = e.Layout.Bands(0)
            Dim col As UltraGridColumn

            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue
            newBand.ColHeadersVisible = False

            For Each col In newBand.Columns

                col.Header.Appearance.TextVAlign = VAlign.Middle
                col.Header.Appearance.BackColor = HeaderFarbe
                col.CellAppearance.TextVAlign = VAlign.Middle
                Select Case col.Key.ToLower
                    Case "komm"
                        col.Header.Caption = "Kommentar"
                        col.Width = 500
                        col.CellAppearance.TextHAlign = HAlign.Left
                        col.CellAppearance.ForeColor = BAR_Global.FARBE_ANZ_V
                        col.CellAppearance.BackColor = BAR_Global.FARBE_ANZ_H
                    Case Else
                        col.Hidden = True
                End Select
            Next

            ' PP goes from -1 to 0, so KOMM is placed at the first visible position.
            Dim PP As Integer = -1
            PP = PP + 1
            e.Layout.Bands(0).Columns("KOMM").Header.VisiblePosition = PP

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(),
            ssst As System.Exception = ex,
            booMsg As Boolean = False,
            zMeld As New Fehlermeldung(st, ssst, booMsg, "")
        End Try
    End Sub

    ''' <summary>
    ''' Enters search mode: H_COPY is shown and focused, CB_SUCH is shown checked and locked, and F7
    ''' becomes "Abbruch". L_SUCH reverses this by unchecking CB_SUCH and clicking F7.
    ''' </summary>
    Private Sub tsm_S_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_S.Click
        H_COPY.Visible = True
        CB_SUCH.Visible = True
        CB_SUCH.Checked = True
        CB_SUCH.Enabled = False
        H_COPY.Focus()
        F7.Text = "F7: Abbruch"

    End Sub

    ''' <summary>
    ''' Looks up every KASEKT row for company TL_FIRMA, the catalog in DD_KAT and the stem number in
    ''' H_COPY, and lists their NUMMER values in Notepad.
    ''' </summary>
    Sub L_SUCH()

        Dim cmdRead As New OdbcCommand
        cmdRead.Parameters.Clear()
        Try
            cmdRead.Connection = cnnPGMKAIBS
            cmdRead.CommandText = "SELECT * FROM KASEKT " +
                "WHERE FIRMA = ? " +
                "AND KATALOG = ? " +
                "AND STAMM = ?"

            ' ODBC binds "?" placeholders by position, so these three Add calls must stay in the
            ' order FIRMA, KATALOG, STAMM.
            cmdRead.Parameters.Add("FIRMA", OdbcType.Int).Value = TL_FIRMA

            cmdRead.Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
            cmdRead.Parameters.Add("STAMM", OdbcType.Char).Value = H_COPY.Value

            cmdRead.CommandType = System.Data.CommandType.Text

            daKASEKT.SelectCommand = cmdRead
            ' A new table for each search keeps results from an earlier search out of this one.
            dtKASEKT = New DataTable
            dtKASEKT.Clear()
            daKASEKT.Fill(dtKASEKT)
            ' When there is no hit the method returns after the message with search mode still
            ' active, and focus goes back to H_COPY for another try.
            If dtKASEKT.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keinen EKT mit der Stammnummer '" & H_COPY.Value & "' gefunden!")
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

                PutItemID(ASKText, "BI", "!")

                DollarStatus = 0
                ASK()
                H_COPY.Focus()
                Exit Sub
            End If
        Catch ex As Exception
            ' A failed query is reported and ends the search without writing the file or leaving
            ' search mode.
            Dim st As New System.Diagnostics.StackTrace(),
            ssst As System.Exception = ex,
            booMsg As Boolean = False,
            zMeld As New Fehlermeldung(st, ssst, booMsg, "")
            Exit Sub
        Finally
        End Try
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", GetType(String))

        Try
            Dim i As Integer

            For i = 0 To dtKASEKT.Rows.Count - 1
                drPROTO = dtPROTO.NewRow
                ' Numbers the hits from 1. For example, stem "100" and NUMMER "200" in the first
                ' row give "1. 100-->200".
                drPROTO.Item("TEXT") = (i + 1).ToString("##0") & ". " & H_COPY.Value & "-->" & iBSStr(dtKASEKT.Rows.Item(i).Item("NUMMER")).Trim
                dtPROTO.Rows.Add(drPROTO)
            Next
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(),
            ssst As System.Exception = ex,
            booMsg As Boolean = False,
            zMeld As New Fehlermeldung(st, ssst, booMsg, "")
            Exit Sub
        Finally

        End Try

        ' Each user has one file in TMPDIR named 030_ followed by the user name. CreateText
        ' overwrites it on every search.
        Dim tFile As String = TMPDIR & "\030_" & AppVar.BENUTZER & ".txt"
        Dim tWriter As System.IO.StreamWriter = System.IO.File.CreateText(tFile)

        tWriter.Write("Druckprotokoll: " & Now & " von: " & AppVar.BENUTZERNAME & vbNewLine)

        For Each drOPOS As DataRow In dtPROTO.Rows
            tWriter.Write(drOPOS.Item("TEXT") & vbNewLine)
        Next
        ' The writer is closed before Notepad starts so that the whole content has been flushed to
        ' the file.
        tWriter.Close()
        Process.Start("notepad.exe", tFile)

        ' Unchecking CB_SUCH and clicking F7 ends search mode the same way the abort key would,
        ' and focus then returns to H_NUMMER.
        CB_SUCH.Checked = False

        F7.PerformClick()
        H_NUMMER.Focus()

    End Sub

End Class
