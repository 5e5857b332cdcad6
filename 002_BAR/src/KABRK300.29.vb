' Looks up master data for a number and loads a material catalog for selection. L_HOLE_MA looks
' the number up in GEART (catalog "GE") or KASMAT (any other catalog). It then writes the
' description into TEXT_01 or TEXT_08, depending on AKT_FELD, or fills the active RDANZ row and
' opens its MEN cell for editing. L_EIN_MB reads every KASMAT row of the catalog in tst_KAT, adds
' display columns and binds the table to MBANZ, stepping UPB through L_PB_ANZ. Both reuse the
' form's daKASMAT and dtKASMAT, so each call replaces the table the previous one left.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc.OdbcConnection
Imports System.Data.Odbc.OdbcCommand
Imports System.Data.Odbc.OdbcDataAdapter
Imports System.Math
Imports System.Windows.Forms

Partial Public Class KABRK300
    Inherits iBSForm

#Region " Definitionen "

#End Region
#Region " Eigene Subs "
    ''' <summary>
    ''' SNR is only read here, never assigned, despite ByRef. The result is reported through
    ''' DollarStatus: -1 when no row matches, otherwise 0.
    ''' </summary>
    Private Sub L_HOLE_MA(ByRef SNR As String)

        ' DollarStatus is only ever set to -1 for an empty result, so an exception reported below
        ' also leaves it at 0.
        DollarStatus = 0

        ' Catalog "GE" (after trimming) queries GEART over cnnPGMDBIBS with SNR as an integer.
        ' Every other catalog queries KASMAT over cnnPGMKAIBS with SNR as text.
        If iBSStr(KATALOG.Value).Trim = "GE" Then
            Dim cmiaGEART As OdbcCommand = New OdbcCommand

            Try
                With cmiaGEART
                    .Connection = cnnPGMDBIBS
                    .Parameters.Clear()
                    ' User "mb" queries GEART without a schema qualifier; all other users read
                    ' GEIBS.GEART.
                    If AppVar.BENUTZER = "mb" Then
                        .CommandText = "SELECT * FROM GEART WHERE FIRMA = ? AND KAT = ? AND ART = ?"
                    Else
                        .CommandText = "SELECT * FROM GEIBS.GEART WHERE FIRMA = ? AND KAT = ? AND ART = ?"
                    End If
                    ' ODBC parameters bind by position, so they must be added in the order of the
                    ' ? placeholders: FIRMA, KAT, ART.
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                    .Parameters.Add("KAT", OdbcType.Char).Value = iBSStr(KATALOG.Value).Trim
                    .Parameters.Add("ART", OdbcType.Int).Value = iBSInt(SNR)
                    .CommandType = CommandType.Text
                End With

                daGEART.SelectCommand = cmiaGEART
                dtGEART = New DataTable
                dtGEART.Clear()
                daGEART.Fill(dtGEART)

                ' With no match the method returns before touching the grid or moving focus.
                If dtGEART.Rows.Count = 0 Then
                    DollarStatus = -1
                    Return
                End If
                ' While TEXT_01 or TEXT_08 is being edited, only that field receives TEXT1 and
                ' focus advances (TEXT_01 to TEXT_08, TEXT_08 to DD_ART). The grid is left
                ' unchanged and StartMerker is not checked.
                If AKT_FELD = "TEXT_01" Then
                    TEXT_01.Value = iBSStr(dtGEART.Rows(0)("TEXT1")).Trim
                    TEXT_08.Focus()
                    Return
                ElseIf AKT_FELD = "TEXT_08" Then
                    TEXT_08.Value = iBSStr(dtGEART.Rows(0)("TEXT1")).Trim
                    DD_ART.Focus()
                    Return
                End If

                Try
                    RDANZ.ActiveRow.Cells("BEZ").Value = iBSStr(dtGEART.Rows(0)("TEXT1")).Trim
                    RDANZ.ActiveRow.Cells("ME_").Value = iBSStr(dtGEART.Rows(0)("ME")).Trim
                    RDANZ.ActiveRow.Cells("ANR").Value = iBSStr(dtGEART.Rows(0)("ART")).Trim

                    ' PR_EXT always overwrites FAK. The format uses the current culture's group
                    ' and decimal separators, e.g. 1234.5 shows as 1.234,50 under German culture.
                    RDANZ.ActiveRow.Cells("FAK").Value = iBSDec(dtGEART.Rows(0)("PR_EXT")).ToString("###,###,##0.00")
                    ' Clearing ST1 to ST5, POS and IND keeps values of a previously chosen article
                    ' from staying in the row.
                    RDANZ.ActiveRow.Cells("ST5").Value = ""
                    RDANZ.ActiveRow.Cells("ST4").Value = ""
                    RDANZ.ActiveRow.Cells("ST3").Value = ""
                    RDANZ.ActiveRow.Cells("ST2").Value = ""
                    RDANZ.ActiveRow.Cells("ST1").Value = ""
                    RDANZ.ActiveRow.Cells("POS").Value = ""
                    RDANZ.ActiveRow.Cells("IND").Value = ""

                Catch ex As Exception
                    ' A failure while filling the row is reported and the method exits without
                    ' focusing the grid.
                    Dim ErrorStr As String = ""
                    Dim ErrObjekt As Fehlermeldung
                    ErrObjekt = New Fehlermeldung(New StackTrace, ex, False, ErrorStr)
                    Exit Sub
                End Try

            Catch ex As Exception
                Dim ErrorStr As String = ""
                Dim ErrObjekt As Fehlermeldung
                ErrObjekt = New Fehlermeldung(New StackTrace, ex, False, ErrorStr)
                Exit Sub
            Finally
                ' The Finally block also runs on the early Return paths, so the command is
                ' disposed on every exit.
                If Not cmiaGEART Is Nothing Then
                    cmiaGEART.Dispose()
                End If

            End Try
            ' While StartMerker is set, focus stays where it is. Otherwise the cursor lands in the
            ' MEN cell of the active row in edit mode.
            If StartMerker Then Exit Sub
            RDANZ.Focus()
            RDANZ.ActiveRow.Cells("MEN").Activated = True
            RDANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)

        Else
            ASKText = ""
            Dim cmiaKASMAT As OdbcCommand = New OdbcCommand

            Try
                With cmiaKASMAT
                    .Connection = cnnPGMKAIBS
                    .Parameters.Clear()
                    .CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.MA_FIRMA
                    ' Unlike the GE branch, KATALOG.Value is passed untrimmed and SNR is matched
                    ' as text.
                    .Parameters.Add("KATALOG", OdbcType.Char).Value = KATALOG.Value
                    .Parameters.Add("NUMMER", OdbcType.Char).Value = SNR
                    .CommandType = CommandType.Text
                End With

                daKASMAT.SelectCommand = cmiaKASMAT
                dtKASMAT = New DataTable
                dtKASMAT.Clear()
                daKASMAT.Fill(dtKASMAT)

                If dtKASMAT.Rows.Count = 0 Then
                    DollarStatus = -1
                    Return
                End If
                If AKT_FELD = "TEXT_01" Then
                    TEXT_01.Value = iBSStr(dtKASMAT.Rows(0)("KBEZ")).Trim
                    TEXT_08.Focus()
                    Return
                ElseIf AKT_FELD = "TEXT_08" Then
                    TEXT_08.Value = iBSStr(dtKASMAT.Rows(0)("KBEZ")).Trim
                    DD_ART.Focus()
                    Return
                End If
                ' EK-Preis wählen?
                Dim decEK_Preis As Decimal = 0.0

                ' With tsm_VPREIS checked, a nonzero RAB_DM is subtracted and takes precedence
                ' over the percentage RAB_PRO. Example: KPREIS 100 and RAB_DM 12.345 give 87.655,
                ' rounded away from zero to 87.66. KPREIS 100, RAB_DM 0 and RAB_PRO 15 give 85.00.
                ' A conversion error is swallowed and leaves the value assigned so far.
                If tsm_VPREIS.Checked Then
                    Try
                        If iBSDec(dtKASMAT.Rows(0)("RAB_DM")) <> 0 Then
                            decEK_Preis = iBSDec(dtKASMAT.Rows(0)("KPREIS")) - iBSDec(dtKASMAT.Rows(0)("RAB_DM"))
                            decEK_Preis = Round(decEK_Preis, 2, MidpointRounding.AwayFromZero)
                        ElseIf iBSDec(dtKASMAT.Rows(0)("RAB_PRO")) <> 0 Then
                            decEK_Preis = iBSDec(dtKASMAT.Rows(0)("KPREIS")) - ((iBSDec(dtKASMAT.Rows(0)("KPREIS")) * iBSDec(dtKASMAT.Rows(0)("RAB_PRO"))) / 100)
                            decEK_Preis = Round(decEK_Preis, 2, MidpointRounding.AwayFromZero)
                        Else
                            decEK_Preis = iBSDec(dtKASMAT.Rows(0)("KPREIS"))
                        End If
                    Catch tex As Exception

                    End Try
                Else
                    decEK_Preis = iBSDec(dtKASMAT.Rows(0)("KPREIS"))
                End If

                ' When Kürzel_WE is neither "EUR" nor "€", a nonzero PREIS_RP replaces the
                ' computed price, discounted or not.
                If Kürzel_WE = "EUR" Or Kürzel_WE = "€" Then
                Else
                    If iBSDec(dtKASMAT.Rows(0)("PREIS_RP")) <> 0 Then
                        decEK_Preis = iBSDec(dtKASMAT.Rows(0)("PREIS_RP"))
                    End If
                End If

                Try
                    RDANZ.ActiveRow.Cells("BEZ").Value = iBSStr(dtKASMAT.Rows(0)("KBEZ")).Trim
                    Try
                        ' A nonempty TEXT is handled by KZ_. With "L" or blank, BEZ stays KBEZ.
                        ' With "*", BEZ becomes TEXT and the price is zeroed. Any other KZ_
                        ' appends TEXT after an empty line.
                        If iBSStr(dtKASMAT.Rows(0)("TEXT")).Trim <> "" Then
                            If iBSStr(RDANZ.ActiveRow.Cells("KZ_").Value).Trim = "L" _
            Or iBSStr(RDANZ.ActiveRow.Cells("KZ_").Value).Trim = "" _
                   Then
                            ElseIf RDANZ.ActiveRow.Cells("KZ_").Value = "*" Then
                                RDANZ.ActiveRow.Cells("BEZ").Value = iBSStr(dtKASMAT.Rows(0)("TEXT")).Trim
                                decEK_Preis = 0
                            Else
                                RDANZ.ActiveRow.Cells("BEZ").Value = RDANZ.ActiveRow.Cells("BEZ").Value & vbNewLine & vbNewLine & iBSStr(dtKASMAT.Rows(0)("TEXT")).Trim
                            End If
                        End If

                    Catch ex As Exception
                        ' A failure while merging TEXT is reported, but the rest of the row is
                        ' still filled.
                        Dim ErrorStr As String = ""
                        Dim ErrObjekt As Fehlermeldung
                        ErrObjekt = New Fehlermeldung(New StackTrace, ex, False, ErrorStr)
                    End Try

                    RDANZ.ActiveRow.Cells("ME_").Value = iBSStr(dtKASMAT.Rows(0)("ME")).Trim
                    RDANZ.ActiveRow.Cells("ANR").Value = iBSStr(dtKASMAT.Rows(0)("NUMMER")).Trim
                    ' FAK is only written when it is currently zero, so a price already present in
                    ' the row is kept.
                    If iBSDec(RDANZ.ActiveRow.Cells("FAK").Value) = 0 Then
                        RDANZ.ActiveRow.Cells("FAK").Value = decEK_Preis.ToString("###,###,##0.00")
                    End If
                    ' Account fields SAK, KST, KTR and UST receive ELKO, KOST, SACH_KTO and UST as
                    ' integers.
                    RDANZ.ActiveRow.Cells("SAK").Value = iBSInt(dtKASMAT.Rows(0)("ELKO"))
                    RDANZ.ActiveRow.Cells("KST").Value = iBSInt(dtKASMAT.Rows(0)("KOST"))
                    RDANZ.ActiveRow.Cells("KTR").Value = iBSInt(dtKASMAT.Rows(0)("SACH_KTO"))
                    RDANZ.ActiveRow.Cells("UST").Value = iBSInt(dtKASMAT.Rows(0)("UST"))

                    RDANZ.ActiveRow.Cells("ST5").Value = ""
                    RDANZ.ActiveRow.Cells("ST4").Value = ""
                    RDANZ.ActiveRow.Cells("ST3").Value = ""
                    RDANZ.ActiveRow.Cells("ST2").Value = ""
                    RDANZ.ActiveRow.Cells("ST1").Value = ""
                    RDANZ.ActiveRow.Cells("POS").Value = ""
                    RDANZ.ActiveRow.Cells("IND").Value = ""

                Catch ex As Exception
                    Dim ErrorStr As String = ""
                    Dim ErrObjekt As Fehlermeldung
                    ErrObjekt = New Fehlermeldung(New StackTrace, ex, False, ErrorStr)
                    Exit Sub
                End Try

            Catch ex As Exception
                Dim ErrorStr As String = ""
                Dim ErrObjekt As Fehlermeldung
                ErrObjekt = New Fehlermeldung(New StackTrace, ex, False, ErrorStr)
                Exit Sub
            Finally
                If Not cmiaKASMAT Is Nothing Then
                    cmiaKASMAT.Dispose()
                End If
            End Try
            If StartMerker Then Exit Sub
            RDANZ.Focus()
            RDANZ.ActiveRow.Cells("MEN").Activated = True
            RDANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
        End If


    End Sub
    ''' <summary>
    ''' Loads the whole catalog named in tst_KAT into MBANZ, or shows a message and hides MBANZ when
    ''' the catalog is empty.
    ''' </summary>
    Private Sub L_EIN_MB()

        iBS_SetStatusText("Einlesen Materialbearbeitung aktiv...")
        Me.Refresh()

        ' An empty tst_KAT defaults to "M". The default is written back into the control, so later
        ' calls use it as well.
        If tst_KAT.Text = "" Then
            tst_KAT.Text = "M"
        End If
        Dim cmiaKASMAT As OdbcCommand = New OdbcCommand

        cmiaKASMAT.Parameters.Clear()
        Try

            With cmiaKASMAT
                .Connection = cnnPGMKAIBS
                ' NUMMER is compared and sorted as text, so a row numbered "0" itself is excluded.
                .CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.MA_FIRMA
                .Parameters.Add("KATALOG", OdbcType.Char).Value = tst_KAT.Text
                .Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
                .CommandType = CommandType.Text
            End With
            daKASMAT.SelectCommand = cmiaKASMAT
            dtKASMAT = New DataTable
            dtKASMAT.Clear()
            Try
                ' A failed Fill is passed on to the error report of the outer handler.
                daKASMAT.Fill(dtKASMAT)
            Catch ex As Exception
                Throw
            End Try

            ' For an empty catalog, an ASK dialog shows only T0 with a single "OK" button, and the
            ' unused text and button slots are set empty. MBANZ is then hidden and the table is
            ' not bound.
            If dtKASMAT.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Kein Material im Katalog '" & tst_KAT.Text & "' vorhanden!")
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

                PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                ASK()
                MBANZ.Hide()
                Exit Sub
            End If

            ' The progress bar is sized to the row count. Each loop pass steps UPB once, and "AUS"
            ' hides it afterwards.
            L_PB_ANZ("EIN", dtKASMAT.Rows.Count)

            ' OZ, BZ and EK are added after Fill as display columns. ME already exists and is only
            ' overwritten with its trimmed value.
            dtKASMAT.Columns.Add("OZ", GetType(System.String))
            dtKASMAT.Columns.Add("BZ", GetType(System.String))
            dtKASMAT.Columns.Add("EK", GetType(System.String))

            Dim lngOZ As Integer = 0
            For X = 0 To dtKASMAT.Rows.Count - 1
                UPB.PerformStep()
                Dim drSQL As DataRow = dtKASMAT.Rows(X)
                Dim ZAS = dtKASMAT.Rows.Count
                drSQL("OZ") = iBSStr(dtKASMAT.Rows(X)("NUMMER")).Trim
                drSQL("BZ") = iBSStr(dtKASMAT.Rows(X)("KBEZ")).Trim
                drSQL("ME") = iBSStr(dtKASMAT.Rows(X)("ME")).Trim
                ' A zero KPREIS is shown as an empty EK instead of 0,00, while e.g. 12.5 becomes
                ' 12,50 under German culture.
                drSQL("EK") = iBSDec(dtKASMAT.Rows(X)("KPREIS")).ToString("###,###,##0.00")
                If iBSDec(dtKASMAT.Rows(X)("KPREIS")) = 0 Then
                    drSQL("EK") = ""
                End If

            Next

            L_PB_ANZ("AUS", 0)

            ' Binding happens only after every row is prepared, so MBANZ never shows the raw rows.
            MBANZ.DataSource = dtKASMAT

        Catch ex As Exception
            ' On failure the error is reported and MBANZ keeps whatever data source it had before.
            Dim ErrorStr As String = ""
            Dim ErrObjekt As Fehlermeldung
            ErrObjekt = New Fehlermeldung(New StackTrace, ex, False, ErrorStr)
            Exit Sub
        Finally
            If Not cmiaKASMAT Is Nothing Then
                cmiaKASMAT.Dispose()
            End If
        End Try


    End Sub
#End Region

End Class
