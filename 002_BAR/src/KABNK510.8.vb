' Lets the user pick a trade and then a bidder for the NU evaluation, and adds heading and sum
' rows to the output table dtPOS. L_HOLE_GW fills DD_GW with the project's trades. Picking a trade
' fires DD_GW_TextChanged, which runs L_HOLE_BI to list that trade's bidders in DD_BI. Picking a
' bidder asks for confirmation and then calls L_NU. L_NU140 adds a heading row whose text L_NUEIN
' reads from KABPOS, and L_NU240 adds a sum row from the gpei/gpnu totals and then clears them.
' DollarStatus is the shared result flag: L_NUEIN sets it to -1 on a missing row or an error, and
' its value after ASK decides whether L_NU runs.
Imports System.Data.Odbc
Imports System.Runtime.InteropServices
Imports GL
Imports BAR.KAS113


Partial Class KABNK510
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Adds a heading row for the level in G_DROZ, resets the level-4 totals and keeps G_ST4 in
    ''' start_s4, which L_NU240 uses as its label and as its signal that a group is open.
    ''' </summary>
    Private Sub L_NU140()
        Dim KURZ As String = ""

        KAS113_RSHIFT(G_DROZ, "", G_ST5, G_ST4, "", "", "", "", "")
        ' G_DROZ is passed as both the lookup key and the ByRef _doz, so KAS113_LSHIFT inside
        ' L_NUEIN can rewrite it before it is stored in DROZ below.
        L_NUEIN(G_DROZ, KURZ, G_DROZ)
        ' On a failed lookup L_NUEIN first returns "????", and that text is replaced here because
        ' DollarStatus is then -1.
        If DollarStatus < 0 Then KURZ = "*Fehlstufe"
        drPOS = dtPOS.NewRow()
        drPOS("DROZ") = G_DROZ
        ' Longer texts keep only their first 40 characters, so a 55-character text loses its last
        ' 15.
        If KURZ.Length > 40 Then
            drPOS("KURZ") = KURZ.Substring(0, 40)
        Else
            drPOS("KURZ") = KURZ
        End If

        ' KZST "T" marks a heading row, and L_NU240 writes "S" for its sum rows.
        drPOS("KZST") = "T"
        dtPOS.Rows.Add(drPOS)
        gpei4 = 0
        gpnu4 = 0
        start_s4 = G_ST4
    End Sub

    ''' <summary>
    ''' Does nothing while no level is open, and zeroes the totals of all four levels after writing,
    ''' so the next group starts from zero.
    ''' </summary>
    Private Sub L_NU240()
        If start_s4 = "" Then Exit Sub
        ' With start_s5 set, the label joins both levels, so "01" and "03" give "***Summe: 01.03".
        If start_s5 <> "" Then
            start_s4 = start_s5 + "." + start_s4
        Else
            If start_s4 <> "" Then
                start_s4 = start_s4

            End If
        End If
        drPOS = dtPOS.NewRow
        drPOS("KURZ") = "***Summe: " + start_s4
        ' The format groups thousands and keeps two decimals: 1234567.5 becomes 1,234,567.50, with
        ' the group and decimal marks taken from the current culture.
        drPOS("GPEI") = gpei4.ToString("###,###,##0.00")
        drPOS("GPNU") = gpnu4.ToString("###,###,##0.00")
        drPOS("KZST") = "S"
        dtPOS.Rows.Add(drPOS)
        gpei1 = 0
        gpnu1 = 0
        gpei2 = 0
        gpnu2 = 0
        gpei3 = 0
        gpnu3 = 0
        gpei4 = 0
        gpnu4 = 0
        ' Clearing start_s4 makes a further call return at once until L_NU140 sets it again.
        start_s4 = ""

    End Sub

    ''' <summary>
    ''' Returns in _kt the TEXT of the KABPOS row marked as a level (KZ_STUFE true) for _oz in the
    ''' current firm and project. When no row matches, it returns "????" with DollarStatus -1 and
    ''' splits _oz itself through KAS113_LSHIFT. When a row matches, it splits the OZ stored in that
    ''' row. An exception is reported through Fehlermeldung and also leaves DollarStatus at -1.
    ''' </summary>
    Private Sub L_NUEIN(ByRef _oz As String, ByRef _kt As String, ByRef _doz As String)
        DollarStatus = 0

        Dim cmd As New OdbcCommand

        Try 'Connection to KABPOS(LV)
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            ' ODBC binds the ? markers by position, so the parameters must be added in the order
            ' FIRMA, PROJEKT, OZ, KZ_STUFE.
            cmd.CommandText = "SELECT * FROM KABPOS " &
                          "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND KZ_STUFE = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            DBZugriff.MacheCmdParameterBool(cmd, "KZ_STUFE", True)
            cmd.CommandType = CommandType.Text

            daKABPOS_1.SelectCommand = cmd
            ' A fresh DataTable on each call means no rows from an earlier lookup are left over.
            dtKABPOS_1 = New DataTable
            daKABPOS_1.Fill(dtKABPOS_1)

            If dtKABPOS_1.Rows.Count = 0 Then
                DollarStatus = -1
                _kt = "????"
                KAS113_LSHIFT(_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, _doz)
                Exit Sub
            Else
                _kt = iBSStr(dtKABPOS_1.Rows(0).Item("TEXT")).Trim
            End If
            KAS113_LSHIFT(CStr(dtKABPOS_1.Rows(0).Item("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, _doz)
        Catch ex As Exception
            DollarStatus = -1
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Lists the distinct trades used in the project's KABGOZ rows, each joined to its KASGEW name
    ''' where TYP is "P", sorted by that name.
    ''' </summary>
    Private Sub L_HOLE_GW()
        Dim cmd As New OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT DISTINCT KABGOZ.GEWERK, KASGEW.BEZ1 " &
                    "FROM KABGOZ,KASGEW " &
                    "WHERE KABGOZ.FIRMA = ? AND KASGEW.FIRMA = ? AND KABGOZ.PROJEKT = ? AND KABGOZ.GEWERK = KASGEW.NUMMER AND KASGEW.TYP = ? " &
                    "ORDER BY KASGEW.BEZ1"
            ' Both parameters are named FIRMA, but binding is positional: the first fills
            ' KABGOZ.FIRMA and the second KASGEW.FIRMA, so swapping these lines would swap the two
            ' firms.
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = GW_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("TYP", OdbcType.Char).Value = "P"
            cmd.CommandType = CommandType.Text

            daKABGOZ.SelectCommand = cmd
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)

            If dtKABGOZ.Rows.Count = 0 Then DD_GW.Enabled = False : Exit Sub

            For Each dr As DataRow In dtKABGOZ.Rows
                ' Each entry reads "number · name", and L_HOLE_BI splits on the dot to get the
                ' number back.
                DD_GW.Items.Add(iBSStr(dr.Item("GEWERK")).Trim + " · " + iBSStr(dr.Item("BEZ1")).Trim)
            Next
        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub

    Private Sub L_HOLE_BI()
        ' For an entry "12 · Name", GWNr(0) is "12 ", which is trimmed before it is used as the
        ' trade key.
        GWNr = DD_GW.Text.Split("·"c)

        Dim cmd As New OdbcCommand

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = ?  AND PROJEKT = ? AND GEWERK = ? ORDER BY SUB"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("GEWERK", OdbcType.Char).Value = iBSStr(GWNr(0)).Trim
            cmd.CommandType = CommandType.Text

            daKABGOZ.SelectCommand = cmd
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)

            ' When the trade has no rows, a dialog with a single OK button is shown, the bidder
            ' list is emptied and focus returns to DD_GW.
            If dtKABGOZ.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In dem Gewerk '" + iBSStr(GWNr(0)).Trim + "' sind keine Bieter vorhanden!")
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

                ' Setting DD_BI.Text to "" raises DD_BI_TextChanged, which returns at once on
                ' empty text, so no evaluation is offered.
                DD_BI.Items.Clear()
                DD_BI.Text = ""
                DollarStatus = 0
                ASK()
                DD_GW.Focus()
                Exit Sub
            End If
            Dim geknupft As Integer = 0

            DD_BI.Items.Clear()
            DD_BI.Text = ""
            ' The rows are sorted by SUB, so equal values sit next to each other, and comparing
            ' each one with the last value in geknupft lists each bidder once. SUB 0 or below is
            ' skipped, so the values 0, 7, 7, 9 give entries for 7 and 9 only.
            For Each dr_kabgoz As DataRow In dtKABGOZ.Rows
                If iBSInt(dr_kabgoz.Item("SUB")) > 0 Then
                    If geknupft = iBSInt(dr_kabgoz.Item("SUB")) Then
                        Continue For
                    Else
                        geknupft = iBSInt(dr_kabgoz.Item("SUB"))
                    End If
                Else
                    Continue For
                End If


                'Bieter Namen holen
                Dim cmd1 As New OdbcCommand
                Try
                    cmd1.Parameters.Clear()
                    ' Names are read over the second connection, cnnPGMDBIBS, with the SUB value
                    ' as the GLADRES IDENT.
                    cmd1.Connection = cnnPGMDBIBS
                    cmd1.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
                    cmd1.Parameters.Add("IDENT", OdbcType.Int).Value = geknupft
                    cmd1.CommandType = CommandType.Text

                    daGLADRES.SelectCommand = cmd1
                    dtGLADRES = New DataTable
                    daGLADRES.Fill(dtGLADRES)
                    If dtGLADRES.Rows.Count = 0 Then
                        DD_BI.Items.Add(dr_kabgoz.Item("SUB") & " · " & "????")
                    Else
                        DD_BI.Items.Add(dr_kabgoz.Item("SUB") & " · " & iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim)
                    End If
                Catch ex As Exception
                    ' A failed name lookup only marks this bidder with "????", and the loop goes
                    ' on to the next one.
                    DD_BI.Items.Add(dr_kabgoz.Item("SUB") & " · " & "????")
                Finally
                    If cmd1 IsNot Nothing Then cmd1.Dispose()
                End Try

            Next

        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub
    'DD_GW wurde ausgewählt --> L_HOLE_BI() den rest übernimmt der Event DD_GW_TextChanged
    Private Sub DD_GW_Enter(sender As Object, e As EventArgs) Handles DD_GW.Enter
        MyBase.iBS_SetStatusText("Wählen Sie das Gewerk für die NU Auswertung")
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Every change of the trade text reloads the bidder list.
    ''' </summary>
    Private Sub DD_GW_TextChanged(sender As Object, e As EventArgs) Handles DD_GW.TextChanged
        L_HOLE_BI()
        DD_BI.Focus()
    End Sub

    Private Sub DD_BI_TextChanged(sender As Object, e As EventArgs) Handles DD_BI.TextChanged
        If DD_BI.Text = "" Then Exit Sub

        ' BINr keeps the parts of the chosen entry, with the bidder's SUB number in the first
        ' part.
        BINr = DD_BI.Text.Split("·"c)
        ASKText = ""
        PutItemID(ASKText, "T0", "NU Auswertung starten?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Gewerk: " + DD_GW.Text)
        PutItemID(ASKText, "T3", "Bieter:" + DD_BI.Text)
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")

        DollarStatus = 0
        ASK()
        ' L_NU starts only when ASK leaves DollarStatus at 1 or below.
        If DollarStatus > 1 Then Exit Sub
        L_NU()
    End Sub
End Class
