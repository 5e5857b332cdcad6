' Moves values between DataRow fields and the form's numeric editors and combos, and fills three
' dropdowns (DD_KT, DD_KA, DD_WG) from ODBC queries. The DB2UNE helpers load row fields into
' editors, and the UNE2DB and UCBO2DB helpers write editor or combo values back into a row. Each
' L_HOLE routine fills a shared adapter/table field pair through cnnPGMKAIBS, copies the rows into
' a two-column KEY/BEZ table and binds it as the dropdown's data source. The matching
' InitializeLayout handlers then show only the BEZ column. On Load, L_START runs before the form
' is translated.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KASEU020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Returns 0 both for an empty field (DBNull gives "" from ToString) and for a stored zero, so
    ''' the Double editor never ends up blank from here; non-numeric text makes CDbl throw to the
    ''' caller.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If Not ue_dr(ue_FeldName).ToString = "" Then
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
    ''' Unlike the Double variant, a zero or empty field leaves the editor blank (Nothing). CInt
    ''' rounds half to even, so a stored 2.5 shows as 2, and values outside the Integer range throw.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If Not ue_dr(ue_FeldName).ToString = "" Then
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
    ''' Same rule as DB2UNEInteger with Long: a zero or empty field gives a blank editor, and any
    ''' other value is shown as CLng of the field.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If Not ue_dr(ue_FeldName).ToString = "" Then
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
    ''' A combo with any selected value is written as CInt of that value, and zero is not treated
    ''' specially here. With no selection, ue_DBNull chooses between DBNull and the fallback
    ''' ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If Not ue_UCBO.Value Is Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    ''' <summary>
    ''' Zero, Nothing and empty text all count as "no value". They write DBNull when ue_DBNull is
    ''' set, otherwise ue_Wert. Example: the editor holds 0, ue_DBNull is False and ue_Wert is 1.5,
    ''' so the row gets 1.5 rather than 0.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

        If Not IsNothing(ue_UNE.Value) AndAlso Not ue_UNE.Value.ToString = "" Then
            If CDbl(ue_UNE.Value) <> 0 Then
                ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
            Else
                If ue_DBNull Then
                    ue_dr(ue_FeldName) = DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    ''' <summary>
    ''' The zero test uses CDbl but the stored value uses CInt. An entry of 0.4 therefore passes the
    ''' test and is written as CInt(0.4) = 0, while an exact 0 falls back to DBNull or ue_Wert.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If Not IsNothing(ue_UNE.Value) AndAlso Not ue_UNE.Value.ToString = "" Then
            If CDbl(ue_UNE.Value) <> 0 Then
                ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
            Else
                If ue_DBNull Then
                    ue_dr(ue_FeldName) = DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    ''' <summary>
    ''' Here the zero test itself uses CLng, so 0.4 becomes 0 before the test and takes the
    ''' DBNull/ue_Wert fallback instead of being stored.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

        If Not IsNothing(ue_UNE.Value) AndAlso Not ue_UNE.Value.ToString = "" Then
            If CLng(ue_UNE.Value) <> 0 Then
                ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
            Else
                If ue_DBNull Then
                    ue_dr(ue_FeldName) = DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    Private Sub KASEU020_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' L_START runs first, so the translation pass works on the form after L_START has
        ' finished.
        Call L_START()
        Call GL.iBSTranslate.iBSTranslateControl(Me)

    End Sub

    ''' <summary>
    ''' Shows a status text, loads the KASKAT rows of type "M" for BAR_Global.KT_FIRMA and binds
    ''' them to DD_KT. The first row's NUMMER becomes the preselected value.
    ''' </summary>
    Private Sub L_HOLE_KT()
        Call iBS_SetStatusText("Einlesen Kataloge aktiv...")
        Dim liStandardMat As String = ""
        Dim dtKT As New DataTable

        Dim cmd As New OdbcCommand()
        cmd.Parameters.Clear()
        Try
            cmd.Connection = Me.cnnPGMKAIBS
            ' ODBC binds "?" placeholders by position, not by name, so the Parameters.Add calls
            ' must stay in the same order as the placeholders.
            cmd.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND TYP = ? ORDER BY NUMMER ASC"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.KT_FIRMA
            cmd.Parameters.Add("TYP", OdbcType.Char).Value = "M"
            cmd.CommandType = CommandType.Text
            Me.daKASKAT.SelectCommand = cmd
            Me.dtKASKAT = New DataTable
            Me.daKASKAT.Fill(Me.dtKASKAT)
            ' With no rows, the ASK message fields are filled (one text line and an OK button, the
            ' rest blank) and the dialog is shown. Processing still continues, and the dropdown is
            ' bound to an empty list.
            If Me.dtKASKAT.Rows.Count = 0 Then
                BAR_Global.ASKText = ""
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Es sind keine Materialkataloge vorhanden!")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                Call BAR_Subs.ASK()
            End If
            dtKT.Columns.Add("KEY", GetType(System.String))
            dtKT.Columns.Add("BEZ", GetType(System.String))
            For Each dr As DataRow In Me.dtKASKAT.Rows
                ' Because the query sorts by NUMMER ascending, only the first row sets
                ' liStandardMat. That gives the lowest number as the default selection.
                If liStandardMat = "" Then
                    liStandardMat = GL.GLModule.iBSStr(dr("NUMMER")).Trim
                End If
                dtKT.Rows.Add(New Object() {GL.GLModule.iBSStr(dr("NUMMER")).Trim, GL.GLModule.iBSStr(dr("BEZ")).Trim})
            Next
        Catch ex As Exception
            ' The error is only reported. Binding below still runs with whatever columns and rows
            ' dtKT received before the failure.
            Dim ee As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' FILL COMBO
        ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        Me.DD_KT.DataSource = dtKT
        Me.DD_KT.DisplayMember = "BEZ"
        Me.DD_KT.ValueMember = "KEY"
        ' SELECT FIRST VALUE
        Me.DD_KT.Value = liStandardMat

    End Sub

    ''' <summary>
    ''' Hides the column headers and every column except BEZ. The key test is case-insensitive
    ''' through ToLower. The visible BEZ column gets a fixed width of 340 and is placed at visible
    ''' position 0 (-1 + 1).
    ''' </summary>
    Private Sub DD_KT_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KT.InitializeLayout

        Dim lo_ColumnLayout As UltraGridBand

        Try
            lo_ColumnLayout = e.Layout.Bands(0)
            Me.DD_KT.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            Me.DD_KT.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue
            'Spaltenüberschriften sollen nicht angezeigt werden
            lo_ColumnLayout.ColHeadersVisible = False
            Dim lich_t As UltraGridColumn
            For Each lich_t In lo_ColumnLayout.Columns
                lich_t.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                lich_t.Header.Appearance.BackColor = HeaderFarbe
                lich_t.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                Select Case lich_t.Key.ToLower
                    Case "bez"
                        lich_t.Header.Caption = "Bezeichnung"
                        lich_t.Width = 340
                        lich_t.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        lich_t.CellAppearance.ForeColor = FARBE_ANZ_V
                        lich_t.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        lich_t.Hidden = True
                End Select
            Next
            Dim intVisiblePosition As Integer = -1
            intVisiblePosition += 1
            ' This requires a column keyed "BEZ". If it is missing, the lookup throws and the
            ' exception is only reported by the Catch below.
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = intVisiblePosition
        Catch ex As Exception
            Dim ee As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try

    End Sub
    ''' <summary>
    ''' Loads the KABKOA rows of group "A" for PR_FIRMA and PROJEKT_NR and binds them to DD_KA. Each
    ''' entry's display text joins the number and its KBEZ text.
    ''' </summary>
    Private Sub L_HOLE_KA()
        Dim dtKA As New DataTable

        dtKA.TableName = "ka"
        dtKA.Columns.Add("KEY", GetType(System.String))
        dtKA.Columns.Add("BEZ", GetType(System.String))

        Dim cmd As New OdbcCommand()
        Try
            cmd.Connection = Me.cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER ASC"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"
            cmd.CommandType = CommandType.Text
            daKABKOA.SelectCommand = cmd
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
        Catch ex As Exception
            Dim ee As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        Dim j_Start As String = ""
        Dim j_Bez As String = ""
        ' This loop reads the dtKABKOA field after the Try. If Fill failed before the new table
        ' was assigned, the loop reads whatever table the field held before.
        For i As Integer = 0 To dtKABKOA.Rows.Count - 1
            j_Start = GL.GLModule.iBSStr(dtKABKOA.Rows(i)("NUMMER")).Trim
            j_Bez = GL.GLModule.iBSStr(dtKABKOA.Rows(i)("KBEZ")).Trim
            ' Example: NUMMER "2" with KBEZ "Abc" gives KEY "2" and BEZ "2 Abc", so the number is
            ' visible in the list.
            dtKA.Rows.Add(New Object() {j_Start, j_Start & " " & j_Bez})
        Next

        ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' FILL COMBO
        ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        Me.DD_KA.DataSource = dtKA
        Me.DD_KA.DisplayMember = "BEZ"
        Me.DD_KA.ValueMember = "KEY"
        Me.DD_KA.Appearance.ForeColor = FARBE_ANZ_V
        Me.DD_KA.Appearance.BackColor = FARBE_ANZ_H
        ' Preselects the entry whose key is "2". The key is compared as text, matching the trimmed
        ' NUMMER strings.
        Me.DD_KA.Value = "2"
    End Sub

    ''' <summary>
    ''' Same layout rules as DD_KT, except that the BEZ column's width follows the current width of
    ''' the DD_KA control, so the single visible column fills the dropdown.
    ''' </summary>
    Private Sub DD_KA_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_KA.InitializeLayout

        Dim lo_ColumnLayout As UltraGridBand

        Try
            lo_ColumnLayout = e.Layout.Bands(0)
            Me.DD_KA.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            Me.DD_KA.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue
            'Spaltenüberschriften sollen nicht angezeigt werden
            lo_ColumnLayout.ColHeadersVisible = False
            Dim lich_t As UltraGridColumn
            For Each lich_t In lo_ColumnLayout.Columns
                lich_t.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                lich_t.Header.Appearance.BackColor = HeaderFarbe
                lich_t.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                Select Case lich_t.Key.ToLower
                    Case "bez"
                        lich_t.Header.Caption = ""
                        lich_t.Header.Appearance.BackColor = HeaderFarbe
                        lich_t.Width = Me.DD_KA.Width
                        lich_t.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        lich_t.CellAppearance.ForeColor = FARBE_ANZ_V
                        lich_t.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        lich_t.Hidden = True
                End Select
            Next
            Dim intVisiblePosition As Integer = -1
            intVisiblePosition += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = intVisiblePosition
        Catch ex As Exception
            Dim ee As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try

    End Sub
    ''' <summary>
    ''' Loads the KASGEW rows of type "W" for GW_FIRMA and binds them to DD_WG as "NUMMER BEZ1"
    ''' entries. Unlike the other two dropdowns, no default value is selected.
    ''' </summary>
    Private Sub L_HOLE_WG()

        Dim dtWG As New DataTable

        ' +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' FDB-TYP mantis:2016/2040
        ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        dtWG.TableName = "gw"
        dtWG.Columns.Add("KEY", GetType(System.String))
        dtWG.Columns.Add("BEZ", GetType(System.String))

        With Me
            Dim cmd As New OdbcCommand()
            cmd.Parameters.Clear()
            Try
                cmd.Connection = .cnnPGMKAIBS
                cmd.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ? AND NUMMER > ? ORDER BY NUMMER"
                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = GW_FIRMA
                cmd.Parameters.Add("TYP", OdbcType.Char).Value = "W"
                ' NUMMER is sent as Char, so "> ?" is a text comparison against "0". Example: "0"
                ' is excluded and "1" is included.
                cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
                cmd.CommandType = CommandType.Text
                daKASGEW.SelectCommand = cmd
                dtKASGEW = New DataTable
                dtKASGEW.Clear()
                daKASGEW.Fill(dtKASGEW)
                ' When there are no rows, Exit Sub leaves the routine. The Finally block still
                ' disposes the command, but DD_WG is not rebound and keeps any earlier data
                ' source.
                If dtKASGEW.Rows.Count = 0 Then Exit Sub
            Catch ex As Exception
                Dim ee As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Finally
                If Not cmd Is Nothing Then
                    cmd.Dispose()
                End If
            End Try
        End With

        Dim j_Start As String = ""
        Dim j_Bez As String = ""
        ' As in L_HOLE_KA, this loop reads the dtKASGEW field after the Try. After a failed Fill,
        ' it uses whatever table that field last held.
        For i As Integer = 0 To dtKASGEW.Rows.Count - 1
            j_Start = GL.GLModule.iBSStr(dtKASGEW.Rows(i)("NUMMER")).Trim
            j_Bez = GL.GLModule.iBSStr(dtKASGEW.Rows(i)("BEZ1")).Trim
            dtWG.Rows.Add(New Object() {j_Start, j_Start & " " & j_Bez})
        Next

        ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' FILL COMBO
        ' ++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        Me.DD_WG.DataSource = dtWG
        Me.DD_WG.DisplayMember = "BEZ"
        Me.DD_WG.ValueMember = "KEY"
        Me.DD_WG.Appearance.ForeColor = FARBE_ANZ_V
        Me.DD_WG.Appearance.BackColor = FARBE_ANZ_H
        ' +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' FDB-TYP mantis:2016/2040 SCHLUSS 
        ' -------------------------------------------------------------------------------

    End Sub

    ''' <summary>
    ''' Same layout rules as DD_KA: headers are hidden, only BEZ is visible, and its width matches
    ''' the DD_WG control.
    ''' </summary>
    Private Sub DD_WG_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_WG.InitializeLayout

        Dim lo_ColumnLayout As UltraGridBand

        Try
            lo_ColumnLayout = e.Layout.Bands(0)
            Me.DD_WG.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            Me.DD_WG.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue
            'Spaltenüberschriften sollen nicht angezeigt werden
            lo_ColumnLayout.ColHeadersVisible = False
            Dim lich_t As UltraGridColumn
            For Each lich_t In lo_ColumnLayout.Columns
                lich_t.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                lich_t.Header.Appearance.BackColor = HeaderFarbe
                lich_t.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                Select Case lich_t.Key.ToLower
                    Case "bez"
                        lich_t.Header.Caption = ""
                        lich_t.Header.Appearance.BackColor = HeaderFarbe
                        ' The width is read when the layout is initialized, so a later resize of
                        ' DD_WG does not change the column width here.
                        lich_t.Width = Me.DD_WG.Width
                        lich_t.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        lich_t.CellAppearance.ForeColor = FARBE_ANZ_V
                        lich_t.CellAppearance.BackColor = FARBE_ANZ_H
                    Case Else
                        lich_t.Hidden = True
                End Select
            Next
            Dim intVisiblePosition As Integer = -1
            intVisiblePosition += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = intVisiblePosition
        Catch ex As Exception
            Dim ee As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
        End Try

    End Sub

End Class
