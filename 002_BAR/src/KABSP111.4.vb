' Partial form class that routes function keys to its buttons and turns a flagged Enter into Tab.
' It moves values between DataRow fields and combo or numeric editors, builds the SPEIN grid with
' blank rows and drives the progress bar. It loads the project row and restores per-program,
' per-user settings kept as one keyed string in KAVOR. The settings are created with defaults on
' first use and applied to window geometry, menu checks and button colours. BAR_Global.ASKText and
' DollarStatus are shared with BAR_Subs.ASK, and KeineEvents guards the grid rebuild. L_SPINI
' reads the row count from tst_INI, so it takes the saved count only if L_HOLE_VG has filled
' tst_INI first.
Partial Class KABSP111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Smallest width or height in pixels accepted for a saved window size; a stored ME_X or ME_Y
    ''' below it falls back to 1200 or 750.
    ''' </summary>
    Private Const ypix As Integer = 200

#Region "SW_ON/SW_OFF"
    ''' <summary>
    ''' Shows a one-button notice about black-and-white export only when the item is checked after
    ''' the click, then reopens the options menu that the click closed.
    ''' </summary>
    Private Sub tsm_SW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SW.Click
        If tsm_SW.Checked = True Then
            ' ASKText is rebuilt from empty, and all six T and six B slots are written each time,
            ' so no text or button from an earlier dialog carries over into ASK.
            BAR_Global.ASKText = ""

            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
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

            ' BI is "I" here and "F" in the not-found message of L_HOLE_PR; this item is how the
            ' two dialogs differ apart from their text.
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")

            ' DollarStatus is reset to 0 before every ASK call, in the same order as in L_HOLE_PR.
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()

        End If

        tsm_OPTIONEN.ShowDropDown()

    End Sub

#End Region

#Region "ProcessDialogKey"
    ''' <summary>
    ''' F5, F7, F8 and F11 are mapped to the buttons of the same name. Focus moves to the button
    ''' first, so the control being left gets its Leave and validation events before the click runs.
    ''' Returning True stops further handling of the key.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean


        ' Ctrl+F and End have empty branches, so they reach the base handler at the end like any
        ' unlisted key.
        If keyData = (Keys.F Or Keys.Control) Then

        ElseIf keyData = Keys.F5 Then
            F5.Focus()
            F5.PerformClick()
            'https://msdn.microsoft.com/de-de/library/system.windows.forms.control.processdialogkey(v=vs.110).aspx
            Return True
        ElseIf keyData = Keys.F7 Or keyData = Keys.Escape Then
            ' Escape is tested in this branch before the F8 branch, so Escape always clicks F7.
            F7.Focus()
            F7.PerformClick()
            'https://msdn.microsoft.com/de-de/library/system.windows.forms.control.processdialogkey(v=vs.110).aspx
            Return True
        ElseIf keyData = Keys.F8 Or keyData = Keys.Escape Then
            F8.Focus()
            F8.PerformClick()
            'https://msdn.microsoft.com/de-de/library/system.windows.forms.control.processdialogkey(v=vs.110).aspx
            Return True
        ElseIf keyData = Keys.F11 Then
            F11.Focus()
            F11.PerformClick()
            'https://msdn.microsoft.com/de-de/library/system.windows.forms.control.processdialogkey(v=vs.110).aspx
            Return True
        ElseIf keyData = Keys.End Then

        End If

        ' Every key not handled above keeps the standard dialog-key behaviour, such as Tab and
        ' arrow navigation.
        Return MyBase.ProcessDialogKey(keyData)
    End Function

#End Region

#Region "ProcessCmdKey"
    ''' <summary>
    ''' An Enter message whose LParam equals this fixed value is replaced by a Tab keystroke and
    ''' consumed. Any other Enter, and any other key, goes to the base handler unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            If CInt(msg.LParam) = 20080415 Then
                ' SendKeys queues a Tab, which moves focus to the next control in tab order once
                ' the current message is done.
                System.Windows.Forms.SendKeys.Send("{TAB}")
                'https://msdn.microsoft.com/de-de/library/system.windows.forms.control.processcmdkey(v=vs.110).aspx
                Return True
            End If

        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
#End Region

#Region "INIT PGM"
    ''' <summary>
    ''' Does no work and always reports success.
    ''' </summary>
    Private Function InitPGM() As Boolean


        Return True

    End Function
