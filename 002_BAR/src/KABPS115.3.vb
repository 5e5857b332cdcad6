' Takes the lowest nonzero price among the bidder columns of each OZANZ position row into the
' project as the 'ideal bidder', creating partial services through L_MACHE_TL. L_UE_IB first
' refuses when the project's archive flag is "T" and then asks for confirmation. After that it
' scans the rows and records every row in dtUEB, binds dtUEB to DRANZ, exports that grid to an
' .xls file in TMPDIR and opens Excel, and finally offers L_NR. Dialogs are built in ASKText with
' PutItemID and shown with ASK; the answer is read from DollarStatus, which is reset to 0 before
' each call.
Option Strict Off
Option Explicit On

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Imports System.Data.SqlClient
Imports System.Resources

Imports GL

Partial Public Class KABPS115
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "UEBERNAHME"

    Private Sub L_UE_IB()

        ASKText = ""

        ' Any exception while reading the archive flag, such as an empty dtKASPST, is swallowed,
        ' and the transfer then goes on as if the project were not protected.
        Try
            If iBSStr(dtKASPST.Rows(0)("ARCHIV")).Trim = "T" Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Übernahme der Preise möglich. Die Zuschläge und Kosten dieses Projektes sind geschützt [-->Projektstatus]!")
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
                Exit Sub
            End If
        Catch ex As Exception
        End Try

        ' dtUEB is cleared and its columns are rebuilt on each call, so the result grid always has
        ' these ten text columns in this order, matching the positional values in the Rows.Add
        ' calls below.
        dtUEB.Clear()
        dtUEB.Columns.Clear()
        dtUEB.Columns.Add("DOZ", GetType(String))
        dtUEB.Columns.Add("LVM", GetType(String))
        dtUEB.Columns.Add("TEX", GetType(String))
        dtUEB.Columns.Add("BIE", GetType(String))
        dtUEB.Columns.Add("KA_", GetType(String))
        dtUEB.Columns.Add("EPA", GetType(String))
        dtUEB.Columns.Add("FAK", GetType(String))
        dtUEB.Columns.Add("EPN", GetType(String))
        dtUEB.Columns.Add("GP_", GetType(String))
        dtUEB.Columns.Add("KOM", GetType(String))

        Dim pfMenge As Decimal = 0
        Dim pfRest As Decimal = 0
        Dim pfEP As Decimal = 0
        Dim pfGP As Decimal = 0
        Dim pi1 As Integer     'positions
        Dim pi8 As Integer     'positions
        Dim pi9 As Integer     'positions
        Dim pi10 As Integer     'positions
        Dim pi11 As Integer = 0     'positions
        Dim ANZ_AUF As Integer = 0
        Dim pstr_txt() As String = Nothing
        Dim pstr_txt2() As String = Nothing
        Dim KA As String = ""
        Dim Signi As String = ""
        Dim EP As String = ""
        Dim GP As String = ""
        Dim DATEI_PFAD As String
        Dim pstr As String = ""
        Dim pstr_ka_txt As String = ""
        ' Only the first space-separated token of the KA_UEB combo text is passed to L_MACHE_TL;
        ' the full text is still shown in the KA_ column.
        Dim pSTR_KA() As String = CType(KA_UEB, UltraCombo).Text.Split(CChar(" "))
        Dim TMP_NR As Integer = 0
        Dim pstrFileName As String = ""

        Dim pstr_ueb_text As String = ""
        If tsm_BIEUEB.Checked = True Then
            pstr_ueb_text = "Übergabe des Bieternamens an die Kalkulation."
        Else
            pstr_ueb_text = "Übergabe des Gewerkenamens an die Kalkulation."
        End If

        TLLoeschen = False
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der 'Ideale Bieter' in das Projekt übernommen werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", pstr_ueb_text)
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "OK, Vorhandene Kostenermittlung löschen")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B2", "Abbruch")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        ' Status 1 proceeds as is and status 2 proceeds with TLLoeschen set to True. Any other
        ' value, including the reset 0, returns before anything is changed.
        Select Case DollarStatus
            Case 1
            Case 2
                TLLoeschen = True
            Case Else
                Exit Sub
        End Select

        Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("Übernahme aktiv...")

        ' Rows are processed in grid order until a row whose OZ_ cell holds 'XXXXX'; that row and
        ' all rows after it are skipped.
        For Each ozrow As UltraGridRow In OZANZ.Rows
            If ozrow.Cells("OZ_").Value = "XXXXX" Then
                Exit For
            End If


            ' pfRest holds the lowest nonzero price found so far for this row; zero means none has
            ' been found yet.
            pfRest = 0
            For pi As Integer = 0 To 100      'si_anz ist max. 50 möglich
                ' The scan stops at the first zero entry in anz_tab, so bidder columns are read
                ' contiguously, starting at column ANZ_VOR.
                If anz_tab(pi) = 0 Then
                    Exit For
                Else
                    pi11 = pi + ANZ_VOR
                    ' Each bidder cell holds lines separated by CR LF: the first line is the price
                    ' compared here, and the second line is kept as pfGP.
                    pstr_txt = ozrow.Cells(pi11).Value.split(vbCrLf)
                    ' A first line marked with '++' or '->' carries the number as its second
                    ' space-separated word, so '-> 12.50' leaves '12.50'.
                    If pstr_txt(0).IndexOf("++") >= 0 Then
                        pstr_txt2 = pstr_txt(0).Split(CChar(" "))
                        pstr_txt(0) = pstr_txt2(1)
                    End If
                    If pstr_txt(0).IndexOf("->") >= 0 Then     'unsichere Position
                        pstr_txt2 = pstr_txt(0).Split(CChar(" "))
                        pstr_txt(0) = pstr_txt2(1)      'EP bzw GP
                    End If
                    ' The first nonzero price sets the candidate, and later prices replace it only
                    ' when they are nonzero and strictly smaller, so zeros are ignored and ties
                    ' keep the earlier bidder. Example: prices 0, 12.50, 10.00, 10.00 end with
                    ' pfRest 10.00 from the third column, and TMP_NR takes that column's anz_tab
                    ' entry.
                    If pfRest = 0 Then
                        pfRest = iBSDec(CObj(pstr_txt(0)))
                        If pfRest <> 0 Then
                            pfGP = iBSDec(CObj(pstr_txt(1)))
                            TMP_NR = anz_tab(pi)
                        End If
                    Else
                        'pstr_txt(0) ist EP bzw. GP
                        If iBSDec(CObj(pstr_txt(0))) = 0 Then
                            Continue For
                        Else
                            If iBSDec(CObj(pstr_txt(0))) < pfRest Then
                                pfRest = iBSDec(CObj(pstr_txt(0)))
                                pfGP = iBSDec(CObj(pstr_txt(1)))
                                TMP_NR = anz_tab(pi)
                            End If
                        End If
                    End If
                End If
            Next pi
            ' L_LESE_AD receives the chosen TMP_NR and KA; when the bidder-name option is off, KA
            ' is then replaced by the DD_GW value and text joined by ' · '.
            Call L_LESE_AD(TMP_NR, KA, "", "")
            If tsm_BIEUEB.Checked = True Then
            Else
                KA = CType(DD_GW, UltraCombo).Value & " · " & CType(DD_GW, UltraCombo).Text
            End If
            Signi = CStr(ozrow.Cells("OZ_").Value)
            pstr = CStr(ozrow.Cells("DOZ").Value)
            pstr_ka_txt = CStr(ozrow.Cells("LVM").Value)
            EP = CStr(ozrow.Cells("TEX").Value)
            ' Rows without a nonzero price are listed with 'Keine Übernahme' and create nothing.
            ' All other rows increment ANZ_AUF and go to L_MACHE_TL with the OZ_ value, the first
            ' KA_UEB token, the lowest price and KA.
            If pfRest = 0 Then
                ' The '###,###,##0.00' format gives two decimals with the current culture's group
                ' separators, so 1234.5 shows as 1,234.50 under an English culture.
                dtUEB.Rows.Add(pstr, pstr_ka_txt, EP, KA, CType(KA_UEB, UltraCombo).Text, pfRest.ToString("###,###,##0.00"), "", "", pfGP.ToString("###,###,##0.00"), "Keine Übernahme")
            Else
                ANZ_AUF += 1
                Call L_MACHE_TL(Signi, pSTR_KA(0), pfRest, KA)
                dtUEB.Rows.Add(pstr, pstr_ka_txt, EP, KA, CType(KA_UEB, UltraCombo).Text, pfRest.ToString("###,###,##0.00"), "", "", pfGP.ToString("###,###,##0.00"), "")
            End If
            Me.Refresh()
            If ozrow.Activated = True Then ozrow.Activated = False Else ozrow.Activated = True
        Next

        Cursor.Current = Cursors.Default
        iBS_SetStatusText("")
        OZANZ.PerformAction(CType(31, UltraGridAction), False, False)
        DRANZ_ART = "PRO"
        ' Clearing DataSource before assigning dtUEB makes DRANZ bind afresh to the rebuilt
        ' columns.
        DRANZ.DataSource = Nothing
        DRANZ.DataSource = dtUEB
        ' With the tsm_SW option checked, every result cell is set to black text on white before
        ' the export.
        If tsm_SW.Checked = True Then
            For Each dranzrow As UltraGridRow In DRANZ.Rows
                For Each dranzcell As UltraGridCell In dranzrow.Cells
                    dranzcell.Appearance.ForeColor = Color.Black
                    dranzcell.Appearance.BackColor = Color.White
                Next
            Next
        End If

        ' The export file is named after the current user in TMPDIR, and any old copy is deleted
        ' first; if deletion fails, an info message is shown and the export is still attempted.
        DATEI_PFAD = TMPDIR & AppVar.BENUTZER & ".xls"
        Try
            If (System.IO.File.Exists(DATEI_PFAD)) Then System.IO.File.Delete(DATEI_PFAD)
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Datei '" & DATEI_PFAD & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
        End Try

        ' Export or Excel start failures are reported, and the recalculation question still
        ' follows.
        Try
            Me.iBS_SetStatusText("Starten von Excel aktiv...[-->" & DATEI_PFAD & "]")
            Me.Refresh()
            UltraGridExcelExporter.Export(DRANZ, DATEI_PFAD)
            ' The path is wrapped in double quotes (Chr(34)) so Excel receives it as one argument
            ' even when it contains spaces.
            Process.Start("excel.exe", Chr(34) & DATEI_PFAD & Chr(34))

        Catch ex As Exception
            Dim f As New Fehlermeldung(New StackTrace(), ex, False, "")

        End Try
        ' ANZ_AUF counts only the rows that created partial services. Status 1 runs L_NR, and any
        ' other status ends without recalculation.
        ASKText = ""
        PutItemID(ASKText, "T0", "Es wurden '" & CStr(ANZ_AUF) & "' Teilleistungen erzeugt.")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Soll das Projekt jetzt neu berechnet werden?")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nein")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        Select Case DollarStatus
            Case 1
                Call L_NR()
            Case Else
        End Select


    End Sub

#End Region

End Class
