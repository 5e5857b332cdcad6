' Transfers one bidder's prices from the comparison grid OZANZ into a cost type of the project's
' positions, then shows every row in a report that is exported to Excel. L_UE_GB first refuses
' when the project's ARCHIV flag is T or the user's MENUE settings mark KAL_L. It then asks for
' confirmation, finds the grid column of the chosen bidder and derives a unit price per row. It
' calls L_MACHE_TL for each row that has a price and logs every row in dtUEB. All dialogs share
' ASKText and DollarStatus: items are set with PutItemID, DollarStatus is zeroed, ASK runs, and
' DollarStatus is read afterwards. TLLoeschen is set from the answer before any L_MACHE_TL call.
Option Explicit On
Imports GL.FensterPositionModule
Imports GL.KommandoModule
Imports GL.SortModule
Imports GL.GLModule
Imports GL.UFModule
Imports Infragistics.Win


Partial Public Class KABPS115
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Definitionen"

    'DB
    '

#End Region

#Region "Subs"
    ''' <summary>
    ''' The bidder key arrives as a string and is read with iBSInt; a key of 0 ends the method after
    ''' the permission checks and the report table rebuild, before any dialog or price transfer.
    ''' </summary>
    Private Sub L_UE_GB(ByVal _art As String)
        ASKText = ""
        Try
            ' Exceptions here, for example dtKASPST having no rows, are swallowed, so the transfer
            ' then continues as if the project were not protected.
            If iBSStr(BAR_Global.dtKASPST.Rows(0).Item("ARCHIV")).Trim = "T" Then
                ASKText = ""
                ' T0 to T5 set the text lines, B0 to B5 the button captions and BI the icon kind
                ' of the ASK dialog; empty items leave that line or button unused.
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
                ' DollarStatus is zeroed before each ASK so the answer read afterwards comes only
                ' from this dialog.
                DollarStatus = 0
                ASK()
                Exit Sub
            End If
        Catch ex As Exception
        End Try
            Dim daCommand As New Odbc.OdbcCommand
            Dim Bieter_name As String = ""
            Dim strArray() As String
            Dim strArray_korr() As String
            Dim strArray111() As String
            Dim dateiname As String
            Dim LVM As String
            Dim LVN As Decimal
            Dim ozk As String
            Dim ASK_Text As String
            daCommand.Parameters.Clear()
            Try
                With daCommand
                    .Connection = cnnPGMKAIBS

                    ' Reads the user's settings stored under program MENUE; only the first
                    ' returned row's DRVOR is used.
                    .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

                    .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "MENUE"
                    .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER

                    .CommandType = CommandType.Text
                End With

                daKAVOR.SelectCommand = daCommand

                ' Clearing before Fill keeps rows from an earlier call out of dtKAVOR.
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                Dim protokoll As String = ""

                If dtKAVOR.Rows.Count > 0 Then
                    protokoll = iBSStr(dtKAVOR.Rows(0).Item("DRVOR")).Trim
                    ' DRVOR holds keyed items read with GetItemID; KAL_L equal to T marks a user
                    ' with read rights only.
                    If iBSStr(GetItemID(protokoll, "KAL_L")).Trim = "T" Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Keine Übernahme der Preise möglich.")
                        PutItemID(ASKText, "T1", "Der Benutzer hat nur Leserechte!")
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
                End If

            Catch ex As Exception
                ' Query errors are reported but do not stop the method; the user is then treated
                ' as allowed to write.
                Dim st As New StackTrace()
                Dim f As New GL.Fehlermeldung(st, ex, False)
            Finally
                If Not IsNothing(daCommand) Then
                    daCommand.Dispose()
                End If
            End Try


            ' dtUEB is rebuilt on every call, columns included, because it becomes the report
            ' bound to DRANZ; every column holds already formatted text.
            dtUEB.Clear()
            dtUEB.Columns.Clear()

            dtUEB.Columns.Add("DOZ" _
                             , GetType(String))
            dtUEB.Columns.Add("LVM" _
                     , GetType(String))
            dtUEB.Columns.Add("TEX" _
                              , GetType(String))
            dtUEB.Columns.Add("BIE" _
                       , GetType(String))
            dtUEB.Columns.Add("KA_" _
                                 , GetType(String))
            dtUEB.Columns.Add("EPA" _
                      , GetType(String))
            dtUEB.Columns.Add("FAK" _
                       , GetType(String))
            dtUEB.Columns.Add("EPN" _
                       , GetType(String))
            dtUEB.Columns.Add("GP_" _
                    , GetType(String))
            dtUEB.Columns.Add("KOM" _
                                     , GetType(String))

            Dim tl As Integer = 0
            Dim tl_ok As Integer = 0

            Dim ozt As String = ""
            Dim knzt As String = ""

            Dim ep As Decimal = 0
            Dim GP As Decimal = 0
            Dim LV_EP As Decimal = 0
            Dim menge_rechnen As Decimal = 1.0

            ' Columns were just rebuilt but no rows are added, so dtUEB stays empty on this path.
            If iBSInt(_art) = 0 Then Return ' --> Alle

            'Bieterauswahl
            L_LESE_AD(iBSInt(_art), Bieter_name, "", "")

            ASK_Text = ""
            If tsm_BIEUEB.Checked = True Then
                ASK_Text = "Übergabe des Bieternamens an die Kalkulation."
            Else
                ASK_Text = "Übergabe des Gewerkenamens an die Kalkulation."
            End If
            ' Reset first so that only the second dialog answer switches deletion on.
            TLLoeschen = False

            ASKText = ""
            PutItemID(ASKText, "T0", "Sollen die Bieterpreise von: " & Bieter_name)
            PutItemID(ASKText, "T1", "in die Kostenart: '" & KA_UEB.Text & "' der angezeigten Positionen")
            PutItemID(ASKText, "T2", "des Projektes übernommen werden?")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "Preisfaktor der einzulesenden EP's = " & iBSDec(H_FAK.Value()).ToString("#0.000000"))
            PutItemID(ASKText, "T5", ASK_Text)
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "OK, Vorhandene Kostenermittlung löschen")
            PutItemID(ASKText, "B2", "Abbruch")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            ' An answer of 1 continues, 2 continues and sets TLLoeschen, and any other answer,
            ' such as Abbruch, leaves without changing anything.
            If DollarStatus = 1 Then

            ElseIf DollarStatus = 2 Then
                TLLoeschen = True
            Else
                Exit Sub
            End If


            'Bieterpreis ermitteln
            For Each Row As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                ' anz_tab maps column slots to bidder keys; the first match gives column tl,
                ' shifted by ANZ_VOR leading columns. Example: anz_tab(2) equal to the key and
                ' ANZ_VOR 5 give tl 7. Without a match tl stays 0, and the outer loop only looks
                ' at the first row.
                For i As Integer = 0 To 100
                    If anz_tab(i) = iBSInt(_art) Then
                        tl = i + ANZ_VOR '-->Adresse bestimmen
                        Exit For
                    End If
                Next
                Exit For
            Next

            ' A factor of 0 would zero every price, so it counts as 1.
            menge_rechnen = iBSDec(H_FAK.Value)
            If menge_rechnen = 0 Then
                menge_rechnen = 1.0
            End If

            ' The first space-separated token of KA_UEB's text goes to L_MACHE_TL as the cost
            ' type; the full text only appears in the report.
            strArray = KA_UEB.Text.Split(" "c)

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            iBS_SetStatusText("Speichern der TL aktiv...")

            If tsm_BIEUEB.Checked = True Then
            Else
                ' With bidder-name handover off, the trade key and name from DD_GW replace the
                ' bidder name in both L_MACHE_TL and the report.
                Bieter_name = DD_GW.Value & " · " & DD_GW.Text
            End If

            For Each Row As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                ' A row whose OZ_ is XXXXX ends the scan; rows after it are neither transferred
                ' nor reported.
                If Row.Cells("OZ_").Value = "XXXXX" Then
                    Exit For
                End If
                Me.Refresh()

                ' Flips the activation of the bidder's cell in each row, which the code marks as
                ' required.
                If Row.Cells(tl).Activated = False Then
                    Row.Cells(tl).Activated = True '! Pflicht !
                Else
                    Row.Cells(tl).Activated = False '! Pflicht !
                End If

                'Übertragungs POS.

                ozk = Row.Cells("OZ_").Value
                ozt = Row.Cells("DOZ").Value
                LVM = Row.Cells("LVM").Value
                LVN = iBSDec(Row.Cells("LVN").Value)
                knzt = Row.Cells("TEX").Value

                ' The cell holds the unit price on its first line and a total on its second line;
                ' a missing second line counts as empty.
                strArray111 = Row.Cells(tl).Value.split(vbNewLine)
                If strArray111.Length < 2 Then
                    ReDim Preserve strArray111(1)
                    strArray111(1) = ""
                End If
                ' A price marked with ++ or -> keeps only its second space-separated token, so "->
                ' 12,50" becomes "12,50".
                If strArray111(0).IndexOf("++") >= 0 Then
                    strArray_korr = strArray111(0).Split(" "c)
                    strArray111(0) = strArray_korr(1)
                End If

                If strArray111(0).IndexOf("->") >= 0 Then
                    strArray_korr = strArray111(0).Split(" "c)
                    strArray111(0) = strArray_korr(1)
                End If

                ' Guards the division below: a quantity of 0 counts as 1.
                If LVN = 0 Then
                    LVN = 1
                End If

                ep = iBSDec(strArray111(0))

                ' Without a unit price it is derived from the total and rounded to cents: total
                ' 250,00 and quantity 3 give 83,33.
                If ep = 0 Then
                    ep = Math.Round(iBSDec(strArray111(1)) / LVN, 2, MidpointRounding.AwayFromZero)
                End If

                ' GP is the unit price times the factor, rounded half away from zero: 83,33 times
                ' 1,1 is 91,663 and becomes 91,66. LV_EP scales the cell's total the same way.
                GP = Math.Round(ep * menge_rechnen, 2, MidpointRounding.AwayFromZero)
                LV_EP = Math.Round(iBSDec(strArray111(1)) * menge_rechnen, 2, MidpointRounding.AwayFromZero)

                Try
                    ' The text column of the report holds at most 40 characters.
                    If knzt.Length > 40 Then
                        knzt = knzt.Substring(0, 40)
                    End If
                Catch ex As Exception
                End Try

                ' A row with neither a unit price nor a total is logged as Keine Übernahme and
                ' creates no position.
                If ep = 0 Then
                    dtUEB.Rows.Add(ozt _
                                   , LVM _
                               , knzt _
                               , Bieter_name _
                               , KA_UEB.Text _
                               , ep.ToString("###,###,##0.00") _
                                , menge_rechnen.ToString("#0.000000") _
                           , GP.ToString("###,###,##0.00") _
                           , LV_EP.ToString("###,###,##0.00") _
                                , "Keine Übernahme")
                Else
                    ' tl_ok counts the created positions and is shown in the closing dialog.
                    tl_ok += 1
                    ' Passes GP, the price already scaled by the factor, not the raw ep.
                    L_MACHE_TL(ozk, strArray(0), GP, Bieter_name)
                    dtUEB.Rows.Add(ozt _
                                           , LVM _
                                       , knzt _
                                       , Bieter_name _
                                       , KA_UEB.Text _
                                       , ep.ToString("###,###,##0.00") _
                                        , menge_rechnen.ToString("#0.000000") _
                                   , GP.ToString("###,###,##0.00") _
                                   , LV_EP.ToString("###,###,##0.00") _
                           , "")
                End If

            Next

            Cursor.Current = System.Windows.Forms.Cursors.Default
            ' Leaves edit mode so that no toggled bidder cell stays in editing.
            OZANZ.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
            Cursor.Current = System.Windows.Forms.Cursors.Default
            iBS_SetStatusText("")

            'Ausgabe des DRANZ
            DRANZ_ART = "PRO"

            ' DataSource is cleared before rebinding to dtUEB, whose columns were recreated above.
            DRANZ.DataSource = Nothing
            DRANZ.DataSource = dtUEB

            ' One file per user in TMPDIR, replaced on each call.
            dateiname = BAR_Global.TMPDIR & AppVar.BENUTZER & ".xls"
            ' The black-on-white option overrides cell colours before the export.
            If tsm_SW.Checked = True Then
                'Colorieren der Leistungen
                For Each Row As Infragistics.Win.UltraWinGrid.UltraGridRow In DRANZ.Rows
                    For Each CELL As Infragistics.Win.UltraWinGrid.UltraGridCell In Row.Cells
                        CELL.Appearance.ForeColor = System.Drawing.Color.Black
                        CELL.Appearance.BackColor = System.Drawing.Color.White
                    Next
                Next
            End If

            Try
                ' If deletion fails, for example because the file is open, a message appears but
                ' the export is still attempted.
                If System.IO.File.Exists(dateiname) = True Then
                    System.IO.File.Delete(dateiname)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & dateiname & "'kann nicht geöffnet werden!")
                PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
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
            End Try

            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & dateiname & "]")
                Me.Refresh()

                ' Export or start errors are reported, so a missing Excel shows a message.
                UltraGridExcelExporter.Export(DRANZ, dateiname)
                Process.Start("excel.exe", """" & dateiname & """")
            Catch ex As Exception
                Dim f As New GL.Fehlermeldung(New StackTrace(), ex, False)

            End Try

            ' Reports the count; answer 1 recalculates the project through L_NR, while Nein leaves
            ' it as it is.
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden '" & CStr(tl_ok) & "' Teilleistungen erzeugt.")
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
            If DollarStatus = 1 Then

                L_NR()

            End If

        End Sub
#End Region

End Class
