' Backs a form that lets the user pick a catalogue and browse its item lines in a grid. L_HOLE_KT
' reads the catalogues of type L into the DD_KAT dropdown and the tscb_KAT toolbar combo. Choosing
' a catalogue in either control runs L_HOLE_LO, which copies that catalogue's KASLON rows into
' dtLON and binds them to LOANZ. Selecting a row in LOANZ puts its number into H_NUMMER and calls
' L_ANZ. The shared StartMerker flag keeps the grid and combo event handlers from acting while a
' reload is in progress. The DB2UNE, UNE2DB and UCBO2DB helpers move values between DataRow fields
' and editor or combo controls.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Friend Class KASLO024
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Loads a numeric field into the editor. An empty field and a stored zero both give 0.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Unlike DB2UNEDouble, an empty field or a zero leaves the editor holding Nothing rather than
    ''' 0, so the control shows no value.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Long version of DB2UNEInteger: an empty field or a zero gives Nothing.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Writes the combo's value as an Integer. When the combo has no value, ue_DBNull picks between
    ''' DBNull and the fallback ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If Not ue_UCBO.Value Is Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' Treats a null editor value, an empty text and a zero alike. In each case the field gets
    ''' DBNull if ue_DBNull is True, otherwise ue_Wert. For example, 0 with ue_DBNull False and
    ''' ue_Wert 5 stores 5.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        If Not ue_UNE.Value Is Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                If CDbl(ue_UNE.Value) <> 0 Then
                    ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
                Else
                    If ue_DBNull = True Then
                        ue_dr(ue_FeldName) = DBNull.Value
                    Else
                        ue_dr(ue_FeldName) = ue_Wert
                    End If
                End If
            Else
                If ue_DBNull = True Then
                    ue_dr(ue_FeldName) = DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same null, empty and zero handling as UNE2DBDouble. The zero test uses CDbl but the stored
    ''' value uses CInt, which rounds to even: 2.5 passes the test and is stored as 2.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If Not ue_UNE.Value Is Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                If CDbl(ue_UNE.Value) <> 0 Then
                    ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
                Else
                    If ue_DBNull = True Then
                        ue_dr(ue_FeldName) = DBNull.Value
                    Else
                        ue_dr(ue_FeldName) = ue_Wert
                    End If
                End If
            Else
                If ue_DBNull = True Then
                    ue_dr(ue_FeldName) = DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' Here the zero test itself uses CLng. A value of 0.4 converts to 0 and is therefore written
    ''' as DBNull or ue_Wert.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        If Not ue_UNE.Value Is Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                If CLng(ue_UNE.Value) <> 0 Then
                    ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
                Else
                    If ue_DBNull = True Then
                        ue_dr(ue_FeldName) = DBNull.Value
                    Else
                        ue_dr(ue_FeldName) = ue_Wert
                    End If
                End If
            Else
                If ue_DBNull = True Then
                    ue_dr(ue_FeldName) = DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    Private Sub KASLO024_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' L_START runs before the form's controls are translated.
        L_START()
        GL.iBSTranslate.iBSTranslateControl(Me)
    End Sub

    ''' <summary>
    ''' Fills both catalogue selectors from KASKAT rows of company KT_FIRMA with TYP L, in NUMMER
    ''' order. If no catalogue exists, the form ends.
    ''' </summary>
    Private Sub L_HOLE_KT()
        Me.iBS_SetStatusText("Einlesen Kataloge aktiv...")
        Dim ue_Katalog As String = ""
        Dim dt_Combo As New DataTable

        Dim Kommando As New OdbcCommand
        Kommando.Parameters.Clear()

        Try
            Kommando.Connection = cnnPGMKAIBS
            Kommando.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND TYP = ? ORDER BY NUMMER ASC"
            Kommando.Parameters.Add("FIRMA", OdbcType.Int).Value = KT_FIRMA
            Kommando.Parameters.Add("TYP", OdbcType.Char).Value = "L"
            Kommando.CommandType = CommandType.Text

            daKASKAT.SelectCommand = Kommando

            dtKASKAT = New DataTable()
            daKASKAT.Fill(dtKASKAT)

            If dtKASKAT.Rows.Count = 0 Then
                ' Builds the ASK dialog text: only T0 carries a message and B0 is the single
                ' button. Then L_ENDE closes the form and the method returns before any control is
                ' bound.
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Kataloge vorhanden!")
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
                L_ENDE()
                Exit Sub
            End If

            dt_Combo.Columns.Add("KEY", GetType(System.String))
            dt_Combo.Columns.Add("BEZ", GetType(System.String))

            For Each dr As DataRow In dtKASKAT.Rows
                ' The same row feeds two controls. dt_Combo holds KEY/BEZ pairs for DD_KAT, and
                ' the toolbar combo gets display text of the form NUMMER-BEZ, for example
                ' "12-Wages".
                dt_Combo.Rows.Add(iBSStr(dr("NUMMER")).Trim, iBSStr(dr("BEZ")).Trim)
                tscb_KAT.Items.Add(iBSStr(dr("NUMMER")).Trim & "-" & iBSStr(dr("BEZ")).Trim)
                If ue_Katalog = "" Then ue_Katalog = dr("NUMMER").Trim
            Next dr
        Catch ex As Exception
            Dim neuerFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
        Finally
            If Not (Kommando Is Nothing) Then
                Kommando.Dispose()
            End If

        End Try

        ' Binding runs after the Try block, so it also runs when the read failed. In that case
        ' dt_Combo has no columns.
        DD_KAT.DataSource = dt_Combo
        DD_KAT.DisplayMember = "BEZ"
        DD_KAT.ValueMember = "KEY"

        ' Preselects the catalogue held in uk_lo by its KEY value.
        DD_KAT.Value = uk_lo

        ' Matches the text before the first "-" of each combo item against uk_lo. Item "12-Wages"
        ' yields "12". A number that itself contains "-" would not match.
        For x As Integer = 0 To dtKASKAT.Rows.Count - 1
            Dim split() As String = tscb_KAT.ComboBox.Items(x).split("-")
            If iBSStr(split(0)) = uk_lo Then
                tscb_KAT.Text = tscb_KAT.ComboBox.Items(x)
            End If
        Next

        tscb_KAT.ComboBox.Width = 300
        tscb_KAT.ComboBox.BackColor = Color.Beige
    End Sub

    ''' <summary>
    ''' Reacts to a catalogue chosen in the toolbar combo. Only the key part before the first "-" is
    ''' used. Blank text is ignored.
    ''' </summary>
    Private Sub tscb_KAT_TextChanged(sender As Object, e As System.EventArgs) Handles tscb_KAT.TextChanged

        If StartMerker Then Exit Sub

        Dim split() As String = tscb_KAT.Text.Split("-")

        If iBSStr(split(0)).Trim = "" Then
            Exit Sub
        End If

        ' Moves DD_KAT to the same catalogue and clears SUEIN before the grid is reloaded.
        DD_KAT.Value = iBSStr(split(0)).Trim
        SUEIN.Value = ""

        ' StartMerker stays True during the reload, so grid events raised by rebinding do not call
        ' L_ANZ.
        StartMerker = True
        L_HOLE_LO()
        ' L_HOLE_LO empties dtLON and the grid when the new catalogue has no items. In that case
        ' nothing else is updated here.
        If dtKASLON.Rows.Count = 0 Then
            StartMerker = False
            H_NUMMER.Focus()
            Exit Sub
        End If

        ' ma_1 was set by L_HOLE_LO to the first item number of the newly loaded catalogue.
        H_NUMMER.Value = ma_1

        L_ANZ()

        StartMerker = False
        Try
            ' Takes the first grid row's LNR again after StartMerker is released. If dtLON has no
            ' rows, the catch leaves H_NUMMER empty.
            H_NUMMER.Value = iBSStr(dtLON.Rows(0)("LNR")).Trim
        Catch exx As Exception
            H_NUMMER.Value = ""
        End Try

        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Same reload sequence as tscb_KAT_TextChanged, started from the dropdown. The toolbar combo
    ''' text is not changed here.
    ''' </summary>
    Private Sub DD_KAT_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DD_KAT.ValueChanged

        If StartMerker Then Exit Sub

        SUEIN.Value = ""
        StartMerker = True
        L_HOLE_LO()
        If dtKASLON.Rows.Count = 0 Then
            StartMerker = False
            H_NUMMER.Focus()
            Exit Sub
        End If

        H_NUMMER.Value = ma_1

        L_ANZ()

        StartMerker = False
        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Shows only the BEZ column, without headers, at width 333. Every other column, including KEY,
    ''' is hidden.
    ''' </summary>
    Private Sub DD_KAT_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KAT.InitializeLayout
        Try
            Dim band As UltraGridBand = e.Layout.Bands(0)

            DD_KAT.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_KAT.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            band.ColHeadersVisible = False

            For Each uc As UltraGridColumn In band.Columns
                uc.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                uc.Header.Appearance.BackColor = HeaderFarbe
                uc.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                Select Case uc.Key.ToLower
                    Case "bez"
                        uc.Header.Caption = "Bezeichnung"
                        uc.Width = 333
                        uc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        uc.CellAppearance.ForeColor = FARBE_ANZ_V
                        uc.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        uc.Hidden = True
                End Select
            Next uc

            ' vis starts at -1 and is increased once, so BEZ gets visible position 0.
            Dim vis As Integer = -1

            vis += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = vis

        Catch ex As Exception
            Dim neuerFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid for the catalogue in DD_KAT.Value. Callers set StartMerker first so grid
    ''' events stay quiet.
    ''' </summary>
    Private Sub L_HOLE_LO()

        Me.iBS_SetStatusText("Einlesen aktiv...")
        Me.Refresh()

        ' F8 and F12 are shown only when the chosen catalogue differs from lka_lo.
        If iBSStr(lka_lo).Trim = iBSStr(DD_KAT.Value).Trim Then
            F8.Visible = False
            F12.Visible = False
        Else
            F8.Visible = True
            F12.Visible = True
        End If

        Dim Kommando As New OdbcCommand
        Kommando.Parameters.Clear()

        Try
            Kommando.Connection = cnnPGMKAIBS
            ' NUMMER is bound as Char, so "> '0'" compares text. It drops rows whose number sorts
            ' at or below "0", such as "0" itself.
            Kommando.CommandText = "SELECT * FROM KASLON WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"
            Kommando.Parameters.Add("FIRMA", OdbcType.Int).Value = LO_FIRMA
            Kommando.Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
            Kommando.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            Kommando.CommandType = CommandType.Text

            daKASLON.SelectCommand = Kommando

            dtKASLON = New DataTable()
            dtKASLON.Clear()
            daKASLON.Fill(dtKASLON)

            ' Empties dtLON and the grid, then returns before ma_1 is touched, so callers must check
            ' dtKASLON.Rows.Count themselves.
            If dtKASLON.Rows.Count = 0 Then
                If dtLON IsNot Nothing Then dtLON.Clear()
                Exit Sub
            End If

            ' Sets up the progress bar for one step per row. UPB steps inside the loop, and
            ' L_PB_ANZ("AUS", 0) closes it afterwards.
            L_PB_ANZ("EIN", dtKASLON.Rows.Count)
            dtLON = New DataTable

            dtLON.Columns.Add("LNR", GetType(System.String))
            dtLON.Columns.Add("BEZ", GetType(System.String))
            dtLON.Columns.Add("STD", GetType(System.String))
            dtLON.Columns.Add("ME_", GetType(System.String))
            dtLON.Columns.Add("ALL", GetType(System.String))

            Dim ue_int As Integer = 0
            Dim ue_lnr As String
            Dim ue_bez As String
            Dim ue_std As String
            Dim ue_me As String
            Dim ue_all As String


            For x As Integer = 0 To dtKASLON.Rows.Count - 1
                ' Remembers the first item number in ma_1, which the catalogue handlers copy into
                ' H_NUMMER.
                If x = 0 Then
                    ma_1 = iBSStr(dtKASLON.Rows(x)("NUMMER")).Trim
                End If
                UPB.PerformStep()
                Dim ue_dr As DataRow = dtKASLON.Rows(x)
                Dim ue_anzRec As Integer = dtKASLON.Rows.Count

                ue_lnr = iBSStr(dtKASLON.Rows(x)("NUMMER")).Trim
                ue_bez = iBSStr(dtKASLON.Rows(x)("BEZ")).Trim
                ue_me = iBSStr(dtKASLON.Rows(x)("ME")).Trim
                ' Formats STD with three decimals and group separators: 1234.5 becomes 1,234.500
                ' under the current culture. A zero STD is shown as an empty cell instead.
                ue_std = iBSDec(dtKASLON.Rows(x)("STD")).ToString("###,###,##0.000")
                If iBSDec(dtKASLON.Rows(x)("STD")) = 0 Then ue_std = ""
                ' ALL joins number and description without a separator: "100" and "Rate" give
                ' "100Rate".
                ue_all = ue_lnr & ue_bez

                dtLON.Rows.Add(ue_lnr, ue_bez, ue_std, ue_me, ue_all)
            Next x
            L_PB_ANZ("AUS", 0)

            ' A fresh view over the new dtLON is bound with an empty filter, so every row shows.
            ' LOANZ is shown and XXANZ hidden.
            dvKASLON = New DataView(dtLON)
            dvKASLON.RowFilter = ""
            LOANZ.DataSource = dvKASLON
            LOANZ.Show()
            XXANZ.Hide()

        Catch ex As Exception
            Dim neuerFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Exit Sub
        Finally
            If Not (Kommando Is Nothing) Then
                Kommando.Dispose()
            End If

        End Try
    End Sub


    ''' <summary>
    ''' Maps the arrow, page, Home and End keys to fixed grid actions and marks the key as handled,
    ''' so the grid's own key handling does not run as well. Keys are ignored while StartMerker is
    ''' set.
    ''' </summary>
    Private Sub LOANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LOANZ.KeyDown
        If StartMerker = True Then Exit Sub

        Select Case e.KeyValue
            Case Keys.Up
                LOANZ.PerformAction(CType(2, UltraGridAction), False, False)
                e.Handled = True
            Case Keys.Down
                LOANZ.PerformAction(CType(1, UltraGridAction), False, False)
                e.Handled = True
            Case Keys.Right
                LOANZ.PerformAction(CType(30, UltraGridAction), False, False)
                e.Handled = True
            Case Keys.Left
                LOANZ.PerformAction(CType(40, UltraGridAction), False, False)
                e.Handled = True
            Case Keys.PageDown
                LOANZ.PerformAction(CType(11, UltraGridAction), False, False)
                e.Handled = True
            Case Keys.PageUp
                LOANZ.PerformAction(CType(12, UltraGridAction), False, False)
                e.Handled = True
            Case Keys.Home
                LOANZ.PerformAction(CType(33, UltraGridAction), False, False)
                e.Handled = True
            Case Keys.Enter
                ' Without an active row nothing is loaded. Errors are reported by the catch.
                Try
                    If LOANZ.ActiveRow IsNot Nothing Then
                        H_NUMMER.Value = iBSStr(LOANZ.ActiveRow.Cells("LNR").Value).Trim
                        L_ANZ()
                    End If
                Catch exx As Exception
                    Dim neuerFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, exx, False)
                End Try
                e.Handled = True
            Case Keys.End
                LOANZ.PerformAction(CType(32, UltraGridAction), False, False)
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Loads the newly activated row into H_NUMMER and L_ANZ. It does nothing while F2 reads "F2:
    ''' Struktur Aus", during a reload, or when no row is active.
    ''' </summary>
    Private Sub LOANZ_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles LOANZ.AfterRowActivate
        If F2.Text = "F2: Struktur Aus" Then Exit Sub
        If StartMerker = True Then Exit Sub
        If LOANZ.ActiveRow Is Nothing Then Exit Sub
        Try
            H_NUMMER.Value = iBSStr(LOANZ.ActiveRow.Cells("LNR").Value).Trim
            L_ANZ()
        Catch exx As Exception
            ' A failure leads to one more attempt of the same two steps. An exception on that
            ' attempt is not caught in this handler.
            H_NUMMER.Value = iBSStr(LOANZ.ActiveRow.Cells("LNR").Value).Trim
            L_ANZ()
        End Try
    End Sub

    ''' <summary>
    ''' Same as LOANZ_AfterRowActivate, but runs on a cell click whatever the F2 caption says, so
    ''' clicking an already active row still reloads it.
    ''' </summary>
    Private Sub LOANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles LOANZ.ClickCell
        If StartMerker = True Then Exit Sub
        If LOANZ.ActiveRow Is Nothing Then Exit Sub
        Try
            H_NUMMER.Value = iBSStr(LOANZ.ActiveRow.Cells("LNR").Value).Trim
            L_ANZ()
        Catch exx As Exception
            H_NUMMER.Value = iBSStr(LOANZ.ActiveRow.Cells("LNR").Value).Trim
            L_ANZ()
        End Try
    End Sub

End Class
