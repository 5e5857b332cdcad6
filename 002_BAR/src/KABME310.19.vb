' Lists the sheets (BLATT rows of KABMEK) of the current firm and project in the BLANZ grid and
' lets the user rename them, activate or deactivate them, and open one. L_HOLE_BL reads the KABMEK
' rows into dtKABMEK and copies them into dtMEK, which is the grid's data source. The grid
' handlers rely on dtMEK's column keys BNR, TEX and AKT. Changes are written straight back to
' KABMEK: text edits through an UPDATE in AfterExitEditMode, and activity flags through L_UP_BLA.
' Clicking a sheet sets BLATT and loads it through L_HOLE_BP and L_ANZ_OZ, while StartMerker
' blocks the handlers and BAR_Global.ASKText/DollarStatus carry the input and result of each ASK
' dialog.
Imports System.Data.Odbc
Imports VB = Microsoft.VisualBasic
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports GL

Partial Class KABME310

#Region "Deklarationen"

   Inherits CYLARIA.ENTW.iBS.iBSForm ' Wichtig, weil sonst die iBS Objekte (zB. iBS_Suche...) auf dem FORM nicht funktionieren!

#End Region

#Region "Subs"


   'Der Grid wird mit Code gefüllt, 'gebundene' ComboBox für realen Wert-Anzeigetext
   '-----------------------------------------------------------------------------
   Private Sub L_HOLE_BL()
      '-----------------------------------------------------------------------------

      Dim R1 As String
      Dim R2 As String
      Dim R3 As String
      Dim R4 As String
      Dim AktMerker As Boolean
      Dim MengenSpalte As String
      Dim ERL_KZ As String
      Dim KTRA As String

      ' Reset so that DollarStatus stays 0 after this sub unless the empty-project dialog below
      ' changes it.
      BAR_Global.DollarStatus = 0

      Cursor.Current = Cursors.WaitCursor

      ' dtMEK is rebuilt on every call, and its column order must match the positional Rows.Add
      ' below: BNR, TEX, AKT, T02, T03, BKZ, ERL, KTR.
      dtMEK = New DataTable
      dtMEK.Columns.Add("BNR", GetType(System.String))
      dtMEK.Columns.Add("TEX", GetType(System.String))
      dtMEK.Columns.Add("AKT", GetType(System.Boolean))
      dtMEK.Columns.Add("T02", GetType(System.String))
      dtMEK.Columns.Add("T03", GetType(System.String))
      dtMEK.Columns.Add("BKZ", GetType(System.String))
      dtMEK.Columns.Add("ERL", GetType(System.String))
      dtMEK.Columns.Add("KTR", GetType(System.String))

      Dim cmdBL As New Odbc.OdbcCommand
      With cmdBL
         Try
            .Connection = cnnPGMKAIBS

            ' The menu toggle picks the sort direction, so with it checked the grid lists the
            ' lowest sheet number first.
            If tsm_BLATT_SORT.Checked Then
               .CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? ORDER BY BLATT ASC"
            Else
               .CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? ORDER BY BLATT DESC"
            End If
            ' ODBC parameters bind by position, so FIRMA must be added before PROJEKT to match the
            ' two ? placeholders.
            .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            .Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            .CommandType = CommandType.Text

            daKABMEK.SelectCommand = cmdBL
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)

            ' No sheets: the grid is still bound to the empty dtMEK so its columns appear, and the
            ' sub exits before the fill loop.
            If dtKABMEK.Rows.Count = 0 Then
               '--------------------------------------------------------------------------------------------------------------------------
               ' Keine Blätter gefunden (Firma, Projekt)
               '--------------------------------------------------------------------------------------------------------------------------
               BLANZ.Show()
               BLANZ.DataSource = dtMEK
               ' With the menu item checked the hint dialog is skipped and only NochKeinBLATT is
               ' set.
               If tsm_KEIN_BLA.Checked = True Then
                  NochKeinBLATT = True
               Else
                  'Hinweis, dass es keine Blätter gibt überphüfen
                  BAR_Global.ASKText = ""
                  PutItemID(ASKText, "T0", "In diesem Projekt existiert noch kein " & LB_Aufmassblatt & "!")
                  PutItemID(ASKText, "T1", "")
                  PutItemID(ASKText, "T2", "")
                  PutItemID(ASKText, "T3", "")
                  PutItemID(ASKText, "T4", "")
                  PutItemID(ASKText, "T5", "")
                  PutItemID(ASKText, "B0", "OK")
                  PutItemID(ASKText, "B1", "Abbruch")
                  PutItemID(ASKText, "B2", "Diesen Hinweis nicht mehr anzeigen")
                  PutItemID(ASKText, "B3", "")
                  PutItemID(ASKText, "B4", "")
                  PutItemID(ASKText, "B5", "")
                  PutItemID(ASKText, "BI", "?")
                  BAR_Global.DollarStatus = 0
                  ASK()

                  ' Result 1 marks the project as having no sheet yet. Result 3 also checks
                  ' tsm_KEIN_BLA, so later calls take the silent path above. Any other result is
                  ' stored as -1 and leaves NochKeinBLATT unchanged.
                  If BAR_Global.DollarStatus = 1 Then
                     NochKeinBLATT = True
                  ElseIf BAR_Global.DollarStatus = 3 Then
                     NochKeinBLATT = True
                     tsm_KEIN_BLA.Checked = True
                  Else
                     BAR_Global.DollarStatus = -1
                  End If
               End If

               Exit Sub
            End If

         Catch ex As Exception
            ' The error is reported, and the sub then carries on into the fill loop with whatever
            ' dtKABMEK holds.
            Dim NewError As New GL.Fehlermeldung(New StackTrace, ex)

         Finally
            If cmdBL IsNot Nothing Then .Dispose()
         End Try
      End With

      R1 = ""
      R2 = ""
      R3 = ""
      R4 = ""
      AktMerker = True

      MengenSpalte = ""
      ERL_KZ = ""
      KTRA = ""

      ' Füllen der Tabelle
      '====================
      For KAB_I As Integer = 0 To dtKABMEK.Rows.Count - 1

         ' BLATT is overwritten for each row, so after the loop it holds the last row's number;
         ' with ascending sort and sheets 1, 2, 3 that is 3.
         R1 = iBSStr(dtKABMEK.Rows(KAB_I).Item("BLATT")).Trim
         BLATT.Value = R1

         R2 = iBSStr(dtKABMEK.Rows(KAB_I).Item("TEXT_01")).Trim
         R3 = iBSStr(dtKABMEK.Rows(KAB_I).Item("TEXT_02")).Trim
         R4 = iBSStr(dtKABMEK.Rows(KAB_I).Item("TEXT_03")).Trim

         ' AKTIV_KZ becomes the Boolean AKT column, which the click and sort handlers toggle.
         If iBSBool(dtKABMEK.Rows(KAB_I).Item("AKTIV_KZ")) Then
            AktMerker = True
         Else
            AktMerker = False
         End If

         KTRA = iBSStr(dtKABMEK.Rows(KAB_I).Item("KTRA")).Trim

         ' Reset per row so a sheet without any quantity flag gets "" instead of the previous
         ' row's value. The first true flag wins in the order FA, LV, VA, GS; for example,
         ' LV_MENGE and VA_MENGE both true give "LV".
         MengenSpalte = ""
         If iBSBool(dtKABMEK.Rows(KAB_I).Item("FA_MENGE")) Then
            MengenSpalte = "FA"
         ElseIf iBSBool(dtKABMEK.Rows(KAB_I).Item("LV_MENGE")) Then
            MengenSpalte = "LV"
         ElseIf iBSBool(dtKABMEK.Rows(KAB_I).Item("VA_MENGE")) Then
            MengenSpalte = "VA"
         ElseIf iBSBool(dtKABMEK.Rows(KAB_I).Item("GS_MENGE")) Then
            MengenSpalte = "GS"
         End If

         ' The ERL column holds the text "T" or "F", not a Boolean.
         If iBSBool(dtKABMEK.Rows(KAB_I).Item("ERL_KZ")) Then
            ERL_KZ = "T"
         Else
            ERL_KZ = "F"
         End If

         ' Values are added positionally, so R3 and R4 land in T02 and T03, and the quantity
         ' column code lands in BKZ.
         dtMEK.Rows.Add(R1, R2, AktMerker, R3, R4, MengenSpalte, ERL_KZ, KTRA)

      Next

      ' Anzeigen der Tabelle
      '====================    
      BLANZ.Show()
      BLANZ.DataSource = dtMEK

      Cursor.Current = Cursors.Arrow

   End Sub


   Private Sub BLANZ_BeforeSortChange(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) Handles BLANZ.BeforeSortChange
      '-----------------------------------------------------------------------------------------
      Try
         ' Only top-level band rows are handled; sorting in any child band passes through
         ' untouched.
         If e.Band.Index > 0 Then Exit Sub
         Dim NrB As UltraGrid = CType(sender, UltraGrid)

         If e.SortedColumns.Count > 0 Then
            Dim Spalte As String = ""

            ' Sorting by the AKT column inverts the flag of every row and saves each one through
            ' L_UP_BLA. For example, rows True, False, True become False, True, False, with calls
            ' passing "F", "T", "F".
            If e.SortedColumns(0).Key.ToUpper = "AKT" Then
               '-----------------------------------------------------

               For Each NrZ As UltraGridRow In BLANZ.Rows
                  If NrZ.Cells("AKT").Value = True Then
                     '-------------------------------
                     NrZ.Cells("AKT").Value = False
                     L_UP_BLA(iBSStr(NrZ.Cells("BNR").Value).Trim, "F")
                  Else
                     NrZ.Cells("AKT").Value = True
                     L_UP_BLA(iBSStr(NrZ.Cells("BNR").Value).Trim, "T")
                  End If
               Next

            End If

         End If

      Catch ex As Exception
         Dim NewError As New GL.Fehlermeldung(New StackTrace, ex)
      End Try
      Exit Sub

   End Sub

   Private Sub BLANZ_AfterExitEditMode(sender As Object, e As EventArgs) Handles BLANZ.AfterExitEditMode
      '--------------------------------------------------------------------------------
      If BLANZ.ActiveCell.Column.Header.Caption = "Bezeichnung" Then

         ' While StartMerker is set, edits in the Bezeichnung column are not saved.
         If StartMerker = True Then Exit Sub

         Dim caTEX As String = ""
         Dim cmdTEX As Odbc.OdbcCommand

         Select Case BLANZ.ActiveCell.Column.Key


            ' Only the TEX cell supplies text; if reading it fails, caTEX stays empty and the
            ' empty text is written.
            Case "TEX"  ' Feld Text ohne Kostenträger

               Try
                  caTEX = iBSStr(BLANZ.ActiveCell.Value).Trim
               Catch ex As Exception
                  caTEX = ""
               Finally
               End Try

         End Select

         cmdTEX = New OdbcCommand

         With cmdTEX
            .Connection = cnnPGMKAIBS
            Try
               .Parameters.Clear()

               ' Updates TEXT_01 of the sheet identified by firm, project and the active row's
               ' trimmed BNR, the same key L_HOLE_BL loaded.
               .CommandText = "UPDATE KABMEK SET TEXT_01 = ? " &
                  "WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"

               .Parameters.Add("TEXT_01", OdbcType.Char).Value = caTEX
               .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
               .Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
               .Parameters.Add("BLATT", OdbcType.Char).Value = iBSStr(BLANZ.ActiveRow.Cells("BNR").Value).Trim
               .CommandType = CommandType.Text
               .ExecuteNonQuery()
            Catch ex As Exception
               Dim NewError As New GL.Fehlermeldung(New StackTrace, ex)
            Finally
               If cmdTEX IsNot Nothing Then .Dispose()
            End Try
         End With

      End If

   End Sub

   Private Sub BLANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles BLANZ.KeyDown
      '------------------------------------------------------------------------------------------------
      If BLANZ.ActiveCell Is Nothing Then Exit Sub

      If BLANZ.ActiveCell.Column.Header.Caption = "Bezeichnung" Then
         '------------------------------------------------------------------------------------------------------------
         iBS_SetStatusText("Text eingeben, dann mit Enter auslösen.")
         Refresh()

         Select Case e.KeyValue

            Case Keys.Up

            Case Keys.Down

            Case Keys.Right

            Case Keys.Left

            Case Keys.PageDown

            Case Keys.PageUp

            Case Keys.Enter
               ' Enter moves focus to the BLATT control; the other listed keys fall into empty
               ' cases and do nothing here.
               BLATT.Focus()

            Case Keys.F16

            Case Keys.End

            Case Keys.Home

         End Select

      End If

   End Sub

   Private Sub BLANZ_DoubleClick(sender As Object, e As EventArgs) Handles BLANZ.DoubleClick
      '------------------------------------------------------------------------------------------------

      If StartMerker = True Then Exit Sub

      If BLANZ.ActiveCell Is Nothing Then Exit Sub

      ' IndexOf matches any caption containing LB_Blatt, and a double-click there behaves like
      ' pressing the F3 button.
      If BLANZ.ActiveCell.Column.Header.Caption.IndexOf(LB_Blatt) >= 0 Then
         F3.PerformClick()
      End If
   End Sub

   Private Sub BLANZ_ClickCell(sender As Object, e As ClickCellEventArgs) Handles BLANZ.ClickCell
      '-----------------------------------------------------------------------------------------

      If StartMerker = True Then Exit Sub

      If BLANZ.ActiveCell Is Nothing Then Exit Sub ' Leeres Datagrid

      ' A click in the Bezeichnung column moves to the row's TEX cell and opens it for editing, so
      ' typing can start at once.
      If BLANZ.ActiveCell.Column.Header.Caption = "Bezeichnung" Then
         '------------------------------------------------------------------------------------------------------------
         iBS_SetStatusText("Text eingeben, dann mit Enter auslösen.")
         Refresh()

         Dim NrZ As UltraGridRow = BLANZ.ActiveRow
         BLANZ.ActiveCell = NrZ.Cells("TEX")
         BLANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)

      Else

         '-----------------------------------------------------------
         Dim R1 As String = CType(BLANZ.ActiveCell.Value, System.String)
         Dim RowMerker As String = iBSStr(BLANZ.ActiveRow.Cells("BNR").Value).Trim

         BAR_Global.ASKText = ""
         ' Only a cell whose value reads "True" or "False" toggles activity, which is what the
         ' Boolean AKT column yields. The new flag is saved through L_UP_BLA before the dialog is
         ' shown.
         If (R1 = "True") Or (R1 = "False") Then
            If BLANZ.ActiveRow.Cells("AKT").Value = True Then
               BLANZ.ActiveRow.Cells("AKT").Value = False
               L_UP_BLA(RowMerker, "F")
               BAR_Global.ASKText = ""
               PutItemID(ASKText, "T0", "Das Aufmaßblatt '" & RowMerker & "' wurde deaktiviert")
               PutItemID(ASKText, "T1", "und wird bei der Mengenermittlung und Rechnungsschreibung nicht mehr berücksichtigt!")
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
               BAR_Global.DollarStatus = 0
               ASK()
               '-------------------------------------------
               BLANZ.ActiveRow.Cells("BNR").Appearance.BackColor = System.Drawing.Color.LightCoral
               BLANZ.ActiveRow.Cells("BNR").Appearance.FontData.Bold = DefaultableBoolean.False
               BLANZ.ActiveRow.Cells("TEX").Appearance.BackColor = System.Drawing.Color.LightCoral
               Exit Sub
            Else
               BLANZ.ActiveRow.Cells("AKT").Value = True
               L_UP_BLA(RowMerker, "T")
               BAR_Global.ASKText = ""
               PutItemID(ASKText, "T0", "Das Aufmaßblatt wurde aktiviert und wird bei der Mengenermittlung berücksichtigt!!")
               PutItemID(ASKText, "T0", "Das Aufmaßblatt '" & RowMerker & "' wurde aktiviert ")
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
               BAR_Global.DollarStatus = 0
               ASK()
               ' An activated sheet gets a bold number on LightGreen and white text, then goes on
               ' to be loaded below.
               BLANZ.ActiveRow.Cells("BNR").Appearance.BackColor = System.Drawing.Color.LightGreen
               BLANZ.ActiveRow.Cells("BNR").Appearance.FontData.Bold = DefaultableBoolean.True
               BLANZ.ActiveRow.Cells("TEX").Appearance.BackColor = System.Drawing.Color.White
            End If
         End If

         ' Reached after an activation or after a click on a non-flag cell; an inactive sheet is
         ' still loaded after this warning.
         If BLANZ.ActiveRow.Cells("AKT").Value = False Then
            BAR_Global.ASKText = ""
            PutItemID(ASKText, "T0", "Das gewählte Blatt '" & iBSStr(BLANZ.ActiveRow.Cells("BNR").Value).Trim & "' ist deaktiviert!")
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
            BAR_Global.DollarStatus = 0
            ASK()
         End If


         ' Setting BLATT first matters because L_HOLE_BP and L_ANZ_OZ run after it; any error from
         ' them is swallowed silently.
         Try
            BLATT.Value = iBSStr(BLANZ.ActiveRow.Cells("BNR").Value).Trim
            L_HOLE_BP()
            L_ANZ_OZ()

         Catch ex As Exception

         End Try

         'Alle Zeilen deaktivieren
         '------------------------------

         Dim iRow As UltraGridRow
         ' All rows are cleared first, so after the next loop at most one row, the one whose BNR
         ' equals BLATT, is active and selected.
         For Each iRow In BLANZ.Rows
            iRow.Activated = False
            iRow.Selected = False
         Next

         'Aktuelle Zeile setzen
         '---------------------
         For Each iRow In BLANZ.Rows
            If iBSStr(iRow.Cells("BNR").Value) = BLATT.Value Then
               iRow.Activated = True
               iRow.Selected = True
               Exit For
            End If
         Next

         ' BglA alone decides whether L_ADR_BGLA runs after a sheet has been opened.
         If BglA Then
            L_ADR_BGLA()
         End If
      End If

   End Sub


#End Region

End Class
