' Builds a dropdown of the KAL374*.LST print templates in the DRUCKVORLAGEN folder and passes the
' selected template to LLKommentar.LeseKommentar together with DRUVOR_KOM.Text. It also swaps a
' progress bar for F5, loads KABPOA rows for a part, and builds a building-file path from the
' project's KABPRZ header. L_HOLE_DV fills dtAnzeige, binds it to DD_DV and preselects the first
' entry. DD_DV_ValueChanged reads again on each later selection, and DD_DRV_InitializeLayout
' leaves only the KOMM column visible. Query results go to the shared fields dtKABPOA, dtKABPRZ
' and BAUAKTE_PROJEKT.
Imports GL.modErrorHandler
Imports GL.GLModule
Imports GL.UFModule
Imports GL.iBSVariable
Imports GL
Imports System.IO
Imports combit
Imports GL.WordWriter
Imports Infragistics.Win


Partial Public Class KAL374
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Adds one row per file matching KAL374*.LST in the top level of DRUCKVORLAGEN, without
    ''' subfolders, with the file name as KEY_ and display text. If no template exists, it shows a
    ''' message and closes the form.
    ''' </summary>
    Private Sub L_HOLE_DV()
        Dim A As String = ""
        dtAnzeige = New DataTable()
        dtAnzeige.Columns.Add("KEY_", GetType(String))
        dtAnzeige.Columns.Add("TEXT", GetType(String))
        dtAnzeige.Columns.Add("PFAD", GetType(String))
        dtAnzeige.Columns.Add("VERZ", GetType(String))
        dtAnzeige.Columns.Add("KOMM", GetType(String))

        Dim PFAD As String = ""
        Dim VERZ As String = ""
        Dim KOMM As String = ""
        Dim X As Integer = 0

        Dim LLK As New GL.LLKommentar

        If My.Computer.FileSystem.DirectoryExists(DRUCKVORLAGEN) Then
            For Each PFAD In My.Computer.FileSystem.GetFiles(DRUCKVORLAGEN, FileIO.SearchOption.SearchTopLevelOnly, "KAL374*.LST")

                drAnzeige = dtAnzeige.NewRow
                drAnzeige("KEY_") = iBSStr(Path.GetFileNameWithoutExtension(PFAD)).Trim
                drAnzeige("TEXT") = "Drucken von LV Positionen"
                drAnzeige("PFAD") = iBSStr(PFAD).Trim
                drAnzeige("VERZ") = Path.GetDirectoryName(PFAD)
                ' The display text is the bare file name, or name-->comment when KOMM is set. The
                ' split on "-->" below and in DD_DV_ValueChanged recovers the file name from this
                ' text.
                If iBSStr(KOMM).Trim = "" Then
                    drAnzeige("KOMM") = iBSStr(Path.GetFileNameWithoutExtension(PFAD)).Trim
                Else
                    drAnzeige("KOMM") = iBSStr(Path.GetFileNameWithoutExtension(PFAD)).Trim & "-->" & iBSStr(KOMM).Trim
                End If
                dtAnzeige.Rows.Add(drAnzeige)
                X += 1
                ' A keeps the first row's display text so that entry can be preselected after
                ' binding.
                If A = "" Then A = drAnzeige("KOMM")
            Next
        End If

        ' X stays 0 when the folder is missing or holds no matching file.
        If X = 0 Then
            ASKText = ""
            ' ASKText is filled item by item: T0 carries the message, B0 is the only labelled
            ' button, and all other text and button items are left empty.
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

            ' Without a template the form cannot continue, so it closes right after the message.
            Me.Close()
        Else

            DD_DV.Appearance.ForeColor = FARBE_ANZ_V
            DD_DV.Appearance.BackColor = FARBE_ANZ_H

            DD_DV.DataSource = dtAnzeige

            DD_DV.ValueMember = "KEY_"
            DD_DV.DisplayMember = "KOMM"
            DD_DV.Value = A

            Try
                ' For the value "KAL374A-->Text", TT(0) is "KAL374A", and the path becomes
                ' DRUCKVORLAGEN\KAL374A.LST. Any exception here is swallowed, so the form still
                ' opens.
                Dim TT() As String = DD_DV.Value.ToString().Split(New String() {"-->"}, StringSplitOptions.None)
                LLK.LeseKommentar(DRUCKVORLAGEN & "\" & TT(0) & ".LST",
                                         GLDLLVar.LL_LicensingInfo, Me.DRUVOR_KOM.Text, "")

            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub DD_DV_ValueChanged(sender As Object, e As EventArgs) Handles DD_DV.ValueChanged
        ' While StartMerker is True the handler does nothing.
        If StartMerker Then Exit Sub
        ' The box is cleared first, so a failed read leaves it empty instead of showing the
        ' previous template's text.
        DRUVOR_KOM.Text = ""
        Dim LLK As New GL.LLKommentar
        Try
            Dim TT() As String = DD_DV.Value.ToString().Split(New String() {"-->"}, StringSplitOptions.None)
            LLK.LeseKommentar(DRUCKVORLAGEN & "\" & TT(0) & ".LST",
                                     GLDLLVar.LL_LicensingInfo, Me.DRUVOR_KOM.Text, "")

        Catch ex As Exception

        End Try
        DD_DV.ToggleDropdown()

    End Sub
    ''' <summary>
    ''' Sets the hot-track colours and hides the column headers. Every column except KOMM is hidden,
    ''' and KOMM is shown 500 wide.
    ''' </summary>
    Private Sub DD_DRV_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_DV.InitializeLayout
        Try
            Dim band As UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_DV.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            band.ColHeadersVisible = False

            For Each spalte As UltraWinGrid.UltraGridColumn In band.Columns
                CType(spalte.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                CType(spalte.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Appearance.BackColor = HeaderFarbe
                spalte.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                Select Case spalte.Key.ToLower
                    Case "komm"
                        CType(spalte.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Caption = "Kommentar"
                        spalte.Width = 500
                        spalte.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        spalte.CellAppearance.ForeColor = FARBE_ANZ_V
                        spalte.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        spalte.Hidden = True
                End Select
            Next
            ' ANZ starts at -1 and is raised once, so KOMM gets visible position 0.
            Dim ANZ As Int32 = -1

            ANZ += 1
            e.Layout.Bands(0).Columns("KOMM").Header.VisiblePosition = ANZ

        Catch ex As Exception
            ' Layout errors are reported through Fehlermeldung with the current stack trace
            ' instead of being passed on.
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
        End Try
    End Sub

    ''' <summary>
    ''' ART "AUS" hides the bar and shows F5 again. Any other value resets the bar to 0 and puts it
    ''' in F5's place at F5's width, with maximum V_MAX and step 1.
    ''' </summary>
    Private Sub L_PB_ANZ(ART As String, V_MAX As Int32)
        If ART = "AUS" Then
            UPB.Hide()
            F5.Show()
        Else
            UPB.Value = 0
            UPB.Width = F5.Width
            F5.Hide()
            UPB.Show()

            UPB.Maximum = V_MAX

            ' With UPB_WiN the themed fill is kept; otherwise the theme alpha is made transparent
            ' so the configured colours show.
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

    ''' <summary>
    ''' Replaces dtKABPOA with the rows of the current firm and project whose NUMMER equals _part as
    ''' an integer or whose KURZ equals _part as text. For example, "12" matches NUMMER 12 or KURZ
    ''' "12".
    ''' </summary>
    Private Sub L_LESE_PA(_part As String)
        Dim cmdKABPOA As New Odbc.OdbcCommand

        Try
            'Laden der Tabelle KABPOA
            cmdKABPOA.Connection = cnnPGMKAIBS
            cmdKABPOA.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER = ? OR KURZ = ?)"
            ' ODBC binds ? placeholders by position, so the parameters must be added in this
            ' order.
            cmdKABPOA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABPOA.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdKABPOA.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSInt(_part)
            cmdKABPOA.Parameters.Add("KURZ", Odbc.OdbcType.Char).Value = _part
            cmdKABPOA.CommandType = CommandType.Text
            daKABPOA.SelectCommand = cmdKABPOA
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)

            If dtKABPOA.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
        Finally
            ' Disposing in Finally releases the command on success, on error and on the early
            ' exit.
            If cmdKABPOA IsNot Nothing Then cmdKABPOA.Dispose()

        End Try
    End Sub

    ''' <summary>
    ''' Runs only when BAUAKTE is set. BAUAKTE_PROJEKT is cleared first and stays empty when there
    ''' is no header row, the number is shorter than 4 characters, or the query fails.
    ''' </summary>
    Private Sub L_HOLE_BA()
        If BAUAKTE = "" Then Exit Sub

        BAUAKTE_PROJEKT = ""

        Dim BAUAKTE_NR As String = ""
        Dim cmdKABPRZ As New Odbc.OdbcCommand
        cmdKABPRZ.Parameters.Clear()
        Try

            'Lesen der Baupraxisköpfe
            cmdKABPRZ.Connection = cnnPGMKAIBS
            cmdKABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmdKABPRZ.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABPRZ.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdKABPRZ.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmdKABPRZ
            dtKABPRZ = New DataTable

            daKABPRZ.Fill(dtKABPRZ)
            If dtKABPRZ.Rows.Count = 0 Then Exit Sub

            ' Only the first header row is read, and the BAUAKTE item is taken from its DATEN
            ' field.
            BAUAKTE_NR = iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE"))
            If BAUAKTE_NR.Length < 4 Then Exit Sub

            If iBSStr(BAUAKTE_PR).Trim = "" Then
                ' With BAUAKTE "D:\Akten", number "1234" and BAUAKTE_PR "P1", the result is
                ' D:\Akten\1234\P1. With BAUAKTE_PR blank, it is D:\Akten\1234.
                BAUAKTE_PROJEKT = BAUAKTE & "\" & BAUAKTE_NR
            Else
                BAUAKTE_PROJEKT = BAUAKTE & "\" & BAUAKTE_NR & "\" & BAUAKTE_PR
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim f As New Fehlermeldung(st, ex)
        Finally
            If cmdKABPRZ IsNot Nothing Then cmdKABPRZ.Dispose()
        End Try
    End Sub

End Class
