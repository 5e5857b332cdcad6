' Loads a semicolon-separated route log into the RMANZ grid and shows kilometre and hour totals in
' its headers. The RUN menu handler chooses one file matching Route-All* in a fixed folder and
' deletes the other candidates whose content differs from it. It then parses each line into a
' date, a duration, a distance and a sortable date, and binds the rows in reverse file order. The
' form-level fields Km_Summe, Sek_Summe and HITS are filled by that handler and read by the
' InitializeLayout handler, so they must be set before the grid is bound. A second menu item hands
' off to L_FTP_Bilder.
Imports GL
Imports GL.Utilities
Imports GL.ODBC_Funktionen
Imports GL.Textdatei_Funktionen
Imports GL.iBSTranslate

Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid

Imports Infragistics.Win
Imports System.IO

Imports Infragistics.Win.UltraWinProgressBar
Imports GL.Variable
Imports System.Data.OleDb


Partial Public Class FTP999
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub tsm_RUN_Click(sender As Object, e As EventArgs) Handles tsm_RUN.Click
        Dim TR1, T1, T2, T3, T5 As String
        T1 = ""
        T2 = ""
        T3 = ""
        T5 = ""
        Dim RIDX, RIDY As Integer
        RIDY = 0
        RIDX = 0
        Dim tDB As New DataTable
        Dim SRow As DataRow

        SRow = tDB.NewRow

        ' All four columns are text, so the grid sorts DATUM and KM___ as strings. DATUS keeps the
        ' raw year-first text from the log, so a text sort on it still follows the calendar.
        tDB = New DataTable("RUN")   'klappt
        tDB.Columns.Add("DATUM", GetType(String))
        tDB.Columns.Add("ZEIT_", GetType(String))
        tDB.Columns.Add("KM___", GetType(String))
        tDB.Columns.Add("DATUS", GetType(String))

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


        Dim Ordner As String = "C:\users\nutzer\onedrive"

        ' These totals are form-level and feed the grid captions, so they are reset on every run;
        ' otherwise they would add up across clicks.
        Km_Summe = 0
        Sek_Summe = 0


        Dim DTN As String = "Route-All*"

        Dim RT As String = ""
        Dim RLI As Integer = 0
        Dim FAR() As String
        Dim TXT As String
        Dim SPA() As String

        ' Only files starting with Route-All are taken. FAR(0) is read before any Try, so the run
        ' ends here when no such file exists.
        FAR = Directory.GetFiles(Ordner, DTN)
        If FAR.Length = 0 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If

        RLI = 0
        RT = iBSStr(FAR(0)).Trim
        TXT = Nothing
        ' With several candidates, RT becomes the file whose text splits into the most pieces on
        ' the letter N. Only a strictly larger count replaces RT, so ties keep the earlier file in
        ' GetFiles order.
        If FAR.Length > 1 Then

            For I As Integer = 0 To FAR.Length - 1
                TXT = File.ReadAllText(FAR(I))
                SPA = TXT.Split("N")
                If RLI = 0 Then
                    RLI = SPA.Length
                    RT = iBSStr(FAR(I)).Trim
                Else
                    If SPA.Length > RLI Then
                        RLI = SPA.Length
                        RT = iBSStr(FAR(I)).Trim
                    End If
                End If
                TXT = Nothing
                SPA = Nothing
            Next

            ' Every file whose piece count differs from the maximum is deleted after a one-second
            ' pause, so the status text can be read. Files tied with the maximum survive, but only
            ' RT is read below.
            For I As Integer = 0 To FAR.Length - 1
                TXT = File.ReadAllText(FAR(I))
                SPA = TXT.Split("N")
                If RLI = SPA.Length Then
                Else
                    iBS_SetStatusText("Löschen der (alten)(" & (I + 1).ToString("###0") & " | " & RLI & ") Datei: " & FAR(I))
                    Me.Refresh()
                    System.Threading.Thread.Sleep(1000)

                    File.Delete(FAR(I))
                End If
                TXT = Nothing
                SPA = Nothing
            Next
        End If

        ' Reads the chosen file once only to size the progress display. The number of pieces
        ' around the marker Keine;"";0 is divided by 100 and passed to L_PB_ANZ with EIN, while
        ' the parse below advances UPB once per 100 rows. Failures here are ignored and parsing
        ' still runs.
        Try
            Using File1 As TextReader = New StreamReader(RT)
                Dim C1 = ""
                C1 = """"
                TR1 = File1.ReadToEnd
                Dim Arr() As String = TR1.Split(New String() {"Keine;" & C1 & C1 & ";0"}, StringSplitOptions.None)

                L_PB_ANZ("EIN", (Arr.Length / 100))

            End Using
        Catch ex3 As Exception

        End Try

        Try
            Using File1 As TextReader = New StreamReader(RT)

                ' T1 starts as an empty string so the loop is entered. At end of file ReadLine
                ' yields Nothing, Split then throws into the inner Catch, and the loop condition
                ' ends the read.
                While Not T1 Is Nothing

                    T1 = File1.ReadLine

                    Try

                        ' Field 2 holds a timestamp whose first space-separated token carries the
                        ' date, field 3 an h:m:s duration and field 7 the distance. A line lacking
                        ' these fields throws and is skipped.
                        Dim Arr() As String = T1.Split(";")

                        Dim Z3 As String = Arr(2)

                        Dim Z2() As String = Z3.Split(" ")

                        Dim Sek As Decimal = 0

                        ' The length test guards Substring(9, 2). After one leading character,
                        ' positions 1-4, 6-7 and 9-10 are read as year, month and day, so a token
                        ' such as a quote followed by year-month-day with dashes becomes
                        ' day.month.year.
                        If Z2(0).Length > 10 Then
                            T2 = Z2(0).Substring(9, 2) & "." & Z2(0).Substring(6, 2) & "." & Z2(0).Substring(1, 4)
                            T3 = Arr(3)
                            Dim TA As String() = T3.Split(":")

                            If TA.Length = 3 Then
                                If iBSDec(TA(0)) > 0 Then
                                    TR1 = "xx"
                                End If
                                ' Example: 1:02:03 gives 3600 + 120 + 3 = 3723 seconds. A duration
                                ' without exactly three parts adds nothing to Sek_Summe, but its
                                ' row and kilometres are still recorded.
                                Sek = iBSDec(TA(0)) * 3600 + iBSDec(TA(1)) * 60 + iBSDec(TA(2))

                                Sek_Summe = Sek_Summe + iBSDec(Sek)
                            End If

                            T5 = Arr(7)
                            Km_Summe = Km_Summe + iBSDec(T5)

                            If T2 <> "" Then
                                RIDY = RIDY + 1
                                RIDX = RIDY Mod 100

                                ' Every 100th stored row, such as rows 100 and 200, advances the
                                ' progress bar, shows that row in the status bar and pauses 200
                                ' ms.
                                If RIDX = 0 And RIDY > 0 Then
                                    UPB.PerformStep()
                                    iBS_SetStatusText(RIDY & ": " & T2 & " · " & T3 & " · " & T5)
                                    Me.Refresh()
                                    System.Threading.Thread.Sleep(200)
                                End If

                                SRow = tDB.NewRow
                                SRow("DATUM") = T2
                                SRow("ZEIT_") = T3
                                ' KM___ is stored as text with at least two integer digits and two
                                ' decimals, so 5.5 becomes 05.50. DATUS takes the ten characters
                                ' after the leading one.
                                SRow("KM___") = iBSDec(T5).ToString("00.00")
                                SRow("DATUS") = Z2(0).Substring(1, 10)

                                tDB.Rows.Add(SRow)

                            End If
                        End If
                    Catch ex2 As Exception
                        ' A failure drops only the current line. Totals already added for that
                        ' line before the failure remain.
                        T2 = ""
                    End Try


                End While

            End Using

            ' The progress display is switched off with AUS only when the read loop completes. An
            ' exception from opening the file jumps to the outer Catch instead.
            L_PB_ANZ("AUS", 0)

            Try

                Dim tDB_N As New DataTable
                Dim SROWN As DataRow

                SROWN = tDB_N.NewRow

                tDB_N = New DataTable("SORT")   'klappt
                tDB_N.Columns.Add("DATUM", GetType(String))
                tDB_N.Columns.Add("ZEIT_", GetType(String))
                tDB_N.Columns.Add("KM___", GetType(String))
                tDB_N.Columns.Add("DATUS", GetType(String))

                ' Rows are copied from last to first, so the grid lists the file's final lines at
                ' the top. If the copy fails, tDB keeps the file order.
                For I1 As Integer = tDB.Rows.Count - 1 To 0 Step -1
                    SROWN = tDB_N.NewRow

                    SROWN("DATUM") = tDB.Rows(I1)("DATUM")
                    SROWN("ZEIT_") = tDB.Rows(I1)("ZEIT_")
                    SROWN("KM___") = tDB.Rows(I1)("KM___")
                    SROWN("DATUS") = tDB.Rows(I1)("DATUS")

                    tDB_N.Rows.Add(SROWN)

                Next
                tDB = tDB_N

            Catch ex3 As Exception

                Dim Stacktrace As New StackTrace ' Check für Erkennung von Sprüngen: Globaler Fehlerhandler
                Dim Fehlermeldung As New Fehlermeldung(Stacktrace, ex3, False, "")
            End Try

        Catch ex2 As Exception

            Dim Stacktrace As New StackTrace ' Check für Erkennung von Sprüngen: Globaler Fehlerhandler
            Dim Fehlermeldung As New Fehlermeldung(Stacktrace, ex2, False, "")
        End Try
        ' HITS and the totals are set before DataSource is assigned, so the layout handler's
        ' captions show this run's values. HITS counts only rows that reached the table.
        HITS = RIDY
        RMANZ.Visible = True
        RMANZ.Dock = DockStyle.Fill
        RMANZ.DataSource = tDB
        tsm_FUNKTIONEN.HideDropDown()

    End Sub
    Private Sub RMANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles RMANZ.InitializeLayout
        BAR_Subs.iBSuGrid_InitFarben(RMANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)

        Try
            ' Every column is put into the single group T1 at level 0, which lays them out on one
            ' row under a hidden group header.
            Dim U As UltraGridBand = e.Layout.Bands(0)
            U.LevelCount = 1

            U.Groups.Clear()

            U.GroupHeadersVisible = False
            U.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True

            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True


            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None

            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver

            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect

            e.Layout.Override.MaxSelectedRows = 1


            e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable


            RMANZ.DisplayLayout.SelectionOverlayBorderColor = Drawing.Color.DarkBlue
            RMANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            RMANZ.DisplayLayout.SelectionOverlayColor = System.Drawing.SystemColors.Highlight


            RMANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            RMANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            RMANZ.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
            ' A filter row defaulting to Contains is used only when SuchzeileInGrid is set;
            ' otherwise the grid's default filter UI applies.
            If iBSVariable.GLDLLVar.SuchzeileInGrid = True Then
                RMANZ.DisplayLayout.Override.FilterUIType = FilterUIType.FilterRow
                RMANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Contains
            Else
                RMANZ.DisplayLayout.Override.FilterUIType = FilterUIType.Default
                RMANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Default
            End If
            For Each CO In U.Columns
                CO.CellActivation = Activation.NoEdit
                CO.Group = U.Groups("T1")

                ' The captions carry the totals. Zeit shows Sek_Summe in whole hours, so 36000 s
                ' shows 10 h. Km shows Km_Summe rounded to whole kilometres, with the current
                ' culture's group separator. Columns not named here are hidden and kept out of the
                ' column chooser.
                Select Case CO.Key.ToLower
                    Case "datum"
                        CO.Header.Caption = "Datum [" & HITS & "]"
                        CO.Width = 30
                        CO.Header.Appearance.TextHAlign = HAlign.Center
                        CO.Header.Appearance.BackColor = HeaderFarbe
                        CO.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                        CO.CellAppearance.TextHAlign = HAlign.Left
                        CO.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        CO.Level = 0

                    Case "zeit_"
                        CO.Header.Caption = "Zeit [" & iBSDec(Sek_Summe / 3600).ToString("#####0") & " h]"
                        CO.Width = 20
                        CO.Header.Appearance.TextHAlign = HAlign.Left
                        CO.CellAppearance.TextHAlign = HAlign.Left

                        CO.Header.Appearance.BackColor = HeaderFarbe
                        CO.Level = 0

                    Case "km___"
                        CO.Header.Caption = "Km [" & Km_Summe.ToString("###,##0") & "]"
                        CO.Width = 20
                        CO.Header.Appearance.TextHAlign = HAlign.Left
                        CO.CellAppearance.TextHAlign = HAlign.Left

                        CO.Header.Appearance.BackColor = HeaderFarbe
                        CO.Level = 0

                    Case "datus"
                        CO.Header.Caption = "Sort"
                        CO.Width = 30
                        CO.Header.Appearance.TextHAlign = HAlign.Center
                        CO.Header.Appearance.BackColor = HeaderFarbe
                        CO.Header.Appearance.FontData.Bold = DefaultableBoolean.True

                        CO.CellAppearance.TextHAlign = HAlign.Left
                        CO.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        CO.Level = 0


                    Case Else
                        CO.Hidden = True
                        CO.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True

                End Select

            Next

            ' Only the first three columns get explicit positions 0 to 2. DATUS is left where the
            ' grid places it after them.
            Dim Index As Integer = 0
            e.Layout.Bands(0).Columns("DATUM").Header.VisiblePosition = Index
            Index = Index + 1
            e.Layout.Bands(0).Columns("ZEIT_").Header.VisiblePosition = Index
            Index = Index + 1
            e.Layout.Bands(0).Columns("KM___").Header.VisiblePosition = Index
            Index = Index + 1

        Catch ex As Exception
            Dim Stacktrace As New StackTrace ' Check für Erkennung von Sprüngen: Globaler Fehlerhandler
            Dim Fehlermeldung As New Fehlermeldung(Stacktrace, ex, False, "")
            ' Leaving here skips the active-row colours, the saved-layout loading, the status
            ' reset and the translation below.
            Exit Sub
        End Try


        If ZEBRA_EIN Then
            Try
                Dim U As UltraGridBand
                For Each U In RMANZ.DisplayLayout.Bands
                    With U.Override
                        .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                        .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                    End With
                Next

            Catch ex As Exception
                Dim Stacktrace As New StackTrace ' Check für Erkennung von Sprüngen: Globaler Fehlerhandler
                Dim Fehlermeldung As New Fehlermeldung(Stacktrace, ex, False, "")

                Exit Sub
            End Try
        End If

        ' A saved layout is loaded only when layout management is enabled on the grid, and only
        ' after all settings above have been applied.
        If RMANZ.iBSLayoutVerwalten = True Then
            RMANZ.iBSLayoutLaden()
        End If

        iBS_SetStatusText("")

        Me.Refresh()

        RMANZ.Show()
        iBSTranslateGrid(RMANZ)

    End Sub
    Private Sub tsm_FTP_Bilder_Click(sender As Object, e As EventArgs) Handles tsm_FTP_Bilder.Click
        ' The picture action keeps no state on this form and only calls L_FTP_Bilder.
        L_FTP_Bilder()
    End Sub


End Class
