' Shows a fixed list of screens in the SAANZ grid and loads and saves one user's project filter
' settings. L_HOLE_SA builds an in-memory table of code and caption pairs and binds it to SAANZ;
' binding raises SAANZ_InitializeLayout, which turns the grid into a single-column, read-only
' list. L_HOLE_PR and L_SETZE_PR share daKAVOR, dtKAVOR and cnnPGMKAIBS and work on the KAVOR row
' where PROGRAMM is "PROANZ" and BENUTZER is DD_USER. All settings live as keyed items inside that
' row's DRVOR string. L_HOLE_PR creates the row if it is missing, so calling it before L_SETZE_PR
' ensures the save finds a row to write. Errors are caught and handed to Fehlermeldung rather than
' thrown to the caller.
Option Explicit On

Imports System.Windows.Forms
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid
Imports Aloaha_ZUGFeRD
Imports System.Drawing
Imports System.Math
Imports Infragistics.Win
Imports GL

Partial Public Class KADFA900
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Define"

#End Region

#Region "Sub L_HOLE_SA()"
    ''' <summary>
    ''' Rebuilds the SAANZ source from scratch on each call: one table "art" with a code column S1
    ''' and a caption column ART, 13 fixed rows, then binds it.
    ''' </summary>
    Private Sub L_HOLE_SA()
        Try

            Dim dsSA As New System.Data.DataSet
            Dim tabellenAnlegenArt As New System.Data.DataTable
            Dim C1 As System.Data.DataColumn

            ' The alpha is 255, so the colours are fully opaque; any saanz_farbe_* value outside
            ' 0–255 makes FromArgb throw, and the outer Catch then leaves SAANZ unbound because
            ' DataSource was already cleared below.
            SAANZ.ForeColor = System.Drawing.Color.FromArgb(255, saanz_farbe_vr, saanz_farbe_vg, saanz_farbe_vb)
            SAANZ.BackColor = System.Drawing.Color.FromArgb(255, saanz_farbe_hr, saanz_farbe_hg, saanz_farbe_hb)
            ' Drops the previous binding before the new dataset is assigned at the end.
            SAANZ.DataSource = Nothing

            tabellenAnlegenArt.TableName = "art"

            ' S1 holds the code and ART the caption shown to the user; the layout handler hides
            ' every column except ART.
            C1 = tabellenAnlegenArt.Columns.Add("S1", GetType(String))
            C1 = tabellenAnlegenArt.Columns.Add("ART", GetType(String))

            dsSA.Tables.Add(tabellenAnlegenArt)

            ' A failure while adding rows is reported here, but execution continues, so the grid
            ' is still bound with the rows added so far.
            Try

                tabellenAnlegenArt.Rows.Add("KABOZ111", "OZ M a s k e [Definition der Positionsnummer]")
                tabellenAnlegenArt.Rows.Add("KABDT111", "D a t e n i m p o r t [GAEB]")
                tabellenAnlegenArt.Rows.Add("KABEU111", "D a t e n i m p o r t [Excel]")
                tabellenAnlegenArt.Rows.Add("KABKD111", "K a l k u l a t i o n s d a t e n")
                tabellenAnlegenArt.Rows.Add("KABZG111", "Z u s c h l ä g e")
                tabellenAnlegenArt.Rows.Add("KABKA111", "K o s t e n a r t e n")
                tabellenAnlegenArt.Rows.Add("KABPA111", "P o s i t i o n s a r t e n")
                tabellenAnlegenArt.Rows.Add("KABAT111", "A n g e b o t s t e x t e")
                tabellenAnlegenArt.Rows.Add("KABEA111", "EP A u f t e i l u n g")
                tabellenAnlegenArt.Rows.Add("KABAD111", "A u f t r a g s d a t e n")
                tabellenAnlegenArt.Rows.Add("KABSB111", "D e c k b l a t t [ N a c h l ä s s e ]")
                tabellenAnlegenArt.Rows.Add("KABAZ111", "A b s c h l a g s z a h l u n g e n")
                tabellenAnlegenArt.Rows.Add("KABPO113", "P o s i t i o n s v e r w a l t u n g")

            Catch ex As Exception
                Dim st As New System.Diagnostics.StackTrace(ex, True)
                Dim fm As New Fehlermeldung(st, ex)
            Finally
            End Try


            ' Assigning the data source raises InitializeLayout, which runs SAANZ_InitializeLayout
            ' below.
            SAANZ.DataSource = dsSA

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(ex, True)
            Dim fm As New Fehlermeldung(st, ex)
        End Try
    End Sub
#End Region

