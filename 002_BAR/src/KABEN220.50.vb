' Loads settings for this form from ODBC tables into form fields and column captions. L_HOLE_BA
' reads the project's KABPRZ row and derives the project folder path and the two note flags.
' L_HOLE_SM and L_HOLE_MT each read one KAVOR settings row, insert it with defaults when it is
' missing, and then read named items out of its DRVOR text with GetItemID. Both methods share
' daKAVOR and dtKAVOR, so whichever runs last decides what the adapter and table hold. Any
' exception is reported through Fehlermeldung and the method simply returns, so fields set before
' the failure keep their new values.
Imports System.Data.Odbc
Imports GL

Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' Clears both note flags and the path before querying, so they stay cleared when no KABPRZ row
    ''' exists or the query fails.
    ''' </summary>
    Private Sub L_HOLE_BA()
        LVMNotiz = False
        VAMNotiz = False
        BAUAKTE_PROJEKT = ""
        Dim LVM_NOTIZ As String = ""
        Dim VAM_NOTIZ As String = ""
        Dim cmdKAVOR As New OdbcCommand
        cmdKAVOR.Parameters.Clear()
        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            ' ODBC binds the ? placeholders by position, not by name, so the parameters must be
            ' added in the order FIRMA, then PROJEKT.
            cmdKAVOR.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            With cmdKAVOR.Parameters
                .Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            End With
            cmdKAVOR.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmdKAVOR
            ' A fresh DataTable is created on each call, so rows from an earlier project never mix
            ' with this one; only the first row is read below.
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
            ' With no matching row the method returns with an empty path and both flags False; the
            ' Finally block still disposes the command.
            If dtKABPRZ.Rows.Count = 0 Then Exit Sub

            ' An empty or blank BAUAKTE item leaves the path empty. Otherwise the trimmed item is
            ' appended to BAUAKTE, and then BAUAKTE_PR if it is not blank. For example, BAUAKTE
            ' "D:\Akten", item " 4711 " and BAUAKTE_PR "" give "D:\Akten\4711", while BAUAKTE_PR
            ' "Plan" gives "D:\Akten\4711\Plan". BAUAKTE_PR is only trimmed for the test, not when
            ' appended.
            If iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE")).Trim = "" Then
                BAUAKTE_PROJEKT = ""
            Else
                If iBSStr(BAUAKTE_PR).Trim = "" Then
                    BAUAKTE_PROJEKT = BAUAKTE & "\" & iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE")).Trim
                Else
                    BAUAKTE_PROJEKT = BAUAKTE & "\" & iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "BAUAKTE")).Trim & "\" & BAUAKTE_PR
                End If
            End If

            '******************************************************************
            'Anzeige Notizblatt
            If iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "LVM_NOTIZ")).Trim = "T" Then
                ' Only a trimmed value of exactly "T" sets a flag. Either flag switches NOTIZ to a
                ' monospaced 9 pt font. When neither is set, the font is left as it was rather
                ' than reset.
                LVMNotiz = True
                NOTIZ.Font = New Font("Courier New", 9, FontStyle.Regular)
            End If
            If iBSStr(GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "VAM_NOTIZ")).Trim = "T" Then
                VAMNotiz = True
                NOTIZ.Font = New Font("Courier New", 9, FontStyle.Regular)
            End If
        Catch ex As Exception
            ' Reports the failure without rethrowing. The flags or path may already be partly set
            ' when this runs.
            Dim st As New StackTrace()
            Dim ErrFehlermeldung As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmdKAVOR Is Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads the one shared rate row stored under PROGRAMM "STAUF" and BENUTZER "ALLE", which is
    ''' the same for every user, and fills the four groups of five hourly rates and their group
    ''' flags.
    ''' </summary>
    Public Sub L_HOLE_SM()
        Dim cmdKAVOR As New OdbcCommand
        cmdKAVOR.Parameters.Clear()
        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "STAUF"
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The command builder derives insert, update and delete statements from the select,
            ' using column names for parameter names. If the table reports no key column,
            ' generating the update or delete command throws, and the catch ends the method before
            ' any rate is read.
            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
            Dim DRVOR As String = ""
            ' For a missing row, a default DRVOR is built with all four GRU flags "F", all twenty
            ' rate items (ST1 to ST5 for TL, MA, GE and LO) "0", and X_POS and Y_POS "0", and the
            ' row is written back at once.
            If dtKAVOR.Rows.Count = 0 Then
                Dim rowWorkOrder As DataRow = dtKAVOR.NewRow
                PutItemID(DRVOR, "TL_GRU", "F")
                PutItemID(DRVOR, "MA_GRU", "F")
                PutItemID(DRVOR, "GE_GRU", "F")
                PutItemID(DRVOR, "LO_GRU", "F")
                PutItemID(DRVOR, "TL_ST5", "0")
                PutItemID(DRVOR, "TL_ST4", "0")
                PutItemID(DRVOR, "TL_ST3", "0")
                PutItemID(DRVOR, "TL_ST2", "0")
                PutItemID(DRVOR, "TL_ST1", "0")
                PutItemID(DRVOR, "MA_ST5", "0")
                PutItemID(DRVOR, "MA_ST4", "0")
                PutItemID(DRVOR, "MA_ST3", "0")
                PutItemID(DRVOR, "MA_ST2", "0")
                PutItemID(DRVOR, "MA_ST1", "0")
                PutItemID(DRVOR, "GE_ST5", "0")
                PutItemID(DRVOR, "GE_ST4", "0")
                PutItemID(DRVOR, "GE_ST3", "0")
                PutItemID(DRVOR, "GE_ST2", "0")
                PutItemID(DRVOR, "GE_ST1", "0")
                PutItemID(DRVOR, "LO_ST5", "0")
                PutItemID(DRVOR, "LO_ST4", "0")
                PutItemID(DRVOR, "LO_ST3", "0")
                PutItemID(DRVOR, "LO_ST2", "0")
                PutItemID(DRVOR, "LO_ST1", "0")
                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")
                rowWorkOrder("DRVOR") = DRVOR
                rowWorkOrder("PROGRAMM") = "STAUF"
                rowWorkOrder("BENUTZER") = "ALLE"
                dtKAVOR.Rows.Add(rowWorkOrder)
                ' Update sends the new row through the generated InsertCommand. The DRVOR text
                ' already in memory is then parsed directly, without reading the row again.
                daKAVOR.Update(dtKAVOR)
            Else
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If
            'Suche Stundensätze
            mast5 = iBSInt(GetItemID(DRVOR, "MA_ST5"))
            mast4 = iBSInt(GetItemID(DRVOR, "MA_ST4"))
            mast3 = iBSInt(GetItemID(DRVOR, "MA_ST3"))
            mast2 = iBSInt(GetItemID(DRVOR, "MA_ST2"))
            mast1 = iBSInt(GetItemID(DRVOR, "MA_ST1"))
            ' The flag is compared untrimmed and must be exactly "T". When it is, the group flag
            ' is set and the matching tre flag is cleared. Otherwise only the group flag is
            ' cleared and tre keeps its previous value, so the default "F" gives magru False with
            ' matre unchanged. LO, GE and TL below follow the same pattern.
            If iBSStr(GetItemID(DRVOR, "MA_GRU")) = "T" Then
                magru = True
                matre = False
            Else
                magru = False
            End If
            ' Rates are converted with iBSInt, so they are whole numbers. The defaults written
            ' above are "0", which sets every rate to 0 until the row is edited.
            lost5 = iBSInt(GetItemID(DRVOR, "LO_ST5"))
            lost4 = iBSInt(GetItemID(DRVOR, "LO_ST4"))
            lost3 = iBSInt(GetItemID(DRVOR, "LO_ST3"))
            lost2 = iBSInt(GetItemID(DRVOR, "LO_ST2"))
            lost1 = iBSInt(GetItemID(DRVOR, "LO_ST1"))
            If iBSStr(GetItemID(DRVOR, "LO_GRU")) = "T" Then
                logru = True
                lotre = False
            Else
                logru = False
            End If
            gest5 = iBSInt(GetItemID(DRVOR, "GE_ST5"))
            gest4 = iBSInt(GetItemID(DRVOR, "GE_ST4"))
            gest3 = iBSInt(GetItemID(DRVOR, "GE_ST3"))
            gest2 = iBSInt(GetItemID(DRVOR, "GE_ST2"))
            gest1 = iBSInt(GetItemID(DRVOR, "GE_ST1"))
            If iBSStr(GetItemID(DRVOR, "GE_GRU")) = "T" Then
                gegru = True
                getre = False
            Else
                gegru = False
            End If
            ' TL is handled last. Each group's rates are assigned before its flag, but nothing
            ' here depends on that order.
            tlst5 = iBSInt(GetItemID(DRVOR, "TL_ST5"))
            tlst4 = iBSInt(GetItemID(DRVOR, "TL_ST4"))
            tlst3 = iBSInt(GetItemID(DRVOR, "TL_ST3"))
            tlst2 = iBSInt(GetItemID(DRVOR, "TL_ST2"))
            tlst1 = iBSInt(GetItemID(DRVOR, "TL_ST1"))
            If iBSStr(GetItemID(DRVOR, "TL_GRU")) = "T" Then
                tlgru = True
                tltre = False
            Else
                tlgru = False
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ErrFehlermeldung As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmdKAVOR Is Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads the column captions of the two cost tables from the KAVOR row keyed by this form's
    ''' name and BENUTZER "WELROVIA", and creates that row when it is missing.
    ''' </summary>
    Private Sub L_HOLE_MT()
        ' Runs through the same daKAVOR and dtKAVOR as L_HOLE_SM, so afterwards the table holds
        ' this caption row and the adapter holds commands built for it.
        Dim cmdKAVOR As New OdbcCommand
        cmdKAVOR.Parameters.Clear()
        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            ' The row is keyed by the form's Name, so renaming the form makes this look up, and if
            ' needed create, a different row.
            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = "WELROVIA"
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cb As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
            Dim DRVOR As String = ""
            If dtKAVOR.Rows.Count = 0 Then
                Dim rowWorkOrder As DataRow = dtKAVOR.NewRow
                ' A new row stores only two captions. Every other caption is absent from DRVOR and
                ' falls back to its default text below.
                PutItemID(DRVOR, "tst_MT_TL_NR_", "Nr.")
                PutItemID(DRVOR, "tst_MT_TL_SNR", "Stamm")
                rowWorkOrder("DRVOR") = iBSStr(DRVOR).Trim
                rowWorkOrder("PROGRAMM") = Me.Name
                rowWorkOrder("BENUTZER") = "WELROVIA"
                dtKAVOR.Rows.Add(rowWorkOrder)
                daKAVOR.Update(dtKAVOR)
            Else
                ' The stored text is trimmed before parsing, matching the trimmed value written
                ' when the row is created.
                DRVOR = iBSStr(dtKAVOR.Rows(0).Item("DRVOR")).Trim
            End If

            ' Each caption takes the trimmed stored item. A blank or missing item falls back to a
            ' fixed default, so " Pos " shows "Pos" and a missing item shows "Nr.". Every caption
            ' then gets HeaderFarbe as its background, whatever its text. The same three steps
            ' repeat for each caption below.
            tst_MT_TL_NR_.Text = iBSStr(GetItemID(DRVOR, "tst_MT_TL_NR_")).Trim
            If tst_MT_TL_NR_.Text = "" Then
                tst_MT_TL_NR_.Text = "Nr."
            End If
            tst_MT_TL_NR_.BackColor = HeaderFarbe
            tst_MT_TL_SNR.Text = iBSStr(GetItemID(DRVOR, "tst_MT_TL_SNR")).Trim
            If tst_MT_TL_SNR.Text = "" Then
                tst_MT_TL_SNR.Text = "Stamm"
            End If
            tst_MT_TL_SNR.BackColor = HeaderFarbe
            tst_MT_TL_BEZ.Text = iBSStr(GetItemID(DRVOR, "tst_MT_TL_BEZ")).Trim
            If tst_MT_TL_BEZ.Text = "" Then
                tst_MT_TL_BEZ.Text = "Bezeichnung"
            End If
            tst_MT_TL_BEZ.BackColor = HeaderFarbe
            tst_MT_TL_ME_.Text = iBSStr(GetItemID(DRVOR, "tst_MT_TL_ME_")).Trim
            If tst_MT_TL_ME_.Text = "" Then
                tst_MT_TL_ME_.Text = "ME"
            End If
            tst_MT_TL_ME_.BackColor = HeaderFarbe
            tst_MT_TL_RAF.Text = iBSStr(GetItemID(DRVOR, "tst_MT_TL_RAF")).Trim
            If tst_MT_TL_RAF.Text = "" Then
                tst_MT_TL_RAF.Text = "Faktor"
            End If
            tst_MT_TL_RAF.BackColor = HeaderFarbe
            ' RAL and the TL captions after it use the same fallback pattern; only the key and the
            ' default text change.
            tst_MT_TL_RAL.Text = iBSStr(GetItemID(DRVOR, "tst_MT_TL_RAL")).Trim
            If tst_MT_TL_RAL.Text = "" Then
                tst_MT_TL_RAL.Text = "Leistung"
            End If
            tst_MT_TL_RAL.BackColor = HeaderFarbe
            tst_MT_TL_STD.Text = iBSStr(GetItemID(DRVOR, "tst_MT_TL_STD")).Trim
            If tst_MT_TL_STD.Text = "" Then
                tst_MT_TL_STD.Text = "Std."
            End If
            tst_MT_TL_STD.BackColor = HeaderFarbe
            tst_MT_TL_KOS.Text = iBSStr(GetItemID(DRVOR, "tst_MT_TL_KOS")).Trim
            If tst_MT_TL_KOS.Text = "" Then
                tst_MT_TL_KOS.Text = "Kosten"
            End If
            tst_MT_TL_KOS.BackColor = HeaderFarbe
            tst_MT_TL_ZUL.Text = iBSStr(GetItemID(DRVOR, "tst_MT_TL_ZUL")).Trim
            If tst_MT_TL_ZUL.Text = "" Then
                tst_MT_TL_ZUL.Text = "Zulage"
            End If
            tst_MT_TL_ZUL.BackColor = HeaderFarbe
            tst_MT_TL_EP_.Text = iBSStr(GetItemID(DRVOR, "tst_MT_TL_EP_")).Trim
            If tst_MT_TL_EP_.Text = "" Then
                tst_MT_TL_EP_.Text = "Preis €"
            End If
            tst_MT_TL_EP_.BackColor = HeaderFarbe
            ' The EK captions make up the second table's header. They mirror the TL set and add
            ' Art, Kostenart, the two Ansatz columns and KoF.
            tst_MT_EK_NR_.Text = iBSStr(GetItemID(DRVOR, "tst_MT_EK_NR_")).Trim
            If tst_MT_EK_NR_.Text = "" Then
                tst_MT_EK_NR_.Text = "Nr."
            End If
            tst_MT_EK_NR_.BackColor = HeaderFarbe
            tst_MT_EK_ART.Text = iBSStr(GetItemID(DRVOR, "tst_MT_EK_ART")).Trim
            If tst_MT_EK_ART.Text = "" Then
                tst_MT_EK_ART.Text = "Art"
            End If
            tst_MT_EK_ART.BackColor = HeaderFarbe
            tst_MT_EK_SNR.Text = iBSStr(GetItemID(DRVOR, "tst_MT_EK_SNR")).Trim
            If tst_MT_EK_SNR.Text = "" Then
                tst_MT_EK_SNR.Text = "Stamm"
            End If
            tst_MT_EK_SNR.BackColor = HeaderFarbe
            tst_MT_EK_BEZ.Text = iBSStr(GetItemID(DRVOR, "tst_MT_EK_BEZ")).Trim
            If tst_MT_EK_BEZ.Text = "" Then
                tst_MT_EK_BEZ.Text = "Bezeichnung"
            End If
            tst_MT_EK_BEZ.BackColor = HeaderFarbe
            tst_MT_EK_ME_.Text = iBSStr(GetItemID(DRVOR, "tst_MT_EK_ME_")).Trim
            If tst_MT_EK_ME_.Text = "" Then
                tst_MT_EK_ME_.Text = "ME"
            End If
            tst_MT_EK_ME_.BackColor = HeaderFarbe
            tst_MT_EK_KA_.Text = iBSStr(GetItemID(DRVOR, "tst_MT_EK_KA_")).Trim
            If tst_MT_EK_KA_.Text = "" Then
                tst_MT_EK_KA_.Text = "Kostenart"
            End If
            tst_MT_EK_KA_.BackColor = HeaderFarbe
            tst_MT_EK_EIS.Text = iBSStr(GetItemID(DRVOR, "tst_MT_EK_EIS")).Trim
            If tst_MT_EK_EIS.Text = "" Then
                tst_MT_EK_EIS.Text = "Ansatz h"
            End If
            tst_MT_EK_EIS.BackColor = HeaderFarbe
            tst_MT_EK_EIB.Text = iBSStr(GetItemID(DRVOR, "tst_MT_EK_EIB")).Trim
            If tst_MT_EK_EIB.Text = "" Then
                tst_MT_EK_EIB.Text = "Ansatz €"
            End If
            tst_MT_EK_EIB.BackColor = HeaderFarbe
            tst_MT_EK_KOF.Text = iBSStr(GetItemID(DRVOR, "tst_MT_EK_KOF")).Trim
            If tst_MT_EK_KOF.Text = "" Then
                tst_MT_EK_KOF.Text = "KoF"
            End If
            tst_MT_EK_KOF.BackColor = HeaderFarbe
            ' As in the TL table, Faktor, Leistung, Std., Kosten, Zulage and Preis € are the
            ' defaults for the EK columns with matching suffixes.
            tst_MT_EK_RAF.Text = iBSStr(GetItemID(DRVOR, "tst_MT_EK_RAF")).Trim
            If tst_MT_EK_RAF.Text = "" Then
                tst_MT_EK_RAF.Text = "Faktor"
            End If
            tst_MT_EK_RAF.BackColor = HeaderFarbe
            tst_MT_EK_RAL.Text = iBSStr(GetItemID(DRVOR, "tst_MT_EK_RAL")).Trim
            If tst_MT_EK_RAL.Text = "" Then
                tst_MT_EK_RAL.Text = "Leistung"
            End If
            tst_MT_EK_RAL.BackColor = HeaderFarbe
            tst_MT_EK_STD.Text = iBSStr(GetItemID(DRVOR, "tst_MT_EK_STD")).Trim
            If tst_MT_EK_STD.Text = "" Then
                tst_MT_EK_STD.Text = "Std."
            End If
            tst_MT_EK_STD.BackColor = HeaderFarbe
            tst_MT_EK_KOS.Text = iBSStr(GetItemID(DRVOR, "tst_MT_EK_KOS")).Trim
            If tst_MT_EK_KOS.Text = "" Then
                tst_MT_EK_KOS.Text = "Kosten"
            End If
            tst_MT_EK_KOS.BackColor = HeaderFarbe
            tst_MT_EK_ZUL.Text = iBSStr(GetItemID(DRVOR, "tst_MT_EK_ZUL")).Trim
            If tst_MT_EK_ZUL.Text = "" Then
                tst_MT_EK_ZUL.Text = "Zulage"
            End If
            tst_MT_EK_ZUL.BackColor = HeaderFarbe
            tst_MT_EK_EP_.Text = iBSStr(GetItemID(DRVOR, "tst_MT_EK_EP_")).Trim
            If tst_MT_EK_EP_.Text = "" Then
                tst_MT_EK_EP_.Text = "Preis €"
            End If
            tst_MT_EK_EP_.BackColor = HeaderFarbe

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim ErrFehlermeldung As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not cmdKAVOR Is Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' When a caption loses focus, L_SETZE_MT is called first and L_ANZ_TL second. The four
    ''' handlers below use the same two calls in the same order.
    ''' </summary>
    Private Sub tst_MT_TL_NR__LostFocus(sender As Object, e As EventArgs) Handles tst_MT_TL_NR_.LostFocus
        L_SETZE_MT()
        L_ANZ_TL()
    End Sub

    ''' <summary>
    ''' Same two calls as for the number caption, here when the SNR caption loses focus.
    ''' </summary>
    Private Sub tst_MT_TL_SNR_LostFocus(sender As Object, e As EventArgs) Handles tst_MT_TL_SNR.LostFocus
        L_SETZE_MT()
        L_ANZ_TL()
    End Sub

    ''' <summary>
    ''' Same two calls, here when the BEZ caption loses focus.
    ''' </summary>
    Private Sub tst_MT_TL_BEZ_LostFocus(sender As Object, e As EventArgs) Handles tst_MT_TL_BEZ.LostFocus
        L_SETZE_MT()
        L_ANZ_TL()
    End Sub

    ''' <summary>
    ''' Same two calls, here when the ME caption loses focus.
    ''' </summary>
    Private Sub tst_MT_TL_ME__LostFocus(sender As Object, e As EventArgs) Handles tst_MT_TL_ME_.LostFocus
        L_SETZE_MT()
        L_ANZ_TL()
    End Sub

    ''' <summary>
    ''' Same two calls, here when the RAF caption loses focus.
    ''' </summary>
    Private Sub tst_MT_TL_RAF_LostFocus(sender As Object, e As EventArgs) Handles tst_MT_TL_RAF.LostFocus
        L_SETZE_MT()
        L_ANZ_TL()
    End Sub
End Class