#End Region

#Region "Format der UltraCombos und UltraNumericEditoren"
    ''' <summary>
    ''' A DBNull field gives an empty string from ToString, so a missing value clears the combo.
    ''' Otherwise the field is converted with CInt, e.g. "7" selects value 7, and non-numeric text
    ''' throws.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        If ue_dr(ue_FeldName).ToString <> "" Then

            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))

        Else

            ue_UCBO.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Empty and zero both end as 0, so this editor never receives Nothing, unlike the Integer and
    ''' Long variants below. Example: 2.5 is shown as 2.5.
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
    ''' Both an empty field and 0 set the editor to Nothing, so it shows blank rather than 0.
    ''' Example: "0" becomes blank and "42" becomes 42.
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
    ''' Works like DB2UNEInteger but converts with CLng, so values beyond the Integer range pass
    ''' through; 0 and empty still become Nothing.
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
    ''' A selected combo value is stored as Integer. With no selection, the field gets DBNull when
    ''' ue_DBNull is True, or otherwise the fallback ue_Wert. Example: no selection, ue_DBNull False
    ''' and ue_Wert 0 store 0.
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
    ''' Counterpart to DB2UNEDouble. Nothing, empty text and 0 are all treated alike and store
    ''' DBNull or ue_Wert, depending on ue_DBNull. Example: 3.75 is stored as 3.75, and 0 with
    ''' ue_DBNull True is stored as DBNull.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

        ' The Nothing test comes first so that ToString on the next line is never called on a
        ' missing value.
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
    ''' The zero test uses CDbl, but the stored value goes through CInt, which rounds. Example: 2.6
    ''' passes the test and is stored as 3.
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
    ''' Here the zero test itself uses CLng, so a value such as 0.4 rounds to 0 and is handled as
    ''' empty, storing DBNull or ue_Wert.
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

#End Region

    ''' <summary>
    ''' Translation runs after L_START, so it works on the controls as L_START leaves them.
    ''' </summary>
    Private Sub KABSP111_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        L_START()

        GL.iBSTranslate.iBSTranslateControl(Me)
    End Sub

