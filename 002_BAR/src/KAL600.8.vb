' Loads the saved per-user settings for this form and the current project's stored values, then
' runs L_RECHNEN on them. Three stages run in order on cnnPGMKAIBS. First, the KAVOR row for this
' form name and user is read, or created with a zero position, and its keyed settings restore the
' window position and the output and option controls. Second, the KABPRO row sets the window
' title, and the form is closed if no project is found. Third, the KABPRZ row's DATEN string fills
' the B1 to B6 fields; an exception in any stage leaves early, so later stages and L_RECHNEN are
' skipped.
Imports System.Data.Odbc
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports System.Runtime.InteropServices
Imports GL

Partial Public Class KAL600
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Vorhandene Prozeduren"

#Region "Private Sub L_HOLE_VG()"
    ''' <summary>
    ''' Reads the form fields cnnPGMKAIBS, PR_FIRMA, PROJEKT_NR, Me_Text and the colour fields
    ''' FARBE_ANZ_V and FARBE_ANZ_H, so these must be set before the call; the adapters and tables
    ''' it fills are form fields shared with the rest of the class.
    ''' </summary>
    Private Sub L_HOLE_VG()

        Dim cmdKAVOR As New OdbcCommand

        cmdKAVOR.Parameters.Clear()
        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            ' ODBC parameters are positional, so the order of the two Parameters.Add calls below
            ' must match the order of the question marks; the names given to Add are not used for
            ' binding.
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmdKAVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            cmdKAVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAVOR.CommandType = CommandType.Text

            ' The select command must be assigned before the OdbcCommandBuilder is created,
            ' because the builder derives the insert, update and delete statements from it.
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim cbKAVOR As OdbcCommandBuilder = New OdbcCommandBuilder(daKAVOR)
            ' Passing True makes the generated parameters use the column names, and the commands
            ' are kept on daKAVOR so later Update calls can write changed settings back.
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)

            ' drVOR holds all saved settings for this form and user as one string; values are
            ' written with PutItemID and read back by key with GetItemID.
            Dim drVOR As String = ""
            ' On first use for this form and user, a row whose settings hold only X_POS and Y_POS
            ' of 0 is inserted and saved at once, so the later reads find every other key empty
            ' and take their defaults.
            If dtKAVOR.Rows.Count = 0 Then
                'neuen anlegen
                Dim MyRow As DataRow
                MyRow = dtKAVOR.NewRow
                PutItemID(drVOR, "X_POS", "0")
                PutItemID(drVOR, "Y_POS", "0")
                MyRow.Item("DRVOR") = drVOR
                MyRow.Item("PROGRAMM") = Me.Name
                MyRow.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(MyRow)
                daKAVOR.Update(dtKAVOR)
            Else
                drVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' Positions above 500 are treated as unusable and reset to 0; for example a saved
            ' X_POS of 800 becomes 0, and the form then opens centred.
            x_pos = iBSInt(GetItemID(drVOR, "X_POS"))
            y_pos = iBSInt(GetItemID(drVOR, "Y_POS"))
            If x_pos > 500 Then x_pos = 0
            If y_pos > 500 Then y_pos = 0
            ' Either coordinate being 0 is enough to centre the form, so a saved position of 120,
            ' 0 is centred as well.
            If x_pos = 0 Or y_pos = 0 Then
                Me.StartPosition = FormStartPosition.CenterScreen
            Else
                ' SetDesktopBounds moves the form to the saved corner and keeps its current width
                ' and height.
                Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
            End If

            ' The position is compared with the right and bottom edge of each screen, and the loop
            ' stops at the first screen whose edges it does not pass.
            Dim MyScreens As Screen() = Screen.AllScreens
            ' InScreen stays False only when no screen passes the test in the loop below.
            Dim InScreen As Boolean = False
            Dim MyScr As String = ""
            For Each Scr As Screen In MyScreens
                MyScr = MyScr & Scr.DeviceName
                Dim w As Integer = Scr.Bounds.Width
                Dim h As Integer = Scr.Bounds.Height
                If x_pos <= Scr.Bounds.Right AndAlso y_pos <= Scr.Bounds.Bottom Then
                    InScreen = True
                    Exit For
                End If
            Next
            If InScreen = False Then
                'Fenster immer in den "sichtbaren" Screen!
                StartMerker = False
                ' The click runs while StartMerker is False, and StartMerker is set back to True
                ' once PerformClick returns.
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            DD_DRU.Text = iBSStr(GetItemID(drVOR, "DD_DRU"))

            ' AUSGABE is trimmed and selects one output check box: empty or P picks CB_PDF, V
            ' picks CB_VOR, D picks CB_DRD, W picks CB_DRW, and any other value falls through to
            ' CB_EXL.
            If iBSStr(GetItemID(drVOR, "AUSGABE")).Trim = "" Then
                CB_PDF.Checked = True
            Else
                If iBSStr(GetItemID(drVOR, "AUSGABE")).Trim = "P" Then
                    CB_PDF.Checked = True
                Else
                    If iBSStr(GetItemID(drVOR, "AUSGABE")).Trim = "V" Then
                        CB_VOR.Checked = True
                    Else
                        If iBSStr(GetItemID(drVOR, "AUSGABE")).Trim = "D" Then
                            CB_DRD.Checked = True
                        Else
                            If iBSStr(GetItemID(drVOR, "AUSGABE")).Trim = "W" Then
                                CB_DRW.Checked = True
                            Else
                                CB_EXL.Checked = True
                            End If
                        End If
                    End If
                End If
            End If

            ' UML defaults to checked: both an empty value and T check tsm_UML, and any other
            ' value clears it; unlike AUSGABE this value is not trimmed.
            If iBSStr(GetItemID(drVOR, "UML")) = "" Then
                tsm_UML.Checked = True
            Else
                If iBSStr(GetItemID(drVOR, "UML")) = "T" Then
                    tsm_UML.Checked = True
                Else
                    tsm_UML.Checked = False
                End If
            End If

            ' tsm_SCHRIST defaults to unchecked, and only the value T checks it and also runs
            ' L_SCHRIST straight away.
            If iBSStr(GetItemID(drVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(drVOR, "tsm_SCHRIST")) = "T" Then
                    tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    tsm_SCHRIST.Checked = False
                End If

            End If

            ' A missing or blank Vorlage falls back to the template value KAL600.
            If iBSStr(GetItemID(drVOR, "Vorlage")).Trim = "" Then
                DD_DV.Value = "KAL600"
            Else
                DD_DV.Value = iBSStr(GetItemID(drVOR, "Vorlage")).Trim
            End If

        Catch ex As Exception
            Dim st As New StackTrace
            Dim bReturn As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            If Not cmdKAVOR Is Nothing Then cmdKAVOR.Dispose()
        End Try

        Dim cmdKABPRO As New OdbcCommand
        Try
            cmdKABPRO.Connection = cnnPGMKAIBS
            cmdKABPRO.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            ' FIRMA is bound as an integer and NUMMER as a character value, in the same order as
            ' the placeholders.
            cmdKABPRO.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABPRO.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR
            cmdKABPRO.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmdKABPRO
            daKABPRO.Fill(dtKABPRO)

            ' When the project is missing, ASKText is built as a keyed message with the text in T0
            ' and a single OK button in B0. ASK shows it and L_ENDE closes the form. The project
            ' number in the message comes from the first row of dtKAUSER, not from PROJEKT_NR.
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden!")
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
                L_ENDE()
                Exit Sub
            End If

            Dim nri As String = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            Dim kub1 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            Dim kub2 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            Dim kub3 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim
            ' The title appends the project number and first customer line to Me_Text; with
            ' Me_Text "Kalkulation", number 4711 and KUBEZ1 "Muster" it becomes "Kalkulation [4711
            ' / Muster]".
            Me.Text = Me_Text & " [" & nri & " / " & kub1 & "]"

        Catch ex As Exception
            Dim st As New StackTrace
            Dim bReturn As New Fehlermeldung(st, ex)
            L_ENDE()
            Exit Sub
        Finally
            If Not cmdKABPRO Is Nothing Then cmdKABPRO.Dispose()
        End Try

        Dim cmdKABPRZ As New OdbcCommand
        cmdKABPRZ.Parameters.Clear()
        Try
            cmdKABPRZ.Connection = cnnPGMKAIBS
            cmdKABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmdKABPRZ.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABPRZ.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdKABPRZ.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmdKABPRZ
            ' A new DataTable is created on each call, so rows from an earlier load cannot remain
            ' in front of the row read here.
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            Dim kabprz_daten As String = ""
            ' If the project has no KABPRZ row yet, one with an empty DATEN string is added and
            ' written through daKABPRZ.Update. Every field below is then read from an empty
            ' string.
            If dtKABPRZ.Rows.Count = 0 Then
                Dim MyRow As DataRow
                MyRow = dtKABPRZ.NewRow
                MyRow.Item("DATEN") = kabprz_daten
                MyRow.Item("FIRMA") = PR_FIRMA
                MyRow.Item("PROJEKT") = PROJEKT_NR
                dtKABPRZ.Rows.Add(MyRow)
                daKABPRZ.Update(dtKABPRZ)
            Else
                kabprz_daten = dtKABPRZ.Rows(0).Item("DATEN")
            End If
            Dim jsn As String = ""

            'B1
            B1_A3_ANZ.Value = CType((iBSDec(GetItemID(kabprz_daten, "DB_B1_A3_ANZ")) / 100), Decimal).ToString("##0.00")
            B1_A3_ANZ.Appearance.ForeColor = FARBE_ANZ_V
            B1_A3_ANZ.Appearance.BackColor = FARBE_ANZ_H
            ' Amounts are kept in DATEN as hundredths and divided by 100 before display with two
            ' decimals; a stored 1250 shows as 12.50.
            B1_A3_LON.Value = CType((iBSDec(GetItemID(kabprz_daten, "DB_B1_A3_LON")) / 100), Decimal).ToString("##0.00")
            B1_A3_LON.Appearance.ForeColor = FARBE_ANZ_V
            B1_A3_LON.Appearance.BackColor = FARBE_ANZ_H

            ' Counts are kept as whole numbers and shown with the format ##0, so 7 shows as 7 and
            ' a zero count shows as 0 rather than blank.
            B1_L6_ANZ.Value = CType(iBSInt(GetItemID(kabprz_daten, "DB_B1_L6_ANZ")), Integer).ToString("##0")
            B1_L6_ANZ.Appearance.ForeColor = FARBE_ANZ_V
            B1_L6_ANZ.Appearance.BackColor = FARBE_ANZ_H
            B1_L6_LON.Value = CType((iBSDec(GetItemID(kabprz_daten, "DB_B1_L6_LON")) / 100), Decimal).ToString("##0.00")
            B1_L6_LON.Appearance.ForeColor = FARBE_ANZ_V
            B1_L6_LON.Appearance.BackColor = FARBE_ANZ_H


            B1_L5_ANZ.Value = CType(iBSInt(GetItemID(kabprz_daten, "DB_B1_L5_ANZ")), Integer).ToString("##0")
            B1_L5_ANZ.Appearance.ForeColor = FARBE_ANZ_V
            B1_L5_ANZ.Appearance.BackColor = FARBE_ANZ_H
            B1_L5_LON.Value = CType((iBSDec(GetItemID(kabprz_daten, "DB_B1_L5_LON")) / 100), Decimal).ToString("##0.00")
            B1_L5_LON.Appearance.ForeColor = FARBE_ANZ_V
            B1_L5_LON.Appearance.BackColor = FARBE_ANZ_H

            B1_L4_ANZ.Value = CType(iBSInt(GetItemID(kabprz_daten, "DB_B1_L4_ANZ")), Integer).ToString("##0")
            B1_L4_ANZ.Appearance.ForeColor = FARBE_ANZ_V
            B1_L4_ANZ.Appearance.BackColor = FARBE_ANZ_H
            B1_L4_LON.Value = CType((iBSDec(GetItemID(kabprz_daten, "DB_B1_L4_LON")) / 100), Decimal).ToString("##0.00")
            B1_L4_LON.Appearance.ForeColor = FARBE_ANZ_V
            B1_L4_LON.Appearance.BackColor = FARBE_ANZ_H

            B1_L3_ANZ.Value = CType(iBSInt(GetItemID(kabprz_daten, "DB_B1_L3_ANZ")), Integer).ToString("##0")
            B1_L3_ANZ.Appearance.ForeColor = FARBE_ANZ_V
            B1_L3_ANZ.Appearance.BackColor = FARBE_ANZ_H
            B1_L3_LON.Value = CType((iBSDec(GetItemID(kabprz_daten, "DB_B1_L3_LON")) / 100), Decimal).ToString("##0.00")
            B1_L3_LON.Appearance.ForeColor = FARBE_ANZ_V
            B1_L3_LON.Appearance.BackColor = FARBE_ANZ_H

            B1_L2_ANZ.Value = CType(iBSInt(GetItemID(kabprz_daten, "DB_B1_L2_ANZ")), Integer).ToString("##0")
            B1_L2_ANZ.Appearance.ForeColor = FARBE_ANZ_V
            B1_L2_ANZ.Appearance.BackColor = FARBE_ANZ_H
            B1_L2_LON.Value = CType((iBSDec(GetItemID(kabprz_daten, "DB_B1_L2_LON")) / 100), Decimal).ToString("##0.00")
            B1_L2_LON.Appearance.ForeColor = FARBE_ANZ_V
            B1_L2_LON.Appearance.BackColor = FARBE_ANZ_H

            B1_L1_ANZ.Value = CType(iBSInt(GetItemID(kabprz_daten, "DB_B1_L1_ANZ")), Integer).ToString("##0")
            B1_L1_ANZ.Appearance.ForeColor = FARBE_ANZ_V
            B1_L1_ANZ.Appearance.BackColor = FARBE_ANZ_H
            B1_L1_LON.Value = CType((iBSDec(GetItemID(kabprz_daten, "DB_B1_L1_LON")) / 100), Decimal).ToString("##0.00")
            B1_L1_LON.Appearance.ForeColor = FARBE_ANZ_V
            B1_L1_LON.Appearance.BackColor = FARBE_ANZ_H

            'B2
            B2_BZN.Value = CType(iBSInt(GetItemID(kabprz_daten, "DB_B2_BZN")), Integer).ToString("##0")
            ' Every display field gets the same foreground and background colour pair, FARBE_ANZ_V
            ' and FARBE_ANZ_H.
            B2_BZN.Appearance.ForeColor = FARBE_ANZ_V
            B2_BZN.Appearance.BackColor = FARBE_ANZ_H
            B2_BZ.Value = CType(iBSInt(GetItemID(kabprz_daten, "DB_B2_BZ")), Integer).ToString("##0")
            B2_BZ.Appearance.ForeColor = FARBE_ANZ_V
            B2_BZ.Appearance.BackColor = FARBE_ANZ_H
            ' B2_BZN and B2_BZ above are whole numbers, while B2_LE is an amount in hundredths.
            B2_LE.Value = CType((iBSDec(GetItemID(kabprz_daten, "DB_B2_LE")) / 100), Decimal).ToString("##0.00")
            B2_LE.Appearance.ForeColor = FARBE_ANZ_V
            B2_LE.Appearance.BackColor = FARBE_ANZ_H


            'B3
            B3_USTD.Value = CType(iBSInt(GetItemID(kabprz_daten, "DB_B3_USTD")), Integer).ToString("##0")
            ' The four hour fields in B3 are whole numbers, while the four surcharge fields that
            ' follow are stored in hundredths.
            B3_USTD.Appearance.ForeColor = FARBE_ANZ_V
            B3_USTD.Appearance.BackColor = FARBE_ANZ_H
            B3_NSTD.Value = CType(iBSInt(GetItemID(kabprz_daten, "DB_B3_NSTD")), Integer).ToString("##0")
            B3_NSTD.Appearance.ForeColor = FARBE_ANZ_V
            B3_NSTD.Appearance.BackColor = FARBE_ANZ_H
            B3_SSTD.Value = CType(iBSInt(GetItemID(kabprz_daten, "DB_B3_SSTD")), Integer).ToString("##0")
            B3_SSTD.Appearance.ForeColor = FARBE_ANZ_V
            B3_SSTD.Appearance.BackColor = FARBE_ANZ_H
            B3_FSTD.Value = CType(iBSInt(GetItemID(kabprz_daten, "DB_B3_FSTD")), Integer).ToString("##0")
            B3_FSTD.Appearance.ForeColor = FARBE_ANZ_V
            B3_FSTD.Appearance.BackColor = FARBE_ANZ_H
            B3_EZUL.Value = CType((iBSDec(GetItemID(kabprz_daten, "DB_B3_EZUL")) / 100), Decimal).ToString("##0.00")
            B3_EZUL.Appearance.ForeColor = FARBE_ANZ_V
            B3_EZUL.Appearance.BackColor = FARBE_ANZ_H
            B3_LZUL.Value = CType((iBSDec(GetItemID(kabprz_daten, "DB_B3_LZUL")) / 100), Decimal).ToString("##0.00")
            B3_LZUL.Appearance.ForeColor = FARBE_ANZ_V
            B3_LZUL.Appearance.BackColor = FARBE_ANZ_H
            B3_SZUL.Value = CType((iBSDec(GetItemID(kabprz_daten, "DB_B3_SZUL")) / 100), Decimal).ToString("##0.00")
            B3_SZUL.Appearance.ForeColor = FARBE_ANZ_V
            B3_SZUL.Appearance.BackColor = FARBE_ANZ_H
            B3_VZUL.Value = CType((iBSDec(GetItemID(kabprz_daten, "DB_B3_VZUL")) / 100), Decimal).ToString("##0.00")
            B3_VZUL.Appearance.ForeColor = FARBE_ANZ_V
            B3_VZUL.Appearance.BackColor = FARBE_ANZ_H

            'B4
            B4_SOZ.Value = CType((iBSDec(GetItemID(kabprz_daten, "DB_B4_SOZ")) / 100), Decimal).ToString("##0.00")
            ' B4_SOZ follows the same hundredths rule; a stored 2150 shows as 21.50.
            B4_SOZ.Appearance.ForeColor = FARBE_ANZ_V
            B4_SOZ.Appearance.BackColor = FARBE_ANZ_H

            'B5
            B5_AUS_AKT.Value = CType((iBSDec(GetItemID(kabprz_daten, "DB_B5_AUS_AK")) / 100), Decimal).ToString("##0.00")
            ' The DATEN keys for the five current-value fields end in _AK while the controls end
            ' in _AKT; for example B5_AUS_AKT reads DB_B5_AUS_AK.
            B5_AUS_AKT.Appearance.ForeColor = FARBE_ANZ_V
            B5_AUS_AKT.Appearance.BackColor = FARBE_ANZ_H
            B5_REG_AKT.Value = CType((iBSDec(GetItemID(kabprz_daten, "DB_B5_REG_AK")) / 100), Decimal).ToString("##0.00")
            B5_REG_AKT.Appearance.ForeColor = FARBE_ANZ_V
            B5_REG_AKT.Appearance.BackColor = FARBE_ANZ_H
            B5_RZV_AKT.Value = CType((iBSDec(GetItemID(kabprz_daten, "DB_B5_RZV_AK")) / 100), Decimal).ToString("##0.00")
            B5_RZV_AKT.Appearance.ForeColor = FARBE_ANZ_V
            B5_RZV_AKT.Appearance.BackColor = FARBE_ANZ_H
            B5_FKO_AKT.Value = CType((iBSDec(GetItemID(kabprz_daten, "DB_B5_FKO_AK")) / 100), Decimal).ToString("##0.00")
            B5_FKO_AKT.Appearance.ForeColor = FARBE_ANZ_V
            B5_FKO_AKT.Appearance.BackColor = FARBE_ANZ_H
            B5_VPF_AKT.Value = CType((iBSDec(GetItemID(kabprz_daten, "DB_B5_VPF_AK")) / 100), Decimal).ToString("##0.00")
            B5_VPF_AKT.Appearance.ForeColor = FARBE_ANZ_V
            B5_VPF_AKT.Appearance.BackColor = FARBE_ANZ_H

            ' Unlike the other amounts, B5_STD is not divided by 100 and is shown with no
            ' decimals, so a stored 37.6 would display as 38.
            B5_STD.Value = iBSDec(GetItemID(kabprz_daten, "DB_B5_STD")).ToString("##0")
            B5_STD.Appearance.ForeColor = FARBE_ANZ_V
            B5_STD.Appearance.BackColor = FARBE_ANZ_H

            B5_PRO.Value = CType((iBSDec(GetItemID(kabprz_daten, "DB_B5_PRO")) / 100), Decimal).ToString("##0.00")
            B5_PRO.Appearance.ForeColor = FARBE_ANZ_V
            B5_PRO.Appearance.BackColor = FARBE_ANZ_H

            'B6
            B6_KGW_PRO.Value = CType((iBSDec(GetItemID(kabprz_daten, "DB_B6_KGW_PRO")) / 100), Decimal).ToString("##0.00")
            ' The three B6 fields are amounts in hundredths, shown with two decimals like the B5
            ' amounts.
            B6_KGW_PRO.Appearance.ForeColor = FARBE_ANZ_V
            B6_KGW_PRO.Appearance.BackColor = FARBE_ANZ_H
            B6_NNF_PRO.Value = CType((iBSDec(GetItemID(kabprz_daten, "DB_B6_NNF_PRO")) / 100), Decimal).ToString("##0.00")
            B6_NNF_PRO.Appearance.ForeColor = FARBE_ANZ_V
            B6_NNF_PRO.Appearance.BackColor = FARBE_ANZ_H
            B6_SON_PRO.Value = CType((iBSDec(GetItemID(kabprz_daten, "DB_B6_SON_PRO")) / 100), Decimal).ToString("##0.00")
            B6_SON_PRO.Appearance.ForeColor = FARBE_ANZ_V
            B6_SON_PRO.Appearance.BackColor = FARBE_ANZ_H

        Catch ex As Exception
            Dim st As New StackTrace
            Dim bReturn As New Fehlermeldung(st, ex)

            Exit Sub
        Finally
            If Not cmdKABPRZ Is Nothing Then cmdKABPRZ.Dispose()
        End Try

        ' L_RECHNEN is reached only when all three stages succeeded, so it always works on fields
        ' just filled from the current project.
        L_RECHNEN()
    End Sub
#End Region

#End Region

End Class