#Region "Sub SAANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles SAANZ.InitializeLayout"
    ''' <summary>
    ''' Puts every column into one group "T1" on a single level, shows only ART as a non-editable
    ''' list with row numbers, and then applies the optional active-row colours, the active-cell
    ''' colour and the translation.
    ''' </summary>
    Private Sub SAANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles SAANZ.InitializeLayout

        Try

            Dim b As UltraGridBand
            Dim ZZZ As Integer
            Dim c As Infragistics.Win.UltraWinGrid.UltraGridColumn

            b = e.Layout.Bands(0)

            b.LevelCount = 1
            b.GroupHeadersVisible = False

            b.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None

            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Default

            ' The drop-down style is set, but ART is made NoEdit in the loop below, so its cells
            ' cannot be changed.
            b.Columns("ART").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
            b.Columns("ART").Group = b.Groups("T1")
            b.Columns("ART").Level = 0
            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.VisibleIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ImageAndText

            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.RowSelectorAppearance.Image = My.Resources.forwd_32
            ' Clicking a cell selects the whole row (CellClickAction above), and at most 10 rows
            ' can be selected at once.
            e.Layout.Override.MaxSelectedRows = 10
            e.Layout.Override.ShowInkButton = ShowInkButton.OnActiveRowWhenNecessary

            e.Layout.Override.BorderStyleRow = UIElementBorderStyle.Solid

            ' Column headers are hidden, so the grid looks like a plain numbered list.
            SAANZ.DisplayLayout.Bands(0).ColHeadersVisible = False

            SAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            SAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            Dim E1 As Infragistics.Win.UltraWinGrid.ColumnEnumerator
            E1 = b.Columns.GetEnumerator()
            While E1.MoveNext()
                c = E1.Current()
                ' Every column starts as editable; ART is overridden to NoEdit and all other
                ' columns are hidden, so in effect nothing is editable.
                c.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                c.Group = b.Groups("T1")

                ' Keys are lower-cased first, so the column "ART" matches the case "art".
                Select Case c.Key.ToLower

                    Case Is = "art"
                        c.Header.Caption = "W e i t e r e   P r o j e k t d a t e n"
                        c.Header.ToolTipText = "Weitere Projektdaten"
                        c.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        c.Header.Appearance.TextVAlign = Infragistics.Win.VAlign.Middle
                        c.Header.Appearance.ForeColor = Color.Black
                        c.Header.Appearance.BackColor = Color.SteelBlue
                        c.Header.Appearance.FontData.Bold = DefaultableBoolean.True
                        c.Width = 60
                        c.CellActivation = Activation.NoEdit
                        c.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        c.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                        c.CellAppearance.ForeColor = SAANZ.ForeColor
                        c.CellAppearance.BackColor = SAANZ.BackColor
                        c.CellAppearance.FontData.Bold = DefaultableBoolean.True
                        c.AllowRowFiltering = DefaultableBoolean.False
                        c.Level = 0
                        c.TabStop = True

                    ' Any other column, currently S1, is hidden and kept out of the column
                    ' chooser, so users cannot show the codes.
                    Case Else
                        c.Hidden = True
                        c.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True


                End Select

            End While

            ' ZZZ counts visible positions; only ART gets one, position 0.
            ZZZ = 0

            e.Layout.Bands(0).Columns("ART").Header.VisiblePosition = ZZZ
            ZZZ = ZZZ + 1

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(ex, True)
            Dim fm As New Fehlermeldung(st, ex)
        End Try

        ' Kept outside the layout Try, so the active-row colours are applied even if the layout
        ' steps above failed.
        If BAR_Global.ZEBRA_EIN Then
            Try
                Dim hbe As Infragistics.Win.UltraWinGrid.BandEnumerator
                hbe = SAANZ.DisplayLayout.Bands.GetEnumerator()
                While hbe.MoveNext()
                    Dim cb As Infragistics.Win.UltraWinGrid.UltraGridBand = hbe.Current()
                    With cb
                        With cb.Override
                            .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                            .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                        End With
                    End With
                End While

            Catch ex As Exception
                Dim st As New System.Diagnostics.StackTrace(ex, True)
                Dim fm As New Fehlermeldung(st, ex)
            End Try
        End If

        ' Always applied, whatever ZEBRA_EIN is set to.
        e.Layout.Override.ActiveCellAppearance.BackColor = Color.Tomato

        ' Runs last so it sees the captions and tooltips set above.
        iBSTranslate.iBSTranslateGrid(SAANZ)

    End Sub
#End Region

#Region "Sub L_HOLE_PR()"
    ''' <summary>
    ''' Reads the user's KAVOR row, inserting an empty one the first time, and copies each keyed
    ''' item from DRVOR into the filter controls.
    ''' </summary>
    Private Sub L_HOLE_PR()
        Dim SCHNEPR As System.Data.Odbc.OdbcCommand
        SCHNEPR = New System.Data.Odbc.OdbcCommand()
        SCHNEPR.Parameters.Clear()
        Try
            SCHNEPR.Connection = cnnPGMKAIBS

            ' ODBC binds "?" placeholders by position, not by name, so the parameters must be
            ' added in the same order as they appear in the query.
            SCHNEPR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            SCHNEPR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "PROANZ"
            SCHNEPR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = DD_USER.Value

            SCHNEPR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = SCHNEPR
            ' Clears rows from an earlier load so that Rows(0) below is the row just read.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder derives its statements from the SELECT already set on daKAVOR;
            ' generating update and delete commands needs the query to return a key column.
            Dim cb As New System.Data.Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim LL_KAVOR As String = ""

            ' First use for this user: saves a row with an empty DRVOR right away, so a later
            ' L_SETZE_PR finds a row to update.
            If dtKAVOR.Rows.Count = 0 Then
                Dim dr As DataRow = dtKAVOR.NewRow()

                dr("DRVOR") = LL_KAVOR
                dr("PROGRAMM") = "PROANZ"
                dr("BENUTZER") = DD_USER.Value
                dtKAVOR.Rows.Add(dr)
                daKAVOR.Update(dtKAVOR)

            Else
                ' If several rows match, only the first one is used.
                LL_KAVOR = iBSStr((dtKAVOR.Rows(0))("DRVOR")).Trim
            End If


            ' Only "T" checks CB_KA; an empty value, "F" or any other text leaves it unchecked.
            If iBSStr(GetItemID(LL_KAVOR, "NUR_KA")).Trim = "" Then
                CB_KA.Checked = False
            Else
                If iBSStr(GetItemID(LL_KAVOR, "NUR_KA")).Trim = "T" Then
                    CB_KA.Checked = True
                Else
                    CB_KA.Checked = False
                End If
            End If

            ' The key names must match those written in L_SETZE_PR; the first range uses
            ' PR_VON/PR_BIS, while ranges 2–5 use the shortened PR_VOn/PR_BIn.
            PR_GRUPPE.Value = iBSStr(GetItemID(LL_KAVOR, "PR_GRUPPE"))
            PR_GRUPPE_N.Value = iBSStr(GetItemID(LL_KAVOR, "PR_GRUPPE_N"))

            PR_VON1.Value = iBSStr(GetItemID(LL_KAVOR, "PR_VON"))
            PR_BIS1.Value = iBSStr(GetItemID(LL_KAVOR, "PR_BIS"))

            PR_VON2.Value = iBSStr(GetItemID(LL_KAVOR, "PR_VO2"))
            PR_BIS2.Value = iBSStr(GetItemID(LL_KAVOR, "PR_BI2"))

            PR_VON3.Value = iBSStr(GetItemID(LL_KAVOR, "PR_VO3"))
            PR_BIS3.Value = iBSStr(GetItemID(LL_KAVOR, "PR_BI3"))

            PR_VON4.Value = iBSStr(GetItemID(LL_KAVOR, "PR_VO4"))
            PR_BIS4.Value = iBSStr(GetItemID(LL_KAVOR, "PR_BI4"))

            PR_VON5.Value = iBSStr(GetItemID(LL_KAVOR, "PR_VO5"))
            PR_BIS5.Value = iBSStr(GetItemID(LL_KAVOR, "PR_BI5"))

            ' The five status drop-downs use keys STAT01 to STAT05.
            DD_STA1.Value = iBSStr(GetItemID(LL_KAVOR, "STAT01"))
            DD_STA2.Value = iBSStr(GetItemID(LL_KAVOR, "STAT02"))
            DD_STA3.Value = iBSStr(GetItemID(LL_KAVOR, "STAT03"))
            DD_STA4.Value = iBSStr(GetItemID(LL_KAVOR, "STAT04"))
            DD_STA5.Value = iBSStr(GetItemID(LL_KAVOR, "STAT05"))

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(ex, True)
            Dim fm As New Fehlermeldung(st, ex)

        Finally
            ' The command is disposed even when the load fails.
            If Not SCHNEPR Is Nothing Then SCHNEPR.Dispose()

        End Try
    End Sub
#End Region

#Region "Sub L_SETZE_PR()"

    ''' <summary>
    ''' Writes the control values back into the user's DRVOR string and saves the row; it never
    ''' creates a row and stops with a message if none exists.
    ''' </summary>
    Private Sub L_SETZE_PR()
        Dim SCHNEPR As System.Data.Odbc.OdbcCommand
        SCHNEPR = New System.Data.Odbc.OdbcCommand()
        SCHNEPR.Parameters.Clear()
        Try

            SCHNEPR.Connection = cnnPGMKAIBS

            SCHNEPR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            SCHNEPR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "PROANZ"
            SCHNEPR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = DD_USER.Value

            SCHNEPR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = SCHNEPR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' No row means L_HOLE_PR has not stored one for this user; an info dialog is shown and
            ' nothing is saved.
            If dtKAVOR.Rows.Count = 0 Then
                ' ASKText is reset before it is filled, so no text from an earlier dialog carries
                ' over; T0 holds the message and B0 the only button.
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Die Benutzereinstellungen [PROANZ/Benutzer] für die Projektfilter sind nicht vorhanden")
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
                Return
            End If

            ' The builder is created only after a row is known to exist, since the update below
            ' must modify that row.
            Dim cb As New System.Data.Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim LL_KAVOR As String

            ' Edits start from the stored string rather than an empty one, so the items are
            ' written into the existing DRVOR content.
            LL_KAVOR = iBSStr(dtKAVOR.Rows(0)("DRVOR")).Trim
            Dim dr As DataRow = dtKAVOR.Rows(0)

            ' Always stores "T" or "F"; L_HOLE_PR reads "F" as unchecked.
            If CB_KA.Checked Then
                PutItemID(LL_KAVOR, "NUR_KA", "T")
            Else
                PutItemID(LL_KAVOR, "NUR_KA", "F")
            End If


            PutItemID(LL_KAVOR, "PR_GRUPPE", PR_GRUPPE.Value)
            PutItemID(LL_KAVOR, "PR_GRUPPE_N", PR_GRUPPE_N.Value)

            PutItemID(LL_KAVOR, "PR_VON", PR_VON1.Value)
            PutItemID(LL_KAVOR, "PR_BIS", PR_BIS1.Value)

            PutItemID(LL_KAVOR, "PR_VO2", PR_VON2.Value)
            PutItemID(LL_KAVOR, "PR_BI2", PR_BIS2.Value)

            PutItemID(LL_KAVOR, "PR_VO3", PR_VON3.Value)
            PutItemID(LL_KAVOR, "PR_BI3", PR_BIS3.Value)

            PutItemID(LL_KAVOR, "PR_VO4", PR_VON4.Value)
            PutItemID(LL_KAVOR, "PR_BI4", PR_BIS4.Value)

            PutItemID(LL_KAVOR, "PR_VO5", PR_VON5.Value)
            PutItemID(LL_KAVOR, "PR_BI5", PR_BIS5.Value)

            ' Each status value is written in its own Try; if one fails, its key is set to "" and
            ' the rest of the save still goes ahead.
            Try
                PutItemID(LL_KAVOR, "STAT01", DD_STA1.Value)
            Catch ex As Exception
                PutItemID(LL_KAVOR, "STAT01", "")
            End Try

            Try
                PutItemID(LL_KAVOR, "STAT02", DD_STA2.Value)
            Catch ex As Exception
                PutItemID(LL_KAVOR, "STAT02", "")
            End Try

            Try
                PutItemID(LL_KAVOR, "STAT03", DD_STA3.Value)
            Catch ex As Exception
                PutItemID(LL_KAVOR, "STAT03", "")
            End Try

            Try
                PutItemID(LL_KAVOR, "STAT04", DD_STA4.Value)
            Catch ex As Exception
                PutItemID(LL_KAVOR, "STAT04", "")
            End Try

            Try
                PutItemID(LL_KAVOR, "STAT05", DD_STA5.Value)
            Catch ex As Exception
                PutItemID(LL_KAVOR, "STAT05", "")
            End Try

            ' Key columns are set to the same values used in the query, so the row stays matched
            ' to "PROANZ" and the current user.
            dr("DRVOR") = LL_KAVOR
            dr("PROGRAMM") = "PROANZ"
            dr("BENUTZER") = DD_USER.Value

            ' Sends the modified row through the generated UpdateCommand.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(ex, True)
            Dim fm As New Fehlermeldung(st, ex)

        Finally
            ' The command is disposed on every path, including the early Return after the dialog.
            If Not SCHNEPR Is Nothing Then SCHNEPR.Dispose()

        End Try
    End Sub

#End Region


End Class
