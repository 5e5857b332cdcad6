' Lists the KASGEW records for the current firm and the type chosen in DD_TYP, and shows the
' details of the record picked from that list. Changing DD_TYP clears the search term, sets
' StartMerker and calls L_HOLE_GW. L_HOLE_GW reads KASGEW through daKASGEW into dtKASGEW, copies
' number and first description into dtGEW and binds that table to the grid GWANZ. Picking a grid
' row, by activating it or pressing Enter, copies its GNR into H_NUMMER and calls L_ANZ.
' StartMerker is shared state: while it is True, the DD_TYP and GWANZ handlers return at once, so
' rebinding does not trigger them. The file also routes function keys to buttons, switches fonts,
' and converts values between DataRow fields and the iBSuCombo and iBSuNumericEditor controls.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports GL.UFModule
Imports GL.GLModule

Partial Friend Class KASGW006
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Only the form's direct child controls are changed, since Me.Controls does not include
    ''' controls nested inside containers. SCHRIST = "Bold" takes priority over the menu check mark.
    ''' </summary>
    Private Sub L_SCHRIST()
        'Wenn die Schriftart umgestellt wurde.
        If SCHRIST = "Bold" Then
            For Each ctl As Control In Me.Controls
                ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            ' Set after the loop, so H_NUMMER ends at 9 points instead of the 8 points the loop
            ' just gave it.
            H_NUMMER.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        ElseIf tsm_SCHRIST.Checked = True Then
            For Each ctl As Control In Me.Controls
                ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        Else
            ' With the menu item unchecked, only the exact value "Regular" changes the fonts; any
            ' other value leaves the current fonts as they are.
            If SCHRIST = "Regular" Then
                For Each ctl As Control In Me.Controls
                    ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                Next
                ' H_NUMMER stays bold in regular mode, at 8 points.
                H_NUMMER.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            End If
        End If
    End Sub

    Private Sub tsm_SW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SW.Click
        ' The notice appears only when the item is checked after the click; unchecking it shows
        ' nothing.
        If tsm_SW.Checked = True Then
            ASKText = ""
            ' ASKText is rebuilt from empty, and every slot is set explicitly: T0 carries the
            ' message, B0 carries the only button label, and the other T and B slots are empty.
            PutItemID(ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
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
            ' DollarStatus is set to 0 before every ASK call in this file.
            DollarStatus = 0
            ASK()
        End If
        ' Runs on every click, whether or not the notice was shown, so the options menu opens
        ' again after the item is toggled.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Maps F5, F6, F7 or Esc, F8, F11 and F12 to a click on the button of the same name. Ctrl+F
    ''' and End have empty branches and fall through to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean

        'Je nach Taste die entsprechende Funktion aufrufen, wenn der Button nicht disabled ist
        If keyData = (Keys.Control Or Keys.F) Then
            ' ^ STRG + F
        ElseIf keyData = Keys.F5 Then
            ' F5 Speichern
            F5.Focus()
            ' Focus moves to the button first, so the control being edited loses focus before the
            ' click handler runs. PerformClick raises Click only when the button can be selected,
            ' so the key of a disabled button does nothing but is still consumed.
            F5.PerformClick()
            ' Returning True marks the key as handled, so the base handling never sees it.
            Return True 'Tastatur Ereignis soll gestoppt werden
        ElseIf keyData = Keys.F6 Then
            ' F6 - Auswahlform mit Alternativsuche
            F6.Focus()
            F6.PerformClick()
            Return True 'Tastatur Ereignis soll gestoppt werden
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            ' F7 / ESC - verlassen
            F7.Focus()
            F7.PerformClick()
            Return True 'Tastatur Ereignis soll gestoppt werden
        ElseIf keyData = Keys.F8 Then
            ' F8 - drucken
            F8.Focus()
            F8.PerformClick()
            Return True 'Tastatur Ereignis soll gestoppt werden
        ElseIf keyData = Keys.F11 Then
            ' F11
            F11.Focus()
            F11.PerformClick()
            Return True 'Tastatur Ereignis soll gestoppt werden
        ElseIf keyData = Keys.F12 Then
            ' F12
            F12.Focus()
            F12.PerformClick()
            Return True 'Tastatur Ereignis soll gestoppt werden
        ElseIf keyData = Keys.End Then
        End If

        ' Ctrl+F, End and every key without a branch reach the standard dialog-key handling
        ' unchanged.
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, keyData As Keys) As Boolean
        ' Handle the ENTER key as if it were a TAB key
        If keyData = Keys.Return Then
            ' Enter is turned into Tab only when the message's LParam equals exactly this value.
            ' Any other Enter goes on to the base handling.
            If msg.LParam.ToInt32() = 20080415 Then
                ' SendKeys queues a Tab keystroke, which moves focus to the next control in the
                ' tab order. Returning True drops the original Enter.
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Function InitPGM() As Boolean
        ' Returns True unconditionally.
        Return True
    End Function

    ''' <summary>
    ''' Wert aus Datenbank in iBSuCombo anzeigen
    ''' </summary>
    Private Sub DB2UCBOInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As iBSuCombo)

        ' DBNull.ToString gives an empty string, so this test treats a database null the same as
        ' an empty value. Non-numeric text would make CInt throw.
        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Wert aus Datenbank in iBSuNumericEditor anzeigen
    ''' z.B. 23,45
    ''' </summary>
    Private Sub DB2UNEDouble(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)

        ' Both null and zero put 0 into the editor, unlike the Integer and Long variants, which
        ' leave it empty. Example: a field value of 23.45 is shown as 23.45.
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If

    End Sub

    ''' <summary>
    ''' Wert aus Datenbank in iBSuNumericEditor anzeigen
    ''' z.B. 555
    ''' </summary>
    Private Sub DB2UNEInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)

        ' Zero and null both set Nothing, so the editor shows empty instead of 0. CInt rounds a
        ' fractional field to even: 7.5 shows as 8 and 6.5 as 6.
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Wert aus Datenbank in iBSuNumericEditor anzeigen
    ''' z.B. 555
    ''' </summary>
    Private Sub DB2UNELong(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)

        ' Same rule as the Integer variant, using CLng: 555 shows as 555, and 0 or null shows
        ' empty.
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Integer-Wert aus iBSuCombo für Datenbank speichern
    ''' </summary>
    Private Sub UCBO2DBInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As iBSuCombo, ue_DBNull As Boolean, ue_Wert As Integer)

        ' The order decides the stored value: a combo value wins, then the DBNull flag, then the
        ' default ue_Wert. A combo value of 0 is stored as 0, unlike in the editor helpers.
        If ue_UCBO.Value IsNot Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    ''' <summary>
    ''' Double-Wert aus iBSuNumericEditor für Datenbank speichern
    ''' z.B. 55,6
    ''' </summary>
    Private Sub UNE2DBDouble(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Double)

        ' AndAlso stops before ToString when Value is Nothing. Zero counts as empty: with
        ' ue_DBNull False and ue_Wert 1.5, an editor showing 0 stores 1.5.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    ''' <summary>
    ''' Integer-Wert aus iBSuNumericEditor für Datenbank speichern
    ''' z.B. 5
    ''' </summary>
    Private Sub UNE2DBInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Integer)

        ' The zero test uses CDbl, but the stored value uses CInt. So 0.4 passes the test and is
        ' stored as CInt(0.4) = 0, while an exact 0 goes to the DBNull or default branch.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    ''' <summary>
    ''' Integer-Wert aus iBSuNumericEditor für Datenbank speichern
    ''' z.B. 5
    ''' </summary>
    Private Sub UNE2DBLong(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Long)

        ' Here the test itself uses CLng, so 0.4 counts as zero and takes the DBNull or default
        ' branch.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    Private Sub KASGW006_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        L_START() 'Aufrufen Startmerker abschalten, Controls vorbelegen, Fensterposition, Programmüberschrift

        ' Runs after L_START, so the translation applies to the controls as L_START left them.
        GL.iBSTranslate.iBSTranslateControl(Me)

    End Sub

    Private Sub DD_TYP_ValueChanged(sender As Object, e As EventArgs) Handles DD_TYP.ValueChanged

        If StartMerker = True Then Return 'Wenn am Programmanfang Events ignoriert werden sollen

        ' Clearing SUEIN makes L_HOLE_GW take its branch without a search term, so a type change
        ' always lists every record of the new type.
        SUEIN.Value = ""
        ' StartMerker stays True while the grid is rebound, so GWANZ_AfterRowActivate ignores the
        ' row changes this causes. Both exit paths below reset it to False.
        StartMerker = True

        L_HOLE_GW() 'Gewerke holen und anzeigen

        ' With no rows, H_NUMMER is not set and L_ANZ is skipped.
        If dtKASGEW.Rows.Count = 0 Then 'Wenn kein Gewerk vorhanden
            StartMerker = False
            H_NUMMER.Focus()
            Return 'Raus
        End If

        ' H_NUMMER is set to "0" before L_ANZ, so the details are shown for that value rather than
        ' for a grid row.
        H_NUMMER.Value = "0" 'Erste Nummer einsetzen

        L_ANZ() 'Restliche Felder anzeigen

        StartMerker = False
        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Handles the layout of DD_TYP, not of a control named H_TYP. Only the BEZ column stays
    ''' visible, 333 wide, with column headers hidden.
    ''' </summary>
    Private Sub H_TYP_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_TYP.InitializeLayout

        Try

            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
            band = e.Layout.Bands(0)

            'Farben für die Hervorhebung unter der Maus
            DD_TYP.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_TYP.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            'Überschriften invisible
            band.ColHeadersVisible = False

            'Alle Columns aufzählen
            For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In band.Columns

                'Nach iBSuEingabe  Layout anpassen
                col.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                col.Header.Appearance.BackColor = HeaderFarbe
                col.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                'Für alle anderen Columns und Keys individuell je nach Anwendungsfall
                Select Case col.Key.ToLower

                    Case "bez"
                        col.Header.Caption = "Bezeichnung"
                        col.Width = 333
                        col.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        col.CellAppearance.ForeColor = FARBE_ANZ_V
                        col.CellAppearance.BackColor = FARBE_ANZ_H

                    Case Else
                        col.Hidden = True

                End Select
            Next

            ' ---- Danach die Order der Felder nach unseren Wünschen zusammen stellen      
            Dim Position As Integer = -1

            'Erstes Feld
            Position = Position + 1
            ' Position starts at -1 and is raised once, so BEZ gets visible position 0, the first
            ' column.
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = Position

        Catch ex As Exception
            ' The exception is handed to GL.Fehlermeldung together with the current stack trace.
            ' The layout steps after the failing one are skipped.
            Dim objFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try

    End Sub

    Private Sub L_HOLE_GW()

        iBS_SetStatusText("Einlesen Stammgruppen aktiv...")
        Me.Refresh()

        ' An empty type falls back to "P" before querying, and the dropdown itself then shows "P".
        If DD_TYP.Value = "" Then DD_TYP.Value = "P"

        Using Comm As New OdbcCommand

            With Comm

                .Parameters.Clear()

                Try

                    ' Without a search term, every record of the firm and type with NUMMER above
                    ' "0" is read, ordered by NUMMER. With a term, NUMMER, BEZ1 or BEZ2 must also
                    ' contain it.
                    If SUEIN.Value = "" Then 'Ohne Suchbegriff

                        .Connection = cnnPGMKAIBS
                        .CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ? AND NUMMER > ? ORDER BY NUMMER"
                        ' ODBC binds the ? placeholders by position, not by name, so the order of
                        ' the Add calls must match the order of the placeholders in CommandText.
                        .Parameters.Add("FIRMA", OdbcType.Int).Value = GW_FIRMA
                        .Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                        ' NUMMER is compared as characters against "0", so the order follows the
                        ' database's text comparison, not numeric size.
                        .Parameters.Add("NUMMER", OdbcType.Char).Value = "0"

                        .CommandType = CommandType.Text

                        daKASGEW.SelectCommand = Comm
                        dtKASGEW = New DataTable
                        dtKASGEW.Clear()
                        daKASGEW.Fill(dtKASGEW)

                        ' With no rows, a warning is shown, the grid is hidden, and dtGEW and the
                        ' grid contents stay untouched.
                        If dtKASGEW.Rows.Count = 0 Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Keine Gruppe im Typ '" & DD_TYP.Value & "' vorhanden!")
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
                            GWANZ.Hide()
                            Return 'Raus
                        End If

                    Else

                        .Connection = cnnPGMKAIBS
                        .CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ? AND NUMMER > ?  AND (LOWER(NUMMER) LIKE ? OR LOWER(BEZ1) LIKE ? OR LOWER(BEZ2) LIKE ?) ORDER BY NUMMER"
                        .Parameters.Add("FIRMA", OdbcType.Int).Value = GW_FIRMA
                        .Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                        .Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
                        ' The term is lower-cased and wrapped in %, to match the LOWER(...) in the
                        ' SQL. Example: "Dach" becomes "%dach%", which matches at any position. A
                        ' % or _ typed by the user acts as a wildcard.
                        .Parameters.Add("NUMMER", OdbcType.Char).Value = "%" & LCase(SUEIN.Value) & "%"
                        .Parameters.Add("BEZ1", OdbcType.Char).Value = "%" & LCase(SUEIN.Value) & "%"
                        .Parameters.Add("BEZ2", OdbcType.Char).Value = "%" & LCase(SUEIN.Value) & "%"

                        .CommandType = CommandType.Text

                        daKASGEW.SelectCommand = Comm
                        dtKASGEW = New DataTable
                        dtKASGEW.Clear()
                        daKASGEW.Fill(dtKASGEW)

                        ' Unlike the branch above, the grid is not hidden here, so the previous
                        ' list stays visible.
                        If dtKASGEW.Rows.Count = 0 Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Keine Gruppe mit dem Suchbegriff '" & SUEIN.Value & "' gefunden!")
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
                            Return 'Raus
                        End If

                    End If

                    ' Called with the row count before the loop, which steps UPB once per row, and
                    ' with "AUS" and 0 once the loop has finished.
                    L_PB_ANZ("EIN", dtKASGEW.Rows.Count)

                    'DT aufbauen, der dann dann als Datasource für die Anzeigengrid dient. Nicht benötigte Felder können aus dem Stamm entfernt werden
                    dtGEW = New DataTable
                    ' dtGEW holds only GNR and BEZ as strings. The GWANZ handlers read GNR back
                    ' from the active row.
                    dtGEW.Columns.Add("GNR", GetType(String))
                    dtGEW.Columns.Add("BEZ", GetType(String))

                    Dim GNR, BEZ As String

                    'DT aufbauen

                    For i As Integer = 0 To dtKASGEW.Rows.Count - 1 'Schleife über den Stamm

                        UPB.PerformStep()

                        Dim objDr As DataRow
                        objDr = dtKASGEW.Rows(i)

                        'Kopfdaten
                        Dim intAnz As Integer = dtKASGEW.Rows.Count
                        ' The values are trimmed, so padding from character columns does not reach
                        ' the grid or H_NUMMER. NUMMER becomes GNR and BEZ1 becomes BEZ.
                        GNR = iBSStr(dtKASGEW.Rows(i)("NUMMER")).Trim : BEZ = iBSStr(dtKASGEW.Rows(i)("BEZ1")).Trim
                        dtGEW.Rows.Add(GNR, BEZ)

                    Next

                    L_PB_ANZ("AUS", 0)

                    'Gewerkanzeige aufbauen
                    GWANZ.DataSource = Nothing
                    ' DataSource is set to Nothing first, so the grid drops the old table before
                    ' binding the new one.
                    GWANZ.DataSource = dtGEW
                    GWANZ.Show()

                Catch ex As Exception
                    Dim objFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                End Try

            End With

        End Using

    End Sub

    Private Sub GWANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles GWANZ.KeyDown

        If StartMerker = True Then Return 'Wenn am Programmanfang Events ignoriert werden sollen

        'Cursor Up (Pfeil nach oben)
        If e.KeyValue = Keys.Up Then
            ' The grid's own key handling is replaced: Up and Down move one row, Left and Right
            ' jump to the first or last cell of the row, and Home and End jump to the first or
            ' last cell of the grid.
            GWANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevRow, False, False)
            e.Handled = True

            'Cursor Down (Pfeil nach unten)
        ElseIf e.KeyValue = Keys.Down Then
            GWANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRow, False, False)
            e.Handled = True

            'Cursor Rechts (Pfeil nach rechts)
        ElseIf e.KeyValue = Keys.Right Then
            GWANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastCellInRow, False, False)
            e.Handled = True

            'Cursor Links (Pfeil nach links)
        ElseIf e.KeyValue = Keys.Left Then
            GWANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstCellInRow, False, False)
            e.Handled = True

            'Bild Tiefer
        ElseIf e.KeyValue = Keys.PageDown Then
            GWANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownCell, False, False)
            e.Handled = True

            'Bild Hoch
        ElseIf e.KeyValue = Keys.PageUp Then
            GWANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpCell, False, False)
            e.Handled = True

            'Pos1
        ElseIf e.KeyValue = Keys.Home Then
            GWANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstCellInGrid, False, False)
            e.Handled = True

            'Ende
        ElseIf e.KeyValue = Keys.End Then
            GWANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastCellInGrid, False, False)
            e.Handled = True

            'Enter
        ElseIf e.KeyValue = Keys.Return Then

            Try
                ' When no row is active, ActiveRow is Nothing and the exception goes to
                ' GL.Fehlermeldung.
                H_NUMMER.Value = iBSStr(GWANZ.ActiveRow.Cells("GNR").Value).Trim
                L_ANZ()
            Catch ex As Exception
                Dim objFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            End Try


            ' Handled is set even after an error, so the grid never processes the Enter itself.
            e.Handled = True

        End If

    End Sub

    Private Sub GWANZ_AfterRowActivate(Sender As Object, e As System.EventArgs) Handles GWANZ.AfterRowActivate

        If StartMerker = True Then Return 'Wenn am Programmanfang Events ignoriert werden sollen

        ' An empty grid has no active row, so nothing is loaded.
        If Me.GWANZ.ActiveRow Is Nothing Then Exit Sub 'Wenn GV leer ist

        Try
            ' Every row activation loads the details, so moving with the arrow keys already
            ' updates H_NUMMER and the other fields.
            H_NUMMER.Value = iBSStr(GWANZ.ActiveRow.Cells("GNR").Value).Trim
            L_ANZ()
        Catch
            ' The Catch runs the same two steps once more. An exception from this second attempt
            ' is not caught here.
            H_NUMMER.Value = iBSStr(GWANZ.ActiveRow.Cells("GNR").Value).Trim
            L_ANZ()
        End Try

    End Sub

End Class
