' Drives the ASKMESS form's display options, the storage of one text per key, and three
' sound-selection menus. Font menu handlers set check marks and then call L_FONT, which rebuilds
' fonts, alignment and bold state from all current checks at once. L_HOLE_ASK reads the KAASK row
' whose BEZ matches the trimmed tx(0) into ASKMESS_EIN. L_SETZE_ASK writes the editor back under
' the same key and deletes the row when the editor is empty; both share daKAASK and dtKAASK, and
' saving reuses the table that loading created. The I, F and W menu groups each keep one checked
' item and play a preview sound through KASOUT.SOUND when a selection is made.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinTree

Imports System.Drawing.Printing
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders
Imports Infragistics.Win.UltraWinGrid.ExcelExport

Imports GL

Partial Public Class ASKMESS
    Inherits System.Windows.Forms.Form


#Region "FONT..."

    ''' <summary>
    ''' If the 12-point item reads unchecked when the handler runs, it is set checked and the
    ''' handler returns at once, without clearing the other sizes or calling L_FONT. Only when it is
    ''' already checked are the 8 to 11 items cleared and the font reapplied. In both paths the size
    ''' drop-down is shown again, so the menu stays open after the click.
    ''' </summary>
    Private Sub tsmi_12_Click(sender As Object, e As EventArgs) Handles tsmi_12.Click

        If Not tsmi_12.Checked Then
            tsmi_12.Checked = True
            tssb_FONT.ShowDropDown()
            Exit Sub
        End If
        ' The other sizes must be cleared because L_FONT takes the first checked size from 8
        ' upward; with 9 still checked, 12 would never be applied.
        tsmi_08.Checked = False
        tsmi_09.Checked = False
        tsmi_10.Checked = False
        tsmi_11.Checked = False

        Call L_FONT()
        tssb_FONT.ShowDropDown()

    End Sub
    ''' <summary>
    ''' Bold is read from tsm_FETT inside L_FONT, so this handler only reapplies the current size,
    ''' alignment and weight, then reopens the font menu.
    ''' </summary>
    Private Sub tsm_FETT_Click(sender As Object, e As EventArgs) Handles tsm_FETT.Click
        Call L_FONT()
        tssb_FONT.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Collapses the form to zero width and expands it back in 40-pixel steps, repainting after
    ''' each step. It runs on the UI thread, so the form takes no other input until both loops end.
    ''' Example with a width of 940: the shrink loop sets 940, 900 … 20, width 0 is then set
    ''' explicitly, a 50 ms pause follows, and the grow loop sets 0, 40 … 920 before the saved 940
    ''' is restored.
    ''' </summary>
    Private Sub tsm_ANIMIERT_Click(sender As Object, e As EventArgs) Handles tsm_ANIMIERT.Click

        ' The start width is saved because the stepped loops only land exactly on it when it is a
        ' multiple of 40.
        Dim m_width As Integer = Me.Width
        For i = Me.Width To 0 Step -40
            Me.Width = i
            Me.Refresh()
        Next
        Me.Width = 0
        Me.Refresh()
        Threading.Thread.Sleep(50)

        For i = 0 To m_width Step 40
            Me.Width = i
            Me.Refresh()
        Next
        Me.Width = m_width
        tssb_FONT.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Rebuilds the fonts of ASKMESS_TEXT and ASKMESS_EIN from the menu check states, so the result
    ''' reflects the whole set of checks rather than just the last click. The size is the first
    ''' checked item in the order 8, 9, 10, 11, 12; with none checked, 10 is used. Both controls
    ''' always get the same family, size and style.
    ''' </summary>
    Private Sub L_FONT()
        ' Bold is the only style the menu can add; every other case stays Regular.
        Dim style As System.Drawing.FontStyle = System.Drawing.FontStyle.Regular
        If tsm_FETT.Checked Then
            style = System.Drawing.FontStyle.Bold
        End If
        If tsmi_08.Checked Then
            ASKMESS_TEXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, style)
            ASKMESS_EIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, style)
        ElseIf tsmi_09.Checked Then
            ASKMESS_TEXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9, style)
            ASKMESS_EIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 9, style)
        ElseIf tsmi_10.Checked Then
            ASKMESS_TEXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, style)
            ASKMESS_EIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, style)
        ElseIf tsmi_11.Checked Then
            ASKMESS_TEXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 11, style)
            ASKMESS_EIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 11, style)
        ElseIf tsmi_12.Checked Then
            ASKMESS_TEXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, style)
            ASKMESS_EIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, style)
        Else
            ASKMESS_TEXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, style)
            ASKMESS_EIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, style)
        End If


        ' tsm_LINKS switches the question text between left-aligned and centred; the vertical
        ' alignment is middle in both cases.
        If tsm_LINKS.Checked Then
            ASKMESS_TEXT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Else
            ASKMESS_TEXT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        End If

        ' Only the F1 to F6 controls that are visible are changed. A hidden one keeps its earlier
        ' bold setting and can show a different weight when it is made visible later.
        If tsm_FETT.Checked Then
            If F1.Visible Then F1.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            If F2.Visible Then F2.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            If F3.Visible Then F3.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            If F4.Visible Then F4.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            If F5.Visible Then F5.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            If F6.Visible Then F6.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        Else
            If F1.Visible Then F1.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
            If F2.Visible Then F2.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
            If F3.Visible Then F3.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
            If F4.Visible Then F4.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
            If F5.Visible Then F5.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
            If F6.Visible Then F6.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False

        End If

    End Sub
    ''' <summary>
    ''' The toolbar button and the menu item share one reset: the button simply triggers the menu
    ''' item's Click handler.
    ''' </summary>
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub
    ''' <summary>
    ''' Resets the window geometry to fixed values: 940 by 340 pixels at the top-left corner of the
    ''' desktop, with the horizontal splitter at 150 and the vertical one at 890. x_pos and y_pos
    ''' are zeroed first so that they match the bounds passed to SetDesktopBounds.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        x_pos = 0
        y_pos = 0
        Me.Width = 940
        Me.Height = 340
        SPLITTER_HOR.SplitterDistance = 150
        SPLITTER_VER.SplitterDistance = 890
        Call SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
        ' StartPosition is only consulted when the form is shown, so this does not move the window
        ' now; the position just set by SetDesktopBounds stays in effect.
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    End Sub

#End Region

#Region "ASKMESS_HOLE / ASKMESS_SETZE"


    ''' <summary>
    ''' Loads the stored text for the current key from KAASK into ASKMESS_EIN. The key is tx(0)
    ''' passed through GLModule.iBSStr and trimmed; keys longer than 80 characters are cut to their
    ''' first 79. A new DataTable is assigned to dtKAASK on every call, and L_SETZE_ASK later clears
    ''' and refills that same table.
    ''' </summary>
    Private Sub L_HOLE_ASK()

        Dim ASK_BEZ As String = GL.GLModule.iBSStr(tx(0)).Trim
        If ASK_BEZ.Length > 80 Then ASK_BEZ = ASK_BEZ.Substring(0, 79)

        Using cmd As New Odbc.OdbcCommand

            Try
                cmd.Connection = cnnPGMKAIBS
                cmd.CommandText = "SELECT * FROM KAASK WHERE BEZ = ?"
                ' ODBC binds parameters by position, so this single value fills the one ? marker;
                ' the name BEZ plays no part in the matching.
                cmd.Parameters.Add("BEZ", Odbc.OdbcType.Char).Value = ASK_BEZ
                cmd.CommandType = CommandType.Text

                daKAASK.SelectCommand = cmd
                dtKAASK = New DataTable
                daKAASK.Fill(dtKAASK)

                ' When no row is stored for the key, the editor is emptied, so it never keeps the
                ' text of a previously loaded key.
                If dtKAASK.Rows.Count = 0 Then
                    ASKMESS_EIN.Value = ""
                    Exit Sub
                End If

                ' Only the first matching row is used; any further rows with the same BEZ are
                ' ignored.
                ASKMESS_EIN.Value = GLModule.iBSStr(dtKAASK.Rows(0)("KOM")).Trim
            Catch ex As Exception
                ' A failure during the query or fill is handed to GL.Fehlermeldung together with a
                ' stack trace that includes file information. The editor then keeps its previous
                ' value, because it is only assigned after Fill succeeds.
                Dim st As New System.Diagnostics.StackTrace(True) : Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
                Dim frm As New GL.Fehlermeldung(st, ex, False)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Writes ASKMESS_EIN back to KAASK under the same key rule as L_HOLE_ASK, so both methods
    ''' address the same row. An empty editor deletes the record. Otherwise the row for the key is
    ''' loaded and then changed or created, and saved through commands generated by an
    ''' OdbcCommandBuilder. The text is stored trimmed, and input longer than 255 characters is cut
    ''' to its first 254 before trimming.
    ''' </summary>
    Private Sub L_SETZE_ASK()

        Dim ASK_BEZ As String = GL.GLModule.iBSStr(tx(0)).Trim
        If ASK_BEZ.Length > 80 Then ASK_BEZ = ASK_BEZ.Substring(0, 79)

        ' Empty text means removal: the DELETE runs directly on the connection, any error is
        ' discarded without a message, and the method returns without touching dtKAASK.
        If ASKMESS_EIN.Value = "" Then
            Dim cmdDelete As New Odbc.OdbcCommand
            Try
                cmdDelete.Connection = cnnPGMKAIBS
                cmdDelete.Parameters.Clear()
                cmdDelete.CommandText = "DELETE FROM KAASK WHERE BEZ = ?"
                cmdDelete.Parameters.Add("BEZ", Odbc.OdbcType.Char).Value = ASK_BEZ
                cmdDelete.CommandType = CommandType.Text
                cmdDelete.ExecuteNonQuery()

            Catch ex As Exception

            Finally

            End Try
            Exit Sub
        End If

        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAASK WHERE BEZ = ?"
            cmd.Parameters.Add("BEZ", Odbc.OdbcType.Char).Value = ASK_BEZ
            cmd.CommandType = CommandType.Text

            daKAASK.SelectCommand = cmd

            ' dtKAASK must already hold a table here, as L_HOLE_ASK leaves it. If it is Nothing,
            ' Clear throws and the outer Catch reports the error.
            dtKAASK.Clear()

            daKAASK.Fill(dtKAASK)
            ' The command builder derives INSERT, UPDATE and DELETE statements from the SELECT on
            ' KAASK; passing True makes the generated parameters use column names. Generating
            ' UPDATE and DELETE requires the SELECT to return key column information; without it
            ' those calls throw and the outer Catch reports the error.
            Dim cb As New Odbc.OdbcCommandBuilder(daKAASK)

            daKAASK.InsertCommand = cb.GetInsertCommand(True)
            daKAASK.UpdateCommand = cb.GetUpdateCommand(True)
            daKAASK.DeleteCommand = cb.GetDeleteCommand(True)

            Dim row As DataRow = Nothing
            ' The return value of this second Fill chooses the branch. A count of 0 means no row
            ' exists for the key, so a new one is inserted; any other count means the first row of
            ' dtKAASK is updated in place.
            If daKAASK.Fill(dtKAASK) = 0 Then
                row = dtKAASK.NewRow
                row("BEZ") = ASK_BEZ
                ' Example: a 300-character text is stored as its first 254 characters, trimmed,
                ' while a text of exactly 255 characters is stored whole.
                If ASKMESS_EIN.TextLength > 255 Then
                    row("KOM") = GLModule.iBSStr(ASKMESS_EIN.Value.substring(0, 254)).Trim
                Else
                    row("KOM") = GLModule.iBSStr(ASKMESS_EIN.Value).Trim
                End If

                dtKAASK.Rows.Add(row)
                Try
                    ' Update sends the added row through the generated INSERT; any error in it is
                    ' reported through GL.Fehlermeldung.
                    daKAASK.Update(dtKAASK)
                Catch ex As Exception
                    Dim st As New System.Diagnostics.StackTrace(True) : Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
                    Dim frm As New GL.Fehlermeldung(st, ex, False)
                Finally
                    If Not cmd Is Nothing Then cmd.Dispose()
                End Try
            Else
                ' Only KOM of the first row is changed; BEZ is left as loaded, so the key itself
                ' is never rewritten.
                row = dtKAASK.Rows(0)
                If ASKMESS_EIN.TextLength > 255 Then
                    row("KOM") = GLModule.iBSStr(ASKMESS_EIN.Value.substring(0, 254)).Trim
                Else
                    row("KOM") = GLModule.iBSStr(ASKMESS_EIN.Value).Trim
                End If
                Try
                    ' Unlike the insert path, a failure of the UPDATE here is discarded without
                    ' any report.
                    daKAASK.Update(dtKAASK)
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception
            ' Errors from the select, the fill or the command generation end up here and are
            ' reported through GL.Fehlermeldung.
            Dim st As New System.Diagnostics.StackTrace(True) : Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            Dim frm As New GL.Fehlermeldung(st, ex, False)
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The tsmi_I_ items form a one-of-eleven choice under tssb_I. When the clicked item reads
    ''' checked, every other item in the group is cleared; when it reads unchecked, it is set
    ''' checked again. Either way the clicked item ends checked, so a click never leaves the group
    ''' with nothing selected. Item 00 plays no sound; items 01 to 10 each play a preview through
    ''' KASOUT.SOUND.
    ''' </summary>
    Private Sub tsmi_I_00_Click(sender As Object, e As EventArgs) Handles tsmi_I_00.Click
        If tsmi_I_00.Checked Then
            tsmi_I_01.Checked = False
            tsmi_I_02.Checked = False
            tsmi_I_03.Checked = False
            tsmi_I_04.Checked = False
            tsmi_I_05.Checked = False
            tsmi_I_06.Checked = False
            tsmi_I_07.Checked = False
            tsmi_I_08.Checked = False
            tsmi_I_09.Checked = False
            tsmi_I_10.Checked = False
        Else
            tsmi_I_00.Checked = True
        End If
        ' Showing the drop-down again keeps the list open, so another entry can be tried right
        ' away.
        tssb_I.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern as tsmi_I_00. The preview plays only when the item becomes the selection, not
    ''' when a click merely re-checks it.
    ''' </summary>
    Private Sub tsmi_I_01_Click(sender As Object, e As EventArgs) Handles tsmi_I_01.Click
        If tsmi_I_01.Checked Then
            tsmi_I_00.Checked = False
            tsmi_I_02.Checked = False
            tsmi_I_03.Checked = False
            tsmi_I_04.Checked = False
            tsmi_I_05.Checked = False
            tsmi_I_06.Checked = False
            tsmi_I_07.Checked = False
            tsmi_I_08.Checked = False
            tsmi_I_09.Checked = False
            tsmi_I_10.Checked = False
            KASOUT.SOUND("pfft", 0)
        Else
            tsmi_I_01.Checked = True
        End If
        tssb_I.ShowDropDown()
    End Sub

    Private Sub tsmi_I_02_Click(sender As Object, e As EventArgs) Handles tsmi_I_02.Click

        If tsmi_I_02.Checked Then
            tsmi_I_00.Checked = False
            tsmi_I_01.Checked = False
            tsmi_I_03.Checked = False
            tsmi_I_04.Checked = False
            tsmi_I_05.Checked = False
            tsmi_I_06.Checked = False
            tsmi_I_07.Checked = False
            tsmi_I_08.Checked = False
            tsmi_I_09.Checked = False
            tsmi_I_10.Checked = False
            KASOUT.SOUND("Big_door_closed", 0)
        Else
            tsmi_I_02.Checked = True
        End If
        tssb_I.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Index 03 previews plop; the sibling list names all ten other items explicitly.
    ''' </summary>
    Private Sub tsmi_I_03_Click(sender As Object, e As EventArgs) Handles tsmi_I_03.Click
        If tsmi_I_03.Checked Then
            tsmi_I_00.Checked = False
            tsmi_I_01.Checked = False
            tsmi_I_02.Checked = False
            tsmi_I_04.Checked = False
            tsmi_I_05.Checked = False
            tsmi_I_06.Checked = False
            tsmi_I_07.Checked = False
            tsmi_I_08.Checked = False
            tsmi_I_09.Checked = False
            tsmi_I_10.Checked = False
            KASOUT.SOUND("plop", 0)
        Else
            tsmi_I_03.Checked = True
        End If
        tssb_I.ShowDropDown()
    End Sub

    Private Sub tsmi_I_04_Click(sender As Object, e As EventArgs) Handles tsmi_I_04.Click
        If tsmi_I_04.Checked Then
            tsmi_I_00.Checked = False
            tsmi_I_01.Checked = False
            tsmi_I_02.Checked = False
            tsmi_I_03.Checked = False
            tsmi_I_05.Checked = False
            tsmi_I_06.Checked = False
            tsmi_I_07.Checked = False
            tsmi_I_08.Checked = False
            tsmi_I_09.Checked = False
            tsmi_I_10.Checked = False
            KASOUT.SOUND("Blop", 0)
        Else
            tsmi_I_04.Checked = True
        End If
        tssb_I.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Index 05 previews Throw_Knife, and only in the branch where this item becomes the selection.
    ''' </summary>
    Private Sub tsmi_I_05_Click(sender As Object, e As EventArgs) Handles tsmi_I_05.Click
        If tsmi_I_05.Checked Then
            tsmi_I_00.Checked = False
            tsmi_I_01.Checked = False
            tsmi_I_02.Checked = False
            tsmi_I_03.Checked = False
            tsmi_I_04.Checked = False
            tsmi_I_06.Checked = False
            tsmi_I_07.Checked = False
            tsmi_I_08.Checked = False
            tsmi_I_09.Checked = False
            tsmi_I_10.Checked = False
            KASOUT.SOUND("Throw_Knife", 0)
        Else
            tsmi_I_05.Checked = True
        End If
        tssb_I.ShowDropDown()
    End Sub

    Private Sub tsmi_I_06_Click(sender As Object, e As EventArgs) Handles tsmi_I_06.Click
        If tsmi_I_06.Checked Then
            tsmi_I_00.Checked = False
            tsmi_I_01.Checked = False
            tsmi_I_02.Checked = False
            tsmi_I_03.Checked = False
            tsmi_I_04.Checked = False
            tsmi_I_05.Checked = False
            tsmi_I_07.Checked = False
            tsmi_I_08.Checked = False
            tsmi_I_09.Checked = False
            tsmi_I_10.Checked = False
            KASOUT.SOUND("Reload", 0)
        Else
            tsmi_I_06.Checked = True
        End If
        tssb_I.ShowDropDown()
    End Sub

    Private Sub tsmi_I_07_Click(sender As Object, e As EventArgs) Handles tsmi_I_07.Click
        If tsmi_I_07.Checked Then
            tsmi_I_00.Checked = False
            tsmi_I_01.Checked = False
            tsmi_I_02.Checked = False
            tsmi_I_03.Checked = False
            tsmi_I_04.Checked = False
            tsmi_I_05.Checked = False
            tsmi_I_06.Checked = False
            tsmi_I_08.Checked = False
            tsmi_I_09.Checked = False
            tsmi_I_10.Checked = False
            KASOUT.SOUND("Tick", 0)
        Else
            tsmi_I_07.Checked = True
        End If
        tssb_I.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Index 08 follows the same rule; the else branch only re-checks the item and leaves its
    ''' siblings as they were.
    ''' </summary>
    Private Sub tsmi_I_08_Click(sender As Object, e As EventArgs) Handles tsmi_I_08.Click
        If tsmi_I_08.Checked Then
            tsmi_I_00.Checked = False
            tsmi_I_01.Checked = False
            tsmi_I_02.Checked = False
            tsmi_I_03.Checked = False
            tsmi_I_04.Checked = False
            tsmi_I_05.Checked = False
            tsmi_I_06.Checked = False
            tsmi_I_07.Checked = False
            tsmi_I_09.Checked = False
            tsmi_I_10.Checked = False
            KASOUT.SOUND("Flyby", 0)
        Else
            tsmi_I_08.Checked = True
        End If
        tssb_I.ShowDropDown()
    End Sub

    Private Sub tsmi_I_09_Click(sender As Object, e As EventArgs) Handles tsmi_I_09.Click
        If tsmi_I_09.Checked Then
            tsmi_I_00.Checked = False
            tsmi_I_01.Checked = False
            tsmi_I_02.Checked = False
            tsmi_I_03.Checked = False
            tsmi_I_04.Checked = False
            tsmi_I_05.Checked = False
            tsmi_I_06.Checked = False
            tsmi_I_07.Checked = False
            tsmi_I_08.Checked = False
            tsmi_I_10.Checked = False
            KASOUT.SOUND("Woosh", 0)
        Else
            tsmi_I_09.Checked = True
        End If
        tssb_I.ShowDropDown()
    End Sub

    Private Sub tsmi_I_10_Click(sender As Object, e As EventArgs) Handles tsmi_I_10.Click
        If tsmi_I_10.Checked Then
            tsmi_I_00.Checked = False
            tsmi_I_01.Checked = False
            tsmi_I_02.Checked = False
            tsmi_I_03.Checked = False
            tsmi_I_04.Checked = False
            tsmi_I_05.Checked = False
            tsmi_I_06.Checked = False
            tsmi_I_07.Checked = False
            tsmi_I_08.Checked = False
            tsmi_I_09.Checked = False
            KASOUT.SOUND("Button_Click_Off", 0)
        Else
            tsmi_I_10.Checked = True
        End If
        tssb_I.ShowDropDown()
    End Sub

    Private Sub tsmi_F_00_Click(sender As Object, e As EventArgs) Handles tsmi_F_00.Click
        If tsmi_F_00.Checked Then
            tsmi_F_01.Checked = False
            tsmi_F_02.Checked = False
            tsmi_F_03.Checked = False
            tsmi_F_04.Checked = False
            tsmi_F_05.Checked = False
            tsmi_F_06.Checked = False
            tsmi_F_07.Checked = False
            tsmi_F_08.Checked = False
            tsmi_F_09.Checked = False
            tsmi_F_10.Checked = False
        Else
            tsmi_F_00.Checked = True
        End If
        tssb_F.ShowDropDown()
    End Sub

    Private Sub tsmi_F_01_Click(sender As Object, e As EventArgs) Handles tsmi_F_01.Click
        If tsmi_F_01.Checked Then
            tsmi_F_00.Checked = False
            tsmi_F_02.Checked = False
            tsmi_F_03.Checked = False
            tsmi_F_04.Checked = False
            tsmi_F_05.Checked = False
            tsmi_F_06.Checked = False
            tsmi_F_07.Checked = False
            tsmi_F_08.Checked = False
            tsmi_F_09.Checked = False
            tsmi_F_10.Checked = False
            KASOUT.SOUND("pfft", 0)
        Else
            tsmi_F_01.Checked = True
        End If
        tssb_F.ShowDropDown()
    End Sub

    Private Sub tsmi_F_02_Click(sender As Object, e As EventArgs) Handles tsmi_F_02.Click
        If tsmi_F_02.Checked Then
            tsmi_F_00.Checked = False
            tsmi_F_01.Checked = False
            tsmi_F_03.Checked = False
            tsmi_F_04.Checked = False
            tsmi_F_05.Checked = False
            tsmi_F_06.Checked = False
            tsmi_F_07.Checked = False
            tsmi_F_08.Checked = False
            tsmi_F_09.Checked = False
            tsmi_F_10.Checked = False
            KASOUT.SOUND("Big_door_closed", 0)
        Else
            tsmi_F_02.Checked = True
        End If
        tssb_F.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Index 03 previews plop; the blank line before ShowDropDown has no effect on the flow.
    ''' </summary>
    Private Sub tsmi_F_03_Click(sender As Object, e As EventArgs) Handles tsmi_F_03.Click
        If tsmi_F_03.Checked Then
            tsmi_F_00.Checked = False
            tsmi_F_01.Checked = False
            tsmi_F_02.Checked = False
            tsmi_F_04.Checked = False
            tsmi_F_05.Checked = False
            tsmi_F_06.Checked = False
            tsmi_F_07.Checked = False
            tsmi_F_08.Checked = False
            tsmi_F_09.Checked = False
            tsmi_F_10.Checked = False
            KASOUT.SOUND("plop", 0)
        Else
            tsmi_F_03.Checked = True
        End If

        tssb_F.ShowDropDown()
    End Sub

    Private Sub tsmi_F_04_Click(sender As Object, e As EventArgs) Handles tsmi_F_04.Click
        If tsmi_F_04.Checked Then
            tsmi_F_00.Checked = False
            tsmi_F_01.Checked = False
            tsmi_F_02.Checked = False
            tsmi_F_03.Checked = False
            tsmi_F_05.Checked = False
            tsmi_F_06.Checked = False
            tsmi_F_07.Checked = False
            tsmi_F_08.Checked = False
            tsmi_F_09.Checked = False
            tsmi_F_10.Checked = False
            KASOUT.SOUND("Blop", 0)
        Else
            tsmi_F_04.Checked = True
        End If
        tssb_F.ShowDropDown()
    End Sub

    Private Sub tsmi_F_05_Click(sender As Object, e As EventArgs) Handles tsmi_F_05.Click
        If tsmi_F_05.Checked Then
            tsmi_F_00.Checked = False
            tsmi_F_01.Checked = False
            tsmi_F_02.Checked = False
            tsmi_F_03.Checked = False
            tsmi_F_04.Checked = False
            tsmi_F_06.Checked = False
            tsmi_F_07.Checked = False
            tsmi_F_08.Checked = False
            tsmi_F_09.Checked = False
            tsmi_F_10.Checked = False
            KASOUT.SOUND("Throw_Knife", 0)
        Else
            tsmi_F_05.Checked = True
        End If
        tssb_F.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Index 06 previews Reload, as tsmi_I_06 does.
    ''' </summary>
    Private Sub tsmi_F_06_Click(sender As Object, e As EventArgs) Handles tsmi_F_06.Click
        If tsmi_F_06.Checked Then
            tsmi_F_00.Checked = False
            tsmi_F_01.Checked = False
            tsmi_F_02.Checked = False
            tsmi_F_03.Checked = False
            tsmi_F_04.Checked = False
            tsmi_F_05.Checked = False
            tsmi_F_07.Checked = False
            tsmi_F_08.Checked = False
            tsmi_F_09.Checked = False
            tsmi_F_10.Checked = False
            KASOUT.SOUND("Reload", 0)
        Else
            tsmi_F_06.Checked = True
        End If
        tssb_F.ShowDropDown()
    End Sub

    Private Sub tsmi_F_07_Click(sender As Object, e As EventArgs) Handles tsmi_F_07.Click
        If tsmi_F_07.Checked Then
            tsmi_F_00.Checked = False
            tsmi_F_01.Checked = False
            tsmi_F_02.Checked = False
            tsmi_F_03.Checked = False
            tsmi_F_04.Checked = False
            tsmi_F_05.Checked = False
            tsmi_F_06.Checked = False
            tsmi_F_08.Checked = False
            tsmi_F_09.Checked = False
            tsmi_F_10.Checked = False
            KASOUT.SOUND("Tick", 0)
        Else
            tsmi_F_07.Checked = True
        End If
        tssb_F.ShowDropDown()
    End Sub

    Private Sub tsmi_F_08_Click(sender As Object, e As EventArgs) Handles tsmi_F_08.Click
        If tsmi_F_08.Checked Then
            tsmi_F_00.Checked = False
            tsmi_F_01.Checked = False
            tsmi_F_02.Checked = False
            tsmi_F_03.Checked = False
            tsmi_F_04.Checked = False
            tsmi_F_05.Checked = False
            tsmi_F_06.Checked = False
            tsmi_F_07.Checked = False
            tsmi_F_09.Checked = False
            tsmi_F_10.Checked = False
            KASOUT.SOUND("Flyby", 0)
        Else
            tsmi_F_08.Checked = True
        End If
        tssb_F.ShowDropDown()
    End Sub

    Private Sub tsmi_F_09_Click(sender As Object, e As EventArgs) Handles tsmi_F_09.Click
        If tsmi_F_09.Checked Then
            tsmi_F_00.Checked = False
            tsmi_F_01.Checked = False
            tsmi_F_02.Checked = False
            tsmi_F_03.Checked = False
            tsmi_F_04.Checked = False
            tsmi_F_05.Checked = False
            tsmi_F_06.Checked = False
            tsmi_F_07.Checked = False
            tsmi_F_08.Checked = False
            tsmi_F_10.Checked = False
            KASOUT.SOUND("Woosh", 0)
        Else
            tsmi_F_09.Checked = True
        End If
        tssb_F.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Last F item, paired with Button_Click_Off as tsmi_I_10 is.
    ''' </summary>
    Private Sub tsmi_F_10_Click(sender As Object, e As EventArgs) Handles tsmi_F_10.Click
        If tsmi_F_10.Checked Then
            tsmi_F_00.Checked = False
            tsmi_F_01.Checked = False
            tsmi_F_02.Checked = False
            tsmi_F_03.Checked = False
            tsmi_F_04.Checked = False
            tsmi_F_05.Checked = False
            tsmi_F_06.Checked = False
            tsmi_F_07.Checked = False
            tsmi_F_08.Checked = False
            tsmi_F_09.Checked = False
            KASOUT.SOUND("Button_Click_Off", 0)
        Else
            tsmi_F_10.Checked = True
        End If
        tssb_F.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The tsmi_W_ items under tssb_W use the same single-selection rule, clearing items 01 to 10
    ''' of their own group only. Item 00 again plays no sound.
    ''' </summary>
    Private Sub tsmi_W_00_Click(sender As Object, e As EventArgs) Handles tsmi_W_00.Click
        If tsmi_W_00.Checked Then
            tsmi_W_01.Checked = False
            tsmi_W_02.Checked = False
            tsmi_W_03.Checked = False
            tsmi_W_04.Checked = False
            tsmi_W_05.Checked = False
            tsmi_W_06.Checked = False
            tsmi_W_07.Checked = False
            tsmi_W_08.Checked = False
            tsmi_W_09.Checked = False
            tsmi_W_10.Checked = False
        Else
            tsmi_W_00.Checked = True
        End If
        tssb_W.ShowDropDown()
    End Sub

    Private Sub tsmi_W_01_Click(sender As Object, e As EventArgs) Handles tsmi_W_01.Click
        If tsmi_W_01.Checked Then
            tsmi_W_00.Checked = False
            tsmi_W_02.Checked = False
            tsmi_W_03.Checked = False
            tsmi_W_04.Checked = False
            tsmi_W_05.Checked = False
            tsmi_W_06.Checked = False
            tsmi_W_07.Checked = False
            tsmi_W_08.Checked = False
            tsmi_W_09.Checked = False
            tsmi_W_10.Checked = False
            KASOUT.SOUND("pfft", 0)
        Else
            tsmi_W_01.Checked = True
        End If
        tssb_W.ShowDropDown()
    End Sub

    Private Sub tsmi_W_02_Click(sender As Object, e As EventArgs) Handles tsmi_W_02.Click
        If tsmi_W_02.Checked Then
            tsmi_W_00.Checked = False
            tsmi_W_01.Checked = False
            tsmi_W_03.Checked = False
            tsmi_W_04.Checked = False
            tsmi_W_05.Checked = False
            tsmi_W_06.Checked = False
            tsmi_W_07.Checked = False
            tsmi_W_08.Checked = False
            tsmi_W_09.Checked = False
            tsmi_W_10.Checked = False
            KASOUT.SOUND("Big_door_closed", 0)
        Else
            tsmi_W_02.Checked = True
        End If
        tssb_W.ShowDropDown()
    End Sub

End Class
