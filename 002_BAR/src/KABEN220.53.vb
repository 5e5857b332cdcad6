' Loads the current project's master row, shows its number and descriptions, copies its outline
' digit counts into the G_OZ fields, and then locks editing keys according to the project status
' and the user's menu settings. The second routine writes the form's view options, window geometry
' and splitter positions back into the user's per-program settings row. Both routines share
' daKAVOR and dtKAVOR and refill them with their own filter, so each reads a different KAVOR row:
' "MENUE" in L_HOLE_PR, this form's Name in L_SETZE_VG. Settings live as key/value items inside
' the single DRVOR string column, read with GetItemID and written with PutItemID. Errors are
' reported through Fehlermeldung and not rethrown.
Imports System.Data.Odbc
Imports GL
Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' Released only at the end of L_SETZE_VG, after the settings have been written; it is reset to
    ''' Nothing so a second call skips the Dispose.
    ''' </summary>
    Private AOGrid As Infragistics.Win.UltraWinGrid.UltraGrid
#Region "Methoden"

    ''' <summary>
    ''' Runs three lookups in order: the KABPRO project row, which is required, then the KASPST
    ''' status row, then the user's KAVOR "MENUE" row. The last two can only disable F8 and hide
    ''' F12. It ends early through L_ENDE when the project is missing or the first query fails, and
    ''' it leaves DollarStatus at 999 when the user cancels at the protected-project prompt.
    ''' </summary>
    Private Sub L_HOLE_PR()
        Dim cmddb1 As New OdbcCommand
        Dim strPRNR As String
        Dim strPRKZ1 As String
        Dim strPRKZ2 As String
        Dim strPRKZ3 As String

        Try
            With cmddb1
                .Connection = cnnPGMKAIBS
                ' ODBC binds parameters by position, so the Add calls must follow the order of the
                ' ? markers; the names given to Add are not used for binding.
                .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR
                .CommandType = CommandType.Text
            End With
            daKABPRO.SelectCommand = cmddb1

            dtKABPRO = New DataTable
            dtKABPRO.Clear()
            daKABPRO.Fill(dtKABPRO)

            ' When no project is found, the message reads the number from dtKAUSER's PROJEKT
            ' column, not from PROJEKT_NR. Exit Sub still runs the Finally block, and it keeps the
            ' code after the Try from reaching Rows(0) on an empty table.
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden !")
                PutItemID(ASKText, "T1", "Programmabbruch!")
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
                L_ENDE()
                Exit Sub
            End If

            ' Example: NUMMER "4711", KUBEZ1 "Halle" and empty KUBEZ2/KUBEZ3 give "4711 - Halle".
            ' Only KUBEZ3 is tested first, so a set KUBEZ3 with an empty KUBEZ2 gives "4711 -
            ' Halle -  - X".
            strPRNR = Trim(iBSStr(dtKABPRO.Rows(0).Item("NUMMER")))
            strPRKZ1 = Trim(iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")))
            strPRKZ2 = Trim(iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")))
            strPRKZ3 = Trim(iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")))

            If strPRKZ3 <> "" Then
                A_PROJEKT.Text = strPRNR & " - " & strPRKZ1 & " - " & strPRKZ2 & " - " & strPRKZ3
            Else
                If strPRKZ2 <> "" Then
                    A_PROJEKT.Text = strPRNR & " - " & strPRKZ1 & " - " & strPRKZ2
                Else
                    A_PROJEKT.Text = strPRNR & " - " & strPRKZ1
                End If
            End If

            ' Each OZ_*_STELLEN count is converted with iBSInt and stored in the matching shared
            ' G_OZ field (levels 5 to 1, position, index) for use elsewhere in the class.
            G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

        Catch ex As Exception
            ' A failure in the project query ends the form through L_ENDE, just like a missing
            ' project. The Finally block still disposes the command.
            Dim objError As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            L_ENDE()
            Exit Sub
        Finally
            If cmddb1 IsNot Nothing Then cmddb1.Dispose()
        End Try

        ' This code is reached only when the Try above found a row. PROJEKT_REF is overwritten
        ' only by a non-blank REFERENZ; otherwise it keeps whatever value it already had.
        If iBSStr(dtKABPRO.Rows(0).Item("REFERENZ")).Trim <> "" Then PROJEKT_REF = iBSStr(dtKABPRO.Rows(0).Item("REFERENZ")).Trim

        'Projekt-Status prüfen und ggf. Eingaben sperren (ev. Rechnungskopien??)
        If iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim <> "" Then
            ' The status check runs only when the project has a non-blank STATUS. A status code
            ' with no KASPST row, or one whose ARCHIV is not "T", leaves the keys unchanged.
            Dim cmddb2 As New OdbcCommand
            Try
                cmddb2.Parameters.Clear()
                With cmddb2
                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? AND STATUS = ?"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = ST_FIRMA
                    .Parameters.Add("STATUS", OdbcType.Char).Value = iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim
                    .CommandType = CommandType.Text
                End With
                daKASPST.SelectCommand = cmddb2

                dtKASPST = New DataTable
                daKASPST.Fill(dtKASPST)
                If dtKASPST.Rows.Count > 0 Then
                    If iBSStr(dtKASPST.Rows(0).Item("ARCHIV")).Trim = "T" Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Zuschläge und Kosten des Projektes '" & PROJEKT_NR & "' sind geschützt!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "-->siehe Projektstatus für dieses Projekt (=" & iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim & ")")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "OK")
                        PutItemID(ASKText, "B1", "Abbruch")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "W")
                        DollarStatus = 0
                        ASK()
                        ' Any DollarStatus above 1 after ASK counts as cancel. The method then
                        ' returns with 999 and skips the KAVOR menu check. Otherwise the user has
                        ' confirmed and the protection is applied by disabling F8 and hiding F12.
                        If DollarStatus > 1 Then 'Abbruch
                            DollarStatus = 999
                            Exit Sub
                        Else
                            F8.Enabled = False
                            F12.Visible = False
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Unlike the project query, a failure here is only reported. Execution continues
                ' with the menu-settings check below.
                Dim objError As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Finally
                If cmddb2 IsNot Nothing Then cmddb2.Dispose()
            End Try
        End If

        'Status F8:enabled and F12:visible aus VORDA prüfen
        Dim cmddb As New OdbcCommand
        ' The menu check reads the KAVOR row for program "MENUE" and the current user. Its DRVOR
        ' item KAL_L = "T" applies the same F8/F12 lockdown as a protected project status. A
        ' missing row changes nothing.
        cmddb.Parameters.Clear()
        Try
            With cmddb
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "MENUE"
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = BENUTZER
                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = cmddb

            ' dtKAVOR is cleared and reused instead of recreated, so it stays the same table
            ' instance that L_SETZE_VG later fills. Clear is needed because Fill adds to rows
            ' already in the table, and rows from an earlier fill would otherwise remain.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim strStatus As String = ""
            If dtKAVOR.Rows.Count > 0 Then
                strStatus = iBSStr(dtKAVOR.Rows(0).Item("DRVOR")).Trim
                If (iBSStr(GetItemID(strStatus, "KAL_L"))).Trim = "T" Then
                    F8.Enabled = False
                    F12.Visible = False
                End If
            End If

        Catch ex As Exception
            Dim objError As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If cmddb IsNot Nothing Then cmddb.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Writes every view option into the DRVOR string of the KAVOR row for this form's Name and the
    ''' current user, then saves that row through daKAVOR. The row must already exist: on an empty
    ''' table Rows(0) throws, the error is reported, nothing is saved, and the Exit Sub also skips
    ''' disposing AOGrid.
    ''' </summary>
    Private Sub L_SETZE_VG()

        'alle Eingabewerte in 'VORDA' schreiben 
        Dim cmddb As New OdbcCommand
        Dim CBV As OdbcCommandBuilder
        Dim strDRVOR As String
        Dim dr As DataRow
        Dim dt As Integer

        ' L_SPEICHERN_PRUEF runs before the settings row is even read, so it runs even when the
        ' save below fails.
        L_SPEICHERN_PRUEF()
        cmddb.Parameters.Clear()

        Try
            With cmddb
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = Name
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = BENUTZER
                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = cmddb


            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The command builder derives INSERT/UPDATE/DELETE from the SELECT just set. Passing
            ' True names the parameters after the columns. Generating UPDATE and DELETE needs
            ' key-column information from the SELECT; without it these calls throw into the Catch
            ' below.
            CBV = New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = CBV.GetInsertCommand(True)
            daKAVOR.UpdateCommand = CBV.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = CBV.GetDeleteCommand(True)


            strDRVOR = ""
            ' The existing DRVOR string is edited item by item, so keys not written below keep
            ' their stored values.
            strDRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            dr = dtKAVOR.Rows(0)

            'Wert setzen
            If Me.WindowState = FormWindowState.Maximized Then
                PutItemID(strDRVOR, "MERKER_MAX", "T")
            Else
                PutItemID(strDRVOR, "MERKER_MAX", "F")
            End If

            ' Window position and size are stored only while F12 is hidden; otherwise the
            ' previously stored geometry stays.
            If Not F12.Visible Then
                PutItemID(strDRVOR, "X_POS", Me.Location.X)
                PutItemID(strDRVOR, "Y_POS", Me.Location.Y)
                PutItemID(strDRVOR, "ME_X", Me.Width)
                PutItemID(strDRVOR, "ME_Y", Me.Height)
            End If

            ' The checks run in a fixed order (TNR, SNR, RAF, RAL), so exactly one AUFMIT value is
            ' stored even if several entries are checked. BEZ is stored when none is.
            If tsm_AUFMIT_TNR.Checked Then
                PutItemID(strDRVOR, "AUFMIT", "TNR")
            Else
                If tsm_AUFMIT_SNR.Checked Then
                    PutItemID(strDRVOR, "AUFMIT", "SNR")
                ElseIf tsm_AUFMIT_RAF.Checked Then
                    PutItemID(strDRVOR, "AUFMIT", "RAF")
                ElseIf tsm_AUFMIT_RAL.Checked Then
                    PutItemID(strDRVOR, "AUFMIT", "RAL")
                Else
                    PutItemID(strDRVOR, "AUFMIT", "BEZ")
                End If
            End If


            If tsb_UM.Checked Then
                PutItemID(strDRVOR, "tsb_UM", "T")
            Else
                PutItemID(strDRVOR, "tsb_UM", "F")
            End If


            If tsm_SCHRIST.Checked Then
                PutItemID(strDRVOR, "tsm_SCHRIST", "T")
            Else
                PutItemID(strDRVOR, "tsm_SCHRIST", "F")
            End If

            If tsm_AUFMIT_SNR_FAK.Checked Then
                PutItemID(strDRVOR, "AUFMIT_FAK", "T")
            Else
                PutItemID(strDRVOR, "AUFMIT_FAK", "F")
            End If

            ' AUFMIT_MA is written only when one of its three entries is checked; with none
            ' checked, the old stored value remains. The same holds for AUFMIT_EKT below.
            If tsm_AUFMIT_MA_BEZ.Checked Then
                PutItemID(strDRVOR, "AUFMIT_MA", "BEZ")
            ElseIf tsm_AUFMIT_MA_KOS.Checked Then
                PutItemID(strDRVOR, "AUFMIT_MA", "KOS")
            ElseIf tsm_AUFMIT_MA_FAK.Checked Then
                PutItemID(strDRVOR, "AUFMIT_MA", "FAK")
            End If


            If tsm_AUFMIT_EKT_ART.Checked Then
                PutItemID(strDRVOR, "AUFMIT_EKT", "ART")
            ElseIf tsm_AUFMIT_EKT_BEZ.Checked Then
                PutItemID(strDRVOR, "AUFMIT_EKT", "BEZ")
            ElseIf tsm_AUFMIT_EKT_KA.Checked Then
                PutItemID(strDRVOR, "AUFMIT_EKT", "KA")
            End If

            ' These values are stored as they stand, including the current project number and the
            ' current OZ.
            PutItemID(strDRVOR, "AUFMIT_STA", AufsetzenMit_STA)

            PutItemID(strDRVOR, "PRZuLetzt", PROJEKT_NR)        'PROJEKT_NR
            PutItemID(strDRVOR, "OZZuLetzt", OZAktuell)         'letzte OZ

            'Spaltenbreite merken
            PutItemID(strDRVOR, "EN220_HR", EN220_HR)           'Kostenrahmen rechts
            PutItemID(strDRVOR, "EN220_HG", EN220_HG)           'Kostenrahmen Zuschläge
            PutItemID(strDRVOR, "EN220_HB", EN220_HB)           'Kostenrahmen Bezeichnung
            ' The OZANZ row height is stored only outside tree mode. Any exception, such as having
            ' no active row, is swallowed and leaves the old value in place.
            If Not P_TREE Then
                Try
                    PutItemID(strDRVOR, "OZANZ_ZH", iBSInt(OZANZ.ActiveRow.Height))       'Zeilenhöhe OZAnzeige
                Catch
                End Try
            End If

            'PosAufteilung
            If tsm_POSUCH_PA.Checked Then
                PutItemID(strDRVOR, "tsm_POSUCH_PA", "T")
            Else
                PutItemID(strDRVOR, "tsm_POSUCH_PA", "F")
            End If

            ' VNP_PNP
            If tsm_VNP.Checked Then PutItemID(strDRVOR, "tsm_VNP", "T") Else PutItemID(strDRVOR, "tsm_VNP", "F")
            If tsm_PNP.Checked Then PutItemID(strDRVOR, "tsm_PNP", "T") Else PutItemID(strDRVOR, "tsm_PNP", "F")

            'GRID_FIX
            If tsm_GRID_FIX.Checked Then    'FIX
                ' Here "F" means fixed and "V" variable, not the True/False flags used by the
                ' neighbouring items.
                PutItemID(strDRVOR, "tsm_GRID", "F")
            Else
                PutItemID(strDRVOR, "tsm_GRID", "V") '"VAR"
            End If

            'BATCH bzw BatchSPALTEN  
            If tsm_BATCH.Checked Then
                PutItemID(strDRVOR, "tsm_BATCH", "T")
            Else
                PutItemID(strDRVOR, "tsm_BATCH", "F")
            End If

            'VAM
            If tsm_VAM.Checked Then
                PutItemID(strDRVOR, "tsm_VAM", "T")
            Else
                PutItemID(strDRVOR, "tsm_VAM", "F")
            End If
            'K-Faktor
            If tsm_KFAKTOR.Checked Then
                PutItemID(strDRVOR, "tsm_KFAKTOR", "T")
            Else
                PutItemID(strDRVOR, "tsm_KFAKTOR", "F")
            End If

            If tsm_EP_FAK.Checked Then
                PutItemID(strDRVOR, "tsm_EP_FAK", "T")
            Else
                PutItemID(strDRVOR, "tsm_EP_FAK", "F")
            End If

            If tsm_ME.Checked Then
                PutItemID(strDRVOR, "tsm_ME", "T")
            Else
                PutItemID(strDRVOR, "tsm_ME", "F")
            End If

            If tsm_BEZ.Checked Then
                PutItemID(strDRVOR, "tsm_BEZ", "T")
            Else
                PutItemID(strDRVOR, "tsm_BEZ", "F")
            End If

            If tsm_BEZ_KOS.Checked Then
                PutItemID(strDRVOR, "tsm_BEZ_KOS", "T")
            Else
                PutItemID(strDRVOR, "tsm_BEZ_KOS", "F")
            End If

            'tsm_POLI
            If tsm_POLI.Checked Then
                PutItemID(strDRVOR, "tsm_POLI", "T")
            Else
                PutItemID(strDRVOR, "tsm_POLI", "F")
            End If

            'Hintergrundfarbe Poliere/Lohnarbeiter
            Try
                ' The colour is stored as the combo's display text; an exception here is ignored
                ' so the remaining items are still written.
                PutItemID(strDRVOR, "POLI_Farbe", tscb_POLI.Text)
            Catch ex As Exception
            End Try


            'OZ2
            If tsm_OZ2.Checked Then
                PutItemID(strDRVOR, "tsm_OZ2", "T")
            Else
                PutItemID(strDRVOR, "tsm_OZ2", "F")
            End If

            'OZ2_MGW
            If tsm_OZ2_MGW.Checked Then
                PutItemID(strDRVOR, "tsm_OZ2_MGW", "T")
            Else
                PutItemID(strDRVOR, "tsm_OZ2_MGW", "F")
            End If


            'tsm_KAANZ

            If tsm_KAANZ.Checked Then
                PutItemID(strDRVOR, "tsm_KAANZ", "T")
            Else
                PutItemID(strDRVOR, "tsm_KAANZ", "F")
            End If

            If tsb_EXPAND.CheckState = CheckState.Checked Then
                PutItemID(strDRVOR, "tsb_EXPAND", "T")
            Else
                PutItemID(strDRVOR, "tsb_EXPAND", "F")
            End If


            'tsm_STATL
            If tsm_STATL.Checked Then
                PutItemID(strDRVOR, "tsm_STATL", "T")
            Else
                PutItemID(strDRVOR, "tsm_STATL", "F")
            End If

            'EPVonA
            If tsm_EPVONA.Checked Then
                PutItemID(strDRVOR, "tsm_EPVONA", "T")
            Else
                PutItemID(strDRVOR, "tsm_EPVONA", "F")
            End If

            'KE Hauptteiler 
            If tsm_KEIHT.Checked Then
                PutItemID(strDRVOR, "tsm_KEIHT", "T")
            Else
                PutItemID(strDRVOR, "tsm_KEIHT", "F")
            End If

            'UE Hauptteiler 
            If tsm_UEBHT.Checked Then
                PutItemID(strDRVOR, "tsm_UEBHT", "T")
            Else
                PutItemID(strDRVOR, "tsm_UEBHT", "F")
            End If

            'KABPOV 
            If tsm_KABPOV.Checked Then
                PutItemID(strDRVOR, "tsm_KABPOV", "T")
            Else
                PutItemID(strDRVOR, "tsm_KABPOV", "F")
            End If

            dt = 0
            dt = SPLITTER_VLI.SplitterDistance 'Trennstelle speichern 
            PutItemID(strDRVOR, "SPLITTER_VLI", dt) 'Trennstelle speichern 

            dt = SPLITTER_VRE.SplitterDistance 'Trennstelle speichern 
            ' Values within 4 of the reference snap back to it. Example: with Rsplitter_VRE = 300,
            ' a distance of 303 stores 300, while 305 stores 305. The same rule applies to HMI and
            ' TLEIN below.
            If dt >= Rsplitter_VRE - 4 And dt <= Rsplitter_VRE + 4 Then 'ggf. automatische Rundung "korrigieren
                PutItemID(strDRVOR, "SPLITTER_VRE", Rsplitter_VRE)
            Else
                PutItemID(strDRVOR, "SPLITTER_VRE", dt) 'Trennstelle 
            End If

            dt = SPLITTER_HMI.SplitterDistance 'Trennstelle speichern 
            If dt >= RSplitter_HMI - 4 And dt <= RSplitter_HMI + 4 Then
                PutItemID(strDRVOR, "SPLITTER_HMI", RSplitter_HMI)
            Else
                PutItemID(strDRVOR, "SPLITTER_HMI", dt) 'Trennstelle
            End If

            ' These four splitters are stored as measured, without the reference snapping.
            dt = SPLITTER_HL2.SplitterDistance 'Trennstelle speichern 
            PutItemID(strDRVOR, "SPLITTER_HL2", dt) 'Trennstelle speichern 
            dt = SPLITTER_HL3.SplitterDistance 'Trennstelle speichern 
            PutItemID(strDRVOR, "SPLITTER_HL3", dt) 'Trennstelle speichern 
            dt = SPLITTER_HL4.SplitterDistance 'Trennstelle speichern 
            PutItemID(strDRVOR, "SPLITTER_HL4", dt) 'Trennstelle speichern 
            dt = SPLITTER_HR2.SplitterDistance 'Trennstelle speichern 
            PutItemID(strDRVOR, "SPLITTER_HR2", dt) 'Trennstelle speichern 

            dt = SPLITTER_TLEIN.SplitterDistance 'Trennstelle Lohnleistungeninput
            If dt >= Rsplitter_TLEIN - 4 And dt <= Rsplitter_TLEIN + 4 Then
                PutItemID(strDRVOR, "SPLITTER_TLEIN", Rsplitter_TLEIN)
            Else
                PutItemID(strDRVOR, "SPLITTER_TLEIN", dt) 'Trennstelle
            End If
            '*** zugelegt für die Zusammensetzung bei Lohnleistung 
            ' ZulageInEuro
            If tsm_ZulageInEuro.Checked Then
                PutItemID(strDRVOR, "tsm_ZulageInEuro", "T")
            Else
                PutItemID(strDRVOR, "tsm_ZulageInEuro", "F")
            End If
            ' ANZ_LT
            If tsm_ANZ_LT.Checked Then
                PutItemID(strDRVOR, "tsm_ANZ_LT", "T")
            Else
                PutItemID(strDRVOR, "tsm_ANZ_LT", "F")
            End If

            'STUSU
            If tsm_STUSU.Checked Then
                PutItemID(strDRVOR, "tsm_STUSU", "T")
            Else
                PutItemID(strDRVOR, "tsm_STUSU", "F")
            End If

            'EKT_ANZ
            If EKTAnzeige Then
                PutItemID(strDRVOR, "EKT_ANZ", "T")
            Else
                PutItemID(strDRVOR, "EKT_ANZ", "F")
            End If

            'MimiMa-Stamm
            If mima_stamm Then
                PutItemID(strDRVOR, "MIMA_STAMM", "T")
            Else
                PutItemID(strDRVOR, "MIMA_STAMM", "F")
            End If
            'VERDI
            If tsm_VERDI.Checked Then
                PutItemID(strDRVOR, "VERDI", "T")
            Else
                PutItemID(strDRVOR, "VERDI", "F")
            End If

            'VERDI_KA1 
            If tsm_VERDI_KA1.Checked Then
                PutItemID(strDRVOR, "VERDI_KA1", "T")
            Else
                PutItemID(strDRVOR, "VERDI_KA1", "F")
            End If

            If tsm_MALO.Checked Then
                PutItemID(strDRVOR, "tsm_MALO", "T")
            Else
                PutItemID(strDRVOR, "tsm_MALO", "F")
            End If

            If tsm_MAZU.Checked Then
                PutItemID(strDRVOR, "tsm_MAZU", "T")
            Else
                PutItemID(strDRVOR, "tsm_MAZU", "F")
            End If

            If tsm_SYN_RAF.Checked Then
                PutItemID(strDRVOR, "tsm_SYN_RAF", "T")
            Else
                PutItemID(strDRVOR, "tsm_SYN_RAF", "F")
            End If


            If tsm_SYN_RAL.Checked Then
                PutItemID(strDRVOR, "tsm_SYN_RAL", "T")
            Else
                PutItemID(strDRVOR, "tsm_SYN_RAL", "F")
            End If

            If tsm_UEEKT.Checked Then
                PutItemID(strDRVOR, "UE_EKT", "T")
            Else
                PutItemID(strDRVOR, "UE_EKT", "F")
            End If

            ' stamm_anz and KAFI are stored as raw values, with no T/F mapping.
            PutItemID(strDRVOR, "STAMM_ANZ", stamm_anz)

            PutItemID(strDRVOR, "FILTER_KA", KAFI)

            If tsm_PR.Checked Then
                PutItemID(strDRVOR, "MIT_PR", "T")
            Else
                PutItemID(strDRVOR, "MIT_PR", "F")
            End If

            'EK215
            If tsm_EK215.Checked Then
                PutItemID(strDRVOR, "EK215", "T")
            Else
                PutItemID(strDRVOR, "EK215", "F")
            End If

            'F8
            If tsm_F8.Checked Then
                PutItemID(strDRVOR, "F8", "T")
            Else
                PutItemID(strDRVOR, "F8", "F")
            End If
            ' The row-text box is stored trimmed; an exception only skips this one item.
            Try
                PutItemID(strDRVOR, "tstb_ZEILE", iBSStr(tstb_ZEILE.Text).Trim)
            Catch ex As Exception
            End Try

            ' Up to here only the in-memory string has changed. Assigning it marks the row as
            ' modified, so Update will use the generated UPDATE command.
            dr.Item("DRVOR") = strDRVOR

            ' These two assignments write back the same values that were used to select the row.
            dr.Item("PROGRAMM") = Name
            dr.Item("BENUTZER") = BENUTZER

            ' Update sends the modified row through the generated UPDATE command. If it throws,
            ' the Catch reports the error and exits before AOGrid is disposed.
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            Dim objError As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            If cmddb IsNot Nothing Then cmddb.Dispose()
        End Try


        '*** Dispose
        If AOGrid IsNot Nothing Then
            ' This block is reached only after a successful save. It disposes AOGrid and clears
            ' the field so a later call does not dispose it twice.
            AOGrid.Dispose()
            AOGrid = Nothing
        End If
    End Sub


#End Region


End Class
