' Reads a VAT rate for a tax key, saves the form's window layout and option settings per program
' and user, and starts the form. L_LESE_MW first reads a company parameter record to choose
' between a global tax group under company 0 and the current company, then queries GLSL_UST and
' leaves the rate in mwst_satz, using 19 when no rate can be read. L_SETZE_VG writes key/value
' items into the DRVOR column of the KAVOR row for this program and user and writes that row back
' through a command builder. L_START opens cnnPGMDBIBS and cnnPGMKAIBS, which the other two
' methods query, prepares adapters for four tables from FIRMA = -1 selects, loads the project
' percentages, and then calls the loading routines in a fixed order.
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.Odbc
Imports GL
Imports GL.UFModule
Imports GL.GLModule

Imports System.Drawing

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Partial Friend Class KABZG220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The result is not returned but stored in mwst_satz. Example: if the FIGLOBAL record has
    ''' GLOBAL = "T", SL_UST = "G" and SL_UST_GRP = "X1", the rate is read with FIRMA 0 and GRP
    ''' "X1"; in every other case it is read with US_FIRMA and GRP "GLOBAL".
    ''' </summary>
    Private Sub L_LESE_MW(ByVal _ustnr As Integer)
        Dim GL_SL As Boolean = False
        Dim UST_KZ As String = ""
        ' These defaults are used for the second query whenever the parameter record is missing,
        ' does not select the global group, or cannot be read.
        Dim L_FIRMA As Integer = US_FIRMA
        Dim L_ST2 As String = "GLOBAL"

        Dim GLSL_CMD01 As New OdbcCommand
        Try
            GLSL_CMD01.Parameters.Clear()
            GLSL_CMD01.Connection = cnnPGMDBIBS
            ' The record is looked up with BENUTZER "*", so one setting applies to the whole
            ' company rather than to a single user.
            GLSL_CMD01.CommandText = "SELECT * FROM FISTAMM WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ? AND BENUTZER = ?"

            GLSL_CMD01.Parameters.Add("FIRMA", OdbcType.Int).Value = L_FIRMA
            GLSL_CMD01.Parameters.Add("IDENT", OdbcType.Char).Value = "PARA"
            GLSL_CMD01.Parameters.Add("SO_NR", OdbcType.Char).Value = "FIGLOBAL"
            GLSL_CMD01.Parameters.Add("BENUTZER", OdbcType.Char).Value = "*"

            GLSL_CMD01.CommandType = CommandType.Text

            daFISTAMM.SelectCommand = GLSL_CMD01
            dtFISTAMM = New DataTable
            daFISTAMM.Fill(dtFISTAMM)

            If dtFISTAMM.Rows.Count > 0 Then
                ' Only the first matching row is used. DATEN holds key/value items that GetItemID
                ' reads by key.
                Dim tmpDATEN As String = dtFISTAMM.Rows(0).Item("DATEN")
                If iBSStr(GetItemID(tmpDATEN, "GLOBAL")).Trim = "T" Then
                    GL_SL = True
                Else
                    GL_SL = False
                End If
                UST_KZ = iBSStr(GetItemID(tmpDATEN, "SL_UST")).Trim
                ' Both conditions are required. With GLOBAL = "T" but any SL_UST other than "G",
                ' the company-specific defaults stay in place.
                If GL_SL And UST_KZ = "G" Then
                    L_ST2 = iBSStr(GetItemID(tmpDATEN, "SL_UST_GRP")).Trim
                    L_FIRMA = 0
                End If
            End If
        Catch ex As Exception
        Finally
            If GLSL_CMD01 IsNot Nothing Then GLSL_CMD01.Dispose()
        End Try

        Dim cmdSLUST As New OdbcCommand
        Try
            cmdSLUST.Parameters.Clear()
            cmdSLUST.Connection = cnnPGMDBIBS
            cmdSLUST.CommandText = "SELECT * FROM GLSL_UST WHERE FIRMA = ? AND GRP = ? AND SL_UST = ?"

            cmdSLUST.Parameters.Add("FIRMA", OdbcType.Int).Value = L_FIRMA
            cmdSLUST.Parameters.Add("GRP", OdbcType.Char).Value = L_ST2
            cmdSLUST.Parameters.Add("SL_UST", OdbcType.Int).Value = _ustnr

            cmdSLUST.CommandType = CommandType.Text

            daGLSL_UST.SelectCommand = cmdSLUST
            dtGLSL_UST = New DataTable
            daGLSL_UST.Fill(dtGLSL_UST)
            ' The warning does not stop the method. The Rows(0) access further down then fails and
            ' mwst_satz becomes 19, so a missing key shows the message and still yields 19.
            If dtGLSL_UST.Rows.Count = 0 Then
                ASKText = ""
                ' ASKText carries text lines T0 to T5, button labels B0 to B5 and a BI item. Only
                ' T0 and the single OK button are filled here.
                PutItemID(ASKText, "T0", "Keine Umsatzsteuerdaten mit dem Schlüssel: '" & _ustnr & "' gefunden!")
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
                ASK()
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim _fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If cmdSLUST IsNot Nothing Then cmdSLUST.Dispose()
        End Try
        Try
            ' The first matching row supplies SATZ. An empty table, a null value or an
            ' unconvertible value all fall through to 19.
            mwst_satz = iBSDec(dtGLSL_UST.Rows(0).Item("SATZ"))
        Catch ex As Exception
            mwst_satz = 19
        End Try
    End Sub

    ''' <summary>
    ''' The method only modifies an existing KAVOR row and never inserts one. If no row exists for
    ''' Name and the user, Rows(0) throws and the error message below is shown instead.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmdKAVOR As New OdbcCommand
        cmdKAVOR.Parameters.Clear()
        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER

            cmdKAVOR.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdKAVOR
            ' The existing dtKAVOR is cleared rather than replaced, so a fill from an earlier call
            ' cannot leave a second row in front of the current one.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder derives its commands from the SelectCommand set just above, so it must
            ' be created after that assignment. Passing True names the parameters after the
            ' columns.
            Dim daKAVOR_CB As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = daKAVOR_CB.GetInsertCommand(True)
            daKAVOR.UpdateCommand = daKAVOR_CB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = daKAVOR_CB.GetDeleteCommand(True)

            'Fenster-Größe und Position merken
            Dim tmpDRVOR As String = ""
            ' The current settings string is loaded first, and each PutItemID call below writes
            ' one key into it.
            tmpDRVOR = dtKAVOR.Rows(0).Item("DRVOR")


            With dtKAVOR.Rows(0)
                If WindowState = FormWindowState.Maximized Then
                    PutItemID(tmpDRVOR, "MERKER_MAX", "T")
                Else
                    PutItemID(tmpDRVOR, "MERKER_MAX", "F")
                End If
                ' While the form is minimised, Location does not give its normal position, so
                ' RestoreBounds supplies X and Y. Width and Height always come from the current
                ' size.
                PutItemID(tmpDRVOR, "X_POS", If(WindowState = FormWindowState.Minimized, RestoreBounds.X, Location.X).ToString)
                PutItemID(tmpDRVOR, "Y_POS", If(WindowState = FormWindowState.Minimized, RestoreBounds.Y, Location.Y).ToString)
                PutItemID(tmpDRVOR, "ME_X", Width.ToString)
                PutItemID(tmpDRVOR, "ME_Y", Height.ToString)

                PutItemID(tmpDRVOR, "Vorlage", DD_DV.Text)
                PutItemID(tmpDRVOR, "DD_DRU", DD_DRU.Text)
                ' The first checked option wins in the order PDF, preview, print. If none is
                ' checked, AUSGABE is not written by this call.
                If CB_PDF.Checked Then
                    PutItemID(tmpDRVOR, "AUSGABE", "P")
                ElseIf CB_VOR.Checked Then
                    PutItemID(tmpDRVOR, "AUSGABE", "V")
                ElseIf CB_DRD.Checked Then
                    PutItemID(tmpDRVOR, "AUSGABE", "D")
                End If
                If CB_HKA.Checked Then
                    PutItemID(tmpDRVOR, "CB_HKA", "T")
                Else
                    PutItemID(tmpDRVOR, "CB_HKA", "F")
                End If
                If CB_KA0.Checked Then
                    PutItemID(tmpDRVOR, "CB_KA0", "T")
                Else
                    PutItemID(tmpDRVOR, "CB_KA0", "F")
                End If

                If tsm_SCHRIST.Checked Then
                    PutItemID(tmpDRVOR, "tsm_SCHRIST", "T")
                Else
                    PutItemID(tmpDRVOR, "tsm_SCHRIST", "F")
                End If
                If tsm_TT.Checked Then
                    PutItemID(tmpDRVOR, "tsm_TT", "T")
                Else
                    PutItemID(tmpDRVOR, "tsm_TT", "F")
                End If

                If tsm_BGK.Checked Then
                    PutItemID(tmpDRVOR, "BGK", "T")
                Else
                    PutItemID(tmpDRVOR, "BGK", "F")
                End If
                If tsm_AGK.Checked Then
                    PutItemID(tmpDRVOR, "AGK", "T")
                Else
                    PutItemID(tmpDRVOR, "AGK", "F")
                End If
                If tsm_WUG.Checked Then
                    PutItemID(tmpDRVOR, "WUG", "T")
                Else
                    PutItemID(tmpDRVOR, "WUG", "F")
                End If
                If tsm_KFAK.Checked Then
                    PutItemID(tmpDRVOR, "KFAK", "T")
                Else
                    PutItemID(tmpDRVOR, "KFAK", "F")
                End If
                If CB_EFB.Checked Then
                    PutItemID(tmpDRVOR, "Mit_EFB", "T")
                Else
                    PutItemID(tmpDRVOR, "Mit_EFB", "F")
                End If


                If tsm_KFAKTOR.Checked Then
                    PutItemID(tmpDRVOR, "tsm_KFAKTOR", "T")
                Else
                    PutItemID(tmpDRVOR, "tsm_KFAKTOR", "F")
                End If
                If tsb_UKA.Checked Then
                    PutItemID(tmpDRVOR, "tsm_UKA", "T")
                Else
                    PutItemID(tmpDRVOR, "tsm_UKA", "F")
                End If
                Dim yy As Integer = 0
                yy = SPLITTER_HOR.SplitterDistance
                PutItemID(tmpDRVOR, "SPLITTER_HOR", yy.ToString)
                yy = SPLITTER_VER.SplitterDistance
                PutItemID(tmpDRVOR, "SPLITTER_VER", yy.ToString)
                If tsm_EXART_EXCEL.Checked Then
                    PutItemID(tmpDRVOR, "EXART_EXCEL", "T")
                Else
                    PutItemID(tmpDRVOR, "EXART_EXCEL", "F")
                End If
                If tsm_EXART_PDF.Checked Then
                    PutItemID(tmpDRVOR, "EXART_PDF", "T")
                Else
                    PutItemID(tmpDRVOR, "EXART_PDF", "F")
                End If
                If tsm_QUER.Checked Then
                    PutItemID(tmpDRVOR, "PDF_QUER", "T")
                Else
                    PutItemID(tmpDRVOR, "PDF_QUER", "F")
                End If
                ' The first checked size from 9 to 12 is stored, and 8 is stored when none of them
                ' is checked.
                If tsm_09.Checked Then
                    PutItemID(tmpDRVOR, "GRAD", "9")
                ElseIf tsm_10.Checked Then
                    PutItemID(tmpDRVOR, "GRAD", "10")
                ElseIf tsm_11.Checked Then
                    PutItemID(tmpDRVOR, "GRAD", "11")
                ElseIf tsm_12.Checked Then
                    PutItemID(tmpDRVOR, "GRAD", "12")
                Else
                    PutItemID(tmpDRVOR, "GRAD", "8")
                End If
                ' The fixed grid option is stored as "F", and any other state as "V".
                If tsm_GRID_FIX.Checked Then
                    PutItemID(tmpDRVOR, "tsm_GRID", "F")
                Else
                    PutItemID(tmpDRVOR, "tsm_GRID", "V")
                End If

                ' When DRANZ has no active row, ActiveRow is Nothing and this Try skips DRANZ_ZH,
                ' leaving its earlier value.
                Try
                    PutItemID(tmpDRVOR, "DRANZ_ZH", iBSInt(DRANZ.ActiveRow.Height))
                Catch ex As Exception
                End Try

                ' This value is stored inverted: a checked CB_2S writes "F" and an unchecked one
                ' writes "T". Code that reads CB_2S back has to match this.
                If CB_2S.Checked Then
                    PutItemID(tmpDRVOR, "CB_2S", "F")
                Else
                    PutItemID(tmpDRVOR, "CB_2S", "T")
                End If

                PutItemID(tmpDRVOR, "ZFREI_01", tst_ZFREI_01.Text)
                PutItemID(tmpDRVOR, "ZFREI_02", tst_ZFREI_02.Text)

                ' PROGRAMM and BENUTZER are set to the same values the row was selected with.
                .Item("DRVOR") = tmpDRVOR
                .Item("PROGRAMM") = Name
                .Item("BENUTZER") = AppVar.BENUTZER

            End With
            ' Only the modified row is sent, through the generated UPDATE command. A failure there
            ' also lands in the catch below.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben")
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
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
        Finally
            If cmdKAVOR IsNot Nothing Then cmdKAVOR.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The order matters. Settings and base data load before the empty tables are prepared;
    ''' L_HOLE_KA runs before the UKA check that reads KAANZ; HKA and KA0 displays come last. Each
    ''' early Exit Sub skips everything after it.
    ''' </summary>
    Public Sub L_START()

        KASOUT.START_INI()
        L_SCHRIST()

        PALAB(Me)

        Text = Me_Text
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        AutoScaleMode = AutoScaleMode.Dpi
        ' On short screens the height is capped, for example SCREEN_VER 900 gives Height 850.
        ' Panel1 also loses its bottom anchor, so it no longer stretches with the form.
        If SCREEN_VER < 991 Then
            Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Height = SCREEN_VER - 50
        End If

        Me.StartMerker = True

        ' A failed open only sets DollarStatus to -999 and startup continues. The queries below
        ' then fail into Fehlermeldung and Exit Sub.
        Try
            'Tabelle connecten
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()

        Catch ex As Exception
            DollarStatus = -999
        End Try

        ' ZFANZ and KAANZ are both docked to fill and start hidden.
        ZFANZ.Hide()
        ZFANZ.Dock = DockStyle.Fill

        KAANZ.Hide()
        KAANZ.Dock = DockStyle.Fill

        L_PB_ANZ("AUS", 0)

        L_HOLE_VG()
        L_HOLE_BA()

        Dim cmdKABPOS As New OdbcCommand
        cmdKABPOS.Parameters.Clear()
        Try
            cmdKABPOS.Connection = cnnPGMKAIBS
            ' The FIRMA = -1 filter fills dtKABPOS with the table's columns and only those rows
            ' whose FIRMA is -1. The command builder below needs this select command to generate
            ' insert, update and delete commands.
            cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"

            cmdKABPOS.CommandType = CommandType.Text

            daKABPOS.SelectCommand = cmdKABPOS
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim _fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try
        Try
            ' Each builder is kept in a field, unlike the local builder in L_SETZE_VG. Any failure
            ' here reports and exits, skipping the rest of startup.
            cbKABPOS = New OdbcCommandBuilder(daKABPOS)
            daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
            daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
            daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim _fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        Dim cmdKABTL As New OdbcCommand
        cmdKABTL.Parameters.Clear()
        Try
            cmdKABTL.Connection = cnnPGMKAIBS
            cmdKABTL.CommandText = "SELECT * FROM KABTL WHERE FIRMA = -1"

            cmdKABTL.CommandType = CommandType.Text

            daKABTL.SelectCommand = cmdKABTL
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim _fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try
        Try
            cbKABTL = New OdbcCommandBuilder(daKABTL)
            daKABTL.InsertCommand = cbKABTL.GetInsertCommand(True)
            daKABTL.UpdateCommand = cbKABTL.GetUpdateCommand(True)
            daKABTL.DeleteCommand = cbKABTL.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim _fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

        Dim cmdKABKOA As New OdbcCommand
        cmdKABKOA.Parameters.Clear()
        Try
            cmdKABKOA.Connection = cnnPGMKAIBS
            cmdKABKOA.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = -1"

            cmdKABKOA.CommandType = CommandType.Text

            daKABKOA.SelectCommand = cmdKABKOA
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim _fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try
        Try
            cbKABKOA = New OdbcCommandBuilder(daKABKOA)
            daKABKOA.InsertCommand = cbKABKOA.GetInsertCommand(True)
            daKABKOA.UpdateCommand = cbKABKOA.GetUpdateCommand(True)
            daKABKOA.DeleteCommand = cbKABKOA.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim _fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

        Dim cmdKABPRZ As New OdbcCommand
        cmdKABPRZ.Parameters.Clear()
        Try
            cmdKABPRZ.Connection = cnnPGMKAIBS
            cmdKABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"

            cmdKABPRZ.CommandType = CommandType.Text

            daKABPRZ.SelectCommand = cmdKABPRZ
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim _fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try
        Try
            cbKABPRZ = New OdbcCommandBuilder(daKABPRZ)
            daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim _fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try


        ' cmdKABPRZ is still daKABPRZ's SelectCommand, so this text and these parameters also
        ' become the adapter's select. The new rows are added to the dtKABPRZ already filled
        ' above.
        Try
            cmdKABPRZ.Connection = cnnPGMKAIBS
            cmdKABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"

            cmdKABPRZ.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABPRZ.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR

            cmdKABPRZ.CommandType = CommandType.Text

            daKABPRZ.SelectCommand = cmdKABPRZ
            daKABPRZ.Fill(dtKABPRZ)
            If dtKABPRZ.Rows.Count > 0 Then
                ' Only the first row is read. PRO_LN and PRO_SK store hundredths before a comma,
                ' so "1250,..." gives 1250, then 1250 / 100 = 12.5, shown with two decimals.
                Dim TMPDATEN As String = dtKABPRZ.Rows(0).Item("DATEN")
                Dim tmpPRO_LN As Integer = 0
                Try
                    Dim tmppro() As String = GetItemID(TMPDATEN, "PRO_LN").Split(","c)
                    tmpPRO_LN = iBSInt(tmppro(0))
                    LN_PRO.Value = iBSDec(tmpPRO_LN / 100).ToString("##0.00")
                    tmppro = GetItemID(TMPDATEN, "PRO_SK").Split(","c)
                    tmpPRO_LN = iBSInt(tmppro(0))
                    SK_PRO.Value = iBSDec(tmpPRO_LN / 100).ToString("##0.00")
                Catch ex As Exception
                End Try
            End If

        Catch ex As Exception
            ' Unlike the earlier failures, a failing project query also closes the form.
            Dim st As New StackTrace()
            Dim _fm As New Fehlermeldung(st, ex, False, "")
            ' Closing the form does not end this method by itself, so it is left here.
            Me.Close()
            Exit Sub
        Finally
            If cmdKABPRZ IsNot Nothing Then cmdKABPRZ.Dispose()
        End Try

        ' PART is bound to dtKABPOA, storing KEY and showing BEZEICHNUNG.
        KAS210.KAS210_HOLE_PA()
        PART.DataSource = dtKABPOA
        PART.ValueMember = "KEY"
        PART.DisplayMember = "BEZEICHNUNG"

        ' Each start resets the quantity source to LV quantities and updates the button text and
        ' tooltip to match.
        tsm_MH_LV.Checked = True
        tssb_MH.ToolTipText = "Mengenherkunft: LV-Mengen"
        tssb_MH.Text = "Mengenherkunft: LV-Mengen"

        tssb_MH.ForeColor = Color.Blue
        tssb_MH.BackColor = HeaderFarbe

        tsb_UKA.ForeColor = Color.Blue
        tsb_UKA.BackColor = HeaderFarbe


        DRUVOR_KOM.Appearance.ForeColor = FARBE_ANZ_V
        DRUVOR_KOM.Appearance.BackColor = FARBE_ANZ_H

        L_NR()
        L_HOLE_PS()
        L_HOLE_KA()

        ' UKA stays checked only when at least one KAANZ row has a non-blank HKA. The rows are
        ' counted after L_HOLE_KA has loaded KAANZ.
        If tsb_UKA.Checked Then
            Dim AuftragVorhanden As Integer = 0
            For i As Integer = 0 To KAANZ.Rows.Count - 1
                If iBSStr(KAANZ.Rows(i).Cells("HKA").Value).Trim <> "" Then
                    AuftragVorhanden += 1
                End If
            Next i
            If AuftragVorhanden = 0 Then
                tsb_UKA.Checked = False
            End If
        End If

        L_HOLE_SF()

        ' The HKA and KA0 displays are built only when their checkboxes are checked at this point.
        If CB_HKA.Checked Then
            L_HKA_ANZ()
        End If

        If CB_KA0.Checked Then
            L_KA0_ANZ()
        End If

        ' The global TOOLTIP_EIN switch overrides the menu item. When it is off, tsm_TT is
        ' unchecked too; when it is on, tsm_TT decides whether tooltips show.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then UTOOLTIP.Enabled = False
        End If

    End Sub

End Class
