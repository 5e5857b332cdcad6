Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Friend Class KABAD111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Sets up the whole form, and the order of its steps matters: fonts come first, the
    ''' connections open before any loader runs, and L_ANZ runs last. Any failure that exits early
    ''' skips every step after it, including L_ANZ.
    ''' </summary>
    Private Sub L_START()

        KASOUT.START_INI()
        L_SCHRIST()
        PALAB(Me)

        StartMerker = True

        ' The same colour is set again for each box in L_HOLE_MT after its caption has been
        ' loaded.
        tst_Zusatztext_1.BackColor = HeaderFarbe
        tst_Zusatztext_2.BackColor = HeaderFarbe
        tst_Zusatztext_3.BackColor = HeaderFarbe
        tst_Zusatztext_4.BackColor = HeaderFarbe
        tst_Zusatztext_5.BackColor = HeaderFarbe

        Try

            ' An open failure is reported, sets DollarStatus to -999 and ends this method early.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception

            DollarStatus = -999

            Dim SF As New Diagnostics.StackTrace(True)

            Dim neu As New Fehlermeldung(SF, ex, False, "")

            Exit Sub

        End Try

        ' All seven panels start hidden and docked to fill the same area, so they overlap
        ' completely. Which one is shown is decided later.
        MWANZ.Hide()
        MWANZ.Dock = DockStyle.Fill

        ZBANZ.Hide()
        ZBANZ.Dock = DockStyle.Fill

        BAANZ.Hide()
        BAANZ.Dock = DockStyle.Fill

        FIANZ.Hide()
        FIANZ.Dock = DockStyle.Fill

        KSANZ.Hide()
        KSANZ.Dock = DockStyle.Fill

        FSANZ.Hide()
        FSANZ.Dock = DockStyle.Fill

        BLANZ.Hide()
        BLANZ.Dock = DockStyle.Fill

        Me.Text = Me_Text
        Me.AutoScroll = True

        iBS_SetStatusTextWidth(9999)

        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi

        ' Only small screens shrink the form. For example, SCREEN_VER 768 gives 718, which is
        ' below 742, so the height becomes 718 and Panel1 is anchored left, right and top.
        ' SCREEN_VER 800 gives 750, which leaves the height unchanged.
        If SCREEN_VER - 50 < 742 Then

            Me.Panel1.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top

            Me.Height = SCREEN_VER - 50

        End If

        ' These loaders run in this fixed order, and all of them depend on the connections opened
        ' above.
        L_HOLE_VG()
        L_HOLE_MT()

        L_HOLE_MW()
        L_HOLE_ZB()
        L_HOLE_BA()
        L_HOLE_FI()
        L_HOLE_KS()
        L_HOLE_FS()
        L_HOLE_BL()


        Dim aCMD As New Odbc.OdbcCommand

        aCMD.Parameters.Clear()

        Try

            aCMD.Connection = cnnPGMKAIBS

            ' Filtering on FIRMA = -1 fills dtKABPRO with the table's columns. It holds rows only
            ' if some record actually carries that value.
            aCMD.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = -1"
            aCMD.CommandType = CommandType.Text

            daKABPRO.SelectCommand = aCMD

            ' A fresh DataTable replaces whatever this field held before, so earlier rows and
            ' changes are dropped.
            dtKABPRO = New DataTable

            daKABPRO.Fill(dtKABPRO)

        Catch ex As Exception

            Dim SF As New Diagnostics.StackTrace(True)

            Dim neu As New Fehlermeldung(SF, ex, False, "")

            ' On failure this exit skips the KABPRZ setup, the tooltip settings, the button rules
            ' and L_ANZ.
            Exit Sub

        Finally


        End Try

        Try

            ' The builder derives insert, update and delete from the SELECT * above, and passing
            ' True uses column names as parameter names. The update and delete commands need key
            ' information from the table; if it is missing, the builder throws and the catch
            ' exits.
            cbKABPRO = New Odbc.OdbcCommandBuilder(daKABPRO)
            daKABPRO.InsertCommand = cbKABPRO.GetInsertCommand(True)
            daKABPRO.UpdateCommand = cbKABPRO.GetUpdateCommand(True)
            daKABPRO.DeleteCommand = cbKABPRO.GetDeleteCommand(True)

        Catch ex As Exception

            Dim SF As New Diagnostics.StackTrace(True)

            Dim neu As New Fehlermeldung(SF, ex, False, "")

            Exit Sub

        Finally


        End Try

        'PRZ
        Dim aCMD2 As New Odbc.OdbcCommand

        aCMD2.Parameters.Clear()

        Try

            aCMD2.Connection = cnnPGMKAIBS

            ' Uses the same column-only pattern as KABPRO, this time for KABPRZ on the same
            ' connection.
            aCMD2.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"
            aCMD2.CommandType = CommandType.Text

            daKABPRZ.SelectCommand = aCMD2

            dtKABPRZ = New DataTable

            daKABPRZ.Fill(dtKABPRZ)

        Catch ex As Exception

            Dim SF As New Diagnostics.StackTrace(True)

            Dim neu As New Fehlermeldung(SF, ex, False, "")

            Exit Sub

        Finally


        End Try

        Try

            cbKABPRZ = New Odbc.OdbcCommandBuilder(daKABPRZ)
            daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)

        Catch ex As Exception

            Dim SF As New Diagnostics.StackTrace(True)

            Dim neu As New Fehlermeldung(SF, ex, False, "")

            Exit Sub

        Finally


        End Try


        ' Tooltips end up enabled only when TOOLTIP_EIN is True and the tsm_TT menu item is
        ' checked. If either is false, they are off.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        If TOOLTIP_EIN = False Then

            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False

        Else

            If tsm_TT.Checked = False Then UTOOLTIP.Enabled = False

        End If

        ' The three date buttons always start disabled here.
        B_AUFTRAGVOM.Enabled = False
        B_BAUBEGINN.Enabled = False
        B_BAUENDE.Enabled = False

        ' The extra buttons and L_HOLE_BPO apply only when the company name contains either of two
        ' substrings (compared in lower case) or when the user name matches exactly. Otherwise BPO
        ' data is never loaded.
        If AppVar.BEZ_FIRMA.ToLower.IndexOf("calvavel") >= 0 Or AppVar.BEZ_FIRMA.ToLower.IndexOf("musterbau") >= 0 _
            Or AppVar.BENUTZER = "qa" Then

            B_KST.Visible = True

            tstb_SE.Visible = True
            tstb_BN.Visible = True
            tstb_PW.Visible = True
            tstb_FileZilla.Visible = True

            L_HOLE_BPO()


        End If

        If AppVar.BEZ_FIRMA.ToLower.IndexOf("calvavel") >= 0 Then

            B_BEBU.Visible = True

        End If

        L_ANZ()


    End Sub

    ''' <summary>
    ''' Picks the font style with a priority order. SCHRIST "Bold" wins first, then a checked
    ''' tsm_SCHRIST, then SCHRIST "Regular"; any other value leaves the fonts unchanged. For
    ''' example, SCHRIST "Regular" with the menu item checked still gives bold.
    ''' </summary>
    Private Sub L_SCHRIST()

        '22.04.2014

        Dim aCTRL As Control

        If SCHRIST = "Bold" Then

            ' The loop reaches only the form's direct children, which is why the five caption
            ' labels are also set by name below.
            For Each aCTRL In Me.Controls

                aCTRL.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

            Next

            LB_Zusatztext_1.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            LB_Zusatztext_2.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            LB_Zusatztext_3.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            LB_Zusatztext_4.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            LB_Zusatztext_5.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        Else

            If tsm_SCHRIST.Checked = True Then

                For Each aCTRL In Me.Controls

                    aCTRL.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

                Next

                LB_Zusatztext_1.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                LB_Zusatztext_2.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                LB_Zusatztext_3.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                LB_Zusatztext_4.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                LB_Zusatztext_5.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

            Else

                If SCHRIST = "Regular" Then

                    For Each aCTRL In Me.Controls

                        aCTRL.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)

                    Next

                    LB_Zusatztext_1.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                    LB_Zusatztext_2.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                    LB_Zusatztext_3.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                    LB_Zusatztext_4.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                    LB_Zusatztext_5.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)


                End If

            End If


        End If

    End Sub

    ''' <summary>
    ''' Maps function keys to buttons: F2 goes to F2, F7 or Escape goes to F7, and F8 goes to F8.
    ''' Returning True marks the key as handled. Ctrl+F, Enter, End and all other keys go to the
    ''' base handling unchanged.
    ''' </summary>
    Protected Overloads Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        '18.11.2014

        If keyData = (Keys.Control Or Keys.F) Then

        Else

            If keyData = Keys.F2 Then

                ' Focusing the button first moves focus off the current control, so its LostFocus
                ' handlers (for example a caption box's handler) run before the click.
                F2.Focus()
                F2.PerformClick()

                Return True

            End If

            If keyData = Keys.F7 Or keyData = Keys.Escape Then

                F7.Focus()
                F7.PerformClick()

                Return True

            End If

            If keyData = Keys.F8 Then

                F8.Focus()
                F8.PerformClick()

                Return True

            End If

            'Gebrauchte Keys: Return, Left, Right, Up, Down, End, Home, Delete, Back, Tab

            If keyData = Keys.Enter Then

                Dim X As Integer = 0

            ElseIf keyData = Keys.End Then

            End If

        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' A Return whose LParam equals this one specific value is turned into a Tab and consumed.
    ''' Every other Return, and every other key, goes to the base handling.
    ''' </summary>
    Protected Overloads Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Return Then

            If CInt(msg.LParam) = 20080415 Then

                SendKeys.Send("{TAB}")

                Return True

            End If

        End If


        Return MyBase.ProcessCmdKey(msg, keyData)


    End Function

    ''' <summary>
    ''' Always returns True and does no other work.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Return True

    End Function

    ''' <summary>
    ''' An empty field value, which includes DBNull because it converts to an empty string, clears
    ''' the combo. A stored 0 is kept as 0, unlike in the numeric helpers below.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String,
                     ByRef ue_UCBO As iBSuCombo)

        If ue_dr.Item(ue_FeldName).ToString <> "" Then

            ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))

        Else

            ue_UCBO.Value = Nothing

        End If
    End Sub

    ''' <summary>
    ''' Both empty and zero become 0, never Nothing. AndAlso ensures CDbl only runs on a non-empty
    ''' value.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String,
                    ByRef ue_UNE As iBSuNumericEditor)

        If Not ue_dr.Item(ue_FeldName).ToString = "" AndAlso Not CDbl(ue_dr.Item(ue_FeldName)) = 0 Then

            ue_UNE.Value = CDbl(ue_dr.Item(ue_FeldName))

        Else

            ue_UNE.Value = 0

        End If

    End Sub

    ''' <summary>
    ''' Empty or zero clears the editor to Nothing. CInt rounds, so a stored 0.4 becomes 0 and is
    ''' also treated as empty, while 2.5 rounds to 2.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String,
                  ByRef ue_UNE As iBSuNumericEditor)

        If Not ue_dr.Item(ue_FeldName).ToString = "" AndAlso CInt(ue_dr.Item(ue_FeldName)) <> 0 Then

            ue_UNE.Value = CInt(ue_dr.Item(ue_FeldName))

        Else

            ue_UNE.Value = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Works like the Integer version, with CLng used for both the zero test and the stored value.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String,
                 ByRef ue_UNE As iBSuNumericEditor)

        If Not ue_dr.Item(ue_FeldName).ToString = "" AndAlso CLng(ue_dr.Item(ue_FeldName)) <> 0 Then

            ue_UNE.Value = CLng(ue_dr.Item(ue_FeldName))

        Else

            ue_UNE.Value = Nothing

        End If

    End Sub

    ''' <summary>
    ''' A combo value is written as an Integer. Without one, the field receives DBNull when
    ''' ue_DBNull is True and ue_Wert otherwise.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo,
                                       ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If Not ue_UCBO.Value Is Nothing Then

            ue_dr.Item(ue_FeldName) = CInt(ue_UCBO.Value)

        ElseIf ue_DBNull = True Then

            ue_dr.Item(ue_FeldName) = DBNull.Value

        Else

            ue_dr.Item(ue_FeldName) = ue_Wert

        End If

    End Sub

    ''' <summary>
    ''' Zero counts as absent. For example, a value of 0 with ue_DBNull False and ue_Wert 5 writes
    ''' 5, so a zero read in by DB2UNEDouble is written back as the default or as DBNull.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor,
                                          ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso Not CDbl(ue_UNE.Value) = 0 Then

            ue_dr.Item(ue_FeldName) = CDbl(ue_UNE.Value)

        ElseIf ue_DBNull = True Then

            ue_dr.Item(ue_FeldName) = DBNull.Value

        Else

            ue_dr.Item(ue_FeldName) = ue_Wert

        End If

    End Sub

    ''' <summary>
    ''' The zero test uses CDbl but the write uses CInt. A value of 0.3 passes the test, yet
    ''' CInt(0.3) writes 0.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor,
                                          ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso Not CDbl(ue_UNE.Value) = 0 Then

            ue_dr.Item(ue_FeldName) = CInt(ue_UNE.Value)

        ElseIf ue_DBNull = True Then

            ue_dr.Item(ue_FeldName) = DBNull.Value

        Else

            ue_dr.Item(ue_FeldName) = ue_Wert

        End If

    End Sub

    ''' <summary>
    ''' The zero test here uses CLng, so 0.3 converts to 0 and is treated as absent.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor,
                                          ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)

        If Not ue_UNE.Value Is Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then

            ue_dr.Item(ue_FeldName) = CLng(ue_UNE.Value)

        ElseIf ue_DBNull = True Then

            ue_dr.Item(ue_FeldName) = DBNull.Value

        Else

            ue_dr.Item(ue_FeldName) = ue_Wert

        End If

    End Sub

    ''' <summary>
    ''' Translation runs after L_START even when L_START has exited early after an error.
    ''' </summary>
    Private Sub KABAD111_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        L_START()

        iBSTranslate.iBSTranslateControl(Me)

    End Sub

    ''' <summary>
    ''' Loads the five caption texts for this form from the KAVOR row keyed by the form name and a
    ''' fixed user value. If no row exists, one is created with default captions and written to the
    ''' database at once.
    ''' </summary>
    Private Sub L_HOLE_MT()

        Dim cmdHOLE As New Odbc.OdbcCommand

        cmdHOLE.Parameters.Clear()

        Try

            cmdHOLE.Connection = cnnPGMKAIBS

            cmdHOLE.CommandText = _
                "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmdHOLE.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmdHOLE.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "MATEX"

            cmdHOLE.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdHOLE

            ' Clearing first stops repeated calls from appending duplicate rows to dtKAVOR.
            dtKAVOR.Clear()

            daKAVOR.Fill(dtKAVOR)

            ' The generated commands stay on daKAVOR after this local builder goes out of scope.
            Dim cbKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)


            Dim Teile As String = ""
            Dim aDATA As DataRow

            If dtKAVOR.Rows.Count = 0 Then

                aDATA = dtKAVOR.NewRow

                ' Each caption is packed into the single DRVOR string under its label's name as
                ' the key.
                Call PutItemID(Teile, "LB_Zusatztext_1", "Zusatztext 1")
                Call PutItemID(Teile, "LB_Zusatztext_2", "Zusatztext 2")
                Call PutItemID(Teile, "LB_Zusatztext_3", "Zusatztext 3")
                Call PutItemID(Teile, "LB_Zusatztext_4", "Zusatztext 4")
                Call PutItemID(Teile, "LB_Zusatztext_5", "Zusatztext 5")

                aDATA("DRVOR") = Teile
                aDATA("PROGRAMM") = Me.Name
                aDATA("BENUTZER") = "MATEX"

                dtKAVOR.Rows.Add(aDATA)

                ' Writing the row immediately means the next call finds it and takes the Else
                ' branch.
                daKAVOR.Update(dtKAVOR)

            Else

                ' Only the first row is used, and any further matching rows are ignored. With
                ' Option Strict Off this is an implicit conversion, so a DBNull DRVOR throws and
                ' lands in the catch below.
                Teile = dtKAVOR.Rows(0).Item("DRVOR")

            End If

            LB_Zusatztext_1.Text = iBSStr(GetItemID(Teile, "LB_Zusatztext_1")).Trim
            tst_Zusatztext_1.Text = LB_Zusatztext_1.Text

            ' An empty or missing stored caption falls back to the default text, in both the label
            ' and its edit box.
            If LB_Zusatztext_1.Text = "" Then

                LB_Zusatztext_1.Text = "Zusatztext 1"
                tst_Zusatztext_1.Text = "Zusatztext 1"

            End If
            tst_Zusatztext_1.BackColor = HeaderFarbe

            ''''''''''''''''''''2''''''''''''''''

            LB_Zusatztext_2.Text = iBSStr(GetItemID(Teile, "LB_Zusatztext_2")).Trim
            tst_Zusatztext_2.Text = LB_Zusatztext_2.Text

            If LB_Zusatztext_2.Text = "" Then

                LB_Zusatztext_2.Text = "Zusatztext 2"
                tst_Zusatztext_2.Text = "Zusatztext 2"

            End If
            tst_Zusatztext_2.BackColor = HeaderFarbe

            ''''''''''''''''''''3''''''''''''''''
            LB_Zusatztext_3.Text = iBSStr(GetItemID(Teile, "LB_Zusatztext_3")).Trim
            tst_Zusatztext_3.Text = LB_Zusatztext_3.Text

            If LB_Zusatztext_3.Text = "" Then

                LB_Zusatztext_3.Text = "Zusatztext 3"
                tst_Zusatztext_3.Text = "Zusatztext 3"

            End If
            tst_Zusatztext_3.BackColor = HeaderFarbe

            ''''''''''''''''''''4''''''''''''''''
            LB_Zusatztext_4.Text = iBSStr(GetItemID(Teile, "LB_Zusatztext_4")).Trim
            tst_Zusatztext_4.Text = LB_Zusatztext_4.Text

            If LB_Zusatztext_4.Text = "" Then

                LB_Zusatztext_4.Text = "Zusatztext 4"
                tst_Zusatztext_4.Text = "Zusatztext 4"

            End If
            tst_Zusatztext_4.BackColor = HeaderFarbe

            ''''''''''''''''''''5''''''''''''''''

            LB_Zusatztext_5.Text = iBSStr(GetItemID(Teile, "LB_Zusatztext_5")).Trim
            tst_Zusatztext_5.Text = LB_Zusatztext_5.Text

            If LB_Zusatztext_5.Text = "" Then

                LB_Zusatztext_5.Text = "Zusatztext 5"
                tst_Zusatztext_5.Text = "Zusatztext 5"

            End If
            tst_Zusatztext_5.BackColor = HeaderFarbe


        Catch ex As Exception

            Dim SF As New Diagnostics.StackTrace(True)

            Dim neu As New Fehlermeldung(SF, ex, False, "")

        Finally

            ' The command is disposed even when loading fails, but daKAVOR still holds a reference
            ' to it as its SelectCommand.
            If Not cmdHOLE Is Nothing Then cmdHOLE.Dispose()

        End Try


    End Sub

    ''' <summary>
    ''' Each of the five caption boxes copies its text to the matching label when it loses focus and
    ''' then calls L_SETZE_MT. No empty-text fallback happens here, unlike in L_HOLE_MT.
    ''' </summary>
    Private Sub tst_Zusatztext_1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tst_Zusatztext_1.LostFocus

        LB_Zusatztext_1.Text = tst_Zusatztext_1.Text

        L_SETZE_MT()

    End Sub

    Private Sub tst_Zusatztext_2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tst_Zusatztext_2.LostFocus

        LB_Zusatztext_2.Text = tst_Zusatztext_2.Text

        L_SETZE_MT()

    End Sub

    Private Sub tst_Zusatztext_3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tst_Zusatztext_3.LostFocus

        LB_Zusatztext_3.Text = tst_Zusatztext_3.Text

        L_SETZE_MT()

    End Sub

    Private Sub tst_Zusatztext_4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tst_Zusatztext_4.LostFocus

        LB_Zusatztext_4.Text = tst_Zusatztext_4.Text

        L_SETZE_MT()

    End Sub

    Private Sub tst_Zusatztext_5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tst_Zusatztext_5.LostFocus

        ' Like the other four handlers, this copies the text as entered, including any blanks,
        ' which are not trimmed.
        LB_Zusatztext_5.Text = tst_Zusatztext_5.Text

        L_SETZE_MT()

    End Sub



End Class
