' Loads startup data for the KABBU300 form over the ODBC connection cnnPGMKAIBS. L_HOLE_BK reads
' the KASBKR record for the circle given as "JAHR.BKR" in KABRK300_BKR and copies its FIBU circle
' numbers into the BELEGKREIS fields. It then binds the result to the DD_BKR dropdown, or, when no
' record matches, shows a message and ends the form through L_ENDE. L_HOLE_VG loads the shared
' preset row for this program from KAVOR, creating and saving a default row on first use, then
' restores window position, the BA_ values, the circles and the menu and checkbox states from its
' item string. Both methods write the BELEGKREIS fields, so the one called last decides their
' values.
Imports System.Data.Odbc

Partial Public Class KABBU300
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Lokale Variablen"
#End Region
    ''' <summary>
    ''' Reads the circle named by KABRK300_BKR from KASBKR and fills DD_BKR with it; needs
    ''' cnnPGMKAIBS to be usable.
    ''' </summary>
    Private Sub L_HOLE_BK()
        'Neue Methode - Vorwahl abhängig vom Jahre...
        If GL.GLModule.iBSStr(KABRK300_BKR).Trim = "" Then KABRK300_BKR = BAR_Global.BKR_300
        ' The key is expected as "JAHR.BKR": year 5 and circle 3 give "5.3" and sBKR = {"5", "3"}.
        ' A key without a dot yields one element, so sBKR(1) below throws inside the Try and is
        ' reported instead of loading.
        Dim sBKR() As String = KABRK300_BKR.Split("."c)
        Using cmdREAD As New OdbcCommand
            Try
                cmdREAD.Connection = cnnPGMKAIBS
                ' All three key columns are fixed, so the result holds only rows for that exact
                ' company, year and circle.
                cmdREAD.CommandText = "SELECT * FROM KASBKR WHERE FIRMA = ? AND JAHR = ? AND BKR = ? ORDER BY JAHR ASC, BKR ASC"
                cmdREAD.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                ' The split parts are strings bound to Int parameters; text that is not a number
                ' fails when Fill runs and lands in the Catch.
                cmdREAD.Parameters.Add("JAHR", OdbcType.Int).Value = sBKR(0)
                cmdREAD.Parameters.Add("BKR", OdbcType.Int).Value = sBKR(1)
                cmdREAD.CommandType = CommandType.Text
                daKASBKR.SelectCommand = cmdREAD
                dtKASBKR = New DataTable
                daKASBKR.Fill(dtKASBKR)
                ' Empty result: the message is assembled as item IDs in ASKText (text T0, a single
                ' OK button B0, BI "F") and shown by ASK with DollarStatus reset to 0, after which
                ' L_ENDE closes the form. Exit Sub then skips the dropdown binding at the end.
                If dtKASBKR.Rows.Count = 0 Then
                    ASKText = ""
                    GL.UFModule.PutItemID(ASKText, "T0", "Keine zu buchenden Rechnungen im angegebenen Belegkreis gefunden!")
                    GL.UFModule.PutItemID(ASKText, "T1", "")
                    GL.UFModule.PutItemID(ASKText, "T2", "")
                    GL.UFModule.PutItemID(ASKText, "T3", "")
                    GL.UFModule.PutItemID(ASKText, "T4", "")
                    GL.UFModule.PutItemID(ASKText, "T5", "")
                    GL.UFModule.PutItemID(ASKText, "B0", "OK")
                    GL.UFModule.PutItemID(ASKText, "B1", "")
                    GL.UFModule.PutItemID(ASKText, "B2", "")
                    GL.UFModule.PutItemID(ASKText, "B3", "")
                    GL.UFModule.PutItemID(ASKText, "B4", "")
                    GL.UFModule.PutItemID(ASKText, "B5", "")
                    GL.UFModule.PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    ASK()
                    L_ENDE()
                    Exit Sub
                End If
                dtBKR.Columns.Add("KEY", GetType(String))
                dtBKR.Columns.Add("BEZ", GetType(String))
                dtBKR.Columns.Add("BKR_R", GetType(Integer))
                dtBKR.Columns.Add("BKR_G", GetType(Integer))
                dtBKR.Columns.Add("BKR_A", GetType(Integer))
                dtBKR.Columns.Add("BKR_S", GetType(Integer))
                dtBKR.Columns.Add("BKR_T", GetType(Integer))
                ' dt_SORT becomes dtBKR after the loop. KEY holds the "JAHR.BKR" text used as the
                ' dropdown value, BEZ the display name, and the BKR_ columns the FIBU circle
                ' numbers.
                Dim dt_SORT As New DataTable
                dt_SORT.Columns.Add("KEY", GetType(String))
                dt_SORT.Columns.Add("BEZ", GetType(String))
                dt_SORT.Columns.Add("BKR_R", GetType(Integer))
                dt_SORT.Columns.Add("BKR_G", GetType(Integer))
                dt_SORT.Columns.Add("BKR_A", GetType(Integer))
                dt_SORT.Columns.Add("BKR_S", GetType(Integer))
                dt_SORT.Columns.Add("BKR_T", GetType(Integer))
                Dim first As Boolean = True
                ' Rows from the first branch carry the full set of circle numbers with BKR_G left
                ' as DBNull. Rows from the other branch carry only KEY and BEZ, so their integer
                ' columns stay empty.
                For Each r As DataRow In dtKASBKR.Rows
                    If first Then
                        ' The key is built from the integer values, so JAHR 5 and BKR 3 give "5.3"
                        ' whatever formatting the source column had.
                        dt_SORT.Rows.Add(GL.GLModule.iBSInt(r("JAHR")) & "." & GL.GLModule.iBSInt(r("BKR")),
                                         GL.GLModule.iBSStr(r("BEZ")).Trim,
                                         GL.GLModule.iBSInt(r("BKR_FIBU_R")),
                                         DBNull.Value,
                                         GL.GLModule.iBSInt(r("BKR_FIBU_A")),
                                         GL.GLModule.iBSInt(r("BKR_FIBU_S")),
                                         GL.GLModule.iBSInt(r("BKR_FIBU_T")))
                        ' This is a string comparison. KABRK300_BKR "5.3" matches a row with JAHR
                        ' 5 and BKR 3, but "5.03" would not, even though the integer parameters
                        ' found that same row; the BELEGKREIS fields would then keep their
                        ' previous values.
                        If GL.GLModule.iBSInt(r("JAHR")) & "." & GL.GLModule.iBSInt(r("BKR")) = KABRK300_BKR Then
                            BELEGKREIS.Value = GL.GLModule.iBSInt(r("BKR_FIBU_R"))
                            BELEGKREIS_AR.Value = GL.GLModule.iBSInt(r("BKR_FIBU_A"))
                            BELEGKREIS_SR.Value = GL.GLModule.iBSInt(r("BKR_FIBU_S"))
                            BELEGKREIS_TS.Value = GL.GLModule.iBSInt(r("BKR_FIBU_T"))
                        End If
                    Else
                        ' The row is offered when the logged-in user equals one of USER_01 to
                        ' USER_05, tested in that order. A blank slot never matches, and Continue
                        ' For stops after the first match, so a row is added at most once.
                        If GL.GLModule.iBSStr(r("USER_01")).Trim <> "" And AppVar.BENUTZER = GL.GLModule.iBSStr(r("USER_01")).Trim Then
                            dt_SORT.Rows.Add(GL.GLModule.iBSInt(r("JAHR")) & "." & GL.GLModule.iBSInt(r("BKR")),
                                             GL.GLModule.iBSStr(r("BEZ")).Trim)
                            Continue For
                        End If
                        If GL.GLModule.iBSStr(r("USER_02")).Trim <> "" And AppVar.BENUTZER = GL.GLModule.iBSStr(r("USER_02")).Trim Then
                            dt_SORT.Rows.Add(GL.GLModule.iBSInt(r("JAHR")) & "." & GL.GLModule.iBSInt(r("BKR")),
                                             GL.GLModule.iBSStr(r("BEZ")).Trim)
                            Continue For
                        End If
                        If GL.GLModule.iBSStr(r("USER_03")).Trim <> "" And AppVar.BENUTZER = GL.GLModule.iBSStr(r("USER_03")).Trim Then
                            dt_SORT.Rows.Add(GL.GLModule.iBSInt(r("JAHR")) & "." & GL.GLModule.iBSInt(r("BKR")),
                                             GL.GLModule.iBSStr(r("BEZ")).Trim)
                            Continue For
                        End If
                        If GL.GLModule.iBSStr(r("USER_04")).Trim <> "" And AppVar.BENUTZER = GL.GLModule.iBSStr(r("USER_04")).Trim Then
                            dt_SORT.Rows.Add(GL.GLModule.iBSInt(r("JAHR")) & "." & GL.GLModule.iBSInt(r("BKR")),
                                             GL.GLModule.iBSStr(r("BEZ")).Trim)
                            Continue For
                        End If
                        If GL.GLModule.iBSStr(r("USER_05")).Trim <> "" And AppVar.BENUTZER = GL.GLModule.iBSStr(r("USER_05")).Trim Then
                            dt_SORT.Rows.Add(GL.GLModule.iBSInt(r("JAHR")) & "." & GL.GLModule.iBSInt(r("BKR")),
                                             GL.GLModule.iBSStr(r("BEZ")).Trim)
                            Continue For
                        End If
                    End If
                Next
                dtBKR = dt_SORT
            Catch excp As Exception
                ' On any exception the stack trace and exception go to GL.Fehlermeldung, and
                ' execution continues to the binding below with whatever dtBKR holds at that
                ' point.
                Dim st As New StackTrace
                Dim e As New GL.Fehlermeldung(st, excp, False, "")
            End Try
        End Using
        ' With BEZ shown and KEY as the value member, the selected value has the same "JAHR.BKR"
        ' form as KABRK300_BKR.
        DD_BKR.DataSource = dtBKR
        DD_BKR.DisplayMember = "BEZ"
        DD_BKR.ValueMember = "KEY"
    End Sub
    ''' <summary>
    ''' Loads the shared preset string for this form and applies it to RKANZ, the window position
    ''' and the controls.
    ''' </summary>
    Private Sub L_HOLE_VG()
        ' RKANZ is given firm, form name, user, the "STANDARD" layout and the connection string
        ' before any preset data is read.
        RKANZ.iBSFirma = AppVar.FIRMA
        RKANZ.iBSProgramm = Me.Name
        RKANZ.iBSBenutzer = AppVar.BENUTZER
        RKANZ.iBSLayoutName = "STANDARD"
        RKANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        RKANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten
        Using cmdREAD As New OdbcCommand
            cmdREAD.Parameters.Clear()
            Try
                cmdREAD.Connection = cnnPGMKAIBS
                ' Presets are keyed by program and user, but only the shared "ALLE" row is read
                ' here, so every user gets the same settings.
                cmdREAD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                cmdREAD.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
                cmdREAD.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
                cmdREAD.CommandType = CommandType.Text
                daKAVOR.SelectCommand = cmdREAD
                ' Clearing first keeps repeated calls from piling rows into dtKAVOR.
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                ' The builder derives insert, update and delete statements from SelectCommand, so
                ' it must be created after SelectCommand is set; True names the parameters after
                ' the columns.
                Dim bldrTD As New OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = bldrTD.GetInsertCommand(True)
                daKAVOR.UpdateCommand = bldrTD.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = bldrTD.GetDeleteCommand(True)
                Dim sDRVOR As String = ""
                ' On first run for this program, a default preset string is built as item IDs and
                ' saved as a new row through Update. It is then applied below in the same way as a
                ' loaded one.
                If dtKAVOR.Rows.Count = 0 Then
                    Dim r As DataRow = dtKAVOR.NewRow
                    GL.UFModule.PutItemID(sDRVOR, "CB_BUTE", "F")
                    GL.UFModule.PutItemID(sDRVOR, "EXART_EXCEL", "T")
                    GL.UFModule.PutItemID(sDRVOR, "EXART_PDF", "F")
                    GL.UFModule.PutItemID(sDRVOR, "BA_RECHNUNG", "110")
                    GL.UFModule.PutItemID(sDRVOR, "BA_SK", "975")
                    GL.UFModule.PutItemID(sDRVOR, "BA_SK_GEM", "975")
                    GL.UFModule.PutItemID(sDRVOR, "BA_SKG_GEM", "975")
                    GL.UFModule.PutItemID(sDRVOR, "BA_GUTSCHRIFT", "115")
                    GL.UFModule.PutItemID(sDRVOR, "BA_SKG", "974")
                    GL.UFModule.PutItemID(sDRVOR, "BA_ARP", "110")
                    GL.UFModule.PutItemID(sDRVOR, "BA_ARS", "110")
                    GL.UFModule.PutItemID(sDRVOR, "BA_SRP", "110")
                    GL.UFModule.PutItemID(sDRVOR, "BA_SRS", "110")
                    GL.UFModule.PutItemID(sDRVOR, "BA_TSP", "110")
                    GL.UFModule.PutItemID(sDRVOR, "BA_TSS", "110")
                    GL.UFModule.PutItemID(sDRVOR, "BELEGKREIS", "10")
                    GL.UFModule.PutItemID(sDRVOR, "BELEGKREIS_AR", "10")
                    GL.UFModule.PutItemID(sDRVOR, "BELEGKREIS_SR", "10")
                    GL.UFModule.PutItemID(sDRVOR, "BELEGKREIS_TS", "10")
                    GL.UFModule.PutItemID(sDRVOR, "X_POS", "0")
                    GL.UFModule.PutItemID(sDRVOR, "Y_POS", "0")
                    r("DRVOR") = sDRVOR
                    r("PROGRAMM") = Me.Name
                    r("BENUTZER") = "ALLE"
                    dtKAVOR.Rows.Add(r)
                    daKAVOR.Update(dtKAVOR)
                Else
                    ' Only the first row's DRVOR is used.
                    sDRVOR = CStr(dtKAVOR.Rows(0)("DRVOR"))
                End If
                x_pos = GL.GLModule.iBSInt(GL.UFModule.GetItemID(sDRVOR, "X_POS"))
                y_pos = GL.GLModule.iBSInt(GL.UFModule.GetItemID(sDRVOR, "Y_POS"))
                Dim sAllScreens() As Screen
                sAllScreens = Screen.AllScreens
                Dim X As Integer, Y As Integer
                Dim myXYOkay As Boolean = True
                Dim st As String = ""
                ' Each screen is checked against its own width and height, and the first screen
                ' smaller than the stored position clears myXYOkay. For example, screens 1920 and
                ' 1280 wide with x_pos 1500 fail on the 1280 screen.
                For Each sScreen As Screen In sAllScreens
                    st = st & sScreen.DeviceName
                    X = sScreen.Bounds.Width
                    Y = sScreen.Bounds.Height
                    If x_pos > X Then
                        myXYOkay = False
                        Exit For
                    End If
                    If y_pos > Y Then
                        myXYOkay = False
                        Exit For
                    End If
                Next
                ' When the stored position does not fit, tsm_NORM's click handler runs while
                ' StartMerker is False, and the flag is set back to True afterwards.
                If myXYOkay = False Then
                    StartMerker = False
                    tsm_NORM.PerformClick()
                    StartMerker = True
                End If
                ' Only x_pos chooses between centring and placing. x_pos 0 centres the form
                ' whatever y_pos holds, and any other value places the form at the stored position
                ' with its current size.
                If x_pos = 0 Then
                    Me.StartPosition = FormStartPosition.CenterScreen
                Else
                    Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
                End If
                ' Values are parsed with iBSInt into the numeric fields; with the first-run
                ' defaults, BA_RECHNUNG becomes 110 and BELEGKREIS 10.
                BA_RECHNUNG.Value = GL.GLModule.iBSInt(GL.UFModule.GetItemID(sDRVOR, "BA_RECHNUNG"))
                BA_GUTSCHRIFT.Value = GL.GLModule.iBSInt(GL.UFModule.GetItemID(sDRVOR, "BA_GUTSCHRIFT"))
                BA_ARP.Value = GL.GLModule.iBSInt(GL.UFModule.GetItemID(sDRVOR, "BA_ARP"))
                BA_SRP.Value = GL.GLModule.iBSInt(GL.UFModule.GetItemID(sDRVOR, "BA_SRP"))
                BA_TSP.Value = GL.GLModule.iBSInt(GL.UFModule.GetItemID(sDRVOR, "BA_TSP"))
                BA_SK.Value = GL.GLModule.iBSInt(GL.UFModule.GetItemID(sDRVOR, "BA_SK"))
                BA_SK_GEM.Value = GL.GLModule.iBSInt(GL.UFModule.GetItemID(sDRVOR, "BA_SK_GEM"))
                BA_SKG.Value = GL.GLModule.iBSInt(GL.UFModule.GetItemID(sDRVOR, "BA_SKG"))
                BA_SKG_GEM.Value = GL.GLModule.iBSInt(GL.UFModule.GetItemID(sDRVOR, "BA_SKG_GEM"))
                BA_ARS.Value = GL.GLModule.iBSInt(GL.UFModule.GetItemID(sDRVOR, "BA_ARS"))
                BA_SRS.Value = GL.GLModule.iBSInt(GL.UFModule.GetItemID(sDRVOR, "BA_SRS"))
                BA_TSS.Value = GL.GLModule.iBSInt(GL.UFModule.GetItemID(sDRVOR, "BA_TSS"))
                ' These overwrite the BELEGKREIS values that L_HOLE_BK takes from KASBKR if this
                ' method runs after it, and are overwritten by them if it runs before.
                BELEGKREIS.Value = GL.GLModule.iBSInt(GL.UFModule.GetItemID(sDRVOR, "BELEGKREIS"))
                BELEGKREIS_AR.Value = GL.GLModule.iBSInt(GL.UFModule.GetItemID(sDRVOR, "BELEGKREIS_AR"))
                BELEGKREIS_SR.Value = GL.GLModule.iBSInt(GL.UFModule.GetItemID(sDRVOR, "BELEGKREIS_SR"))
                BELEGKREIS_TS.Value = GL.GLModule.iBSInt(GL.UFModule.GetItemID(sDRVOR, "BELEGKREIS_TS"))

                ' Flags use "T" for checked, and a blank or any other value means unchecked.
                ' Checking tsm_SCHRIST also runs L_SCHRIST, which none of the other flags do.
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(sDRVOR, "tsm_SCHRIST")) = "" Then
                    tsm_SCHRIST.Checked = False
                Else
                    If GL.GLModule.iBSStr(GL.UFModule.GetItemID(sDRVOR, "tsm_SCHRIST")) = "T" Then
                        tsm_SCHRIST.Checked = True
                        L_SCHRIST()
                    Else
                        tsm_SCHRIST.Checked = False
                    End If
                End If
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(sDRVOR, "tsm_KTR")) = "" Then
                    tsm_KTR.Checked = False
                Else
                    If GL.GLModule.iBSStr(GL.UFModule.GetItemID(sDRVOR, "tsm_KTR")) = "T" Then
                        tsm_KTR.Checked = True
                    Else
                        tsm_KTR.Checked = False
                    End If
                End If
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(sDRVOR, "CB_BUTE")) = "" Then
                    CB_BUTE.Checked = False
                Else
                    If GL.GLModule.iBSStr(GL.UFModule.GetItemID(sDRVOR, "CB_BUTE")) = "T" Then
                        CB_BUTE.Checked = True
                    Else
                        CB_BUTE.Checked = False
                    End If
                End If
                ' EXART_EXCEL is the only flag here that counts as checked when its value is
                ' blank.
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(sDRVOR, "EXART_EXCEL")) = "" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    If GL.GLModule.iBSStr(GL.UFModule.GetItemID(sDRVOR, "EXART_EXCEL")) = "T" Then
                        tsm_EXART_EXCEL.Checked = True
                    Else
                        tsm_EXART_EXCEL.Checked = False
                    End If
                End If
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(sDRVOR, "EXART_PDF")) = "" Then
                    tsm_EXART_PDF.Checked = False
                Else
                    If GL.GLModule.iBSStr(GL.UFModule.GetItemID(sDRVOR, "EXART_PDF")) = "T" Then
                        tsm_EXART_PDF.Checked = True
                    Else
                        tsm_EXART_PDF.Checked = False
                    End If
                End If

                ' CB_KTX, like tsm_SCHRIST and tsm_KTR, is read here but not written into the
                ' first-run defaults above.
                If GL.GLModule.iBSStr(GL.UFModule.GetItemID(sDRVOR, "CB_KTX")) = "" Then
                    CB_KTX.Checked = False
                Else
                    If GL.GLModule.iBSStr(GL.UFModule.GetItemID(sDRVOR, "CB_KTX")) = "T" Then
                        CB_KTX.Checked = True
                    Else
                        CB_KTX.Checked = False
                    End If
                End If

            Catch excp As Exception
                ' As in L_HOLE_BK, errors are passed to GL.Fehlermeldung, and settings applied
                ' before the failing line stay in place.
                Dim st As New StackTrace
                Dim e As New GL.Fehlermeldung(st, excp, False, "")
            End Try
        End Using
    End Sub
End Class
