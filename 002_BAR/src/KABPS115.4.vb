' Lets the user carry the prices of marked grid cells over into the open project as new cost
' entries, and exports a summary sheet. L_UE_MB does this in two passes over the OZANZ grid, which
' end at the row whose OZ_ cell reads "XXXXX". The first pass only checks the marked cells and
' adds up their second-line prices, then asks for confirmation. The second pass builds cost
' entries through L_MACHE_TL, collects a summary row for each one in dtUEB, shows that table in
' DRANZ and opens it in Excel. All messages go through the shared BAR_Global.ASKText and
' BAR_SUBs.ASK, and the chosen button comes back in BAR_Global.DollarStatus.
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports system
Imports System.IO
Imports System.Data.odbc
Imports System.Data.OleDb
Imports INFRAGISTICS.Win.UltraWinEditors
Imports INFRAGISTICS.Win.UltraWinGrid

Partial Public Class KABPS115
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Checks the marked price cells, asks for confirmation, writes a cost entry for each accepted
    ''' cell, then offers to recalculate. Every early exit shows a message first. Nothing is written
    ''' to the project before the user confirms.
    ''' </summary>
    Private Sub L_UE_MB()
        Dim SUMP As Decimal
        Dim EP_ALT As Decimal
        Dim EP_NEU As Decimal
        Dim OZ_ As Int32
        Dim ANZ As Int32
        Dim TLNR As Int32

        Dim Werte() As String
        Dim Teile() As String
        Dim BEZ As String
        Dim OZ As String
        Dim NR As String

        Dim hast() As String
        Dim ACT_MB As String
        Dim ACT_POS As String
        Dim ACT_TXT As String

        ' Every dialog follows the same order: clear ASKText, fill T0–T5 with text lines and B0–B5
        ' with button captions (empty entries for unused ones), set BI, reset DollarStatus to 0,
        ' then call ASK.
        BAR_Global.ASKText = ""
        Try
            ' Stops when the project's first KASPST row is flagged "T" in ARCHIV. If that row or
            ' column cannot be read, the empty Catch lets the transfer go ahead unchecked.
            If GL.iBSStr(BAR_Global.dtKASPST.Rows(0).Item("ARCHIV")).Trim = "T" Then
                BAR_Global.ASKText = ""
                GL.PutItemID(BAR_Global.ASKText, "T0", "Keine Übernahme der Preise möglich. Die Zuschläge und Kosten dieses Projektes sind geschützt [-->Projektstatus]!")
                GL.PutItemID(BAR_Global.ASKText, "T1", "")
                GL.PutItemID(BAR_Global.ASKText, "T2", "")
                GL.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.PutItemID(BAR_Global.ASKText, "T4", "")
                GL.PutItemID(BAR_Global.ASKText, "T5", "")

                GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.PutItemID(BAR_Global.ASKText, "B1", "")
                GL.PutItemID(BAR_Global.ASKText, "B2", "")
                GL.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.PutItemID(BAR_Global.ASKText, "B5", "")

                GL.PutItemID(BAR_Global.ASKText, "BI", "W")                      ' --> Text Color

                BAR_Global.DollarStatus = 0
                BAR_SUBs.ASK()
                Exit Sub
            End If
        Catch ex As Exception
        End Try

        ' The result table is emptied and its columns are defined again on each run, so DRANZ only
        ' ever shows entries from the latest transfer.
        dtUEB.Clear()

        dtUEB.Columns.Clear()
        dtUEB.Columns.Add("DOZ", GetType(System.String))
        dtUEB.Columns.Add("LVM", GetType(System.String))
        dtUEB.Columns.Add("TEX", GetType(System.String))
        dtUEB.Columns.Add("BIE", GetType(System.String))
        dtUEB.Columns.Add("KA_", GetType(System.String))
        dtUEB.Columns.Add("EPA", GetType(System.String))
        dtUEB.Columns.Add("FAK", GetType(System.String))
        dtUEB.Columns.Add("EPN", GetType(System.String))
        dtUEB.Columns.Add("GP_", GetType(System.String))
        dtUEB.Columns.Add("KOM", GetType(System.String))

        SUMP = 0.0
        EP_ALT = 0.0
        EP_NEU = 0.0
        OZ_ = 0
        ANZ = 0
        TLNR = 0

        BEZ = ""
        OZ = ""
        NR = ""

        ' Only the first space-separated word of KA_UEB.Text is used, as the cost-type value for
        ' L_MACHE_TL. An empty box still yields one empty element, so hast(0) always exists.
        hast = KA_UEB.Text.Split(" ")
        ACT_MB = ""
        ACT_POS = ""
        ACT_TXT = ""

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("Summe ermitteln aktiv...")
        ' First pass: counts and sums only, nothing is written.
        For Each row As UltraGridRow In OZANZ.Rows
            ' OZ_ is raised before the sentinel test, so the "XXXXX" row itself is included in the
            ' count. With three data rows before it, the dialog reads "von 4".
            OZ_ = OZ_ + 1
            If row.Cells("OZ_").Value = "XXXXX" Then Exit For

            For Each cell As UltraGridCell In row.Cells
                If cell.Selected = True Then
                    ' Cells are visited in column order. A marked DOZ, TEX, LVM, EP_ or MIT cell
                    ' met before any price cell in that row aborts the whole method. Any other key
                    ' is taken to be a price column.
                    Select Case cell.Column.Key
                        Case "DOZ"
                            BAR_Global.ASKText = ""
                            GL.PutItemID(BAR_Global.ASKText, "T0", "Falsch markierte Position [Ordnungszahl]")
                            GL.PutItemID(BAR_Global.ASKText, "T1", "")
                            GL.PutItemID(BAR_Global.ASKText, "T2", "")
                            GL.PutItemID(BAR_Global.ASKText, "T3", "")
                            GL.PutItemID(BAR_Global.ASKText, "T4", "")
                            GL.PutItemID(BAR_Global.ASKText, "T5", "")

                            GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
                            GL.PutItemID(BAR_Global.ASKText, "B1", "")
                            GL.PutItemID(BAR_Global.ASKText, "B2", "")
                            GL.PutItemID(BAR_Global.ASKText, "B3", "")
                            GL.PutItemID(BAR_Global.ASKText, "B4", "")
                            GL.PutItemID(BAR_Global.ASKText, "B5", "")
                            GL.PutItemID(BAR_Global.ASKText, "BI", "W")                      ' --> Text Color

                            BAR_Global.DollarStatus = 0
                            BAR_SUBs.ASK()
                            Exit Sub

                        Case "TEX"
                            BAR_Global.ASKText = ""
                            GL.PutItemID(BAR_Global.ASKText, "T0", "Falsch markierte Position [Kurztext]")
                            GL.PutItemID(BAR_Global.ASKText, "T1", "")
                            GL.PutItemID(BAR_Global.ASKText, "T2", "")
                            GL.PutItemID(BAR_Global.ASKText, "T3", "")
                            GL.PutItemID(BAR_Global.ASKText, "T4", "")
                            GL.PutItemID(BAR_Global.ASKText, "T5", "")

                            GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
                            GL.PutItemID(BAR_Global.ASKText, "B1", "")
                            GL.PutItemID(BAR_Global.ASKText, "B2", "")
                            GL.PutItemID(BAR_Global.ASKText, "B3", "")
                            GL.PutItemID(BAR_Global.ASKText, "B4", "")
                            GL.PutItemID(BAR_Global.ASKText, "B5", "")
                            GL.PutItemID(BAR_Global.ASKText, "BI", "W")                      ' --> Text Color

                            BAR_Global.DollarStatus = 0
                            BAR_SUBs.ASK()
                            Exit Sub

                        Case "LVM"
                            BAR_Global.ASKText = ""
                            GL.PutItemID(BAR_Global.ASKText, "T0", "Falsch markierte Position [Menge]")
                            GL.PutItemID(BAR_Global.ASKText, "T1", "")
                            GL.PutItemID(BAR_Global.ASKText, "T2", "")
                            GL.PutItemID(BAR_Global.ASKText, "T3", "")
                            GL.PutItemID(BAR_Global.ASKText, "T4", "")
                            GL.PutItemID(BAR_Global.ASKText, "T5", "")

                            GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
                            GL.PutItemID(BAR_Global.ASKText, "B1", "")
                            GL.PutItemID(BAR_Global.ASKText, "B2", "")
                            GL.PutItemID(BAR_Global.ASKText, "B3", "")
                            GL.PutItemID(BAR_Global.ASKText, "B4", "")
                            GL.PutItemID(BAR_Global.ASKText, "B5", "")
                            GL.PutItemID(BAR_Global.ASKText, "BI", "W")                      ' --> Text Color

                            BAR_Global.DollarStatus = 0
                            BAR_SUBs.ASK()
                            Exit Sub
                        Case "EP_"
                            BAR_Global.ASKText = ""
                            GL.PutItemID(BAR_Global.ASKText, "T0", "Falsch markierte Position [LV EP]")
                            GL.PutItemID(BAR_Global.ASKText, "T1", "")
                            GL.PutItemID(BAR_Global.ASKText, "T2", "")
                            GL.PutItemID(BAR_Global.ASKText, "T3", "")
                            GL.PutItemID(BAR_Global.ASKText, "T4", "")
                            GL.PutItemID(BAR_Global.ASKText, "T5", "")

                            GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
                            GL.PutItemID(BAR_Global.ASKText, "B1", "")
                            GL.PutItemID(BAR_Global.ASKText, "B2", "")
                            GL.PutItemID(BAR_Global.ASKText, "B3", "")
                            GL.PutItemID(BAR_Global.ASKText, "B4", "")
                            GL.PutItemID(BAR_Global.ASKText, "B5", "")
                            GL.PutItemID(BAR_Global.ASKText, "BI", "W")                      ' --> Text Color

                            BAR_Global.DollarStatus = 0
                            BAR_SUBs.ASK()
                            Exit Sub
                        Case "MIT"
                            BAR_Global.ASKText = ""
                            GL.PutItemID(BAR_Global.ASKText, "T0", "Falsch markierte Position [Mittelwert]")
                            GL.PutItemID(BAR_Global.ASKText, "T1", "")
                            GL.PutItemID(BAR_Global.ASKText, "T2", "")
                            GL.PutItemID(BAR_Global.ASKText, "T3", "")
                            GL.PutItemID(BAR_Global.ASKText, "T4", "")
                            GL.PutItemID(BAR_Global.ASKText, "T5", "")

                            GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
                            GL.PutItemID(BAR_Global.ASKText, "B1", "")
                            GL.PutItemID(BAR_Global.ASKText, "B2", "")
                            GL.PutItemID(BAR_Global.ASKText, "B3", "")
                            GL.PutItemID(BAR_Global.ASKText, "B4", "")
                            GL.PutItemID(BAR_Global.ASKText, "B5", "")
                            GL.PutItemID(BAR_Global.ASKText, "BI", "W")                      ' --> Text Color

                            BAR_Global.DollarStatus = 0
                            BAR_SUBs.ASK()
                            Exit Sub
                        Case Else
                            ' A price cell is expected to hold two lines. An empty cell or a
                            ' missing second line counts as a price of 0.
                            Werte = GL.iBSStr(cell.Value).Split(vbCrLf)
                            If Werte.Length < 2 Then Werte = New String() {Werte(0), ""}
                            ' Only the second line, the new price, counts toward the sum and ANZ.
                            EP_NEU = GL.iBSDec(Werte(1))

                            If EP_NEU = 0 Then

                            Else
                                ANZ = ANZ + 1
                                SUMP = SUMP + EP_NEU
                            End If
                            ' Only the first marked price cell of a row is looked at, whether or
                            ' not its price is zero.
                            Exit For
                    End Select
                End If
            Next
            ' Repaints the form and flips the row's Activated state once for each row passed.
            Me.Refresh()
            If row.Activated Then
                row.Activated = False
            Else
                row.Activated = True
            End If
        Next
        System.Windows.Forms.Cursor.Current = Cursors.Default
        iBS_SetStatusText("")
        ' ANZ counts only non-zero prices, so marked cells that all hold 0 also end here.
        If ANZ = 0 Then
            BAR_Global.ASKText = ""
            GL.PutItemID(BAR_Global.ASKText, "T0", "Keine markierten Positionen gefunden!")
            GL.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.PutItemID(BAR_Global.ASKText, "T5", "")

            GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.PutItemID(BAR_Global.ASKText, "BI", "I")                      ' --> Text Color

            BAR_Global.DollarStatus = 0
            BAR_SUBs.ASK()
            Exit Sub
        Else
            Dim TEXT_BG_ALT As String = ""

            ' The menu check decides whose name labels the entries: the bidder, or DD_GW as "value
            ' · text" below. It also picks which sentence the dialog shows.
            If tsm_BIEUEB.Checked = True Then
                TEXT_BG_ALT = "Übergabe des Bieternamens an die Kalkulation."
            Else
                TEXT_BG_ALT = "Übergabe des Gewerkenamens an die Kalkulation."
            End If
            ' Reset before the question, so the flag only stays True after the second button is
            ' chosen in this run.
            TLLoeschen = False
            BAR_Global.ASKText = ""
            GL.PutItemID(BAR_Global.ASKText, "T0", "Die Summe der '" & CStr(ANZ) & " von " & CStr(OZ_) & "' markierten Positionen beträgt:")
            GL.PutItemID(BAR_Global.ASKText, "T1", "")
            ' The sum is formatted with the current culture. For 1234.5 plus 10, a German setting
            ' shows "1.244,50 €".
            GL.PutItemID(BAR_Global.ASKText, "T2", CDec(SUMP).ToString("###,###,##0.00") & " €")
            GL.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.PutItemID(BAR_Global.ASKText, "T4", "Sollen diese markierten Positionen jetzt in das Projekt übernommen werden?")
            GL.PutItemID(BAR_Global.ASKText, "T5", TEXT_BG_ALT)

            GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.PutItemID(BAR_Global.ASKText, "B1", "OK, Vorhandene Kostenermittlung löschen")
            GL.PutItemID(BAR_Global.ASKText, "B2", "Abbruch")
            GL.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.PutItemID(BAR_Global.ASKText, "BI", "?")                      ' --> Text Color

            BAR_Global.DollarStatus = 0
            BAR_SUBs.ASK()

            ' Status 1 goes on, status 2 goes on with TLLoeschen set, and any other value cancels
            ' before anything is written.
            If BAR_Global.DollarStatus = 1 Then
            ElseIf BAR_Global.DollarStatus = 2 Then
                TLLoeschen = True
            Else
                Exit Sub
            End If

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            iBS_SetStatusText("Übernahme aktiv...")

            ' Second pass over the same rows and marks. The rows must not change between the two
            ' passes.
            For Each row As UltraGridRow In OZANZ.Rows
                If row.Cells("OZ_").Value = "XXXXX" Then Exit For

                For Each cell As UltraGridCell In row.Cells
                    If cell.Selected = True Then
                        ' Price columns are keyed by a number, which is passed to L_LESE_AD.
                        Dim cspalte As Integer = GL.iBSInt(cell.Column.Key)
                        Dim AD_MB As String = ""
                        Dim AD_POS As String = ""

                        ' When tsm_BIEUEB is checked, BEZ keeps whatever it holds after L_LESE_AD.
                        ' Otherwise it is overwritten with the DD_GW value.
                        L_LESE_AD(cspalte, BEZ, AD_MB, AD_POS)
                        If tsm_BIEUEB.Checked = True Then
                        Else
                            BEZ = DD_GW.Value & " · " & DD_GW.Text
                        End If
                        OZ = row.Cells("OZ_").Value
                        NR = row.Cells("DOZ").Value
                        Werte = GL.iBSStr(cell.Value).Split(vbCrLf)
                        If Werte.Length < 2 Then Werte = New String() {Werte(0), ""}

                        ' A first line with a "++" or "->" marker keeps only its second
                        ' space-separated token. For example, "-> 12,50" becomes "12,50" before
                        ' parsing.
                        If Werte(0).IndexOf("++") < 0 Then
                        Else
                            Teile = Werte(0).Split(" ")
                            Werte(0) = Teile(1)
                        End If

                        If Werte(0).IndexOf("->") < 0 Then
                        Else
                            Teile = Werte(0).Split(" ")
                            Werte(0) = Teile(1)
                        End If

                        ' The first line is the price that gets transferred. The second is only
                        ' shown in the summary.
                        EP_ALT = GL.iBSDec(Werte(0))
                        EP_NEU = GL.iBSDec(Werte(1))

                        NR = row.Cells("DOZ").Value
                        ACT_MB = row.Cells("LVM").Value
                        ACT_TXT = row.Cells("TEX").Value

                        ' Here the gate is the first-line price, not the second-line price used
                        ' for ANZ. A zero skips the cell, and because Exit For sits only in the
                        ' Else branch, a later marked cell in the same row can still be
                        ' transferred.
                        If EP_ALT = 0 Then

                        Else
                            TLNR = TLNR + 1
                            ' Passes the old price unchanged. H_FAK only shows up in the entry's
                            ' name.
                            L_MACHE_TL(OZ, hast(0), EP_ALT, BEZ)

                            'LIMITIEREN der Beschreibung
                            If ACT_TXT.Length > 40 Then ACT_TXT = ACT_TXT.Substring(0, 40)

                            ' Values are matched to dtUEB columns by position: EP_ALT goes to EPA,
                            ' FAK and EPN get empty strings, EP_NEU goes to GP_, and KOM is left
                            ' unset.
                            dtUEB.Rows.Add(NR, ACT_MB, ACT_TXT, BEZ, KA_UEB.Text, CDec(EP_ALT).ToString("###,###,##0.00"), "", "", CDec(EP_NEU).ToString("###,###,##0.00"))
                            Exit For
                        End If
                    End If
                Next
                Me.Refresh()
                If row.Activated Then
                    row.Activated = False
                Else
                    row.Activated = True
                End If
            Next
            System.Windows.Forms.Cursor.Current = Cursors.Default
            iBS_SetStatusText("")

            DRANZ_ART = "PRO"
            ' Clearing the source first means DRANZ is given a new source even when dtUEB is
            ' already bound, so it picks up the rebuilt columns.
            DRANZ.DataSource = Nothing
            DRANZ.DataSource = dtUEB

            ' In black-and-white mode every cell is forced to black text on white before the
            ' export.
            If tsm_SW.Checked = True Then
                For Each row As UltraGridRow In DRANZ.Rows
                    For Each cell As UltraGridCell In row.Cells
                        cell.Appearance.ForeColor = Color.Black
                        cell.Appearance.BackColor = Color.White
                    Next
                Next
            End If

            ' One file per user name in TMPDIR, so each run overwrites that user's previous
            ' export.
            Dim TMPFILE As String = BAR_Global.TMPDIR & AppVar.BENUTZER & ".xls"

            ' If the old file cannot be deleted, e.g. while it is open, only a message is shown.
            ' The export below still runs, and any error from it or from starting Excel is
            ' reported.
            Try
                If File.Exists(TMPFILE) Then File.Delete(TMPFILE)
            Catch ex As System.Exception
                BAR_Global.ASKText = ""
                GL.PutItemID(BAR_Global.ASKText, "T0", "Die Datei '" & TMPFILE & "'kann nicht geöffnet werden!")
                GL.PutItemID(BAR_Global.ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
                GL.PutItemID(BAR_Global.ASKText, "T2", "")
                GL.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.PutItemID(BAR_Global.ASKText, "T4", "")
                GL.PutItemID(BAR_Global.ASKText, "T5", "")

                GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.PutItemID(BAR_Global.ASKText, "B1", "")
                GL.PutItemID(BAR_Global.ASKText, "B2", "")
                GL.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.PutItemID(BAR_Global.ASKText, "BI", "F")                      ' --> Text Color

                BAR_Global.DollarStatus = 0
                BAR_SUBs.ASK()
            End Try

            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & TMPFILE & "]")
                Me.Refresh()

                UltraGridExcelExporter.Export(DRANZ, TMPFILE)
                ' The path is put in quotes so Excel gets it as a single argument even if it
                ' contains spaces.
                System.Diagnostics.Process.Start("excel.exe", Chr(34) & TMPFILE & Chr(34))
            Catch ex As System.Exception
                Dim objError As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            End Try

            BAR_Global.ASKText = ""
            ' TLNR counts cells with a non-zero first-line price, so it can differ from the ANZ
            ' shown in the confirmation.
            GL.PutItemID(BAR_Global.ASKText, "T0", "Es wurden '" & CStr(TLNR) & "' Teilleistungen erzeugt.")
            GL.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.PutItemID(BAR_Global.ASKText, "T2", "Soll das Projekt jetzt neu berechnet werden?")
            GL.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.PutItemID(BAR_Global.ASKText, "T5", "")

            GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.PutItemID(BAR_Global.ASKText, "B1", "Nein")
            GL.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.PutItemID(BAR_Global.ASKText, "BI", "?")                      ' --> Text Color

            BAR_Global.DollarStatus = 0
            BAR_SUBs.ASK()
            ' Only status 1 calls L_NR. Any other answer leaves the project as it is.
            If BAR_Global.DollarStatus = 1 Then L_NR()
        End If

    End Sub

    ''' <summary>
    ''' Writes one cost entry for position _oz: first a KABTL row, then a KABEKT row tied to it.
    ''' Each is saved right away through its own data adapter. L_LOE_TL runs with the same _oz
    ''' before anything is added.
    ''' </summary>
    Private Sub L_MACHE_TL(ByVal _oz As String, ByVal _ka As String, ByVal _ep As Decimal, ByVal _name As String)
        L_LOE_TL(_oz)

        ' The date is added with VB string conversion, which leaves out a midnight time. A factor
        ' other than 1 is also added with four decimals, for example "[Preisfaktor=1,0500]" for
        ' 1.05 on a German setting.
        If GL.iBSDec(H_FAK.Value) = 1 Then
            _name = _name & " [" & DateTime.Today & "]"
        Else
            _name = _name & " [" & DateTime.Today & "][Preisfaktor=" & GL.iBSDec(H_FAK.Value).ToString("##0.0000") & "]"
        End If

        Try
            Dim nRow As DataRow = dtKABTL.NewRow()

            nRow.Item("FIRMA") = BAR_Global.PR_FIRMA
            nRow.Item("PROJEKT") = BAR_Global.PROJEKT_NR

            nRow.Item("OZ") = _oz
            ' Entries made here always get number 99.
            nRow.Item("NR") = 99
            nRow.Item("BEZ") = _name
            ' _ep is stored as given, with FAK and LEI set to 1 and STD set to 0.
            nRow.Item("KOS") = _ep
            nRow.Item("STD") = 0
            nRow.Item("FAK") = 1
            nRow.Item("LEI") = 1

            dtKABTL.Rows.Add(nRow)
            daKABTL.Update(dtKABTL)
        Catch ex As System.Exception
            Dim objError As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            ' A row whose Update throws is dropped, so the next Update through daKABTL does not
            ' send it again.
            dtKABTL.RejectChanges()
            ' Leaving here means no KABEKT row is written when its KABTL row failed to save.
            Exit Sub
        Finally
        End Try

        Try
            Dim nRow As DataRow = dtKABEKT.NewRow()

            nRow.Item("FIRMA") = BAR_Global.PR_FIRMA
            nRow.Item("PROJEKT") = BAR_Global.PROJEKT_NR

            nRow.Item("OZ") = _oz
            ' TL 99 ties this row to the KABTL row with NR 99 written just above.
            nRow.Item("TL") = 99
            nRow.Item("NR") = 1
            nRow.Item("BEZ") = _name
            ' _ka is the first word of KA_UEB.Text, as passed in by L_UE_MB.
            nRow.Item("KA") = _ka
            nRow.Item("KOS") = _ep
            nRow.Item("STD") = 0
            nRow.Item("FAK") = 1
            nRow.Item("LEI") = 1
            nRow.Item("KOF") = 1

            dtKABEKT.Rows.Add(nRow)
            daKABEKT.Update(dtKABEKT)
        Catch ex As System.Exception
            Dim objError As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            ' RejectChanges undoes all of dtKABEKT's pending changes, not only the new row. The
            ' KABTL row saved above stays in place.
            dtKABEKT.RejectChanges()
        Finally
        End Try
    End Sub

End Class