#Region "Spalten-Überschriften"
    ''' <summary>
    ''' Rebuilds the grid source as a table of one Boolean column, eight text columns and the
    ''' Integer column BNR. It adds as many blank rows as tst_INI gives, with at least 10 and
    ''' otherwise 25. KeineEvents is True while the source is swapped.
    ''' </summary>
    Private Sub L_SPINI()

        Dim dtSPEIN As System.Data.DataTable
        Dim drSPEIN As System.Data.DataRow
        Dim I_SPEIN As Integer
        KeineEvents = True
        ' The source is detached and its value lists are cleared before the new table is built, so
        ' no value list from the previous layout stays on the grid.
        SPEIN.DataSource = Nothing
        SPEIN.DisplayLayout.ValueLists.Clear()

        dtSPEIN = New System.Data.DataTable

        dtSPEIN.Columns.Add("MAR", GetType(Boolean))
        dtSPEIN.Columns.Add("BIE", GetType(String))
        dtSPEIN.Columns.Add("SUM", GetType(String))
        dtSPEIN.Columns.Add("ABP", GetType(String))
        dtSPEIN.Columns.Add("NEU", GetType(String))
        dtSPEIN.Columns.Add("PRO", GetType(String))
        dtSPEIN.Columns.Add("NA_", GetType(String))
        dtSPEIN.Columns.Add("WIV", GetType(String))
        dtSPEIN.Columns.Add("KOM", GetType(String))

        dtSPEIN.Columns.Add("BNR", GetType(Integer))

        ' Example: a tst_INI of "5" is reset to "25" and gives 25 rows, while "12" gives 12 rows.
        If GL.GLModule.iBSInt(tst_INI.Text) < 10 Then
            tst_INI.Text = "25"
        End If

        Try
            For I_SPEIN = 1 To GL.GLModule.iBSInt(tst_INI.Text) Step 1

                drSPEIN = dtSPEIN.NewRow
                drSPEIN("MAR") = False
                drSPEIN("BIE") = ""
                drSPEIN("SUM") = ""
                drSPEIN("ABP") = ""
                drSPEIN("NEU") = ""
                drSPEIN("PRO") = ""
                drSPEIN("NA_") = ""
                drSPEIN("WIV") = ""
                drSPEIN("KOM") = ""
                drSPEIN("BNR") = 0
                dtSPEIN.Rows.Add(drSPEIN)

            Next
            SPEIN.DataSource = dtSPEIN

        Catch ex As Exception

            Dim neu As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try

        ' KeineEvents is cleared only after the new DataSource is bound, so events raised by the
        ' binding see True.
        KeineEvents = False


        SPEIN.Show()

    End Sub

#End Region


#Region "ProgressBar anzeigen und löschen"
    ''' <summary>
    ''' ART "AUS" only hides the bar. Any other value resets the bar and shows it with maximum V_MAX
    ''' and step 1. It uses themed colours when UPB_WiN is True and the two BAR_Global colours
    ''' otherwise.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        If ART = "AUS" Then
            UPB.Hide()
            Exit Sub
        End If
        ' Value is set to 0 before Maximum changes, which keeps Value inside the range even when
        ' the new maximum is smaller than the old value.
        UPB.Value = 0
        UPB.Show()
        UPB.Maximum = V_MAX
        If BAR_Global.UPB_WiN = True Then
            UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
        Else
            UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
            UPB.FillAppearance.ForeColor = BAR_Global.UPB_FARBE_V
            UPB.FillAppearance.BackColor = BAR_Global.UPB_FARBE_H
        End If
        UPB.Step = 1

    End Sub
#End Region

    ''' <summary>
    ''' Loads the KABPRO rows for BAR_Global.PR_FIRMA and PROJEKT_NR into a fresh dtKABPRO through
    ''' daKABPRO and shows a one-button notice when none is found. Errors go to GL.Fehlermeldung,
    ''' and the command is disposed in every case.
    ''' </summary>
    Private Sub L_HOLE_PR()

        Dim cmdPGMKAIBS As New Odbc.OdbcCommand

        Try

            cmdPGMKAIBS.Connection = cnnPGMKAIBS
            cmdPGMKAIBS.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"

            cmdPGMKAIBS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            ' The project number is bound as a Char parameter, while the company is bound as an
            ' Int parameter.
            cmdPGMKAIBS.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmdPGMKAIBS.CommandType = CommandType.Text

            daKABPRO.SelectCommand = cmdPGMKAIBS
            dtKABPRO = New DataTable
            dtKABPRO.Clear()

            daKABPRO.Fill(dtKABPRO)

            If dtKABPRO.Rows.Count = 0 Then

                BAR_Global.ASKText = ""

                ' The message takes the project from row 0 of BAR_Global.dtKAUSER, so that table
                ' needs at least one row; otherwise Rows(0) throws and the Catch handles it.
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Projekt " & GL.GLModule.iBSStr(BAR_Global.dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden!")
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
                BAR_Subs.ASK()

            End If

        Catch ex As Exception
            Dim neu As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If Not cmdPGMKAIBS Is Nothing Then cmdPGMKAIBS.Dispose()
        End Try



    End Sub

