' L_HOLE_VG prepares the form when it opens, in four stages. First it reads this program's saved
' view settings for the current user from KAVOR; if there is no row, it writes a default row. It
' then applies window size and position, the splitter, menu check states and grid row heights.
' Next it loads the project header from KABPRO and the surcharge data from KABPRZ. Last it applies
' the colour fields to the header and total controls. All view settings travel as one keyed
' string, written with PutItemID, read with GetItemID and stored in column DRVOR.
Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Friend Class KABML220
    Inherits iBSForm

    ''' <summary>
    ''' The three grids get the same firm, program name, user, connection and layout name
    ''' "STANDARD". Their layouts are therefore kept per program and user, under one shared layout
    ''' name.
    ''' </summary>
    Private Sub L_HOLE_VG()
        MLEIN.iBSFirma = AppVar.FIRMA
        MLEIN.iBSProgramm = Name
        MLEIN.iBSBenutzer = AppVar.BENUTZER
        MLEIN.iBSLayoutName = "STANDARD"
        MLEIN.iBSConnectionString = AppVar.cnnStrgDBIBS
        MLEIN.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        ZLEIN.iBSFirma = AppVar.FIRMA
        ZLEIN.iBSProgramm = Name
        ZLEIN.iBSBenutzer = AppVar.BENUTZER
        ZLEIN.iBSLayoutName = "STANDARD"
        ZLEIN.iBSConnectionString = AppVar.cnnStrgDBIBS
        ZLEIN.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        DRANZ.iBSFirma = AppVar.FIRMA
        DRANZ.iBSProgramm = Name
        DRANZ.iBSBenutzer = AppVar.BENUTZER
        DRANZ.iBSLayoutName = "STANDARD"
        DRANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        DRANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        ' The command is disposed when this block ends. Here daKAVOR uses it only inside the
        ' block, to fill the table and as the base for the generated commands.
        Using myConnORADB As New OdbcCommand

            myConnORADB.Parameters.Clear()
            'Lesen der Variablen für das Programm ------------------------------------------------
            Try
                myConnORADB.Connection = cnnPGMKAIBS
                myConnORADB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                myConnORADB.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
                myConnORADB.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                myConnORADB.CommandType = CommandType.Text
                daKAVOR.SelectCommand = myConnORADB
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                Dim CB258 As New OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = CB258.GetInsertCommand(True)
                daKAVOR.UpdateCommand = CB258.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = CB258.GetDeleteCommand(True)

                ' VOR collects every setting as keyed items in one string. Reads below pass it to
                ' GetItemID; a missing key is handled by the empty-value branches further down.
                Dim VOR As String = ""
                ' The row count returned by this Fill decides the path. With no stored row, a
                ' default settings string is built and saved right away. Keys such as CB_ANZ and
                ' tsm_SCHRIST are not in the defaults, so they read as empty and end up unchecked.
                If daKAVOR.Fill(dtKAVOR) = 0 Then
                    Dim NEW_KAVOR As DataRow
                    NEW_KAVOR = dtKAVOR.NewRow
                    Call PutItemID(VOR, "tsm_TT", "T")
                    Call PutItemID(VOR, "GRAD", "8")
                    Call PutItemID(VOR, "DRANZ_ZH", "25")
                    Call PutItemID(VOR, "MLEIN_ZH", "25")
                    Call PutItemID(VOR, "PDF_QUER", "F")
                    Call PutItemID(VOR, "SCHWARZ_WEISS", "F")
                    Call PutItemID(VOR, "EXART_EXCEL", "T")
                    Call PutItemID(VOR, "EXART_PDF", "F")
                    Call PutItemID(VOR, "SPLITTER_VER", "630")
                    Call PutItemID(VOR, "X_POS", "0")
                    Call PutItemID(VOR, "Y_POS", "0")
                    Call PutItemID(VOR, "ME_X", "1280")
                    Call PutItemID(VOR, "ME_Y", "1000")
                    Call PutItemID(VOR, "MERKER_MAX", "F")

                    NEW_KAVOR.Item("DRVOR") = VOR
                    NEW_KAVOR.Item("PROGRAMM") = Name
                    NEW_KAVOR.Item("BENUTZER") = AppVar.BENUTZER
                    dtKAVOR.Rows.Add(NEW_KAVOR)
                    daKAVOR.Update(dtKAVOR)
                Else
                    ' DRVOR is assigned to a String. A value that cannot convert throws and lands
                    ' in the outer Catch, which skips every later setting in this block.
                    VOR = dtKAVOR.Rows(0)("DRVOR")
                End If
                ' Only an exact "T" maximises the window. In that case size and position are not
                ' applied, and X_POS and Y_POS keep whatever they held before this method ran.
                If iBSStr(GetItemID(VOR, "MERKER_MAX")) = "T" Then
                    WindowState = System.Windows.Forms.FormWindowState.Maximized
                Else
                    Dim ME_X As Integer = 1290
                    Dim ME_Y As Integer = 1000
                    Try
                        ME_X = iBSInt(GetItemID(VOR, "ME_X"))
                        ME_Y = iBSInt(GetItemID(VOR, "ME_Y"))
                        ' Sizes below 200 fall back, and a stored height of exactly 800 is
                        ' replaced. Example: ME_X 150 and ME_Y 800 become 1290 and 1000. The
                        ' fallback width is 1290, while the stored default is 1280.
                        If ME_X < 200 Then ME_X = 1290
                        If ME_Y < 200 Then ME_Y = 1000
                        If ME_Y = 800 Then ME_Y = 1000
                    Catch ex As Exception
                        ME_X = 1290
                        ME_Y = 1000
                    End Try
                    ' These reads sit outside the inner Try. If one fails, control jumps to the
                    ' outer Catch and the splitter and menu settings are not applied.
                    X_POS = iBSInt(GetItemID(VOR, "X_POS"))
                    Y_POS = iBSInt(GetItemID(VOR, "Y_POS"))
                    ' An X_POS of zero centres the form and ignores the saved size. ME_X and ME_Y
                    ' take effect only through SetDesktopBounds.
                    If X_POS = 0 Then
                        StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
                    Else
                        Me.SetDesktopBounds(X_POS, Y_POS, ME_X, ME_Y)
                    End If
                End If

                Dim allScreens() As Screen = Screen.AllScreens
                ' The saved position is checked against each screen's bounds on the desktop. If it
                ' lies past the right or bottom edge of every screen, the view is reset through
                ' tsm_NORM.
                Dim screenOK As Boolean = False
                Dim deviceName As String = ""
                ' Only each screen's right and bottom edges are compared, so negative coordinates
                ' pass. Example: two 1920-pixel screens side by side give the second screen a
                ' Right of 3840, so an X_POS of 2500 is accepted on that screen.
                For Each currentScreen As Screen In allScreens
                    deviceName &= currentScreen.DeviceName
                    Dim width As Integer = currentScreen.Bounds.Right
                    Dim height As Integer = currentScreen.Bounds.Bottom
                    If X_POS <= width And Y_POS <= height Then
                        screenOK = True
                        Exit For
                    End If
                Next
                If Not screenOK Then
                    ' StartMerker is lowered only while tsm_NORM's click runs programmatically. It
                    ' is then set to True, whatever value it held before.
                    StartMerker = False
                    tsm_NORM.PerformClick()
                    StartMerker = True
                End If

                Dim SPLITTER_VER As Integer = 0
                Try
                    ' A stored zero, a missing key or an unreadable value all give 630, the same
                    ' value the default row stores. An out-of-range SplitterDistance would throw
                    ' into the outer Catch.
                    SPLITTER_VER = iBSInt(GetItemID(VOR, "SPLITTER_VER"))
                    If SPLITTER_VER = 0 Then
                        SPLITTER_VER = 630
                    End If
                Catch ex As Exception
                    SPLITTER_VER = 630
                End Try
                Me.SPLITTER_VER.SplitterDistance = SPLITTER_VER

                ' Only an exact "T" checks the box. An empty value and any other value both leave
                ' it unchecked.
                If iBSStr(GetItemID(VOR, "CB_ANZ")) = "" Then
                    CB_ANZ.Checked = False
                ElseIf iBSStr(GetItemID(VOR, "CB_ANZ")) = "T" Then
                    CB_ANZ.Checked = True
                Else
                    CB_ANZ.Checked = False
                End If

                ' L_SCHRIST runs during loading only when the saved value is "T". A missing or
                ' false value just unchecks the menu item, with no call.
                If iBSStr(GetItemID(VOR, "tsm_SCHRIST")) = "" Then
                    tsm_SCHRIST.Checked = False
                Else
                    If iBSStr(GetItemID(VOR, "tsm_SCHRIST")) = "T" Then
                        tsm_SCHRIST.Checked = True
                        Call L_SCHRIST()
                    Else
                        tsm_SCHRIST.Checked = False
                    End If
                End If

                ' tsm_TT and tsm_EXART_EXCEL count as checked when their key is missing. Every
                ' other flag in this block counts as unchecked when missing.
                If iBSStr(GetItemID(VOR, "tsm_TT")) = "" Then
                    tsm_TT.Checked = True
                Else
                    If iBSStr(GetItemID(VOR, "tsm_TT")) = "T" Then
                        tsm_TT.Checked = True
                    Else
                        tsm_TT.Checked = False
                    End If
                End If

                If iBSStr(GetItemID(VOR, "SCHWARZ_WEISS")) = "" Then
                    tsm_SW.Checked = False
                Else
                    If iBSStr(GetItemID(VOR, "SCHWARZ_WEISS")) = "T" Then
                        tsm_SW.Checked = True
                    Else
                        tsm_SW.Checked = False
                    End If
                End If

                If iBSStr(GetItemID(VOR, "EXART_EXCEL")) = "" Then
                    tsm_EXART_EXCEL.Checked = True
                Else
                    If iBSStr(GetItemID(VOR, "EXART_EXCEL")) = "T" Then
                        tsm_EXART_EXCEL.Checked = True
                    Else
                        tsm_EXART_EXCEL.Checked = False
                    End If
                End If

                If iBSStr(GetItemID(VOR, "EXART_PDF")) = "" Then
                    tsm_EXART_PDF.Checked = False
                Else
                    If iBSStr(GetItemID(VOR, "EXART_PDF")) = "T" Then
                        tsm_EXART_PDF.Checked = True
                    Else
                        tsm_EXART_PDF.Checked = False
                    End If
                End If

                ' A missing key reads as 0 and becomes 25, which matches the stored default for
                ' mlein_zh and dranz_zh.
                mlein_zh = iBSInt(GetItemID(VOR, "MLEIN_ZH"))
                If mlein_zh = 0 Then mlein_zh = 25

                dranz_zh = iBSInt(GetItemID(VOR, "DRANZ_ZH"))
                If dranz_zh = 0 Then dranz_zh = 25

                If iBSStr(GetItemID(VOR, "PDF_QUER")) = "" Then
                    tsm_QUER.Checked = False
                Else
                    If iBSStr(GetItemID(VOR, "PDF_QUER")) = "T" Then
                        tsm_QUER.Checked = True
                    Else
                        tsm_QUER.Checked = False
                    End If
                End If

                ' Exactly one of the five items is checked here, and none is unchecked. Any value
                ' other than 9 to 12, including a missing one, selects tsm_08, which matches the
                ' stored default "8".
                If iBSStr(GetItemID(VOR, "GRAD")) = "9" Then
                    tsm_09.Checked = True
                ElseIf iBSStr(GetItemID(VOR, "GRAD")) = "10" Then
                    tsm_10.Checked = True
                ElseIf iBSStr(GetItemID(VOR, "GRAD")) = "11" Then
                    tsm_11.Checked = True
                ElseIf iBSStr(GetItemID(VOR, "GRAD")) = "12" Then
                    tsm_12.Checked = True
                Else
                    tsm_08.Checked = True
                End If

            Catch ex As Exception
                ' Any failure while reading or applying the view settings is reported, and loading
                ' continues with the project header, numbering digits, surcharges and colours.
                Dim errTrace = New StackTrace()
                Dim milli = New Fehlermeldung(errTrace, ex, False, "")
            End Try

        End Using

        ' The project row is found by PR_FIRMA and PROJEKT_NR. The rest of the method depends on
        ' it.
        Using myProjCMD As New OdbcCommand

            Try
                myProjCMD.Connection = cnnPGMKAIBS
                myProjCMD.CommandText = ("SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?")
                myProjCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                myProjCMD.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR
                myProjCMD.CommandType = CommandType.Text
                daKABPRO.SelectCommand = myProjCMD
                daKABPRO.Fill(dtKABPRO)

                ' When the project is missing, a single-button message is built in ASKText: text
                ' in T0 and OK on B0. The text names the PROJEKT column of the first dtKAUSER row,
                ' not PROJEKT_NR. The form then closes and the method returns, so surcharges and
                ' colours are never applied.
                If dtKABPRO.Rows.Count = 0 Then
                    ASKText = ""
                    Call PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0)("PROJEKT")) & " nicht gefunden!")
                    Call PutItemID(ASKText, "T1", "")
                    Call PutItemID(ASKText, "T2", "")
                    Call PutItemID(ASKText, "T3", "")
                    Call PutItemID(ASKText, "T4", "")
                    Call PutItemID(ASKText, "T5", "")

                    Call PutItemID(ASKText, "B0", "OK")
                    Call PutItemID(ASKText, "B1", "")
                    Call PutItemID(ASKText, "B2", "")
                    Call PutItemID(ASKText, "B3", "")
                    Call PutItemID(ASKText, "B4", "")
                    Call PutItemID(ASKText, "B5", "")

                    Call PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    Call ASK()
                    Close()
                    Exit Sub
                End If

                Dim bas_NUMMER As String = iBSStr(dtKABPRO.Rows(0)("NUMMER")).Trim
                Dim bas_KUBEZ1 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
                Dim bas_KUBEZ2 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
                Dim bas_KUBEZ3 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim
                ' The caption grows with the last filled description, and earlier empty parts are
                ' still joined. Example: NUMMER "N", KUBEZ1 "A", KUBEZ2 "", KUBEZ3 "C" gives "N -
                ' A -  - C".
                If bas_KUBEZ3 <> "" Then
                    A_PROJEKT.Text = bas_NUMMER & " - " & bas_KUBEZ1 & " - " & bas_KUBEZ2 & " - " & bas_KUBEZ3
                Else
                    If bas_KUBEZ2 <> "" Then
                        A_PROJEKT.Text = bas_NUMMER & " - " & bas_KUBEZ1 & " - " & bas_KUBEZ2
                    Else
                        A_PROJEKT.Text = bas_NUMMER & " - " & bas_KUBEZ1
                    End If
                End If

                ' These project columns are copied into the G_OZ* fields. The fields keep their
                ' values for as long as the form instance lives.
                G_OZST5 = iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))
                G_OZST4 = iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))
                G_OZST3 = iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))
                G_OZST2 = iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))
                G_OZST1 = iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))
                G_OZPOS = iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))
                G_OZIND = iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))

            Catch ex As Exception
                ' A failure reading the project closes the form and stops loading here.
                Dim errTrace = New StackTrace()
                Dim milli = New Fehlermeldung(errTrace, ex, False, "")
                Close()
                Exit Sub
            End Try
        End Using

        Using myProjCMD As New OdbcCommand

            Try
                myProjCMD.Connection = cnnPGMKAIBS
                myProjCMD.CommandText = ("SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?")
                myProjCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                myProjCMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                myProjCMD.CommandType = CommandType.Text
                daKABPRZ.SelectCommand = myProjCMD
                daKABPRZ.Fill(dtKABPRZ)

                ' Only the first KABPRZ row is used. Example: a PRO_LN item of "1250,x" gives
                ' 1250, divided by 100 to show "12.50". Any parse failure is swallowed, and both
                ' fields keep their designer values.
                If dtKABPRZ.Rows.Count > 0 Then
                    Dim DATEN As String = dtKABPRZ.Rows(0)("DATEN")
                    Dim PRO_LN As Integer = 0
                    Dim PRO_SK As Integer = 0
                    Try
                        Dim WERT() As String = GetItemID(DATEN, "PRO_LN").Split(","c)
                        PRO_LN = iBSInt(WERT(0))
                        LN_PRO.Value = (iBSDec(PRO_LN / 100)).ToString("##0.00")
                        WERT = GetItemID(DATEN, "PRO_SK").Split(","c)
                        PRO_SK = iBSInt(WERT(0))
                        SK_PRO.Value = (iBSDec(PRO_SK / 100)).ToString("##0.00")
                    Catch ex As Exception
                    End Try
                End If

            Catch ex As Exception
                ' This Catch closes the form but does not leave the method, so the colour
                ' assignments below still run.
                Dim errTrace = New StackTrace()
                Dim milli = New Fehlermeldung(errTrace, ex, False, "")
                Close()
            End Try
        End Using

        ' The project caption, the totals and net fields, and the percentage and amount fields
        ' each take their own foreground and background colour pair. F7 and F8 use separate
        ' fields.
        A_PROJEKT.Appearance.ForeColor = FARBE_PRO_V
        A_PROJEKT.Appearance.BackColor = FARBE_PRO_H

        SUM_ERG.ForeColor = FARBE_WIF_V
        SUM_ERG.BackColor = FARBE_WIF_H
        SUM_ANZ.ForeColor = FARBE_WIF_V
        SUM_ANZ.BackColor = FARBE_WIF_H
        ML_N1.ForeColor = FARBE_WIF_V
        ML_N1.BackColor = FARBE_WIF_H
        ML_N2.ForeColor = FARBE_WIF_V
        ML_N2.BackColor = FARBE_WIF_H
        SK_PRO.ForeColor = FARBE_ANZ_V
        SK_PRO.BackColor = FARBE_ANZ_H
        H_SKB.ForeColor = FARBE_ANZ_V
        H_SKB.BackColor = FARBE_ANZ_H
        LN_PRO.ForeColor = FARBE_ANZ_V
        LN_PRO.BackColor = FARBE_ANZ_H
        H_LNB.ForeColor = FARBE_ANZ_V
        H_LNB.BackColor = FARBE_ANZ_H
        ML_B.ForeColor = FARBE_WIF_V
        ML_B.BackColor = FARBE_WIF_H
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
    End Sub
End Class
