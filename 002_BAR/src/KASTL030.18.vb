' Sets up two Infragistics grids and loads lookup tables through ODBC for this form, all on the
' shared connection cnnPGMKAIBS. The loaders fill form-level DataTables through form-level data
' adapters. L_HOLE_GR also builds a key/display table from its result and binds it to the
' DD_GRUPPE drop-down, whose layout handler then shows only the display text. L_MA_TREE reads a
' stored settings string for program "STAUF" and user "ALLE", creating and saving a default one
' when none exists. It then uses the MA level counts in that string to choose which builder runs.
' Every method catches its own exceptions and passes them with a stack trace to Fehlermeldung
' instead of rethrowing, so callers carry on with whatever state was reached.
Imports System.Windows.Forms
Imports System.Data.Odbc
Imports GL
Imports GL.iBSVariable
Imports VB = Microsoft.VisualBasic

Partial Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub TLANZ_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles TLANZ.InitializeLayout

        ' ZEBRA_EIN chooses between alternating row colours set by the helper and plain solid cell
        ' borders. The per-column colour blocks below run only when it is off, so they never
        ' overwrite the zebra colours.
        If ZEBRA_EIN Then
            Call iBSuGrid_InitFarben(TLANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            TLANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
            TLANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
            TLANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If
        Try
            ' Only band 0 is configured. All columns go into the single hidden group "T1" with one
            ' level, so every column sits on one row line.
            Dim ubTLAnz As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
            ubTLAnz.LevelCount = 1
            ubTLAnz.Groups.Clear()
            ubTLAnz.ClearGroupByColumns()
            ubTLAnz.GroupHeadersVisible = False
            ubTLAnz.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            ' With RowSelect clicks and MaxSelectedRows = 1, a click always selects exactly one
            ' whole row.
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.None
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.WhenInkAvailable

            TLANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            TLANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            TLANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

            TLANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            TLANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            TLANZ.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True

            ' The global SuchzeileInGrid switch turns on a filter row whose operator defaults to
            ' Contains. Otherwise the grid keeps the default filter UI.
            If GLDLLVar.SuchzeileInGrid = True Then
                TLANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.FilterRow
                TLANZ.DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.Contains
            Else
                TLANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.Default
                TLANZ.DisplayLayout.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.Default
            End If

            Dim ugc As Infragistics.Win.UltraWinGrid.UltraGridColumn

            For Each ugc In ubTLAnz.Columns
                ugc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                ugc.Group = ubTLAnz.Groups("T1")

                ' Keys are lowercased before matching, so the case of the source column names does
                ' not matter. Any column not named here falls to Case Else and is hidden.
                Select Case ugc.Key.ToLower()
                    Case Is = "tnr"
                        ' The TNR header shows the number of rows in dtKASTL at the moment the
                        ' layout is initialized, not a column title. "#####0" prints at least one
                        ' digit with no grouping, so 0 rows gives "0" and 1234 rows gives "1234".
                        ugc.Header.Caption = Format(iBSInt(dtKASTL.Rows.Count), "#####0")
                        ugc.Width = 50
                        ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        ugc.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                        ugc.Header.Appearance.BackColor = HeaderFarbe

                        ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ' The number column is left out of row filtering, so the filter row
                        ' applies only to the text and value columns.
                        ugc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                        If ZEBRA_EIN = False Then
                            ugc.CellAppearance.ForeColor = TLANZ_FARBE_V
                            ugc.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                    Case Is = "bez"
                        ugc.Header.Caption = "Bezeichnung"
                        ugc.Width = 190
                        ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc.Header.Appearance.BackColor = HeaderFarbe
                        ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc.Level = 0
                        If ZEBRA_EIN = False Then
                            ugc.CellAppearance.ForeColor = TLANZ_FARBE_V
                            ugc.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                    Case Is = "me_"
                        ugc.Header.Caption = "ME"
                        ugc.Width = 30
                        ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc.Header.Appearance.BackColor = HeaderFarbe
                        ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc.Level = 0
                        If ZEBRA_EIN = False Then
                            ugc.CellAppearance.ForeColor = TLANZ_FARBE_V
                            ugc.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                    Case Is = "std"
                        ugc.Header.Caption = "Std h"
                        ugc.Width = 80
                        ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        ugc.Header.Appearance.BackColor = HeaderFarbe
                        ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        ugc.Level = 0
                        If ZEBRA_EIN = False Then
                            ugc.CellAppearance.ForeColor = TLANZ_FARBE_V
                            ugc.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                    Case Is = "kos"
                        ugc.Header.Caption = "EP €"
                        ugc.Width = 80
                        ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                        ugc.Header.Appearance.BackColor = HeaderFarbe

                        ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                        ugc.Level = 0

                        If ZEBRA_EIN = False Then
                            ugc.CellAppearance.ForeColor = TLANZ_FARBE_V
                            ugc.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                    Case Else
                        ugc.Hidden = True
                End Select

            Next  'ugc ..

            ' Visible positions are assigned 0 to 4 in the order TNR, BEZ, ME_, STD, KOS. This
            ' block has its own silent Catch: if one key is missing, the positions after it stay
            ' unset, but the rest of the method still runs.
            Try

                Dim ipos As Integer
                ipos = 0
                e.Layout.Bands(0).Columns("TNR").Header.VisiblePosition = ipos
                ipos = ipos + 1
                e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = ipos
                ipos = ipos + 1
                e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = ipos
                ipos = ipos + 1
                e.Layout.Bands(0).Columns("STD").Header.VisiblePosition = ipos
                ipos = ipos + 1
                e.Layout.Bands(0).Columns("KOS").Header.VisiblePosition = ipos
                ipos = ipos + 1
            Catch ex As Exception

            End Try

        Catch ex As Exception
            ' A failure in the main setup ends the handler here. The active-row colours, the
            ' saved-layout load and the grid translation below are then skipped.
            Dim st As New System.Diagnostics.StackTrace(True)
            Dim fmld As New Fehlermeldung(st, ex)
            Return
        End Try

        Try

            Dim b As Infragistics.Win.UltraWinGrid.UltraGridBand

            ' Active-row colours go on every band, not just band 0, so any child band the grid
            ' gets is coloured the same.
            For Each b In TLANZ.DisplayLayout.Bands
                With b.Override
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                End With
            Next

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(True)
            Dim fmld As New Fehlermeldung(st, ex)
            Exit Sub
        End Try

        ' The saved layout loads only after all defaults above are applied, so stored user
        ' settings win over them.
        If TLANZ.iBSLayoutVerwalten Then
            TLANZ.iBSLayoutLaden()
        End If

        ' Translation runs last, after every caption above has been assigned.
        Call iBSTranslateGrid(TLANZ)

    End Sub

    ''' <summary>
    ''' Replaces dtKASKOA_EKT with a new table of all KASKOA rows for KA_FIRMA, ordered by NUMMER.
    ''' ODBC binds the "?" markers by position, so parameters must be added in the order they appear
    ''' in the SQL.
    ''' </summary>
    Private Sub L_HOLE_KA()

        Dim cmdDB As New OdbcCommand
        Try

            cmdDB.Connection = cnnPGMKAIBS

            cmdDB.CommandText = "SELECT * FROM KASKOA WHERE FIRMA = ? ORDER BY NUMMER ASC"

            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = KA_FIRMA
            cmdDB.CommandType = CommandType.Text
            daKASKOA_EKT.SelectCommand = cmdDB
            ' The table is replaced before Fill. If Fill fails, callers see an empty table rather
            ' than the previous data.
            dtKASKOA_EKT = New DataTable
            daKASKOA_EKT.Fill(dtKASKOA_EKT)

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(True)
            Dim fmld As New Fehlermeldung(st, ex)

        Finally
            ' Finally disposes the command on both success and error paths.
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as L_HOLE_KA, but for KASSDA filtered by SD_FIRMA, with the result in
    ''' dtKASSDA_EKT.
    ''' </summary>
    Private Sub L_HOLE_SA()


        Dim cmdDB As New OdbcCommand
        Try

            cmdDB.Connection = cnnPGMKAIBS

            cmdDB.CommandText = "SELECT * FROM KASSDA WHERE FIRMA = ? ORDER BY NUMMER ASC"

            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = SD_FIRMA
            cmdDB.CommandType = CommandType.Text
            daKASSDA_EKT.SelectCommand = cmdDB
            dtKASSDA_EKT = New DataTable
            daKASSDA_EKT.Fill(dtKASSDA_EKT)

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(True)
            Dim fmld As New Fehlermeldung(st, ex)

        Finally
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Loads KASGEW rows for GW_FIRMA with TYP "S" and NUMMER above "0". It then fills the
    ''' DD_GRUPPE drop-down with one entry per row plus a leading blank entry.
    ''' </summary>
    Private Sub L_HOLE_GR()

        Dim cmdDB As New OdbcCommand
        cmdDB.Parameters.Clear()

        Try

            cmdDB.Connection = cnnPGMKAIBS

            cmdDB.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ? AND NUMMER > ? ORDER BY NUMMER"

            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = GW_FIRMA
            cmdDB.Parameters.Add("TYP", OdbcType.Char).Value = "S" 'GEWERK
            ' NUMMER is compared against a character parameter "0", so how the comparison works
            ' depends on the column's database type.
            cmdDB.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            cmdDB.CommandType = CommandType.Text
            daKASGEW.SelectCommand = cmdDB
            dtKASGEW = New DataTable
            dtKASGEW.Clear()
            daKASGEW.Fill(dtKASGEW)

            ' With no rows, the method leaves before touching DD_GRUPPE, so the drop-down keeps
            ' its previous data source. Finally still disposes the command.
            If dtKASGEW.Rows.Count = 0 Then
                Exit Sub
            End If

            '***** Combobox DD_GRUPPE füllen
            Dim dtKey As New DataTable
            dtKey.Columns.Add("KEY", GetType(String))
            dtKey.Columns.Add("DAT", GetType(String))
            ' The blank first row lets the user pick "no group" and gives the empty string as its
            ' value.
            dtKey.Rows.Add("", "")

            For I = 0 To dtKASGEW.Rows.Count - 1
                Dim Key As String = iBSStr(dtKASGEW.Rows(I).Item("NUMMER")).Trim
                Dim Dat As String = iBSStr(dtKASGEW.Rows(I).Item("BEZ1")).Trim
                ' KEY holds the trimmed number and DAT holds the number plus the description. For
                ' example, NUMMER " 12 " and BEZ1 "Beton " give KEY "12" and DAT "12 Beton".
                dtKey.Rows.Add(Key, Key & " " & Dat)
            Next

            ' Setting DataSource to Nothing first makes the drop-down drop its old binding before
            ' the new table is attached.
            DD_GRUPPE.DataSource = Nothing
            DD_GRUPPE.DataSource = dtKey

            ' The user sees DAT, while the value stored on selection is KEY.
            DD_GRUPPE.DisplayMember = "DAT"
            DD_GRUPPE.ValueMember = "KEY"

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(True)
            Dim fmld As New Fehlermeldung(st, ex)

        Finally
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Shows only the DAT column, 600 wide, under the caption "Teilleistungsgruppe". The KEY column
    ''' and any others are hidden through Case Else.
    ''' </summary>
    Private Sub DD_GRUPPE_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_GRUPPE.InitializeLayout
        Try
            Dim ubWarenschein As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

            Me.DD_GRUPPE.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            Me.DD_GRUPPE.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            ubWarenschein.LevelCount = 1
            ubWarenschein.GroupHeadersVisible = False
            ubWarenschein.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            Dim ugc As Infragistics.Win.UltraWinGrid.UltraGridColumn

            For Each ugc In ubWarenschein.Columns
                ugc.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                ugc.Group = ubWarenschein.Groups("T1")

                Select Case ugc.Key.ToLower()
                    Case Is = "dat"
                        ugc.Header.Caption = "Teilleistungsgruppe"
                        ugc.Header.ToolTipText = "Teilleistungsgruppe."
                        ugc.Width = 600
                        ugc.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc.Header.Appearance.BackColor = HeaderFarbe
                        ugc.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        ugc.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ugc.Level = 0

                    Case Else
                        ugc.Hidden = True
                End Select

            Next  'ugc ..

            Dim ipos As Integer
            ipos = 0
            ' Unlike TLANZ, this position line has no inner Try. A missing DAT column ends the
            ' handler through the outer Catch.
            e.Layout.Bands(0).Columns("DAT").Header.VisiblePosition = ipos
            ipos = ipos + 1

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(True)
            Dim fmld As New Fehlermeldung(st, ex)
            Return
        End Try

    End Sub


    ''' <summary>
    ''' Loads the single settings row for "STAUF"/"ALLE" from KAVOR, or creates it on first use. It
    ''' sets the MA level counts mast1 to mast5 from that row and then branches: to grouped mode, to
    ''' an information message for four or five levels, or to the tree builder for one to three
    ''' levels.
    ''' </summary>
    Public Sub L_MA_TREE()
        Dim cmdDB As New OdbcCommand
        cmdDB.Parameters.Clear()

        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdDB.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "STAUF"
            cmdDB.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmdDB.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdDB
            ' The existing dtKAVOR is cleared and refilled, not replaced, so anything bound to it
            ' stays attached.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The command builder generates insert, update and delete commands from the SELECT, so
            ' daKAVOR.Update below can save a new row. Passing True names the parameters after the
            ' columns.
            Dim cmb As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmb.GetDeleteCommand(True)

            Dim drvor As String = ""

            ' With no stored row, a default settings string is built: every grouping flag is "F",
            ' every level count is "0", and the window position is 0,0. It is saved at once, so
            ' the next call finds the row.
            If dtKAVOR.Rows.Count = 0 Then
                Dim drNEU As DataRow
                drNEU = dtKAVOR.NewRow
                PutItemID(drvor, "TL_GRU", "F")
                PutItemID(drvor, "MA_GRU", "F")
                PutItemID(drvor, "GE_GRU", "F")
                PutItemID(drvor, "LO_GRU", "F")
                PutItemID(drvor, "TL_ST5", "0")
                PutItemID(drvor, "TL_ST4", "0")
                PutItemID(drvor, "TL_ST3", "0")
                PutItemID(drvor, "TL_ST2", "0")
                PutItemID(drvor, "TL_ST1", "0")
                PutItemID(drvor, "MA_ST5", "0")
                PutItemID(drvor, "MA_ST4", "0")
                PutItemID(drvor, "MA_ST3", "0")
                PutItemID(drvor, "MA_ST2", "0")
                PutItemID(drvor, "MA_ST1", "0")
                PutItemID(drvor, "GE_ST5", "0")
                PutItemID(drvor, "GE_ST4", "0")
                PutItemID(drvor, "GE_ST3", "0")
                PutItemID(drvor, "GE_ST2", "0")
                PutItemID(drvor, "GE_ST1", "0")
                PutItemID(drvor, "LO_ST5", "0")
                PutItemID(drvor, "LO_ST4", "0")
                PutItemID(drvor, "LO_ST3", "0")
                PutItemID(drvor, "LO_ST2", "0")
                PutItemID(drvor, "LO_ST1", "0")
                PutItemID(drvor, "X_POS", "0")
                PutItemID(drvor, "Y_POS", "0")
                drNEU("DRVOR") = drvor
                drNEU("PROGRAMM") = "STAUF"
                drNEU("BENUTZER") = "ALLE"
                dtKAVOR.Rows.Add(drNEU)
                daKAVOR.Update(dtKAVOR)
            Else
                ' Only the first matching row is used, even if several exist.
                drvor = dtKAVOR.Rows(0).Item("DRVOR")
            End If


            ' The five MA level counts are read from the settings string into form-level fields
            ' for the branching below and for the builders.
            mast5 = GL.GLModule.iBSInt(GetItemID(drvor, "MA_ST5"))
            mast4 = GL.GLModule.iBSInt(GetItemID(drvor, "MA_ST4"))
            mast3 = GL.GLModule.iBSInt(GetItemID(drvor, "MA_ST3"))
            mast2 = GL.GLModule.iBSInt(GetItemID(drvor, "MA_ST2"))
            mast1 = GL.GLModule.iBSInt(GetItemID(drvor, "MA_ST1"))

            ' When MA_GRU is "T", grouped mode takes over. L_MA_GRU runs and the tree logic below
            ' is skipped, with Finally still disposing the command.
            If iBSStr(GetItemID(drvor, "MA_GRU")) = "T" Then
                magru_org = True
                Call L_MA_GRU()
                Exit Sub
            End If

            ' A first level of 0 forces matre to False, so L_MA_EIN still runs but no tree is
            ' built. Otherwise matre keeps the value it already had.
            If mast1 = 0 Then
                matre = False
            End If

            Call L_MA_EIN()

            ' The deepest non-zero level decides the branch. For example, MA_ST1=2, MA_ST2=3 and
            ' MA_ST3=0 give mast3 = 0 and mast2 = 3, so L_MA_TREE2(2, 3) is called.
            If matre = True Then
                If mast5 > 0 Then
                    ' For five or four levels, only a message is shown: T0 holds the text, B0 an
                    ' "OK" button, and BI "I". DollarStatus is reset to 0 before ASK, and no tree
                    ' builder is called in this method.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die MA Struktur hat fünf Stufen! Es wird eine Liste erzeugt!")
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
                    DollarStatus = 0
                    Call ASK()

                ElseIf mast4 > 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die MA Struktur hat vier Stufen! Es wird eine Liste erzeugt!")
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
                    DollarStatus = 0
                    Call ASK()
                ElseIf mast3 > 0 Then
                    ' Three levels pass all three counts to the three-level builder. Two and one
                    ' levels below pass theirs the same way.
                    Call L_MA_TREE3(mast1, mast2, mast3)
                ElseIf mast2 > 0 Then
                    Call L_MA_TREE2(mast1, mast2)
                ElseIf mast1 > 0 Then
                    Call L_MA_TREE1(mast1)
                End If
            End If
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(True)
            Dim fmld As New Fehlermeldung(st, ex)
            ' Exit Sub inside Catch still runs Finally, so the command is disposed on the error
            ' path too.
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If

        End Try

    End Sub

End Class
