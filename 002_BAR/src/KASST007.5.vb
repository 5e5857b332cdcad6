' Loads project statuses of the current company from table KASPST into a two-column list and binds
' it to the grid STANZ. L_HOLE_ST runs the query, either unfiltered or filtered by the search text
' in SUEIN. It then fills dtPST, and binding dtPST lets STANZ_InitializeLayout shape the columns.
' Activating a grid row copies its status number into H_NUMMER and calls L_ANZ. Function keys and
' Escape are forwarded to the matching buttons. StartMerker suppresses grid key and row handling
' while it is True.
#Region "Imports"
Imports GL_EXC
Imports GL
Imports GL.GLModule
Imports System.Data
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

#End Region

Partial Class KASST007
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Dimensions Allgemein"
    'Datenbank
    'Datenadapter
    'Datentabelle
    'Suchergebnisse

#End Region


    ''' <summary>
    ''' Each handled key gets its button focused and clicked, and the function returns True so the
    ''' base dialog handling does not see the key; unlisted keys reach the base call at the end.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean

        ' Ctrl+F and End fall through without action and still reach the base handler below.
        If keyData = (Keys.F Or Keys.Control) Then

        ElseIf keyData = Keys.F1 Then
            'Focus vorher setzen für jeden Button
            F1.Focus()
            F1.PerformClick()
            Return True
        ElseIf keyData = Keys.F5 Then
            F5.Focus()
            F5.PerformClick()
            Return True
        ElseIf keyData = Keys.F6 Then
            F6.Focus()
            F6.PerformClick()
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Keys.F11 Then
            F11.Focus()
            F11.PerformClick()
            Return True
        ElseIf keyData = Keys.F12 Then
            F12.Focus()
            F12.PerformClick()
            Return True
        ElseIf keyData = Keys.End Then

        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' Turns Enter into Tab, but only for messages whose LParam equals the exact value tested here;
    ''' every other Enter, and every other key, goes to the base processing.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean

        If keyData = Keys.Return Then
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If


        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Always reports success; nothing is initialised here.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Return True
    End Function
    ''' <summary>
    ''' An empty field, including DBNull, whose ToString gives an empty string, clears the combo to
    ''' Nothing; otherwise the value is converted with CInt, which throws on non-numeric text.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Both an empty field and a stored zero end up as 0 in the editor, unlike the Integer and Long
    ''' variants below, which show Nothing for both.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" Then
            If CDbl(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If
        Else
            ue_UNE.Value = 0
        End If

    End Sub
    ''' <summary>
    ''' Zero and empty both map to Nothing, so the editor shows no value instead of 0.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" Then
            If CInt(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CInt(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Same rule as DB2UNEInteger, with CLng so values beyond the Integer range load without
    ''' overflow.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" Then
            If CLng(ue_dr(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CLng(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub
    ''' <summary>
    ''' A selected combo value is written as an Integer; with no selection, ue_DBNull chooses
    ''' between DBNull and the fallback ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If ue_UCBO.Value IsNot Nothing Then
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
    ''' Only a non-zero value is written; Nothing, empty text and zero all go the same way, to
    ''' DBNull when ue_DBNull is True and to ue_Wert otherwise.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

        If ue_UNE.Value IsNot Nothing Then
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
    ''' The zero test uses CDbl but the stored value uses CInt, so for example 0.4 passes the test
    ''' and is written as 0, and 2.5 is written as 2 because CInt rounds half to even.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If ue_UNE.Value IsNot Nothing Then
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
    ''' Here the zero test itself uses CLng, so 0.4 rounds to 0 and falls through to DBNull or
    ''' ue_Wert, unlike UNE2DBInteger.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

        If ue_UNE.Value IsNot Nothing Then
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

    ''' <summary>
    ''' L_START runs before translation, so controls it creates or labels are included when
    ''' iBSTranslateControl walks the form.
    ''' </summary>
    Private Sub KASST007_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Initialisierung PGM
        L_START()

        GL.iBSTranslate.iBSTranslateControl(Me)

    End Sub

    ''' <summary>
    ''' Rebuilds dtPST from KASPST and rebinds STANZ; on an empty result it shows a message through
    ''' ASK and leaves without rebinding.
    ''' </summary>
    Private Sub L_HOLE_ST()

        ' Refresh paints the status text before the blocking database query starts.
        Me.iBS_SetStatusText("Einlesen Projektstati aktiv...")
        Me.Refresh()

        Dim CMD As New OdbcCommand
        ' ODBC binds the ? placeholders by position, so the Parameters.Add calls below must stay
        ' in the order of the placeholders in CommandText.
        CMD.Parameters.Clear()

        Try

            ' Only SNR and BEZ are copied. InitializeLayout hides every column with another key. Made
            ' first, so that L_ANL_NEU can add the first status to an empty list.
            dtPST = New DataTable
            dtPST.Columns.Add("SNR", GetType(String))
            dtPST.Columns.Add("BEZ", GetType(String))

            ' An empty search field lists all statuses above '0'; any text switches to the LIKE
            ' search on BEZEICHNUNG.
            If SUEIN.Value = "" Then

                'Datenbankcommand erzeugen
                CMD.Connection = cnnPGMKAIBS
                CMD.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? AND STATUS > ? ORDER BY STATUS"
                CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.ST_FIRMA
                ' STATUS is compared as character data here, so the ordering is textual rather
                ' than numeric.
                CMD.Parameters.Add("STATUS", OdbcType.Char).Value = "0"
                CMD.CommandType = CommandType.Text

                'Datenadapter
                daKASPST.SelectCommand = CMD

                'Datatabelle
                dtKASPST = New DataTable
                dtKASPST.Clear()

                'Tabelle füllen
                daKASPST.Fill(dtKASPST)

                ' With no statuses at all the grid is hidden, not just left empty.
                If dtKASPST.Rows.Count = 0 Then

                    ' The message text is assembled as keyed items: T0 to T5 for text lines, B0 to
                    ' B5 for buttons, with only T0 and B0 filled; BI carries the value "I", and
                    ' DollarStatus is reset to 0 before ASK is called.
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Keine Projektstati vorhanden!")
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
                    PutItemID(BAR_Global.ASKText, "BI", "I")
                    BAR_Global.DollarStatus = 0
                    ASK()

                    Me.STANZ.Hide()

                    ' Leaving here still runs the Finally block, so the command is disposed.
                    Exit Sub

                End If
            Else

                'Datenbankcommand erzeugen
                CMD.Connection = cnnPGMKAIBS
                CMD.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? AND LOWER(BEZEICHNUNG) LIKE ? ORDER BY STATUS"
                CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.ST_FIRMA
                ' The search text goes into LIKE lower-cased, so % and _ typed by the user act as
                ' wildcards.
                CMD.Parameters.Add("BEZEICHNUNG", OdbcType.Char).Value = "%" & iBSStr(SUEIN.Value).ToLower & "%"
                CMD.CommandType = CommandType.Text

                'Datenadapter
                daKASPST.SelectCommand = CMD

                'Datatabelle
                dtKASPST = New DataTable
                dtKASPST.Clear()

                'Tabelle füllen
                daKASPST.Fill(dtKASPST)

                ' On an empty search result STANZ is neither hidden nor rebound, so it stays on
                ' the table it was bound to before, while dtPST already points to the new empty
                ' table.
                If dtKASPST.Rows.Count = 0 Then

                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Keinen Projektstatus mit dem Suchbegriff '" & SUEIN.Value & "' gefunden!")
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
                    PutItemID(BAR_Global.ASKText, "BI", "I")
                    BAR_Global.DollarStatus = 0
                    ASK()

                    Exit Sub

                End If

            End If

            ' L_PB_ANZ is called with the row count before the loop and with 0 after it, around
            ' one UPB.PerformStep per copied row.
            L_PB_ANZ("EIN", dtKASPST.Rows.Count)

            Dim merk As Integer = 0

            For i As Integer = 0 To dtKASPST.Rows.Count - 1

                If i = 0 Then
                    ' ma_1 receives the trimmed STATUS of the first row, the lowest one in the
                    ' query order.
                    ma_1 = iBSStr(dtKASPST.Rows(i)("STATUS")).Trim
                End If

                UPB.PerformStep()

                With dtKASPST.Rows(i)

                    Dim temp As Integer = dtKASPST.Rows.Count

                    ' Values are trimmed, so padded CHAR columns come through without trailing
                    ' blanks.
                    Dim SNR As String = iBSStr(dtKASPST.Rows(i)("STATUS")).Trim
                    Dim BEZ As String = iBSStr(dtKASPST.Rows(i)("BEZEICHNUNG")).Trim

                    dtPST.Rows.Add(SNR, BEZ)

                End With

            Next

            L_PB_ANZ("AUS", 0)
            ' The grid drops its previous binding before dtPST is attached, so the layout is built
            ' again for the new table.
            STANZ.DataSource = Nothing


            STANZ.DataSource = dtPST
            STANZ.Show()


        Catch ex As Exception
            ' Errors are handed to GL.Fehlermeldung with their stack trace and the method then
            ' stops, leaving the grid as it was.
            Dim st As New StackTrace(CType(ex, Exception), True)
            Dim MyFehlermeldung As New GL.Fehlermeldung(st, CType(ex, Exception), False)

            Exit Sub
        Finally
            ' Runs on every exit path, including the early Exit Sub calls after the messages.
            If Not CMD Is Nothing Then
                CMD.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Arrow, page, Home and End keys are translated into grid actions and marked handled so the
    ''' grid's default key handling does not also run.
    ''' </summary>
    Private Sub STANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles STANZ.KeyDown

        If StartMerker = True Then Exit Sub

        With STANZ
            Select Case e.KeyValue

                Case Windows.Forms.Keys.Up
                    .PerformAction(CType(2, UltraWinGrid.UltraGridAction), False, False)
                    e.Handled = True

                Case Windows.Forms.Keys.Down
                    .PerformAction(CType(1, UltraWinGrid.UltraGridAction), False, False)
                    e.Handled = True

                Case Windows.Forms.Keys.Right
                    .PerformAction(CType(30, UltraWinGrid.UltraGridAction), False, False)
                    e.Handled = True

                Case Windows.Forms.Keys.Left
                    .PerformAction(CType(40, UltraWinGrid.UltraGridAction), False, False)
                    e.Handled = True

                Case Windows.Forms.Keys.PageDown
                    .PerformAction(CType(11, UltraWinGrid.UltraGridAction), False, False)
                    e.Handled = True

                Case Windows.Forms.Keys.PageUp
                    .PerformAction(CType(12, UltraWinGrid.UltraGridAction), False, False)
                    e.Handled = True

                Case Windows.Forms.Keys.Home
                    .PerformAction(CType(33, UltraWinGrid.UltraGridAction), False, False)
                    e.Handled = True

                Case Windows.Forms.Keys.End
                    .PerformAction(CType(32, UltraWinGrid.UltraGridAction), False, False)
                    e.Handled = True

                ' Enter is matched but does nothing here.
                Case Windows.Forms.Keys.Enter

            End Select



        End With

    End Sub

    ''' <summary>
    ''' Keeps H_NUMMER in step with the active grid row and refreshes the detail display through
    ''' L_ANZ.
    ''' </summary>
    Private Sub STANZ_AfterRowActivate(sender As Object, e As EventArgs) Handles STANZ.AfterRowActivate

        If StartMerker = True Then Exit Sub

        ' ActiveRow is Nothing, for example when the bound table has no rows, so there is nothing
        ' to read.
        If STANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If
        Try
            H_NUMMER.Value = iBSStr(STANZ.ActiveRow.Cells("SNR").Value).Trim
            L_ANZ()
        Catch ex As Exception
            H_NUMMER.Value = iBSStr(STANZ.ActiveRow.Cells("SNR").Value).Trim
            L_ANZ()
            Exit Sub
        End Try

    End Sub
    Private Sub STANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles STANZ.InitializeLayout

        ' With zebra colouring the colours come from iBSuGrid_InitFarben; otherwise plain solid
        ' borders and middle-aligned text are used.
        If BAR_Global.ZEBRA_EIN Then
            iBSuGrid_InitFarben(STANZ, BAR_Global.POANZ_FARBE_V1, BAR_Global.POANZ_FARBE_H1, BAR_Global.POANZ_FARBE_V3, BAR_Global.POANZ_FARBE_H3)
        Else
            STANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            STANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            STANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If


        Try

            ' All columns are placed into a single hidden-header group T1 with one level, so they
            ' share one row line.
            With e.Layout.Bands(0)
                .LevelCount = 1
                .Groups.Clear()
                .ClearGroupByColumns()
                .GroupHeadersVisible = False
                .Groups.Add("T1")
            End With


            STANZ.DisplayLayout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.CellClickAction = UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            ' Only one row can be selected at a time, matching the single H_NUMMER the row
            ' activation fills.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = CType(3, Infragistics.Win.ShowInkButton)

            STANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            STANZ.DisplayLayout.SelectionOverlayBorderThickness = BAR_Global.ActiveCellBorderThickness
            STANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

            STANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            STANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            With e.Layout.Bands(0).Columns

                Dim x As UltraWinGrid.ColumnEnumerator = .GetEnumerator()

                While x.MoveNext()

                    Dim myColumn As UltraWinGrid.UltraGridColumn = x.Current

                    ' Every column gets AllowEdit and joins group T1; the Select below then styles
                    ' SNR and BEZ and hides all others.
                    myColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                    myColumn.Group = e.Layout.Bands(0).Groups("T1")

                    Select Case myColumn.Key.ToLower

                        Case "snr"
                            ' The SNR header shows the number of loaded rows instead of a title,
                            ' so 7 rows give "7" and an empty table gives "0".
                            myColumn.Header.Caption = iBSInt(dtKASPST.Rows.Count).ToString("#####0")
                            myColumn.Width = 20
                            myColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            myColumn.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            myColumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            myColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            myColumn.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            myColumn.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H

                            myColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                            ' Without zebra colouring the colours set just above are replaced by
                            ' the TLANZ colours.
                            If Not BAR_Global.ZEBRA_EIN Then
                                myColumn.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                myColumn.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If


                        Case "bez"
                            myColumn.Header.Caption = "Bezeichnung"
                            myColumn.Width = 200
                            myColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            myColumn.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            myColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

                            myColumn.CellAppearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                            myColumn.CellAppearance.BackColor = BAR_Global.OZANZ_FARBE_H

                            myColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            myColumn.Level = 0
                            myColumn.Level = 0
                            If Not BAR_Global.ZEBRA_EIN Then
                                myColumn.CellAppearance.ForeColor = BAR_Global.TLANZ_FARBE_V
                                myColumn.CellAppearance.BackColor = BAR_Global.TLANZ_FARBE_H
                            End If

                        Case Else
                            myColumn.Hidden = True
                    End Select

                End While

            End With

            'Reihenfolge
            Dim merk As Integer = 0

            ' Sets SNR as the first visible column and BEZ as the second; a missing column throws
            ' and lands in the Catch below.
            With e.Layout.Bands(0)
                With .Columns("SNR")
                    .Header.VisiblePosition = merk
                    merk = merk + 1
                End With
                With .Columns("BEZ")
                    .Header.VisiblePosition = merk
                    merk = merk + 1
                End With
            End With

        Catch ex As Exception

            Dim st As New StackTrace(CType(ex, Exception), True)
            Dim MyFehlermeldung As New GL.Fehlermeldung(st, CType(ex, Exception), False)
            ' Leaving here also skips the active-row colours and grid translation that follow.
            Exit Sub
        End Try

        'Farbe setzen
        Try
            ' Applies the active-row colours to every band of the layout, not just band 0.
            Dim x As UltraWinGrid.BandEnumerator = STANZ.DisplayLayout.Bands.GetEnumerator()
            While x.MoveNext()
                With x.Current.Override
                    .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                End With

            End While
        Catch ex As Exception
            Dim st As New StackTrace(CType(ex, Exception), True)
            Dim MyFehlermeldung As New GL.Fehlermeldung(st, CType(ex, Exception), False)
            Exit Sub
        End Try

        'übersetzen
        iBSTranslate.iBSTranslateGrid(STANZ)

    End Sub

End Class
