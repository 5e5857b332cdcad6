' Edits the note stored in table KABPON for the current OZ entry. On load, L_START opens two ODBC
' connections, prepares the adapters for KABPOS and KABPON with generated insert, update and
' delete commands, and then calls L_HOLE_VG and L_OZ_TREE. F8, as a button or key, reloads the
' KABPON record for the firm, project and OZ held in BAR_Global and writes the NOTIZ control's
' value back to it. F7 or Escape calls L_SETZE_VG and closes the form. F8_Click reuses the
' daKABPON adapter and update command that L_START sets up, so L_START must run first.
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports GL
Imports System.Drawing.Printing
Imports System.Threading


Partial Friend Class KABAL220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Searches depth-first for the grid row whose OZ cell equals BAR_Global.OZAktuell, recursing
    ''' through every child band, and activates and selects the row it finds. It returns True only
    ''' when the match is a descendant of udr; that return ends the whole recursion, so only the
    ''' first match in tree order is marked.
    ''' </summary>
    Private Function L_HOLE_OZ(ByRef udr As Infragistics.Win.UltraWinGrid.UltraGridRow) As Boolean
        If iBSStr(udr.Cells("OZ").Value) = BAR_Global.OZAktuell Then
            udr.Activated = True
            udr.Selected = True
        Else
            ' A row with children is only searched, never reset. A leaf row is bolded if it
            ' matches and otherwise cleared of activation, selection and bold, so recursion also
            ' removes earlier highlighting from leaves it passes.
            If udr.HasChild Then
                For Each BandMember As Infragistics.Win.UltraWinGrid.UltraGridChildBand In udr.ChildBands
                    For Each RowMember As Infragistics.Win.UltraWinGrid.UltraGridRow In BandMember.Rows
                        If iBSStr(RowMember.Cells("OZ").Value) = BAR_Global.OZAktuell Then
                            RowMember.Activated = True
                            RowMember.Selected = True
                            Return (True)
                        End If
                        If L_HOLE_OZ(RowMember) Then
                            Return (True)
                        End If
                    Next
                Next
            Else
                If iBSStr(udr.Cells("OZ").Value) = BAR_Global.OZAktuell Then
                    udr.Activated = True
                    udr.Selected = True
                    udr.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                Else
                    udr.Activated = False
                    udr.Selected = False
                    udr.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                End If
            End If
            Return (False)

        End If


    End Function

    ''' <summary>
    ''' With ART "AUS" the progress bar is hidden and B_FONT is shown again. Any other ART resets
    ''' the bar to 0 and scales V_MAX into a small step count, since Step is 1.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
            B_FONT.Show()
        Else
            B_FONT.Hide()
            UPB.Value = 0
            UPB.Show()
            UPB.Width = 200
            ' Counts below 50 are kept as they are. Larger counts are divided by a band-dependent
            ' factor, less 1, and rounded away from zero. For example, 80 gives 8 - 1 = 7, 750
            ' gives 7.5 - 1 = 6.5, which rounds to 7, and 5000 gives 5 - 1 = 4.
            If V_MAX < 50 Then
            ElseIf V_MAX < 100 Then
                V_MAX = Math.Round(V_MAX / 10 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 500 Then
                V_MAX = Math.Round(V_MAX / 50 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 1000 Then
                V_MAX = Math.Round(V_MAX / 100 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 2000 Then
                V_MAX = Math.Round(V_MAX / 200 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 3000 Then
                V_MAX = Math.Round(V_MAX / 300 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 4000 Then
                V_MAX = Math.Round(V_MAX / 400 - 1, 0, MidpointRounding.AwayFromZero)
            ElseIf V_MAX < 5000 Then
                V_MAX = Math.Round(V_MAX / 500 - 1, 0, MidpointRounding.AwayFromZero)
            Else
                V_MAX = Math.Round(V_MAX / 1000 - 1, 0, MidpointRounding.AwayFromZero)
            End If
            UPB.Maximum = V_MAX
            ' Uses the themed fill when UPB_WiN is set. Otherwise the theme alpha is made
            ' transparent so that the configured fore and back colours become visible.
            If BAR_Global.UPB_WiN Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                UPB.FillAppearance.ForeColor = BAR_Global.UPB_FARBE_V   'Balken vordere Farbe
                UPB.FillAppearance.BackColor = BAR_Global.UPB_FARBE_H   'Balken hintere Farbe
            End If
            UPB.Step = 1
        End If
    End Sub

    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        ' Refresh forces the new button colour to paint before the 100 ms pause blocks the UI
        ' thread. The colour is reset at the end as visible feedback.
        F8.BackColor = BAR_Global.F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            ' ODBC binds the ? placeholders by position, so the three parameters must be added in
            ' the order FIRMA, PROJEKT, OZ. Their names are not used for binding.
            cmd.CommandText = "SELECT * FROM KABPON WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = BAR_Global.OZAktuell

            cmd.CommandType = CommandType.Text

            ' Only the select command is replaced. The insert, update and delete commands
            ' generated in L_START stay on daKABPON and are used by the Update below.
            daKABPON.SelectCommand = cmd

            dtKABPON = New DataTable()
            daKABPON.Fill(dtKABPON)

        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim Fehler = New Fehlermeldung(ST, ex, False, "")
            ' If loading fails, the error is reported and the note is not written.
            Exit Sub
        Finally
            If Not IsNothing(cmd) Then
                cmd.Dispose()
            End If
        End Try

        Try
            ' Only the first returned row receives the note. If no KABPON record matches, Rows(0)
            ' throws, and the exception is reported through Fehlermeldung instead of being saved.
            dtKABPON.Rows(0).Item("NOTIZ") = NOTIZ.Value
            daKABPON.Update(dtKABPON)
        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim Fehler = New Fehlermeldung(ST, ex, False, "")
        Finally
        End Try
        F8.BackColor = BAR_Global.F8_FARBE_H
    End Sub

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        ' L_SETZE_VG runs before Close, so the form's controls are still available when it is
        ' called.
        L_SETZE_VG()
        Me.Close()
        F7.BackColor = BAR_Global.F7_FARBE_H
    End Sub

    Private Sub tsm_TEXT_Click(sender As Object, e As EventArgs) Handles tsm_TEXT.Click
        ' Shows H_LANG when the menu item is checked and RichTextBox otherwise, each docked to
        ' fill. The font button and bold checkbox are enabled only together with H_LANG.
        If tsm_TEXT.Checked Then
            RichTextBox.Hide()
            H_LANG.Show()
            H_LANG.Dock = DockStyle.Fill
            B_FONT.Enabled = True
            CB_FETT.Enabled = True
        Else
            H_LANG.Hide()
            RichTextBox.Show()
            RichTextBox.Dock = DockStyle.Fill
            B_FONT.Enabled = False
            CB_FETT.Enabled = False
        End If
        L_SETZE_VG()
    End Sub

    ''' <summary>
    ''' Runs once from the Load event. StartMerker is True from the start of this method until its
    ''' last line.
    ''' </summary>
    Public Sub L_START()   '1

        KASOUT.START_INI()

        L_SCHRIST()

        Call PALAB(Me)

        StartMerker = True

        ' A failed open only sets DollarStatus to -999. Start-up then continues, and the queries
        ' below run on whatever connection state results.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception

            DollarStatus = -999 ' Verbindung zur Datenbank nicht möglich. / Adresse unauflösbar

        End Try

        Me.Text = Me_Text
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Try

            cmd.Connection = cnnPGMKAIBS
            ' The FIRMA = -1 filter fills dtKABPO1 with the table's columns. The command builder
            ' below derives its commands from this select command, so the fill must come first.
            cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
            cmd.CommandType = CommandType.Text

            daKABPO1.SelectCommand = cmd

            dtKABPO1 = New DataTable()
            daKABPO1.Fill(dtKABPO1)

        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim Fehler = New Fehlermeldung(ST, ex, False, "")
        Finally
        End Try

        Try
            cbKABPO1 = New Odbc.OdbcCommandBuilder(daKABPO1)
            ' Passing True makes the generated commands use column names for their parameters.
            daKABPO1.InsertCommand = cbKABPO1.GetInsertCommand(True)
            daKABPO1.UpdateCommand = cbKABPO1.GetUpdateCommand(True)
            daKABPO1.DeleteCommand = cbKABPO1.GetDeleteCommand(True)
        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim Fehler = New Fehlermeldung(ST, ex, False, "")
        Finally
        End Try

        Dim cmd1 As New Odbc.OdbcCommand
        cmd1.Parameters.Clear()
        Try

            cmd1.Connection = cnnPGMKAIBS
            cmd1.CommandText = "SELECT * FROM KABPON WHERE FIRMA = -1"
            cmd1.CommandType = CommandType.Text

            daKABPON.SelectCommand = cmd1

            dtKABPON = New DataTable()
            daKABPON.Fill(dtKABPON)

        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Tabelle 'KABPON' ist nicht vorhanden!")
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
            Call ASK() 'Tabelle KABPON ist nicht vorhanden!

        Finally
        End Try

        Try
            ' These builder commands stay attached to daKABPON and are what F8_Click later relies
            ' on to write the note.
            cbKABPON = New Odbc.OdbcCommandBuilder(daKABPON)
            daKABPON.InsertCommand = cbKABPON.GetInsertCommand(True)
            daKABPON.UpdateCommand = cbKABPON.GetUpdateCommand(True)
            daKABPON.DeleteCommand = cbKABPON.GetDeleteCommand(True)
        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim Fehler = New Fehlermeldung(ST, ex, False, "")
        Finally
        End Try

        L_HOLE_VG()

        L_OZ_TREE()
        F7.ForeColor = BAR_Global.F7_FARBE_V
        F7.BackColor = BAR_Global.F7_FARBE_H
        F8.ForeColor = BAR_Global.F8_FARBE_V
        F8.BackColor = BAR_Global.F8_FARBE_H

        ' The tooltip ends up enabled only when BAR_Global.TOOLTIP_EIN is set and tsm_TT is
        ' checked. If the global switch is off, the menu item is unchecked as well.
        UTOOLTIP.Enabled = BAR_Global.TOOLTIP_EIN
        UTOOLTIP.InitialDelay = BAR_Global.TT_DELAY
        If Not BAR_Global.TOOLTIP_EIN Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If Not tsm_TT.Checked Then
                UTOOLTIP.Enabled = False
            End If
        End If

        StartMerker = False

    End Sub

    ''' <summary>
    ''' Bold wins when the global setting is "Bold" or tsm_SCHRIST is checked. Regular is applied
    ''' only when the setting is "Regular" and the menu item is unchecked, and any other value
    ''' leaves fonts untouched. Only direct child controls of the form are changed.
    ''' </summary>
    Private Sub L_SCHRIST()
        If BAR_Global.SCHRIST = "Bold" Then
            For Each objControl As Windows.Forms.Control In Me.Controls
                objControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf tsm_SCHRIST.Checked Then
            For Each objControl As Windows.Forms.Control In Me.Controls
                objControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf BAR_Global.SCHRIST = "Regular" Then
            For Each objControl As Windows.Forms.Control In Me.Controls
                objControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
        End If
    End Sub
    ''' <summary>
    ''' F7 and Escape trigger F7_Click, and F8 triggers F8_Click. Returning True consumes those
    ''' keys, and every other key, including Control and End, goes to the base handler.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData = Keys.Control Then

        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Keys.End Then

        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' The Return key is turned into a Tab only when its LParam equals the fixed value checked
    ''' below. Any other Return is processed normally.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Return Then

            ' Einter gdrückt
            ' Schauen wir erstmal, ob es der richtige Einter ist
            ' Ansonsten geben wir die Taste ganz normal weiter an die Anwendung
            If (CInt(msg.LParam) = 20080415) Then

                ' Ja, es ist der richtige Extended-Einter
                ' Nun eine VBTaste senden (jetzt senden wir mal das TAB)
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Function InitPGM() As Boolean

        Return True

    End Function

    ''' <summary>
    ''' Empty database values, including DBNull, whose text is empty, clear the combo to Nothing.
    ''' Other values are converted with CInt.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)
        If Not ue_dr.Item(ue_FeldName).ToString = "" Then
            ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub

    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        ' Unlike the Integer and Long variants, an empty or zero field sets the editor to 0 rather
        ' than Nothing.
        If Not ue_dr.Item(ue_FeldName).ToString = "" AndAlso Not CDbl(ue_dr.Item(ue_FeldName)) = 0 Then
            ue_UNE.Value = CDbl(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If
    End Sub
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        ' Zero is shown as an empty editor. A field value of 0 and an empty field both give
        ' Nothing.
        If Not ue_dr.Item(ue_FeldName).ToString = "" AndAlso CInt(ue_dr.Item(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)
        If Not ue_dr.Item(ue_FeldName).ToString = "" AndAlso CLng(ue_dr.Item(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' A non-empty combo value is stored as an integer. An empty combo stores DBNull when ue_DBNull
    ''' is True and ue_Wert otherwise.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If Not ue_UCBO.Value Is Nothing Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UCBO.Value)
        ElseIf ue_DBNull Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        ' An editor value of Nothing, empty text or zero counts as empty. For example, a value of
        ' 0 with ue_DBNull False and ue_Wert 5 stores 5 in the field.
        If Not ue_UNE.Value Is Nothing AndAlso Not ue_UNE.Value.ToString = "" AndAlso Not CDbl(ue_UNE.Value) = 0 Then
            ue_dr.Item(ue_FeldName) = CDbl(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        ' The zero test uses CDbl but the stored value uses CInt. A value of 0.4 therefore passes
        ' the test and is stored as CInt(0.4) = 0.
        If Not ue_UNE.Value Is Nothing AndAlso Not ue_UNE.Value.ToString = "" AndAlso Not CDbl(ue_UNE.Value) = 0 Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        ' This is the same rule as the Integer variant, with the zero test and the stored value
        ' both taken through CLng.
        If Not ue_UNE.Value Is Nothing AndAlso Not ue_UNE.Value.ToString = "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CLng(ue_UNE.Value)
        ElseIf ue_DBNull Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

    Private Sub KABAL220_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus

    End Sub

    Private Sub KABAL220_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave

    End Sub

    Private Sub KABAL220_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' All form initialisation happens in L_START when the form loads.
        L_START()
    End Sub
End Class
