' Copies quantities between fields of the KABPOS position records for the rows marked in the OZANZ
' grid, then writes a protocol of the changes to a text file and opens it in Notepad. L_UEB_LV
' drives the whole run. It confirms with the user through the ASK dialog, reads and updates each
' position through daKABPOS, and in the billing-quantity modes asks L_KABMED for the sum of the
' matching KABMED rows. Progress is shown through L_PB_ANZ and UPB, and the position list is
' reloaded with L_OZ_LESEN and L_OZ_LIST at the end. The remaining handlers give the F2, F3, F7,
' F8 and F12 controls a shared bold hover font.
Option Explicit On
Option Infer Off

Imports VB = Microsoft.VisualBasic
Imports BAR.BAR_Subs
Imports BAR.BAR_Global
Imports BAR.GL.DBZugriff
Imports BAR.GL.GLModule
Imports BAR.GL.UFModule
Imports CYLARIA.ENTW
Imports Infragistics
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Diagnostics


Partial Class KABGL113
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' _art chooses the direction. LVVA copies LV_MENGE to VA_MENGE and VALV does the reverse,
    ''' while FALV and FAVA put the sum from L_KABMED into LV_MENGE or VA_MENGE. Every dialog here
    ''' is set up the same way: text slots T0 to T5, buttons B0 to B5 and an icon code BI are filled
    ''' into ASKText, DollarStatus is reset to 0, and ASK is called, which leaves the chosen button
    ''' in DollarStatus.
    ''' </summary>
    Private Sub L_UEB_LV(ByVal _art As String)
        ASKText = ""
        Dim iMark As Integer = 0
        ' Counting first gives the number used in the confirmation text and as the length of the
        ' progress bar.
        For Each OZANZRow As UltraGridRow In OZANZ.Rows
            If OZANZRow.Cells("MARK").Value = True Then
                iMark = iMark + 1
            End If
        Next
        ' With nothing marked the user only gets a notice, and no record is read or touched.
        If iMark = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Positionen markiert!")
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
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            BAR.BAR_Subs.ASK()
            Exit Sub
        End If

        Dim ASKMess As String = ""
        If _art = "LVVA" Then
            ASKMess = "Sollen die 'LV Mengen' in die 'VA Mengen' der '" & CStr(iMark) & "' markierten Positionen übertragen werden?"
        ElseIf _art = "VALV" Then
            ASKMess = "Sollen die 'VA Mengen' in die 'LV Mengen' der '" & CStr(iMark) & "' markierten Positionen übertragen werden?"
        ElseIf _art = "FALV" Then
            ASKMess = "Sollen die 'Abrechnungsmengen' in die 'LV Mengen' der '" & CStr(iMark) & "' markierten Positionen übertragen werden?"
        ElseIf _art = "FAVA" Then
            ASKMess = "Sollen die 'Abrechnungsmengen' in die 'VA Mengen' der '" & CStr(iMark) & "' markierten Positionen übertragen werden?"
        End If
        ASKText = ""
        PutItemID(ASKText, "T0", ASKMess)
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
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
        BAR.BAR_Subs.ASK()
        ' The Abbruch button, and any other answer above 1, ends the run before anything is read
        ' or changed.
        If DollarStatus > 1 Then Exit Sub

        ' dtPROT collects one text line per logged position, and it is written to the protocol
        ' file after the loop.
        dtPROT = New DataTable("PROT")
        dtPROT.Columns.Add("TEXT", GetType(System.String))

        iBS_SetStatusText("Übernahme der Positionen aktiv...")
        Me.Refresh()

        Dim sOZ As String = ""

        ' One command object serves every position, and its parameters are cleared at the start of
        ' each pass so the placeholders get fresh values.
        Dim befk As New Odbc.OdbcCommand

        Call L_PB_ANZ("EIN", iMark)

        ' iMark is recounted during the loop, so positions whose record cannot be read drop out of
        ' the final count.
        iMark = 0

        Dim decLV As Decimal = 0
        Dim iUEB As Integer = 0
        For Each OZANZRow As UltraGridRow In OZANZ.Rows
            If OZANZRow.Cells("MARK").Value = True Then
                UPB.PerformStep()
                iMark = iMark + 1
                OZANZRow.Activated = True
                OZANZRow.Selected = False
                Me.Refresh()

                sOZ = iBSStr(OZANZRow.Cells("OZ__").Value)

                befk.Parameters.Clear()
                Dim bGelesen As Boolean = False
                'PROJEKT & OZ
                Try
                    befk.Connection = cnnPGMKAIBS
                    ' ODBC binds the question marks by position, so the parameters must be added
                    ' in the order FIRMA, PROJEKT, OZ.
                    befk.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    befk.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    befk.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    befk.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = sOZ

                    befk.CommandType = CommandType.Text
                    daKABPOS.SelectCommand = befk
                    ' A fresh table on each pass keeps Rows(0) on the record of the current OZ.
                    dtKABPOS = New DataTable
                    daKABPOS.Fill(dtKABPOS)
                    bGelesen = True
                Catch _ex As Exception
                    Dim StErr As New System.Diagnostics.StackTrace(0, True)
                    Dim Err1 As New GL.Fehlermeldung(StErr, _ex, False, "")
                End Try

                ' A failed read or a missing record leaves that position unchanged, takes it out
                ' of the count and moves on to the next row.
                If Not bGelesen OrElse dtKABPOS.Rows.Count = 0 Then
                    iMark = iMark - 1
                    OZANZRow.Activated = False
                    Continue For
                End If

                If _art = "LVVA" Then
                    dtKABPOS.Rows(0)("VA_MENGE") = dtKABPOS.Rows(0)("LV_MENGE")
                ElseIf _art = "VALV" Then
                    dtKABPOS.Rows(0)("LV_MENGE") = dtKABPOS.Rows(0)("VA_MENGE")
                ElseIf _art = "FALV" Then
                    ' L_KABMED resets decLV to 0 before summing, so the value from the previous
                    ' position never carries over.
                    Call L_KABMED(iBSStr(dtKABPOS.Rows(0)("OZ")), decLV)
                    dtKABPOS.Rows(0)("LV_MENGE") = decLV
                ElseIf _art = "FAVA" Then
                    Call L_KABMED(iBSStr(dtKABPOS.Rows(0)("OZ")), decLV)
                    dtKABPOS.Rows(0)("VA_MENGE") = decLV
                End If

                drPROT = dtPROT.NewRow
                ' KAS113_LSHIFT fills the shared G_ fields from the raw OZ, and G_DROZ is then
                ' used as the printable position number in the protocol line.
                Call BAR.KAS113.KAS113_LSHIFT(dtKABPOS.Rows(0)("OZ"), _
                                              G_OZST5, _
                                              G_OZST4, _
                                              G_OZST3, _
                                              G_OZST2, _
                                              G_OZST1, _
                                              G_OZPOS, _
                                              G_OZIND, _
                                              G_ST5, _
                                              G_ST4, _
                                              G_ST3, _
                                              G_ST2, _
                                              G_ST1, _
                                              G_POS, _
                                              G_IND, _
                                              G_DROZ)
                If _art = "LVVA" Then
                    ' The format gives three decimals with the group separators of the current
                    ' culture. For example, 1234.5 becomes 1.234,500 under a German culture.
                    drPROT.Item("TEXT") = G_DROZ & ": " & iBSDec(dtKABPOS.Rows(0)("LV_MENGE")).ToString("###,###,##0.000") & "-->" & iBSDec(dtKABPOS.Rows(0)("VA_MENGE")).ToString("###,###,##0.000")
                    dtPROT.Rows.Add(drPROT)
                ElseIf _art = "VALV" Then
                    drPROT.Item("TEXT") = G_DROZ & ": " & iBSDec(dtKABPOS.Rows(0)("VA_MENGE")).ToString("###,###,##0.000") & "-->" & iBSDec(dtKABPOS.Rows(0)("LV_MENGE")).ToString("###,###,##0.000")
                    dtPROT.Rows.Add(drPROT)
                ElseIf _art = "FALV" Then
                    ' In the billing modes only a nonzero sum is logged and counted in iUEB, but a
                    ' zero sum is still written into the record.
                    If decLV <> 0 Then
                        iUEB = iUEB + 1
                        drPROT.Item("TEXT") = G_DROZ & ": " & decLV.ToString("###,###,##0.000") & "-->" & iBSDec(dtKABPOS.Rows(0)("LV_MENGE")).ToString("###,###,##0.000")
                        dtPROT.Rows.Add(drPROT)
                    End If
                ElseIf _art = "FAVA" Then
                    If decLV <> 0 Then
                        iUEB = iUEB + 1
                        drPROT.Item("TEXT") = G_DROZ & ": " & decLV.ToString("###,###,##0.000") & "-->" & iBSDec(dtKABPOS.Rows(0)("VA_MENGE")).ToString("###,###,##0.000")
                        dtPROT.Rows.Add(drPROT)
                    End If
                End If

                Try
                    ' Update writes the changed row back, and a failure is reported to the user as
                    ' a lock held by another user or application.
                    daKABPOS.Update(dtKABPOS)
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Position kann nicht gespeichert werden!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Die Position wird von einer anderen Anwendung/Benutzer gesperrt!")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "Andere Anwendung verlassen und noch einmal probieren")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    BAR.BAR_Subs.ASK()
                    ' 2 is the "try again" button. The retry runs once, and a failure of it is reported.
                    If DollarStatus = 2 Then
                        Try
                            Dim iUPD As Integer = daKABPOS.Update(dtKABPOS)
                        Catch ex2 As Exception
                            Dim Err2 As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(0, True), ex2, False, "")
                        End Try
                    End If
                End Try

            Else

            End If
            OZANZRow.Activated = False
        Next

        Call L_PB_ANZ("AUS", Nothing)

        ' iUEB replaces the count only when at least one nonzero billing sum was logged, and
        ' otherwise the count of read positions is shown. For example, with 5 rows marked, 1
        ' unreadable and 3 nonzero sums, FALV reports 3 and LVVA reports 4.
        If iUEB > 0 Then
            iMark = iUEB
        End If

        ASKText = ""
        PutItemID(ASKText, "T0", "Es wurden '" & CStr(iMark) & "' Positionen bearbeitet!")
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
        BAR.BAR_Subs.ASK()

        If befk IsNot Nothing Then
            befk.Dispose()
        End If

        ' The file name holds the user name, and CreateText overwrites an existing file, so each
        ' run replaces only that user's previous protocol in TMPDIR.
        Dim FName As String = TMPDIR & "\KABGL113_" & AppVar.BENUTZER & ".txt"

        Dim swOutputFile As System.IO.StreamWriter
        swOutputFile = System.IO.File.CreateText(FName)

        If _art = "LVVA" Then
            swOutputFile.Write("Protokoll über den Übertrag 'LV Mengen'-->'VA Mengen' " & _
                         "am " & CStr(DateTime.Now) & " von: " & AppVar.BENUTZERNAME & vbCrLf)
        ElseIf _art = "VALV" Then
            swOutputFile.Write("Protokoll über den Übertrag 'VA Mengen'-->'LV Mengen' " & _
                         "am " & CStr(DateTime.Now) & " von: " & AppVar.BENUTZERNAME & vbCrLf)
        ElseIf _art = "FALV" Then
            swOutputFile.Write("Protokoll über den Übertrag 'Abrechnungsmengen'-->'LV Mengen' " & _
                         "am " & CStr(DateTime.Now) & " von: " & AppVar.BENUTZERNAME & vbCrLf)
        ElseIf _art = "FAVA" Then
            swOutputFile.Write("Protokoll über den Übertrag 'Abrechnungsmengen'-->'VA Mengen' " & _
                         "am " & CStr(DateTime.Now) & " von: " & AppVar.BENUTZERNAME & vbCrLf)
        End If
        ' The project line reads KUBEZ1 from the first row of dtKABPRO, so that table must already
        ' hold the project record.
        swOutputFile.Write("Projekt: " & iBSStr(PROJEKT_NR).Trim & " - " & _
                           iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim & vbCrLf & vbCrLf)

        For Each drPROTRow As DataRow In dtPROT.Rows
            swOutputFile.Write(drPROTRow("TEXT") & vbCrLf)
        Next

        swOutputFile.Close()

        ' Notepad is started without waiting for it to close, and the position list is then
        ' reloaded so the grid shows the new quantities.
        Process.Start("notepad.exe", FName)

        Call L_OZ_LESEN()
        Call L_OZ_LIST()


    End Sub

    ''' <summary>
    ''' Sums ERG over the KABMED rows of one OZ that belong to active KABMEK sheets and have MKZ 3,
    ''' and returns the total in _lv. The result stays 0 when nothing matches or the query fails.
    ''' </summary>
    Public Sub L_KABMED(ByVal _oz As String, ByRef _lv As Decimal)


        _lv = 0


        Dim befk As New Odbc.OdbcCommand

        befk.Parameters.Clear()

        Try

            befk.Connection = cnnPGMKAIBS

            befk.CommandText = "SELECT DISTINCT KABMED.*, KABMEK.TEXT_01 FROM KABMED, KABMEK WHERE KABMEK.FIRMA = ? AND KABMEK.PROJEKT = ? AND KABMED.PROJEKT = ? AND KABMEK.BLATT = KABMED.BLATT AND KABMED.OZ = ? AND KABMEK.AKTIV_KZ = ? AND KABMED.MKZ = ? ORDER BY KABMED.BLATT ASC, KABMED.ADRESSE ASC"
            befk.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            befk.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ' PROJEKT is added twice because both tables are filtered by it. ODBC ignores
            ' parameter names and binds by position, so both entries are needed and their order
            ' must follow the placeholders.
            befk.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            befk.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            Call MacheCmdParameterBool(befk, "AKTIV_KZ", True)
            befk.Parameters.Add("MKZ", Odbc.OdbcType.Int).Value = 3

            befk.CommandType = CommandType.Text
            daKABMED.SelectCommand = befk
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
            ' Exit Sub inside the Try still runs the Finally block, so the command is disposed on
            ' every path.
            If dtKABMED.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim StErr = New System.Diagnostics.StackTrace(0, True)
            Dim Err1 As New GL.Fehlermeldung(StErr, ex, False, "")
            Exit Sub
        Finally
            If befk IsNot Nothing Then
                befk.Dispose()
            End If
        End Try

        Dim sERF As String = ""
        Dim sKZ As String = ""
        Dim bERF As Boolean = False
        ' A row counts only when ADRNAE is blank and KZ is neither H nor *. For example, ERG 2.5
        ' with KZ blank, ERG 1.0 with KZ H and ERG 4.0 with ADRNAE set add up to 2.5.
        For i As Integer = 0 To dtKABMED.Rows.Count - 1
            bERF = False
            If iBSStr(dtKABMED.Rows(i)("ADRNAE")).Trim = "" Then
                sKZ = iBSStr(dtKABMED.Rows(i)("KZ")).Trim
                If sKZ = "H" Or iBSStr(dtKABMED.Rows(i)("KZ")).Trim = "*" Then
                    bERF = False
                Else
                    bERF = True
                End If
            End If
            If bERF = True Then
                _lv = _lv + iBSDec(dtKABMED.Rows(i)("ERG"))
            End If
        Next

    End Sub
    ''' <summary>
    ''' Entering a control sets the FTAbs color, the shared bold font and keyboard focus, and
    ''' leaving restores FTAbi and FTAf0. The same pair of handlers repeats for F3, F7, F8 and F12.
    ''' </summary>
    Private Sub F2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F2.MouseEnter
        F2.ForeColor = FTAbs
        F2.Font = L_HoverFont()
        F2.Focus()
    End Sub
    Private Sub F2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F2.MouseLeave
        F2.ForeColor = FTAbi
        F2.Font = FTAf0
    End Sub
    Private Sub F3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F3.MouseEnter
        F3.ForeColor = FTAbs
        F3.Font = L_HoverFont()
        F3.Focus()
    End Sub
    Private Sub F3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F3.MouseLeave
        F3.ForeColor = FTAbi
        F3.Font = FTAf0
    End Sub
    Private Sub F7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = L_HoverFont()
        F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub
    Private Sub F8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = L_HoverFont()
        F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub
    Private Sub F12_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseEnter
        F12.ForeColor = FTAbs
        F12.Font = L_HoverFont()
        F12.Focus()
    End Sub
    Private Sub F12_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.MouseLeave
        F12.ForeColor = FTAbi
        F12.Font = FTAf0
    End Sub

    ''' <summary>
    ''' This field is cached so that all five controls share one Font instance instead of a new font
    ''' being created on every mouse enter.
    ''' </summary>
    Private fntHover As Font = Nothing
    Private Function L_HoverFont() As Font
        If fntHover Is Nothing Then
            ' The font is created on first use from FTAfx at 8 points bold and then reused.
            fntHover = New Font(FTAfx, 8, FontStyle.Bold)
        End If
        Return fntHover
    End Function

End Class