#Region "Hole Variablen"
    ''' <summary>
    ''' Sets the grid's layout keys and reads the KAVOR row for this form's Name and the current
    ''' user. The row's DRVOR field is one string of keyed items, read with GetItemID. Those items
    ''' restore the window, the grid row height, the row count in tst_INI, the menu checks and the
    ''' F7/F8 colours.
    ''' </summary>
    Private Sub L_HOLE_VG()

        SPEIN.iBSFirma = AppVar.FIRMA
        SPEIN.iBSProgramm = Name
        SPEIN.iBSBenutzer = AppVar.BENUTZER
        SPEIN.iBSLayoutName = "STANDARD"
        SPEIN.iBSConnectionString = AppVar.cnnStrgDBIBS
        SPEIN.iBSLayoutVerwalten = AppVar.LayoutVerwalten


        Dim cmdPGMKAIBS As New Odbc.OdbcCommand

        cmdPGMKAIBS.Parameters.Clear()

        Try
            cmdPGMKAIBS.Connection = cnnPGMKAIBS
            cmdPGMKAIBS.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmdPGMKAIBS.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Name
            cmdPGMKAIBS.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdPGMKAIBS.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdPGMKAIBS

            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            ' The command builder derives the insert, update and delete statements from the
            ' select. The True argument asks for parameter names taken from the column names.
            Dim cmdBuilderKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = cmdBuilderKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmdBuilderKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmdBuilderKAVOR.GetDeleteCommand(True)

            Dim DRVOR As String = ""
            Dim Screens() As Screen
            Dim All_On As Boolean
            Dim AnzX As Integer
            Dim AnzY As Integer
            Dim AktuellerName As String
            Dim drKAVOR As DataRow

            ' A result of 0 means the query found no row for this program and user, so a row is
            ' built from defaults and saved.
            If daKAVOR.Fill(dtKAVOR) = 0 Then

                drKAVOR = dtKAVOR.NewRow

                ' These defaults cover size, position, export and display options. tst_INI,
                ' CB_SUB, tsm_SORT and tsm_SCHRIST get no default here and rely on the
                ' empty-string branches further down.
                GL.UFModule.PutItemID(DRVOR, "tsm_TT", "T")
                GL.UFModule.PutItemID(DRVOR, "GRAD", "8")
                GL.UFModule.PutItemID(DRVOR, "SPEIN_ZH", "25")
                GL.UFModule.PutItemID(DRVOR, "PDF_QUER", "F")
                GL.UFModule.PutItemID(DRVOR, "SCHWARZ_WEISS", "F")
                GL.UFModule.PutItemID(DRVOR, "EXART_EXCEL", "T")
                GL.UFModule.PutItemID(DRVOR, "EXART_PDF", "F")

                GL.UFModule.PutItemID(DRVOR, "X_POS", "0")
                GL.UFModule.PutItemID(DRVOR, "Y_POS", "0")
                GL.UFModule.PutItemID(DRVOR, "ME_X", "900")
                GL.UFModule.PutItemID(DRVOR, "ME_Y", "600")
                GL.UFModule.PutItemID(DRVOR, "MERKER_MAX", "F")

                drKAVOR("DRVOR") = DRVOR
                drKAVOR("PROGRAMM") = Name
                drKAVOR("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(drKAVOR)
                ' Update sends the new row through the InsertCommand built above, so the next load
                ' finds a saved row.
                daKAVOR.Update(dtKAVOR)
            Else
                DRVOR = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
            End If

            ' A stored maximised state takes precedence, and size and position are then not
            ' applied.
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "MERKER_MAX")) = "T" Then
                WindowState = FormWindowState.Maximized
            Else

                ' Example: a stored ME_X of 150 is below ypix and becomes 1200, while the default
                ' row gives 900 x 600.
                Dim WI As Integer = 1200
                Dim HI As Integer = 750
                Try

                    WI = GL.GLModule.iBSInt(GL.UFModule.GetItemID(DRVOR, "ME_X"))
                    HI = GL.GLModule.iBSInt(GL.UFModule.GetItemID(DRVOR, "ME_Y"))

                    If WI < ypix Then WI = 1200
                    If HI < ypix Then HI = 750

                Catch ex As Exception

                    WI = 1200
                    HI = 750

                End Try
                Me.X_POS = GL.GLModule.iBSInt(GL.UFModule.GetItemID(DRVOR, "X_POS"))
                Me.Y_POS = GL.GLModule.iBSInt(GL.UFModule.GetItemID(DRVOR, "Y_POS"))

                ' Only X_POS is tested. An X_POS of 0 centres the window at the stored size even
                ' when Y_POS is, for example, 300.
                If X_POS = 0 Then
                    Size = New System.Drawing.Size(WI, HI)
                    StartPosition = FormStartPosition.CenterScreen
                Else
                    SetDesktopBounds(X_POS, Y_POS, WI, HI)
                End If

            End If

            Screens = System.Windows.Forms.Screen.AllScreens
            All_On = False
            AktuellerName = ""

            ' Each screen's right and bottom edges are compared with the saved position, and the
            ' loop stops at the first screen that holds it. With X_POS 2500 and only a 1920 wide
            ' screen, All_On stays False and the normal size is restored.
            For Each K_SCREEN As System.Windows.Forms.Screen In Screens
                AktuellerName = AktuellerName & K_SCREEN.DeviceName
                AnzX = K_SCREEN.Bounds.Right
                AnzY = K_SCREEN.Bounds.Bottom

                If X_POS <= AnzX AndAlso Y_POS <= AnzY Then All_On = True : Exit For
            Next

            ' StartMerker is False only while tsm_NORM's click handler runs and is set back to
            ' True right after.
            If All_On = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' A stored row height of 0 becomes 25, the same value as the default row.
            spein_zh = GL.GLModule.iBSInt(GL.UFModule.GetItemID(DRVOR, "SPEIN_ZH"))

            If spein_zh = 0 Then
                spein_zh = 25
            End If

            ' tst_INI gets the same rule as in L_SPINI: a value below 10 becomes 25.
            tst_INI.Text = CStr(GL.GLModule.iBSInt(GL.UFModule.GetItemID(DRVOR, "tst_INI")))

            If GL.GLModule.iBSInt(tst_INI.Text) < 10 Then
                tst_INI.Text = "25"
            End If

            ' A missing CB_SUB item checks the box, "T" checks it and any other value clears it.
            ' F5 is then hidden exactly while CB_SUB is checked.
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "CB_SUB")) = "" Then
                CB_SUB.Checked = True
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "CB_SUB")) = "T" Then
                    CB_SUB.Checked = True
                Else
                    CB_SUB.Checked = False
                End If
            End If

            If CB_SUB.Checked = True Then
                F5.Visible = False
            Else
                F5.Visible = True
            End If

            ' "" or "B" checks tsm_SORT_BIE and "A" checks tsm_SORT_ASU. Any other value leaves
            ' both items as they were.
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_SORT")) = "" Then
                tsm_SORT_BIE.Checked = True
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_SORT")) = "B" Then
                    tsm_SORT_BIE.Checked = True
                ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_SORT")) = "A" Then
                    tsm_SORT_ASU.Checked = True
                End If
            End If

            ' tsm_SCHRIST is checked only for "T", and L_SCHRIST runs at once in that case.
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False

                End If
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_TT")) = "" Then
                tsm_TT.Checked = True
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "tsm_TT")) = "T" Then
                    tsm_TT.Checked = True
                Else
                    tsm_TT.Checked = False
                End If

            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "PDF_QUER")) = "" Then
                tsm_QUER.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "PDF_QUER")) = "T" Then
                    tsm_QUER.Checked = True
                Else
                    tsm_QUER.Checked = False
                End If
            End If


            ' GRAD values 9 to 12 check their matching item; anything else, including the default
            ' "8", checks tsm_08.
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "GRAD")) = "9" Then
                tsm_09.Checked = True
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "GRAD")) = "10" Then
                tsm_10.Checked = True
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "GRAD")) = "11" Then
                tsm_11.Checked = True
            ElseIf GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "GRAD")) = "12" Then
                tsm_12.Checked = True
            Else
                tsm_08.Checked = True

            End If


            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "SCHWARZ_WEISS")) = "" Then
                tsm_SW.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "SCHWARZ_WEISS")) = "T" Then
                    tsm_SW.Checked = True
                Else
                    tsm_SW.Checked = False
                End If
            End If

            ' A missing EXART_EXCEL item means checked, while a missing EXART_PDF item means
            ' unchecked. The two items are set independently, so both can end up checked.
            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "EXART_EXCEL")) = "" Then
                tsm_EXART_EXCEL.Checked = True
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "EXART_EXCEL")) = "T" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    tsm_EXART_EXCEL.Checked = False
                End If
            End If

            If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "EXART_PDF")) = "" Then
                tsm_EXART_PDF.Checked = False
            Else
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(DRVOR, "EXART_PDF")) = "T" Then
                    tsm_EXART_PDF.Checked = True
                Else
                    tsm_EXART_PDF.Checked = False
                End If
            End If

        Catch ex As Exception
            ' An error exits before the colour lines below, so F7 and F8 keep their current
            ' colours.
            Dim neu As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmdPGMKAIBS Is Nothing Then cmdPGMKAIBS.Dispose()
        End Try


        ' The button colours are taken from BAR_Global after the settings have loaded.
        F7.ForeColor = BAR_Global.F7_FARBE_V
        F7.BackColor = BAR_Global.F7_FARBE_H
        F8.ForeColor = BAR_Global.F8_FARBE_V
        F8.BackColor = BAR_Global.F8_FARBE_H

    End Sub

#End Region

End Class
