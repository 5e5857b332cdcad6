' Prepares the form and data access for one project and supplies helpers that copy values between
' database rows and editor controls. The Load handler runs L_START, which sets fonts, opens two
' ODBC connections, sizes the form, and reads base data and the project's site-file path. It then
' fills three adapters on cnnPGMKAIBS and builds their insert, update and delete commands, sets up
' tooltips, and calls L_OZ_LIST last. Any adapter failure reports the error and ends startup
' early, so the tooltip setup and the list are skipped. The key overrides route F7, Escape and F8
' to buttons and turn Return into Tab under one condition.
Imports System.Data.Odbc
Imports GL

Partial Class KABPU220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The order matters: L_HOLE_BA uses cnnPGMKAIBS, so it must run after the connection block.
    ''' The adapter setups below must also finish before L_OZ_LIST.
    ''' </summary>
    Public Sub L_START()
        KASOUT.START_INI()
        L_SCHRIST()

        'PALÜberschrift
        BAR_Subs.PALAB(Me)


        'Flag für Updates starten
        StartMerker = True

        'datenbankübergreifend öffnen
        Try
            ' If either Open throws, DollarStatus becomes -999 and startup carries on. When the
            ' first Open fails, the second connection is never opened, and each later query on it
            ' fails in its own catch block.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try


        'Form zusammenbauen
        '~~~~~~~~~~~~~~~~~~
        OZANZ.Hide()
        OZANZ.Dock = DockStyle.Fill
        Me.Text = Me_Text
        iBS_SetStatusTextWidth(9999)

        Me.iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        Me.iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = AutoScaleMode.Dpi


        ' The form is shrunk only on screens shorter than 991. For example, SCREEN_VER 900 gives a
        ' form height of 850, and Panel1 is anchored left, top and right so it still stretches
        ' across the width.
        If SCREEN_VER < 991 Then
            Panel1.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50
        End If

        'ProgressBar steuern Balken aktivieren und max. Wert setzen
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        L_PB_ANZ("AUS", 0)

        'Grunddaten holen, Firmenspezifische Settings
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        L_HOLE_VG()

        'Baustellenakte aus KABPRZ holen, wenn in $BAUAKTE hinterlegt
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        L_HOLE_BA()


        ' PROJEKT_REF is copied only after L_HOLE_BA has already used PROJEKT_NR.
        PROJEKT_REF = PROJEKT_NR

        ' The SELECT filters on FIRMA = -1, so dtKABPOS gets the table's columns plus only rows
        ' stored under that value. The command stays attached to daKABPOS as the template for the
        ' command builder.
        Dim cmdKABPOS = New Odbc.OdbcCommand
        With cmdKABPOS
            .Parameters.Clear()
            Try
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
                .CommandType = CommandType.Text
                daKABPOS.SelectCommand = cmdKABPOS
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
            Catch ex As Exception
                Dim ErrStr As String
                ErrStr = ""
                Dim _Fehlermeldung = New GL.Fehlermeldung(New StackTrace, ex, False, ErrStr)
                Exit Sub
            Finally
            End Try

            Try
                ' OdbcCommandBuilder derives the three commands from the adapter's SelectCommand.
                ' True names the parameters after the columns. If the builder cannot derive a
                ' command, such as an update without key columns, it throws, the error is
                ' reported, and L_START ends here.
                cbKABPOS = New Odbc.OdbcCommandBuilder(daKABPOS)
                daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
                daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
                daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)
            Catch ex As Exception
                Dim ErrStr As String
                ErrStr = ""
                Dim _Fehlermeldung = New GL.Fehlermeldung(New StackTrace, ex, False, ErrStr)
                Exit Sub
            Finally
            End Try
        End With


        ' This follows the same schema-and-builder pattern as KABPOS, here for KABAOP.
        Dim cmdKABAOP = New Odbc.OdbcCommand
        With cmdKABAOP
            .Parameters.Clear()
            Try
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABAOP WHERE FIRMA = -1"
                .CommandType = CommandType.Text
                daKABAOP.SelectCommand = cmdKABAOP
                dtKABAOP = New DataTable
                daKABAOP.Fill(dtKABAOP)
            Catch ex As Exception
                Dim ErrStr As String
                ErrStr = ""
                Dim _Fehlermeldung = New GL.Fehlermeldung(New StackTrace, ex, False, ErrStr)
                Exit Sub
            Finally
            End Try

            Try
                cbKABAOP = New Odbc.OdbcCommandBuilder(daKABAOP)
                daKABAOP.InsertCommand = cbKABAOP.GetInsertCommand(True)
                daKABAOP.UpdateCommand = cbKABAOP.GetUpdateCommand(True)
                daKABAOP.DeleteCommand = cbKABAOP.GetDeleteCommand(True)
            Catch ex As Exception
                Dim ErrStr As String
                ErrStr = ""
                Dim _Fehlermeldung = New GL.Fehlermeldung(New StackTrace, ex, False, ErrStr)
                Exit Sub
            Finally
            End Try
        End With

        ' This replaces the dtKABPRZ table and the daKABPRZ.SelectCommand that L_HOLE_BA set
        ' above. After this point, the project row read there is no longer held in dtKABPRZ.
        Dim cmdKABPRZ = New Odbc.OdbcCommand
        With cmdKABPRZ
            .Parameters.Clear()
            Try
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"
                .CommandType = CommandType.Text
                daKABPRZ.SelectCommand = cmdKABPRZ
                dtKABPRZ = New DataTable
                daKABPRZ.Fill(dtKABPRZ)
            Catch ex As Exception
                Dim ErrStr As String
                ErrStr = ""
                Dim _Fehlermeldung = New GL.Fehlermeldung(New StackTrace, ex, False, ErrStr)
                Exit Sub
            Finally
            End Try

            Try
                cbKABPRZ = New Odbc.OdbcCommandBuilder(daKABPRZ)
                daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
                daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
                daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)
            Catch ex As Exception
                Dim ErrStr As String
                ErrStr = ""
                Dim _Fehlermeldung = New GL.Fehlermeldung(New StackTrace, ex, False, ErrStr)
                Exit Sub
            Finally
            End Try

        End With

        'Tooltips einschalten
        UTOOLTIP.Enabled = TOOLTIP_EIN
        ' Tooltips end up active only when TOOLTIP_EIN is True and tsm_TT is checked. When
        ' TOOLTIP_EIN is False, the menu item is unchecked as well.
        UTOOLTIP.InitialDelay = TT_DELAY
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If

        iBS_SetStatusText("Start aktiv...")
        ' Refresh paints the status text before the list is loaded.
        Me.Refresh()


        'Offene Posten der Projektnummer
        '~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
        L_OZ_LIST()


    End Sub
    ''' <summary>
    ''' The checks run in a fixed order. SCHRIST "Bold" comes first, then a checked tsm_SCHRIST also
    ''' gives bold, then SCHRIST "Regular". Any other value leaves the designer fonts as they are.
    ''' Only direct children in Me.Controls are changed, not controls nested inside panels.
    ''' A_PROJEKT and GES_AB then get their own sizes.
    ''' </summary>
    Private Sub L_SCHRIST()
        'Schriftfarben
        If SCHRIST = "Bold" Then
            For Each chctl As Control In Me.Controls
                chctl.Font = New Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Bold)
            Next
            A_PROJEKT.Font = New Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold)
            GES_AB.Font = New Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold)
        Else
            If tsm_SCHRIST.Checked = True Then
                For Each chctl As Control In Me.Controls
                    chctl.Font = New Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Bold)
                Next
                A_PROJEKT.Font = New Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold)
                GES_AB.Font = New Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold)
            Else
                If SCHRIST = "Regular" Then
                    For Each chctl As Control In Me.Controls
                        chctl.Font = New Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Regular)
                    Next
                    A_PROJEKT.Font = New Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Bold)
                    GES_AB.Font = New Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Regular)
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' A bare Control key and End reach no action and fall through to the base class. Returning
    ''' True for F7, Escape and F8 consumes the key. Focusing the button first moves focus off the
    ''' current editor, as a mouse click would.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' Bedingte CTRL- Befehle: mit STRG- Taste werden Funktionen der Buttons genauso ausgeführt als würde man die Buttons anklicken 
        If keyData = Keys.Control Then

            'Key F7 und Esc drücken = Button "Abbrechen"
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True

            'Key F8 drücken = Button "Übernehmen"
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True

            ' Schnell zur letzen Zeile bewegen -  als Vorlage. Shift-End (Strg-A zurück)
        ElseIf keyData = Keys.End Then

        End If

        ' Zur Basisklasse zurückleiten
        Return MyBase.ProcessDialogKey(keyData)

      End Function
    ''' <summary>
    ''' Return becomes a queued Tab only when msg.LParam equals this fixed value. Every other Return
    ''' is passed on to the base class unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        'Mit Return von Feld zu Feld springen
        If keyData = Keys.Return Then

            If msg.LParam = 20080415 Then 'Eingebung des '. ermöglichen
                SendKeys.Send("{TAB}") ' Tabulatortaste simulieren
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' This has no checks and returns True on every call.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Return True

    End Function

    ''' <summary>
    ''' A DBNull field gives "" from ToString, so the combo is set to Nothing. Any other value goes
    ''' through CInt, which throws on non-numeric text.
    ''' </summary>
    Private Sub DB2UCBOInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Both empty and 0.0 load as 0, whereas the Integer and Long variants load Nothing for those
    ''' cases. For example, 12.5 loads as 12.5.
    ''' </summary>
    Private Sub DB2UNEDouble(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0.00 Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If

    End Sub
    ''' <summary>
    ''' Empty and zero both give Nothing, so the editor shows blank. CInt rounds halves to even, so
    ''' a stored 2.5 loads as 2.
    ''' </summary>
    Private Sub DB2UNEInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub
    Private Sub DB2UNELong(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub
    ''' <summary>
    ''' A non-Nothing combo value is written as CInt. Otherwise ue_DBNull chooses between DBNull and
    ''' the fallback ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ue_DBNull As Boolean, ue_Wert As Integer)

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
    ''' Nothing, empty text and 0 all take the else branch. A zero therefore reaches the row only as
    ''' ue_Wert when ue_DBNull is False. For example, editor 0 with ue_DBNull True stores DBNull.
    ''' </summary>
    Private Sub UNE2DBDouble(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Double)

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0.00 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub
    Private Sub UNE2DBInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Integer)


        ' The zero test uses CDbl but the write uses CInt. An editor value of 0.4 passes the test
        ' and is stored as 0.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0.00 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub
    Private Sub UNE2DBLong(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Long)

        ' Here the zero test itself uses CLng, so 0.4 rounds to 0 and takes the DBNull-or-fallback
        ' branch.
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    ''' <summary>
    ''' Translation runs only after L_START has set the form text and status text.
    ''' </summary>
    Private Sub KABPU220_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        L_START()
        GL.iBSTranslate.iBSTranslateControl(Me)
    End Sub
    ''' <summary>
    ''' "AUS" only hides the bar. Any other ART resets the value to 0, shows the bar and sets
    ''' Maximum to V_MAX with a step of 1. UPB_WiN chooses between themed colors and
    ''' UPB_FARBE_V/UPB_FARBE_H.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        If ART = "AUS" Then
            UPB.Hide()
        Else
            UPB.Value = 0
            UPB.Show()
            UPB.Maximum = V_MAX
            If UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If

            UPB.Step = 1
        End If
    End Sub
    ''' <summary>
    ''' This looks up the part in KABPOA for the current company and project, matching either by
    ''' number or by short code. _nep is set False first, so no match or an error leaves it False.
    ''' Only the first matching row is checked, and NURTEXT counts the same as NEP.
    ''' </summary>
    Private Sub L_LESE_PA(_part As String, ByRef _nep As Boolean)

        _nep = False

        Dim cmdxANG = New Odbc.OdbcCommand
        With cmdxANG
            Try
                'Prüfung Nur Text
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER = ? OR KURZ = ?)"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSInt(_part)
                .Parameters.Add("KURZ", Odbc.OdbcType.Char).Value = _part
                .CommandType = CommandType.Text
                daKABPOA.SelectCommand = cmdxANG
                dtKABPOA = New DataTable
                daKABPOA.Fill(dtKABPOA)
                If dtKABPOA.Rows.Count = 0 Then
                    Exit Sub
                End If
            Catch ex As Exception
                Dim ErrStr As String
                ErrStr = ""
                Dim _Fehlermeldung = New GL.Fehlermeldung(New StackTrace, ex, False, ErrStr)
                Exit Sub
            Finally
                ' The Finally block disposes the command on normal exit and on both Exit Sub
                ' paths.
                If cmdxANG IsNot Nothing Then cmdxANG.Dispose()
            End Try

            If iBSBool(dtKABPOA.Rows(0).Item("NEP")) Then
                _nep = True
            Else
                If iBSBool(dtKABPOA.Rows(0).Item("NURTEXT")) Then
                    _nep = True   'wie "NEP" behandeln
                Else
                End If
            End If

        End With
    End Sub
    ''' <summary>
    ''' An empty BAUAKTE returns before BAUAKTE_PROJEKT is cleared, so any earlier value stays.
    ''' Otherwise the path is built from BAUAKTE, the BAUAKTE item in the project's KABPRZ DATEN,
    ''' and BAUAKTE_PR when set. For example, root, 1234 and an empty BAUAKTE_PR give root\1234,
    ''' while BAUAKTE_PR Plan gives root\1234\Plan.
    ''' </summary>
    Private Sub L_HOLE_BA()
        If BAUAKTE = "" Then Exit Sub
        BAUAKTE_PROJEKT = ""
        Dim baustellenakte As String = ""
        Dim cmdKABPRZ = New Odbc.OdbcCommand
        With cmdKABPRZ
            .Parameters.Clear()
            Try
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .CommandType = CommandType.Text
                daKABPRZ.SelectCommand = cmdKABPRZ
                dtKABPRZ = New DataTable
                daKABPRZ.Fill(dtKABPRZ)

                If dtKABPRZ.Rows.Count = 0 Then Exit Sub
                baustellenakte = iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE"))
                ' A missing project row or an item shorter than 4 characters leaves
                ' BAUAKTE_PROJEKT empty.
                If baustellenakte.Length < 4 Then Exit Sub
                If iBSStr(BAUAKTE_PR).Trim = "" Then
                    BAUAKTE_PROJEKT = BAUAKTE + "\" + baustellenakte
                Else
                    BAUAKTE_PROJEKT = BAUAKTE + "\" + baustellenakte + "\" + BAUAKTE_PR
                End If

            Catch ex As Exception
                Dim ErrStr As String
                ErrStr = ""
                Dim _Fehlermeldung = New GL.Fehlermeldung(New StackTrace, ex, False, ErrStr)
                Exit Sub
            Finally
                If cmdKABPRZ IsNot Nothing Then cmdKABPRZ.Dispose()
            End Try
        End With

    End Sub
End Class
