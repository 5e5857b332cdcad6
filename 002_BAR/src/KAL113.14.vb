' Loads what the KAL113 print run needs: the KAL113 print templates and the chosen template's
' comment, the form settings saved per program and user in KAVOR, the project's OZ mask, VAT rate
' and building-file folder, and the project's positions as a list or a tree. L_HOLE_BA fills the
' G_OZST* mask that L_HOLE_OZ uses to open the range fields and that L_OZ_TREE uses to pick a tree
' builder. L_OZ_TREE and L_OZ_LIST both read positions through L_OZ_LESEN, and L_OZ_LIST sets the
' from/to range fields.
Imports System.Data.Odbc
Imports GL

Partial Public Class KAL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Lists the print templates KAL113*.LST of DRUCKVORLAGEN in DD_DV and shows the comment of the
    ''' chosen one.
    ''' </summary>
    Private Sub L_HOLE_DV()
        ' STX1 keeps the first template found and is used as the selection when DD_DV has no value
        ' yet.
        Dim STX1 As String = ""
        Dim vo As New LLKommentar

        ' A new table on each call, so calling again does not add the templates twice.
        dtAnzeige = New DataTable
        dtAnzeige.Columns.Add("KEY_", GetType(String))
        dtAnzeige.Columns.Add("KOMM", GetType(String))

        If My.Computer.FileSystem.DirectoryExists(DRUCKVORLAGEN) = True Then
            ' Only top-level files whose name matches KAL113*.LST are listed. For example,
            ' KAL113A.LST gives the key and display text "KAL113A".
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(DRUCKVORLAGEN, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, "KAL113*.LST")
                drAnzeige = dtAnzeige.NewRow
                drAnzeige("KEY_") = iBSStr(System.IO.Path.GetFileNameWithoutExtension(foundFile)).Trim
                drAnzeige("KOMM") = drAnzeige("KEY_")
                dtAnzeige.Rows.Add(drAnzeige)
                If STX1 = "" Then STX1 = drAnzeige("KOMM")
            Next
        End If

        ' This also covers a missing DRUCKVORLAGEN folder. The user gets a one-button OK message,
        ' and DD_DV is not bound.
        If dtAnzeige.Rows.Count = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Für das Programm existiert 'noch' keine Druckvorlage!")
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
        Else
            DD_DV.Appearance.ForeColor = FARBE_ANZ_V
            DD_DV.Appearance.BackColor = FARBE_ANZ_H
            DD_DV.DataSource = dtAnzeige
            DD_DV.ValueMember = "KEY_"
            DD_DV.DisplayMember = "KOMM"
            ' A value that is already set, for example one restored from saved settings, is kept.
            ' Only an empty value falls back to the first template.
            If iBSStr(DD_DV.Value) = "" Then DD_DV.Value = STX1
            Try
                ' The file name is the part before the first "-->", or the whole key if it has
                ' none. Any failure while reading the comment is swallowed.
                Dim StrArr As String() = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
                vo.LeseKommentar(DRUCKVORLAGEN & "\" & StrArr(0) & ".LST", AppVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub DD_DV_ValueChanged(sender As Object, e As EventArgs) Handles DD_DV.ValueChanged
        ' While the form starts, value changes from binding or restored settings read no comment,
        ' because L_HOLE_DV reads it itself.
        If StartMerker = True Then Exit Sub
        ' The box is cleared first, so a read that fails does not leave the previous template's
        ' comment on screen.
        DRUVOR_KOM.Text = ""
        Dim vo As New LLKommentar
        Try
            Dim StrArr As String() = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
            vo.LeseKommentar(DRUCKVORLAGEN & "\" & StrArr(0) & ".LST", AppVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DD_DV_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_DV.InitializeLayout
        ' Only the KOMM column shows, 500 wide and without a header. KEY_ stays the hidden value
        ' column.
        e.Layout.Bands(0).ColHeadersVisible = False
        For Each oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In e.Layout.Bands(0).Columns
            If oColumn.Key.ToLower = "komm" Then
                oColumn.Width = 500
                oColumn.CellAppearance.ForeColor = FARBE_ANZ_V
                oColumn.CellAppearance.BackColor = FARBE_ANZ_H
            Else
                oColumn.Hidden = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sets the form from the settings L_SETZE_VG saved in KAVOR for this program and user.
    ''' </summary>
    Private Sub L_HOLE_VG()
        Dim sqlComm As New OdbcCommand
        Try
            sqlComm.Connection = cnnPGMKAIBS
            ' There is one settings row per form name and user. Rows(0) is used below.
            sqlComm.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            sqlComm.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            sqlComm.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            sqlComm.CommandType = CommandType.Text
            daKAVOR.SelectCommand = sqlComm
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder gives daKAVOR insert, update and delete commands built from the
            ' SELECT, so a later daKAVOR.Update can write dtKAVOR back. The first-start insert
            ' below relies on this.
            Dim oCB As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = oCB.GetInsertCommand(True)
            daKAVOR.UpdateCommand = oCB.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = oCB.GetDeleteCommand(True)

            ' The first start writes a row with the position only, so L_SETZE_VG always finds
            ' Rows(0) with settings to add to.
            If dtKAVOR.Rows.Count = 0 Then
                ' The new row only holds X_POS and Y_POS of 0. Every other control keeps its
                ' designed state on the first start.
                Dim drVOR As DataRow = dtKAVOR.NewRow
                Dim DrVorgabe As String = ""
                PutItemID(DrVorgabe, "X_POS", "0")
                PutItemID(DrVorgabe, "Y_POS", "0")
                drVOR("DRVOR") = DrVorgabe
                drVOR("PROGRAMM") = Me.Name
                drVOR("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(drVOR)
                daKAVOR.Update(dtKAVOR)
                Exit Sub
            End If

            Dim cSUB As String = iBSStr(dtKAVOR.Rows(0)("DRVOR"))
            ' The saved position is applied only when the form is not centred and X_POS is
            ' present. For example, X_POS "120" and Y_POS "80" move the form to (120, 80).
            tsm_CENTER.Checked = GetItemID(cSUB, "ZENTRIERT") = "T"
            If tsm_CENTER.Checked = False And GetItemID(cSUB, "X_POS") <> "" Then
                Me.Location = New Point(iBSInt(GetItemID(cSUB, "X_POS")), iBSInt(GetItemID(cSUB, "Y_POS")))
            End If
            If GetItemID(cSUB, "Vorlage") <> "" Then DD_DV.Value = GetItemID(cSUB, "Vorlage")
            If GetItemID(cSUB, "DD_DRU") <> "" Then DD_DRU.Text = GetItemID(cSUB, "DD_DRU")
            ' Each page item is checked only for its own letter, so at most one of the three is
            ' on. Any other value turns all three off.
            tsm_HSTU.Checked = GetItemID(cSUB, "SEIWE") = "H"
            tsm_JSTU.Checked = GetItemID(cSUB, "SEIWE") = "J"
            tsm_KSTU.Checked = GetItemID(cSUB, "SEIWE") = "K"
            ' Only the saved output box is checked here. An empty or unknown AUSGABE leaves the
            ' boxes as they were.
            Select Case GetItemID(cSUB, "AUSGABE")
                Case "P" : CB_PDF.Checked = True
                Case "V" : CB_VOR.Checked = True
                Case "D" : CB_DRD.Checked = True
                Case "W" : CB_DRW.Checked = True
                Case "E" : CB_EXL.Checked = True
            End Select
            tsm_SCHRIST.Checked = GetItemID(cSUB, "tsm_SCHRIST") = "T"
            CB_VB.Checked = GetItemID(cSUB, "Mit_VB") = "T"
            CB_EP.Checked = GetItemID(cSUB, "Mit_EP") = "T"
            CB_KAL.Checked = GetItemID(cSUB, "EP_ART") = "KAL"
            CB_FAK.Checked = GetItemID(cSUB, "EP_ART") = "FAK"
            CB_SUM.Checked = GetItemID(cSUB, "Mit_SUM") = "T"
            CB_STD.Checked = GetItemID(cSUB, "Mit_STD") = "T"
            CB_LT.Checked = GetItemID(cSUB, "Mit_LT") = "T"
            CB_KT.Checked = GetItemID(cSUB, "Mit_KT") = "T"
            CB_NOTIZ.Checked = GetItemID(cSUB, "Mit_NO") = "T"
            CB_GRAFIK.Checked = GetItemID(cSUB, "Mit_GR") = "T"
        Catch ex As Exception
            ' An error is only reported. Settings not yet applied keep their current values.
            Dim errMSG As New Fehlermeldung(New StackTrace(True), ex, False, "")
        Finally
            ' This runs on every path, including the first-start Exit Sub.
            sqlComm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the project (dtKABPRO) and its building-file folder (KABPRZ BAUAKTE) into
    ''' BAUAKTE_PROJEKT.
    ''' </summary>
    Private Sub L_HOLE_BA()
        ' Cleared first, so it stays empty when there is no folder entry or the read fails.
        BAUAKTE_PROJEKT = ""
        Using cmd As New OdbcCommand()
            Try
                cmd.Connection = cnnPGMKAIBS
                cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                ' These two positional parameters are reused unchanged for the KABPRZ query, where
                ' they bind to FIRMA and PROJEKT.
                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR
                daKABPRO.SelectCommand = cmd
                dtKABPRO = New DataTable
                ' Without a project row, Rows(0) below throws. The catch reports it,
                ' BAUAKTE_PROJEKT stays empty, and the G_OZ* mask keeps its previous values.
                daKABPRO.Fill(dtKABPRO)
                ' The project's OZ mask, which the range fields and the position keys are built on.
                G_OZST5 = iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))
                G_OZST4 = iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))
                G_OZST3 = iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))
                G_OZST2 = iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))
                G_OZST1 = iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))
                G_OZPOS = iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))
                G_OZIND = iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))
                ' The rate of the project's VAT key, which the total line and the header sums print.
                L_LESE_MW(iBSInt(dtKABPRO.Rows(0)("USTNR")))

                ' The same command keeps its parameters. Only the SQL text changes.
                cmd.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
                daKABPRZ.SelectCommand = cmd
                dtKABPRZ = New DataTable
                daKABPRZ.Fill(dtKABPRZ)
                ' Without a KABPRZ row there is no folder, and BAUAKTE_PROJEKT stays empty.
                If dtKABPRZ.Rows.Count = 0 Then Exit Sub
                Dim ba As String = iBSStr(GetItemID(iBSStr(dtKABPRZ.Rows(0)("DATEN")), "BAUAKTE")).Trim
                ' Entries of four characters or fewer are not used.
                If ba.Length > 4 Then
                    ' For example, BAUAKTE "X:\Akten" and ba "PRJ001" give "X:\Akten\PRJ001", and
                    ' a non-empty BAUAKTE_PR adds a further "\" and its value.
                    BAUAKTE_PROJEKT = BAUAKTE & "\" & ba
                    If iBSStr(BAUAKTE_PR).Trim <> "" Then BAUAKTE_PROJEKT &= "\" & BAUAKTE_PR
                End If
            Catch ex As Exception
                Dim fm As New Fehlermeldung(New StackTrace(), ex)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Reads the rate of VAT key _ustnr (GLSL_UST) into mwst_satz, as the other prints do: under
    ''' company 0 and the group SL_UST_GRP where FISTAMM's FIGLOBAL row says GLOBAL=T and SL_UST=G,
    ''' else under the user's company and group GLOBAL. Without a row the rate is 19.
    ''' </summary>
    Private Sub L_LESE_MW(ByVal _ustnr As Integer)
        ' These are the defaults: the user's company, group GLOBAL and a rate of 19. The rate
        ' stays 19 when no GLSL_UST row is found or a query fails.
        Dim hl_firma As Integer = US_FIRMA
        Dim hl_grp As String = "GLOBAL"
        mwst_satz = 19
        Using cmd As New OdbcCommand("SELECT DATEN FROM FISTAMM WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ? AND BENUTZER = ?", cnnPGMDBIBS)
            Try
                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = hl_firma
                cmd.Parameters.Add("IDENT", OdbcType.Char).Value = "PARA"
                cmd.Parameters.Add("SO_NR", OdbcType.Char).Value = "FIGLOBAL"
                cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "*"
                ' Only the first column of the first FIGLOBAL row is read.
                Dim [GLOBAL] As String = iBSStr(cmd.ExecuteScalar())
                ' Both items must match before company 0 and the shared group are used.
                If iBSStr(GetItemID([GLOBAL], "GLOBAL")).Trim = "T" And iBSStr(GetItemID([GLOBAL], "SL_UST")).Trim = "G" Then
                    hl_grp = iBSStr(GetItemID([GLOBAL], "SL_UST_GRP")).Trim
                    hl_firma = 0
                End If
                cmd.CommandText = "SELECT * FROM GLSL_UST WHERE FIRMA = ? AND GRP = ? AND SL_UST = ?"
                ' The FISTAMM parameters are removed so that only the three GLSL_UST parameters
                ' bind, in order, to the new placeholders.
                cmd.Parameters.Clear()
                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = hl_firma
                cmd.Parameters.Add("GRP", OdbcType.Char).Value = hl_grp
                cmd.Parameters.Add("SL_UST", OdbcType.Int).Value = _ustnr
                daGLSL_UST = New OdbcDataAdapter(cmd)
                dtGLSL_UST = New DataTable
                daGLSL_UST.Fill(dtGLSL_UST)
                ' Only the first matching row's SATZ is used.
                If dtGLSL_UST.Rows.Count > 0 Then mwst_satz = iBSDec(dtGLSL_UST.Rows(0)("SATZ"))
            Catch ex As Exception
                Dim fm As New Fehlermeldung(New StackTrace(), ex)
            End Try
        End Using
    End Sub

    Private Sub L_HOLE_OZ()
        ' The grid and the from/to values are filled before the range fields are coloured and
        ' opened.
        L_OZ_TREE()
        For Each ctl As CYLARIA.ENTW.iBS.iBSuTextEditor In New CYLARIA.ENTW.iBS.iBSuTextEditor() {ST5_VON, ST4_VON, ST3_VON, ST2_VON, ST1_VON, POS_VON, IND_VON, ST5_BIS, ST4_BIS, ST3_BIS, ST2_BIS, ST1_BIS, POS_BIS, IND_BIS}
            ctl.Appearance.ForeColor = FARBE_ANZ_V
            ctl.Appearance.BackColor = FARBE_ANZ_H
        Next
        ' Levels above the deepest one the OZ structure uses stay closed.
        ST5_VON.Enabled = G_OZST5 > 0 : ST5_BIS.Enabled = G_OZST5 > 0
        ST4_VON.Enabled = G_OZST4 > 0 : ST4_BIS.Enabled = G_OZST4 > 0
        ST3_VON.Enabled = G_OZST3 > 0 : ST3_BIS.Enabled = G_OZST3 > 0
        ST2_VON.Enabled = G_OZST2 > 0 : ST2_BIS.Enabled = G_OZST2 > 0
        ' For example, a mask with G_OZST2 = 2, G_OZST1 = 2 and the rest 0 opens only the ST2 and
        ' ST1 fields. POS and IND fields are not disabled here.
        ST1_VON.Enabled = G_OZST1 > 0 : ST1_BIS.Enabled = G_OZST1 > 0
    End Sub

    ''' <summary>
    ''' Loads the positions of the current project into dtKABPOS.
    ''' </summary>
    Private Sub L_OZ_LESEN()
        Dim CMD As New Odbc.OdbcCommand
        Try
            CMD.Connection = cnnPGMKAIBS
            ' Ordering by OZ makes the first and last rows the bounds that L_OZ_LIST puts into the
            ' from/to range.
            CMD.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ"
            CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            daKABPOS.SelectCommand = CMD
            ' A new table on each read, so the display columns L_OZ_LIST adds afterwards do not
            ' exist yet.
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            ' The tree builders step the bar while they read the rows.
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace(), ex, False, "")
        Finally
            CMD.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Shows all positions as a flat list with their print mark and fills the from/to range from
    ''' the first and the last position.
    ''' </summary>
    Private Sub L_OZ_LIST()
        ' A fresh read is needed because adding the display columns to a table that already has
        ' them would throw.
        L_OZ_LESEN()
        dtKABPOS.Columns.Add("MARK", GetType(Boolean))
        dtKABPOS.Columns.Add("DROZ", GetType(String))
        dtKABPOS.Columns.Add("LVM_", GetType(String))
        dtKABPOS.Columns.Add("DIM_", GetType(String))
        dtKABPOS.Columns.Add("KURZ", GetType(String))
        dtKABPOS.Columns.Add("EP__", GetType(String))
        ' An empty POS_VON means no from-position has been taken yet.
        POS_VON.Value = ""
        For Each dr As DataRow In dtKABPOS.Rows
            ' KAS113_LSHIFT splits the OZ by the project's mask. The level parts, position, index
            ' and print form are read from the G_ fields afterwards.
            KAS113.KAS113_LSHIFT(dr("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            ' The first row with a position part sets the from-range. The index is not set on the
            ' from side.
            If G_POS <> "" And POS_VON.Value = "" Then
                ST5_VON.Value = G_ST5 : ST4_VON.Value = G_ST4 : ST3_VON.Value = G_ST3
                ST2_VON.Value = G_ST2 : ST1_VON.Value = G_ST1 : POS_VON.Value = G_POS
            End If
            dr("MARK") = False
            dr("DROZ") = G_DROZ
            dr("KURZ") = iBSStr(dr("TEXT")).Trim
            ' Level rows keep only the mark, print OZ and text. Quantity, unit and price are
            ' filled only for position rows, and letzte_oz follows the last of them.
            If Not iBSBool(dr("KZ_STUFE")) Then
                letzte_oz = iBSStr(dr("OZ"))
                ' The quantity is shown with three decimals and group separators; for example,
                ' 1234.5 becomes "1,234.500" in an English culture.
                dr("LVM_") = iBSDec(dr("LV_MENGE")).ToString("###,###,##0.000")
                dr("DIM_") = iBSStr(dr("DIM")).Trim
                ' The target price is shown unless it is 0, in which case the calculated price is
                ' shown. For example, EP_ZIEL 0 and EP_KAL 12.5 give "12.500".
                dr("EP__") = iBSDec(If(iBSDec(dr("EP_ZIEL")) = 0, dr("EP_KAL"), dr("EP_ZIEL"))).ToString("###,###,##0.000")
            End If
        Next
        ' P_TRE is reset to False, so L_OZ_TREE takes the list path again until P_TRE is set to
        ' True once more.
        P_TRE = False
        OZANZ.DataSource = dtKABPOS.DefaultView
        ' The to-range, including the index, comes from the last position row's OZ.
        If letzte_oz <> "" Then
            KAS113.KAS113_LSHIFT(letzte_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            ST5_BIS.Value = G_ST5 : ST4_BIS.Value = G_ST4 : ST3_BIS.Value = G_ST3
            ST2_BIS.Value = G_ST2 : ST1_BIS.Value = G_ST1 : POS_BIS.Value = G_POS : IND_BIS.Value = G_IND
        End If
    End Sub

    ''' <summary>
    ''' Shows the positions as a tree of the OZ levels the project uses, or as the flat list.
    ''' </summary>
    Private Sub L_OZ_TREE()
        ' In tree mode the positions are read here for the tree builders. The list path reads them
        ' again in L_OZ_LIST.
        If P_TRE Then L_OZ_LESEN()
        ' Five levels have no tree form: they are listed.
        If Not P_TRE OrElse G_OZST5 > 0 Then
            L_OZ_LIST()
        ElseIf G_OZST4 > 0 Then
            L_OZ_TREE4()
        ElseIf G_OZST3 > 0 Then
            L_OZ_TREE3()
        ElseIf G_OZST2 > 0 Then
            L_OZ_TREE2()
        ElseIf G_OZST1 > 0 Then
            L_OZ_TREE1()
        Else
            ' A mask with no levels has nothing to nest, so it is listed.
            L_OZ_LIST()
        End If
        ' The progress bar that L_OZ_LESEN switched on is turned off after either path.
        L_PB_ANZ("AUS", 0)
    End Sub
End Class
