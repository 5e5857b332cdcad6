' Builds the single-trade price comparison for the current project. For each position of the trade
' chosen in DD_GW, it reads the quantity, text and calculated price. It then adds the unit and
' total prices for each anz_tab entry and derives the lowest, highest and mean price per position.
' Where chosen, it fills missing prices from one of these values, totals the columns on a closing
' marker row, shows the table in DRANZ and exports that grid to Excel. The layout is fixed by
' position: 14 base columns, then three per anz_tab entry in order, and later loops address them
' only by index. The menu handlers keep their option groups exclusive and reload through
' L_LESE_OZ; tsm_MH_LV and tsm_MH_VA decide which quantity the export uses.
Imports VB = Microsoft.VisualBasic

Imports System.Drawing

Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.Odbc

Imports System.IO

Imports GRIDHELP
Imports GridHelper
Imports GL


Partial Public Class KABPS115
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "EXCEL EXPORT - EINZELAUSWERTUNG"
    ''' <summary>
    ''' Runs in dependent phases: load positions, add the anz_tab columns, compute per-row
    ''' statistics, set flags, fill flagged gaps, total, display and export. An error while loading
    ''' is reported, but the later phases still run on whatever dtEX holds at that point.
    ''' </summary>
    Private Sub L_EX_EIN()

        ' Set before anything else, so it holds even when the method leaves early because the
        ' trade has no positions.
        DRANZ_ART = "EIN"

        iBS_SetStatusText("Einlesen der Gewerkepositionen...")
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' The grid is unbound before dtEX is cleared and rebuilt, and it is bound again only after
        ' all columns and values exist.
        DRANZ.DataSource = Nothing

        Dim MyCommand As OdbcCommand = New OdbcCommand
        Try
            MyCommand.Connection = cnnPGMKAIBS

            ' SUB = 0 limits the read to rows with a zero SUB value. Ordering by OZ fixes the row
            ' order of the table and the export.
            MyCommand.CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND SUB = ? ORDER BY OZ"

            MyCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            MyCommand.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            MyCommand.Parameters.Add("GEWERK", OdbcType.Char).Value = DD_GW.Value
            MyCommand.Parameters.Add("SUB", OdbcType.Int).Value = 0

            MyCommand.CommandType = CommandType.Text

            daKABGOZ.SelectCommand = MyCommand

            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)

            ' With no positions, a message is shown and the method returns before dtEX is touched,
            ' so dtEX keeps its previous contents while the grid stays unbound.
            If dtKABGOZ.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Gewerkepositionen im Projekt vorhanden bzw. die Basisausschreibung fehlt!")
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
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
                Exit Sub
            End If

            L_PB_ANZ("EIN", dtKABGOZ.Rows.Count)

            dtEX.Clear()
            dtEX.Columns.Clear()

            ' The order of these 14 columns is relied on: indexes 0 to 13 are fixed, so the first
            ' anz_tab entry's columns start at index 14.
            dtEX.Columns.Add("OZ_", GetType(System.String))
            dtEX.Columns.Add("DOZ", GetType(System.String))
            dtEX.Columns.Add("TEX", GetType(System.String))

            dtEX.Columns.Add("LVM", GetType(System.String))
            dtEX.Columns.Add("DIM", GetType(System.String))

            dtEX.Columns.Add("LVN", GetType(System.String))

            dtEX.Columns.Add("EEP", GetType(System.String))
            dtEX.Columns.Add("EGP", GetType(System.String))

            dtEX.Columns.Add("NEP", GetType(System.String))
            dtEX.Columns.Add("NGP", GetType(System.String))

            dtEX.Columns.Add("HEP", GetType(System.String))
            dtEX.Columns.Add("HGP", GetType(System.String))

            dtEX.Columns.Add("MEP", GetType(System.String))
            dtEX.Columns.Add("MGP", GetType(System.String))

            ' One command object is reused for every position. Its parameters are cleared on each
            ' pass so the three placeholders get exactly three values.
            Using MyCommand1 As OdbcCommand = New OdbcCommand()

            Dim xOZ As String = ""
            Dim xDOZ As String = ""

            Dim xLVM As String = ""
            Dim xDIM As String = ""

            Dim xTEX As String = ""
            Dim xLVN As String = ""
            Dim xEP As String = ""

            Dim ii As Integer

            For ii = 0 To dtKABGOZ.Rows.Count - 1

                UPB.PerformStep()

                MyCommand1.Parameters.Clear()
                MyCommand1.Connection = cnnPGMKAIBS

                MyCommand1.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

                MyCommand1.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                MyCommand1.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                MyCommand1.Parameters.Add("OZ", OdbcType.Char).Value = dtKABGOZ.Rows(ii)("OZ")

                MyCommand1.CommandType = CommandType.Text

                daKABPOS.SelectCommand = MyCommand1

                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                xOZ = dtKABGOZ.Rows(ii)("OZ")

                ' KAS113_LSHIFT gives the display form xDOZ of the raw OZ; the other arguments are
                ' passed as they stand.
                KAS113.KAS113_LSHIFT(xOZ, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, xDOZ)

                xLVM = ""
                xDIM = ""

                xTEX = ""
                xEP = ""
                xLVN = ""

                ' A position listed for the trade but absent from KABPOS still gets a row, holding
                ' only OZ, display OZ and this text, so it still appears in the export.
                If dtKABPOS.Rows.Count = 0 Then
                    xTEX = "Die Position ist nicht (mehr) vorhanden"
                Else
                    ' If neither quantity option is checked, quantity and total stay empty while
                    ' the unit price is still filled.
                    If tsm_MH_LV.Checked = True Then
                        xLVM = iBSDec(dtKABPOS.Rows(0)("LV_MENGE")).ToString("###,###,##0.000")
                    ElseIf tsm_MH_VA.Checked = True Then
                        xLVM = iBSDec(dtKABPOS.Rows(0)("VA_MENGE")).ToString("###,###,##0.000")
                    End If

                    xDIM = iBSStr(dtKABPOS.Rows(0)("DIM")).Trim
                    xTEX = iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim
                    xEP = iBSDec(dtKABPOS.Rows(0)("EP_KAL")).ToString("###,###,##0.00")
                    If tsm_MH_LV.Checked = True Then
                        ' Example: EP_KAL 12.345 times quantity 3 gives 37.035, which is rounded
                        ' away from zero to 37.04.
                        xLVN = Math.Round(iBSDec(dtKABPOS.Rows(0)("EP_KAL")) * iBSDec(dtKABPOS.Rows(0)("LV_MENGE")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    ElseIf tsm_MH_VA.Checked = True Then
                        xLVN = Math.Round(iBSDec(dtKABPOS.Rows(0)("EP_KAL")) * iBSDec(dtKABPOS.Rows(0)("VA_MENGE")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                    End If
                End If

                ' The values go in column order. LVN receives the same quantity string as LVM, and
                ' that value is later handed to L_LESE_KABGOZ. EEP gets the unit price, EGP the
                ' total, and the six statistic columns start at zero.
                dtEX.Rows.Add(xOZ, xDOZ, xTEX, xLVM, xDIM, xLVM, xEP, xLVN, 0, 0, 0, 0, 0, 0)

            Next ii
            End Using

        Catch ex As Exception

            ' The error goes to Fehlermeldung, and execution continues after the Try, so a partly
            ' filled dtEX is still summed, displayed and exported.
            Dim st As New StackTrace()

            Dim ist As Boolean = False

            Dim ff As New Fehlermeldung(st, ex, ist, "")

        Finally
            If (MyCommand IsNot Nothing) Then MyCommand.Dispose()
        End Try

        ' The marker row with OZ_ "XXXXX" closes the position rows. Every later loop stops at it,
        ' and the totals are written into it.
        dtEX.Rows.Add("XXXXX", "", "Summen: " & DD_GW.Text, "", "", "", "", "", "", "", "", "", "", "")

        L_PB_ANZ("AUS", 0)

        Dim xLVNS As Decimal = 0
        Dim xEPEE As Decimal = 0
        Dim xLVNE As Decimal = 0

        ' Each nonzero anz_tab entry adds three columns, and a zero entry ends the list. The
        ' header is split at Length / 2 converted to Integer, which rounds halves to even: 7
        ' characters give 3.5 → 4, so 'ABCDEFG' becomes 'EP ABCD' and 'EFG GP', while 5 characters
        ' give 2.5 → 2.
        For i1 = 0 To 100
            If (anz_tab(i1) = 0) Then
                Exit For
            Else
                Dim stelle As Integer = anz_bez(i1).Length
                Dim s1 As Integer = stelle / 2
                Dim s2 As Integer = stelle - s1
                Dim b1 As String = anz_bez(i1).Substring(0, s1)
                Dim b2 As String = anz_bez(i1).Substring(s1, s2)
                Dim n1 As String = "EP " & b1
                Dim n2 As String = b2 & " GP"
                ' Spaces are appended until the name is unused, because two entries can produce
                ' the same header.
                Do While dtEX.Columns.Contains(n1)
                    n1 = n1 & " "
                Loop
                Do While dtEX.Columns.Contains(n2)
                    n2 = n2 & " "
                Loop

                ' Errors here are swallowed. The index arithmetic further down assumes all three
                ' columns were added, in this order.
                Try
                    dtEX.Columns.Add(n1, GetType(System.String))
                    dtEX.Columns.Add(n2, GetType(System.String))
                    dtEX.Columns.Add(anz_tab(i1) & "/KZ", GetType(System.String))
                Catch ex As Exception

                End Try

                ' The marker row is processed as well, but its cells for this entry are cleared or
                ' overwritten by the totals at the end.
                For Each myrow As DataRow In dtEX.Rows
                    xLVNS = iBSDec(myrow("LVN"))
                    L_LESE_KABGOZ(myrow("OZ_"), anz_tab(i1), DD_GW.Value, xEPEE, xLVNE, "", xLVNS)
                    myrow(n1) = xEPEE.ToString("###,###,##0.00")
                    myrow(n2) = xLVNE.ToString("###,###,##0.00")

                    Try
                        ' A zero unit price flags the cell with F. The fill-in step later replaces
                        ' only cells that still carry F.
                        If xEPEE = 0 Then
                            myrow(anz_tab(i1) & "/KZ") = "F"
                        End If
                    Catch ex As Exception

                    End Try
                Next
            End If
        Next i1

        Dim xLV As Decimal = 0
        Dim xEPH As Decimal = 0
        Dim xGPH As Decimal = 0

        Dim xEPM As Decimal = 0
        Dim xGPM As Decimal = 0

        Dim xEPT As Decimal = 0
        Dim xGPT As Decimal = 0

        Dim xEP_S As Decimal = 0
        Dim xGP_S As Decimal = 0
        Dim i As Integer
        Dim cntNA As Integer

        xLV = 0

        ' Each position row scans its anz_tab columns from index 14 in steps of 3, with EP at i
        ' and GP at i + 1. Each GP taken follows the EP it belongs to and is never compared
        ' itself.
        For Each myrow As DataRow In dtEX.Rows
            If myrow("OZ_") = "XXXXX" Then
                Exit For
            End If

            xEPT = 0
            xGPT = 0
            xEPH = 0
            xGPH = 0
            xEPM = 0
            xGPM = 0

            i = 14
            cntNA = 0
            ' The statistics are written into the row only once the zero terminator of anz_tab is
            ' reached.
            For i1 = 0 To 100
                If (anz_tab(i1) = 0) Then
                    myrow("NEP") = xEPT.ToString("###,###,##0.00")
                    myrow("NGP") = xGPT.ToString("###,###,##0.00")

                    myrow("HEP") = xEPH.ToString("###,###,##0.00")
                    myrow("HGP") = xGPH.ToString("###,###,##0.00")

                    ' The mean counts only nonzero prices. Example: EPs 10.00, 0.00 and 12.50 give
                    ' cntNA 2 and MEP 22.50 / 2 = 11.25, with NEP 10.00 and HEP 12.50.
                    If cntNA = 0 Then
                        xEPM = 0
                        xGPM = 0
                    Else

                        Try
                            xEPM = Decimal.Round(xEPM / cntNA, 2, MidpointRounding.AwayFromZero)
                            xGPM = Decimal.Round(xGPM / cntNA, 2, MidpointRounding.AwayFromZero)
                        Catch ex As Exception

                        End Try
                    End If

                    Try
                        myrow("MEP") = xEPM.ToString("###,###,##0.00")
                        myrow("MGP") = xGPM.ToString("###,###,##0.00")
                    Catch ex As Exception

                    End Try

                    Exit For
                Else
                    If iBSDec(myrow(i)) = 0 Then

                    Else
                        cntNA = cntNA + 1
                        xEPM = xEPM + iBSDec(myrow(i))
                        xGPM = xGPM + iBSDec(myrow(i + 1))
                    End If

                    If xEPH = 0 Then
                        xEPH = iBSDec(myrow(i))
                        xGPH = iBSDec(myrow(i + 1))
                    Else
                        If iBSDec(myrow(i)) > xEPH Then
                            xEPH = iBSDec(myrow(i))
                            xGPH = iBSDec(myrow(i + 1))
                        End If
                    End If

                    ' The lowest value starts with the first price even if it is zero. A zero
                    ' start is replaced by the next value and later zeros are skipped, so a zero
                    ' lowest remains only when every price is zero.
                    If xEPT = 0 Then
                        xEPT = iBSDec(myrow(i))
                        xGPT = iBSDec(myrow(i + 1))
                    Else
                        If iBSDec(myrow(i)) = 0 Then

                        Else
                            If iBSDec(myrow(i)) < xEPT Then
                                xEPT = iBSDec(myrow(i))
                                xGPT = iBSDec(myrow(i + 1))
                            End If
                        End If
                    End If
                End If
                i = i + 3
            Next i1
        Next

        ' Each entry's /KZ cell is marked H, M or N when its EP equals the highest, mean or lowest
        ' price. The checks run in that order, so later matches win: a price equal to all three
        ' ends up N.
        For Each myrow As DataRow In dtEX.Rows
            If myrow("OZ_") = "XXXXX" Then
                Exit For
            End If

            i = 14
            For i1 = 0 To 100
                If (anz_tab(i1) = 0) Then
                    Exit For
                End If

                If iBSDec(myrow(i)) = iBSDec(myrow("HEP")) Then
                    myrow(i + 2) = "H"
                End If

                If iBSDec(myrow(i)) = iBSDec(myrow("MEP")) Then
                    myrow(i + 2) = "M"
                End If

                If iBSDec(myrow(i)) = iBSDec(myrow("NEP")) Then
                    myrow(i + 2) = "N"
                End If

                i = i + 3
            Next i1
        Next
        ' The options are tested in the order HOCH, MITT, TIEF, so the first checked one supplies
        ' the replacement values.
        If tsm_FP_HOCH.Checked = True Or tsm_FP_MITT.Checked = True Or tsm_FP_TIEF.Checked = True Then
            For Each myrow As DataRow In dtEX.Rows
                If myrow("OZ_") = "XXXXX" Then
                    Exit For
                End If

                ' Index 16 is the first /KZ column, and i - 2 and i - 1 are that entry's EP and
                ' GP. An F survives the marking only when its zero EP matched none of H, M and N,
                ' which happens whenever another price in the row is nonzero.
                i = 16
                For i1 = 0 To 100
                    If (anz_tab(i1) = 0) Then
                        Exit For
                    End If
                    Try

                        If iBSStr(myrow(i)).Trim = "F" Then
                            If tsm_FP_HOCH.Checked = True Then
                                myrow(i - 2) = myrow("HEP")
                                myrow(i - 1) = myrow("HGP")

                            ElseIf tsm_FP_MITT.Checked = True Then
                                myrow(i - 2) = myrow("MEP")
                                myrow(i - 1) = myrow("MGP")

                            ElseIf tsm_FP_TIEF.Checked = True Then
                                myrow(i - 2) = myrow("NEP")
                                myrow(i - 1) = myrow("NGP")

                            End If
                        End If
                    Catch ex As Exception

                    End Try
                    i = i + 3
                Next i1

            Next
        End If


        ' EGP and NGP are summed over the position rows only, and the sums go into the marker row;
        ' HGP and MGP get no total.
        xGP_S = 0
        For Each myrow As DataRow In dtEX.Rows
            If myrow("OZ_") = "XXXXX" Then
                myrow("EGP") = xGP_S.ToString("###,###,##0.00")
                Exit For
            End If

            xGP_S = xGP_S + iBSDec(myrow("EGP"))

        Next

        xGP_S = 0
        For Each myrow As DataRow In dtEX.Rows
            If myrow("OZ_") = "XXXXX" Then
                myrow("NGP") = xGP_S.ToString("###,###,##0.00")
                Exit For
            End If
            xGP_S = xGP_S + iBSDec(myrow("NGP"))

        Next

        ' i0 starts at 12 and rises by 3 before use, so it lands on each entry's GP column (15,
        ' 18, ...). On the marker row, the entry's EP column is cleared and its GP column receives
        ' the sum.
        Dim i0 As Integer = 12
        For i1 = 0 To 100
            If (anz_tab(i1) = 0) Then
                Exit For
            End If
            i0 = i0 + 3

            xGP_S = 0

            For Each myrow As DataRow In dtEX.Rows
                If myrow("OZ_") = "XXXXX" Then
                    myrow(i0 - 1) = ""
                    myrow(i0) = xGP_S.ToString("###,###,##0.00")
                    Exit For
                End If
                xGP_S = xGP_S + iBSDec(myrow(i0))
            Next
        Next

        DRANZ.DataSource = Nothing

        ' The exporter below works from this grid, so the export follows the grid's binding and
        ' layout.
        DRANZ.DataSource = dtEX


        iBS_SetStatusText("Bereit...")
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow


        ' EXPORT StartEXCEL
        Dim xAS As String = TMPDIR & AppVar.BENUTZER
        Dim xAL As String = ""

        ' The file name is built from TMPDIR and the user name, so each run replaces that user's
        ' previous export.
        xAL = xAS & ".xls"

        Try
            ' If the delete fails, only a message is shown; the export is still attempted and any
            ' failure there is reported.
            If System.IO.File.Exists(xAL) = True Then
                System.IO.File.Delete(xAL)
            End If
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Datei '" & xAL & "'kann nicht geöffnet werden!")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
        End Try

        Try


            iBS_SetStatusText("Starten von Excel aktiv...[-->" & xAL & "]")
            Me.Refresh()

            UltraGridExcelExporter.Export(DRANZ, xAL)

            ' Quotes around the path keep a path containing spaces as a single argument to Excel.
            Process.Start("excel.exe", """" & xAL & """")
        Catch ex As Exception
            Dim ff As New Fehlermeldung(New StackTrace(), ex, False, "")
        End Try


    End Sub
#End Region

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    ''' <summary>
    ''' Reopening both dropdowns keeps the menu visible after the click so that further options can
    ''' be chosen.
    ''' </summary>
    Private Sub tsm_EXART_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Keeps the export menu open in the same way.
    ''' </summary>
    Private Sub tsm_QUER_Click(sender As Object, e As EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The four EP options form one exclusive group. If the clicked item is found unchecked, it is
    ''' checked again and nothing reloads, so a click cannot empty the group. If it is checked, the
    ''' other three are cleared and the data is reloaded through L_LESE_OZ.
    ''' </summary>
    Private Sub tsm_EP_EP_Click(sender As Object, e As EventArgs) Handles tsm_EP_EP.Click
        If tsm_EP_EP.Checked = False Then
            tsm_EP_EP.Checked = True
            tsm_EP.ShowDropDown()
        Else
            tsm_EP_LO.Checked = False
            tsm_EP_MA.Checked = False
            tsm_EP_KO.Checked = False
            L_LESE_OZ()
            tsm_EP.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Same group handling, with tsm_EP_LO as the selected item.
    ''' </summary>
    Private Sub tsm_EP_LO_Click(sender As Object, e As EventArgs) Handles tsm_EP_LO.Click
        If tsm_EP_LO.Checked = False Then
            tsm_EP_LO.Checked = True
            tsm_EP.ShowDropDown()
        Else
            tsm_EP_EP.Checked = False
            tsm_EP_MA.Checked = False
            tsm_EP_KO.Checked = False
            L_LESE_OZ()
            tsm_EP.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Same group handling, with tsm_EP_MA as the selected item.
    ''' </summary>
    Private Sub tsm_EP_MA_Click(sender As Object, e As EventArgs) Handles tsm_EP_MA.Click
        If tsm_EP_MA.Checked = False Then
            tsm_EP_MA.Checked = True
            tsm_EP.ShowDropDown()
        Else
            tsm_EP_EP.Checked = False
            tsm_EP_LO.Checked = False
            tsm_EP_KO.Checked = False
            L_LESE_OZ()
            tsm_EP.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Same group handling, with tsm_EP_KO as the selected item.
    ''' </summary>
    Private Sub tsm_EP_KO_Click(sender As Object, e As EventArgs) Handles tsm_EP_KO.Click
        If tsm_EP_KO.Checked = False Then
            tsm_EP_KO.Checked = True
            tsm_EP.ShowDropDown()
        Else
            tsm_EP_EP.Checked = False
            tsm_EP_LO.Checked = False
            tsm_EP_MA.Checked = False
            L_LESE_OZ()
            tsm_EP.ShowDropDown()
        End If
    End Sub

    ''' <summary>
    ''' Changes made while StartMerker is True do not run L_SCHRIST or reopen the menu.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        If StartMerker = True Then
            Exit Sub
        End If

        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Unlike the EP group, an item found unchecked is checked again and still reloads. Selecting
    ''' LV clears VA and relabels the split button, and L_EX_EIN then reads LV_MENGE instead of
    ''' VA_MENGE.
    ''' </summary>
    Private Sub tsm_MH_LV_Click(sender As Object, e As EventArgs) Handles tsm_MH_LV.Click

        If tsm_MH_LV.Checked = False Then
            tsm_MH_LV.Checked = True
            L_LESE_OZ()
        Else
            tsm_MH_LV.Checked = True
            tsm_MH_VA.Checked = False
            tssb_MH.ForeColor = Color.Blue
            tssb_MH.BackColor = HeaderFarbe
            tssb_MH.Text = "Mengenherkunft: LV"
            L_LESE_OZ()

        End If
    End Sub

    ''' <summary>
    ''' Mirrors tsm_MH_LV_Click, so L_EX_EIN reads VA_MENGE instead.
    ''' </summary>
    Private Sub tsm_MH_VA_Click(sender As Object, e As EventArgs) Handles tsm_MH_VA.Click

        If tsm_MH_VA.Checked = False Then
            tsm_MH_VA.Checked = True
            L_LESE_OZ()
        Else
            tsm_MH_VA.Checked = True
            tsm_MH_LV.Checked = False
            tssb_MH.ForeColor = Color.Blue
            tssb_MH.BackColor = HeaderFarbe
            tssb_MH.Text = "Mengenherkunft: VA"
            L_LESE_OZ()

        End If

    End Sub

    ''' <summary>
    ''' On focus, the status bar explains the option and the box is highlighted with FARBE_AKT_H.
    ''' </summary>
    Private Sub CB_BINA_Enter(sender As Object, e As EventArgs) Handles CB_BINA.Enter
        iBS_SetStatusText("Aktiviert: Bei der Übergabe in die Kalkulation wird der Bietername unterdrückt und nur die Identnummer übergeben.")
        CB_BINA.BackColor = FARBE_AKT_H
    End Sub

End Class
