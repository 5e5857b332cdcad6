' Applies the position type picked in the tscb_PA box to every grid row in OZANZ whose MARK cell
' is checked. The handler counts the marked rows and asks for confirmation through ASK, using
' dialog items collected in BAR_Global.ASKText. It then updates the POSART column of KABPOS for
' each marked OZ and reports how many rows were changed. Finally it calls L_OZ_LIST. The
' StartMerker flag stops the handler's own reset of the box text from starting the handler again.
Imports iBS = CYLARIA.ENTW.iBS

Partial Public Class POSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "tscb_PA..."

    Private Sub tscb_PA_TextChanged(sender As Object, e As EventArgs) Handles tscb_PA.TextChanged

        ' StartMerker is set just before the text is cleared in code, so that one TextChanged
        ' event is swallowed and the flag is cleared again. An empty text also never starts a
        ' transfer.
        If StartMerker = True Or tscb_PA.Text = "" Then
            StartMerker = False
            Exit Sub
        End If

        BAR_Global.ASKText = ""
        ' The first pass only counts marked rows, so the dialog can show the count before anything
        ' is written.
        Dim MerkNR As Integer = 0

        For Each Zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
            If Zeile.Cells.Item("MARK").Value = True Then
                MerkNR += 1
            End If
        Next

        If MerkNR = 0 Then
            BAR_Global.ASKText = ""
            ' Dialog items are keyed T0–T5 for text lines, B0–B5 for buttons and BI for the icon
            ' marker. Every key is written, with unused ones left empty, after ASKText has been
            ' reset.
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Es sind keine Positionen zur Übernahme der gewählten Positionsart")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "'" & tscb_PA.Text & "'")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "markiert!")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "!")
            ' DollarStatus is zeroed before this single-button dialog, so no answer from an
            ' earlier dialog is carried over.
            BAR_Global.DollarStatus = 0
            ASK()
            StartMerker = True
            tscb_PA.Text = ""                                                                     ' momentane Eingabe zurück
            tscb_PA.Focus()
            Exit Sub
        Else
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Soll die Positionsart '" & tscb_PA.Text & "' in die")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "'" & MerkNR & "' markierten Positionen übernommen werden?")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "Abbruch und markierte Positionen entfernen")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "Abbruch und markierte Positionen 'nicht' entfernen")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
            ASK()
            ' Status 2 unmarks and deselects the marked rows, while status 3 only deselects them
            ' and keeps MARK set. Both end without any update, and any other answer continues to
            ' the transfer.
            If BAR_Global.DollarStatus = 2 Then         'Nein Markierung löschen und dann beenden
                For Each Zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                    If Zeile.Cells.Item("MARK").Value = True Then
                        Zeile.Selected = False
                        Zeile.Cells("MARK").Value = False
                    End If
                Next
                Exit Sub
            ElseIf BAR_Global.DollarStatus = 3 Then     'gewählte Markierung löschen und beenden
                For Each Zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                    If Zeile.Cells.Item("MARK").Value = True Then
                        Zeile.Selected = False
                    End If
                Next
                Exit Sub
            End If
        End If

        ' L_PB_ANZ is given the marked count before the loop, UPB is stepped once per marked row,
        ' and L_PB_ANZ("AUS", 0) follows the loop.
        L_PB_ANZ("EIN", MerkNR)
        iBS_SetStatusText("Übernahme in die  Positionen aktiv...")
        Me.Refresh()

        Dim Split1() As String
        Dim WPA As String = ""                                                                    ' Suchfeld für Positionsart

        ' Only the text before the first "·" is used as the type code. For example, "007·Text"
        ' gives "007", leading zeros are trimmed to "7", and that result goes through iBSStr and
        ' Trim. Text without "·" is used whole.
        Split1 = tscb_PA.Text.Split("·")
        ' MerkNR is reused as the success counter. It is raised for each marked row and lowered
        ' again for every skipped or failed row, so the final message counts only rows that
        ' reached ExecuteNonQuery without an exception.
        MerkNR = 0
        WPA = GL.GLModule.iBSStr(Split1(0).TrimStart("0")).Trim()
        Dim CmdOZP As New System.Data.Odbc.OdbcCommand
        CmdOZP.Connection = cnnPGMKAIBS
        For Each Zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
            If Zeile.Cells.Item("MARK").Value = True Then
                UPB.PerformStep()
                MerkNR += 1
                ' KAS113_LSHIFT receives the row's OZ__ value and the BAR_Global G_ fields. Of
                ' those fields, only G_POS is checked afterwards.
                KAS113.KAS113_LSHIFT(Zeile.Cells("OZ__").Value,
                                     BAR_Global.G_OZST5,
                                     BAR_Global.G_OZST4,
                                     BAR_Global.G_OZST3,
                                     BAR_Global.G_OZST2,
                                     BAR_Global.G_OZST1,
                                     BAR_Global.G_OZPOS,
                                     BAR_Global.G_OZIND,
                                     BAR_Global.G_ST5,
                                     BAR_Global.G_ST4,
                                     BAR_Global.G_ST3,
                                     BAR_Global.G_ST2,
                                     BAR_Global.G_ST1,
                                     BAR_Global.G_POS,
                                     BAR_Global.G_IND,
                                     BAR_Global.G_DROZ)
                ' Rows for which G_POS stays empty are not updated and jump to mySkip.
                If BAR_Global.G_POS = "" Then
                    MerkNR -= 1
                    GoTo mySkip
                End If
                ' The command is reused for every row, so the parameters from the previous row
                ' must be removed before the new ones are added.
                CmdOZP.Parameters.Clear()
                Try
                    CmdOZP.Connection = cnnPGMKAIBS
                    CmdOZP.CommandText = "UPDATE KABPOS" &
                                         " SET POSART = ?" &
                                         " WHERE FIRMA = ?" &
                                         " AND PROJEKT = ?" &
                                         " AND OZ = ?"
                    ' ODBC binds "?" placeholders by position, so the parameters must be added in
                    ' the same order as in the SQL: POSART, FIRMA, PROJEKT, OZ.
                    CmdOZP.Parameters.Add("POSART", System.Data.Odbc.OdbcType.Char).Value = WPA
                    CmdOZP.Parameters.Add("FIRMA", System.Data.Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    CmdOZP.Parameters.Add("PROJEKT", System.Data.Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    CmdOZP.Parameters.Add("OZ", System.Data.Odbc.OdbcType.Char).Value = Zeile.Cells("OZ__").Value
                    CmdOZP.CommandType = CommandType.Text
                    CmdOZP.ExecuteNonQuery()
                Catch ex As Exception
                    ' A failed update does not stop the loop. It only lowers the success count.
                    MerkNR -= 1
                Finally
                    If CmdOZP IsNot Nothing Then CmdOZP.Dispose()
                End Try
            End If
' Label for the GoTo from the G_POS check, so skipped rows go straight to the next one.
mySkip:
        Next
        L_PB_ANZ("AUS", 0)

        BAR_Global.ASKText = ""
        ' The reported number is the success count built up in the loop, not the number of marked
        ' rows.
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Die gewählte Positionsart wurde in '" & MerkNR & "' Positionen übernommen!")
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
        GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")
        BAR_Global.DollarStatus = 0
        ASK()

        ' L_OZ_LIST runs only after the summary dialog, and only on the transfer path. The early
        ' exits above never reach it.
        L_OZ_LIST()

    End Sub

#End Region

End Class
