' Handles mouse clicks on the LOANZ grid by looking up a KASLON record by number and writing it,
' priced, into the first free EKANZ row, and loads the GE tree settings from KAVOR. Click and
' double-click share two flags. The scroll, expand and collapse handlers set KeineEvents so the
' next click is swallowed, and MouseClick sets KlickGeladen so the double-click after a handled
' click does not load again. The logru and lotre mode flags decide which grid cell supplies the
' number. Missing data is reported through the shared ASKText text, the ASK dialog and
' DollarStatus.
Imports System.Data.Odbc
Imports GL

Partial Friend Class KASTL030
    ' Modul behandelt Stücklisten im Einkauf
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "LOANZ Grid"

    ''' <summary>
    ''' A double-click loads like a single click, unless its first click was already loaded by
    ''' MouseClick.
    ''' </summary>
    Private Sub LOANZ_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LOANZ.MouseDoubleClick
        Dim snr As String
        ' Clearing KlickGeladen here means one handled single click suppresses only the one
        ' double-click that follows it.
        If KlickGeladen Then KlickGeladen = False : Exit Sub
        snr = ""
        Try
            ' In logru mode the TNR cell is the key; if reading it or loading throws, the active
            ' row's expansion is toggled instead of loading.
            If logru = True Then
                Try
                    snr = iBSStr(Me.LOANZ.ActiveRow.Cells("TNR").Value)
                    snr = snr.Trim
                    Call L_HOLE_LO(snr)
                Catch ex As Exception
                    If Me.LOANZ.ActiveRow.Expanded Then
                        Me.LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow, False, False)
                    Else
                        Me.LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandRow, False, False)
                    End If
                End Try
                Exit Sub
            ElseIf lotre = True Then
                snr = iBSStr(Me.LOANZ.ActiveRow.Cells("OZ").Value)
                snr = snr.Trim
                ' Only numbers longer than the summed lost1..lost5 widths are loaded, e.g. widths
                ' 2,2,2,0,0 give 6, so "010203" only toggles the row while "0102030001" (length
                ' 10) is loaded first.
                If snr.Length > lost1 + lost2 + lost3 + lost4 + lost5 Then
                    Call L_HOLE_LO(snr)
                End If
                If Me.LOANZ.ActiveRow.Expanded Then
                    Me.LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow, False, False)
                Else
                    Me.LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandRow, False, False)
                    Exit Sub
                End If
            Else
                ' Clicks less than 22 pixels from the grid's top edge load nothing.
                If e.Y < 22 Then Exit Sub
                snr = iBSStr(Me.LOANZ.ActiveRow.Cells("OZ").Value)
                snr = snr.Trim
                Call L_HOLE_LO(snr)
            End If
        Catch ex As Exception
        Finally
            ' Every path that enters the Try ends with KeineEvents cleared, including after the
            ' toggle above has run the expand or collapse handler, so the next single click is not
            ' skipped.
            KeineEvents = False
        End Try
    End Sub

    ''' <summary>
    ''' Skips exactly one click after a scroll, expand or collapse, then clears the flag.
    ''' </summary>
    Private Sub LOANZ_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LOANZ.MouseClick
        Dim snr As String
        ' KlickGeladen becomes True for every click that is not skipped, even one that later stops
        ' at the 22-pixel check, so the following double-click returns early.
        KlickGeladen = Not KeineEvents
        If KeineEvents = True Then
            KeineEvents = False
            Exit Sub
        End If
        snr = ""
        Try
            If logru = True Then
                Try
                    snr = iBSStr(Me.LOANZ.ActiveRow.Cells("TNR").Value)
                    snr = snr.Trim
                    Call L_HOLE_LO(snr)
                Catch ex As Exception
                    If Me.LOANZ.ActiveRow.Expanded Then
                        Me.LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow, False, False)
                    Else
                        Me.LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandRow, False, False)
                    End If
                End Try
                Exit Sub
            ElseIf lotre = True Then
                snr = iBSStr(Me.LOANZ.ActiveRow.Cells("OZ").Value)
                snr = snr.Trim
                If snr.Length > lost1 + lost2 + lost3 + lost4 + lost5 Then
                    Call L_HOLE_LO(snr)
                End If
                If Me.LOANZ.ActiveRow.Expanded Then
                    Me.LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.CollapseRow, False, False)
                    ' The collapse or expand handler sets KeineEvents when the row toggles;
                    ' resetting it here keeps the user's next click from being swallowed.
                    KeineEvents = False
                Else
                    Me.LOANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExpandRow, False, False)
                    KeineEvents = False
                    Exit Sub
                End If
            Else
                If e.Y < 22 Then Exit Sub
                snr = iBSStr(Me.LOANZ.ActiveRow.Cells("OZ").Value)
                snr = snr.Trim
                Call L_HOLE_LO(snr)
            End If
        Catch ex As Exception
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Any scroll marks the next MouseClick to be skipped; MouseClick clears the mark.
    ''' </summary>
    Private Sub LOANZ_AfterRowRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles LOANZ.AfterRowRegionScroll
        KeineEvents = True
    End Sub
    Private Sub LOANZ_AfterRowExpanded(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles LOANZ.AfterRowExpanded
        KeineEvents = True
    End Sub
    Private Sub LOANZ_AfterRowCollapsed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles LOANZ.AfterRowCollapsed
        KeineEvents = True
    End Sub
#End Region
#Region "Kopf"
#Region "Kopf GE"
    ''' <summary>
    ''' Looks up the number in KASLON, reads its cost type into dtKASKOA through L_LESE_KASKOA,
    ''' derives the rate and the total, and fills the first EKANZ row whose KA_ cell is empty.
    ''' </summary>
    Private Sub L_HOLE_LO(ByRef _snr As String)
        Dim lgs As Decimal
        Dim ksum As Decimal
        Dim summe As Decimal
        ' Nothing is loaded while the F7 caption reads "F7: Ende".
        If Me.F7.Text = "F7: Ende" Then
            Exit Sub
        End If
        Dim mySqlCmd As New OdbcCommand

        Try
            mySqlCmd.Connection = cnnPGMKAIBS
            mySqlCmd.CommandText = _
                "SELECT * FROM KASLON WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ? ORDER BY NUMMER ASC"
            ' The lookup is keyed by LO_FIRMA, the catalogue uk_lo and the trimmed number; only
            ' the first returned row is used below.
            mySqlCmd.Parameters.Add("FIRMA", OdbcType.Int).Value = LO_FIRMA
            mySqlCmd.Parameters.Add("KATALOG", OdbcType.Char).Value = uk_lo
            mySqlCmd.Parameters.Add("NUMMER", OdbcType.Char).Value = _snr
            mySqlCmd.CommandType = CommandType.Text
            daKASLON.SelectCommand = mySqlCmd

            dtKASLON = New DataTable()
            dtKASLON.Clear()
            daKASLON.Fill(dtKASLON)

            ' An unknown number is reported only in lotre mode; DollarStatus is 0 while ASK shows
            ' the message and -1 afterwards.
            If dtKASLON.Rows.Count = 0 Then
                If lotre = True Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Lohnnummer '" & _snr & "' existiert nicht! [Ggf. als Liste anzeigen?]")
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
                    Call ASK()
                    DollarStatus = -1
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            ' A query error is reported through Fehlermeldung and the method returns without
            ' touching EKANZ.
            Dim Fehler As New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
            If mySqlCmd IsNot Nothing Then mySqlCmd.Dispose()
        End Try

        ' L_LESE_KASKOA fills dtKASKOA, which supplies the rate below, and signals a missing cost
        ' type with a negative DollarStatus.
        L_LESE_KASKOA(iBSStr(dtKASLON.Rows(0)("KA")).Trim) 'Kostenart in globale KASKOA einlesen
        If DollarStatus < 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Kostenart '" & iBSStr(dtKASLON.Rows(0)("KA")).Trim & "' im Material '" & _snr & "' ist nicht vorhanden!")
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
            Call ASK()
            Exit Sub
        End If

        ' The rate is BFAK times ML rounded half away from zero to cents, e.g. 1.5 × 30.25 =
        ' 45.375 gives 45.38; with STD 2.5 the total is 45.38 × 2.5 = 113.45.
        lgs = Math.Round(iBSDec(dtKASKOA.Rows(0)("BFAK")) * iBSDec(dtKASKOA.Rows(0)("ML")), 2, MidpointRounding.AwayFromZero)

        summe = iBSDec(dtKASLON.Rows(0)("STD"))
        ksum = Math.Round(lgs * summe, 2, MidpointRounding.AwayFromZero)

        Try
            ' Only the first row with an empty KA_ cell is filled; if every row already has a cost
            ' type, nothing is written.
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In EKANZ.Rows
                If row.Cells("KA_").Value = "" Then
                    If row.Cells("ART").Value = "" Then
                        ' An existing ART value is kept; art_l is only the default for an empty
                        ' one.
                        row.Cells("ART").Value = art_l
                    End If

                    row.Cells("SNR").Value = _snr
                    row.Cells("KAT").Value = ""
                    row.Cells("BEZ").Value = iBSStr(dtKASLON.Rows(0)("BEZ")).Trim
                    row.Cells("ME_").Value = iBSStr(dtKASLON.Rows(0)("ME")).Trim
                    row.Cells("KA_").Value = iBSStr(dtKASLON.Rows(0)("KA")).Trim
                    ' EIN shows the KASLON hours with four decimals, BFA the rate with a euro
                    ' sign, and EP_ the rounded total.
                    row.Cells("EIN").Value = summe.ToString("###,###,##0.0000")
                    row.Cells("BFA").Value = lgs.ToString("##0.00") & " €"
                    row.Cells("KOF").Value = ""
                    row.Cells("RAL").Value = ""
                    row.Cells("FAK").Value = 1
                    row.Cells("RAL").Value = ""
                    row.Cells("LEI").Value = 1
                    row.Cells("STD").Value = 0
                    row.Cells("EP_").Value = ksum.ToString("###,###,##0.00")
                    ' Leaving edit mode makes the grid take the new cell values before the loop
                    ' exits.
                    Me.EKANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            Dim Fehler As New Fehlermeldung(New StackTrace, ex, False)
        Finally

        End Try
    End Sub
#End Region
#End Region
#Region "Kopf GE"
    ''' <summary>
    ''' Reads or creates the KAVOR settings string for PROGRAMM "STAUF" and user "ALLE", takes the
    ''' GE level counts from it, and then either hands over to L_GE_GRU or builds a one- to
    ''' three-level tree after L_GE_EIN.
    ''' </summary>
    Public Sub L_GE_TREE()
        Dim myCmd As New OdbcCommand()
        Dim oReg As String
        Dim DRVOR As String

        myCmd.Parameters.Clear()
        Try
            myCmd.Connection = cnnPGMKAIBS
            myCmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            myCmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "STAUF"
            myCmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            myCmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = myCmd

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The command builder derives insert, update and delete statements from the SELECT,
            ' which daKAVOR.Update needs to save the default row.
            Dim dab As New OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = dab.GetInsertCommand(True)
            daKAVOR.UpdateCommand = dab.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = dab.GetDeleteCommand(True)
            DRVOR = ""

            ' On first use a default settings string is built with every grouping flag "F", every
            ' level count "0" and position 0,0, then stored as a new KAVOR row.
            If dtKAVOR.Rows.Count = 0 Then
                Dim kr = dtKAVOR.NewRow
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

                kr.Item("DRVOR") = DRVOR
                kr.Item("PROGRAMM") = "STAUF"
                kr.Item("BENUTZER") = "ALLE"
                dtKAVOR.Rows.Add(kr)

                daKAVOR.Update(dtKAVOR)

            Else
                ' Only the first matching KAVOR row is read.
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")

            End If

            ' Non-numeric or missing level entries are converted through iBSInt; only the GE
            ' counts are taken into the gest fields.
            gest5 = iBSInt(GetItemID(DRVOR, "GE_ST5"))
            gest4 = iBSInt(GetItemID(DRVOR, "GE_ST4"))
            gest3 = iBSInt(GetItemID(DRVOR, "GE_ST3"))
            gest2 = iBSInt(GetItemID(DRVOR, "GE_ST2"))
            gest1 = iBSInt(GetItemID(DRVOR, "GE_ST1"))


            oReg = iBSStr(GetItemID(DRVOR, "GE_GRU"))
            ' With GE grouping set to "T", L_GE_GRU takes over and no tree is built here.
            If oReg = "T" Then
                gegru_org = True
                Call L_GE_GRU()
                Exit Sub
            End If

            ' A first level of 0 means there is no tree structure, so getre is switched off before
            ' L_GE_EIN runs.
            If gest1 = 0 Then
                getre = False
            End If
            Call L_GE_EIN()

            If getre = True Then
                ' The deepest non-zero level decides: five or four levels only show the list
                ' message, while three to one levels build the tree, e.g. GE_ST1=2, GE_ST2=3 and
                ' GE_ST3=0 call L_GE_TREE2(2, 3).
                If gest5 > 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die GE Struktur hat fünf Stufen! Es wird eine Liste erzeugt!")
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
                    Call ASK()
                    Exit Sub
                ElseIf gest4 > 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die GE Struktur hat vier Stufen! Es wird eine Liste erzeugt!")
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
                    Call ASK()
                    Exit Sub
                ElseIf gest3 > 0 Then
                    Call L_GE_TREE3(gest1, gest2, gest3)
                ElseIf gest2 > 0 Then
                    Call L_GE_TREE2(gest1, gest2)
                ElseIf gest1 > 0 Then
                    Call L_GE_TREE1(gest1)
                End If
            End If
        Catch ex As Exception
            ' Any database or conversion error is reported through Fehlermeldung, and the gest and
            ' getre fields keep whatever was set before the error.
            Dim Fehler As New Fehlermeldung(New StackTrace, ex, False)
        Finally
            If myCmd IsNot Nothing Then myCmd.Dispose()
        End Try

    End Sub
#End Region

End Class
