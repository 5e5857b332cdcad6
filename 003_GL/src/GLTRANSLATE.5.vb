' Lets the user maintain translation records shown in the grid udgAnzeige: delete them, load them
' on row activation, save and move to the next row, filter them with a full-text search, print or
' design list reports, and start imports. The grid's active row supplies the five key values ART,
' PROGRAMM, ID, SPRACHE and EBENE, which are passed to Lese_GLTRANSLATE or matched against rows of
' dvHIGLTRANSLATE. The shared field iBSEbene gates udgAnzeige_AfterRowActivate, so rows are only
' loaded while it is 1 or less. KeineEvents suppresses re-entrant value-change handling.
' LLFunktion carries the print-or-design choice from the right mouse button to the print click and
' is reset afterwards.
Imports System.Data.Odbc
Imports combit.Reporting

Partial Public Class GLTRANSLATE
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Daten"
#End Region

#Region "Button,des Toolstrip in der Fu-Zeile , Events "

    ''' <summary>
    ''' Deletes the record behind the active grid row after a confirmation whose default answer is
    ''' No, then chooses which row to activate next. intPos ends as the deleted row's index on Yes,
    ''' or the active index plus one on No, and the block after End With uses it.
    ''' </summary>
    Private Sub tsbLoeschen_Click(sender As Object, e As System.EventArgs) Handles tsbLoeschen.Click
        Try
            Dim strART As String = ""
            Dim strPROGRAMM As String = ""
            Dim strID As String = ""
            Dim strSPRACHE As String = ""
            Dim strEBENE As String = ""
            Dim intPos As Integer

            If udgAnzeige.ActiveRow Is Nothing Then Exit Sub
            With udgAnzeige.ActiveRow
                intPos = udgAnzeige.ActiveRow.Index

                ' The five key values are read before the delete, because afterwards the grid row
                ' may no longer carry them and they are needed to find the matching display row.
                strART = .Cells("ART").Value.ToString
                strPROGRAMM = .Cells("PROGRAMM").Value.ToString
                strID = .Cells("ID").Value.ToString
                strSPRACHE = .Cells("SPRACHE").Value.ToString
                strEBENE = .Cells("EBENE").Value.ToString
                If MessageBox.Show("Soll der angezeigte Satz wirklich gelöscht werden ?", Me.Text _
                                    , MessageBoxButtons.YesNo, MessageBoxIcon.Question _
                                    , MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                    intPos = .Index


                    ' The delete command is enlisted in transPGM, and only position 0 of
                    ' dvGLTRANSLATE is removed before daGLTRANSLATE.Update sends the change to the
                    ' database.
                    daGLTRANSLATE.DeleteCommand.Transaction = transPGM
                    dvGLTRANSLATE.Item(0).Delete()
                    Try
                        daGLTRANSLATE.Update(dsPGM, "GLTRANSLATE")


                        ' Removes only the first row of dvHIGLTRANSLATE whose five keys all match
                        ' as strings. The loop is reached only when Update did not throw, so on a
                        ' database error the display row stays.
                        For intC As Integer = 0 To dvHIGLTRANSLATE.Count - 1
                            If dvHIGLTRANSLATE.Item(intC)("ART").ToString = strART AndAlso _
                               dvHIGLTRANSLATE.Item(intC)("PROGRAMM").ToString = strPROGRAMM AndAlso _
                               dvHIGLTRANSLATE.Item(intC)("ID").ToString = strID AndAlso _
                               dvHIGLTRANSLATE.Item(intC)("SPRACHE").ToString = strSPRACHE AndAlso _
                               dvHIGLTRANSLATE.Item(intC)("EBENE").ToString = strEBENE Then

                                dvHIGLTRANSLATE.Item(intC).Delete()

                                Exit For
                            End If
                        Next


                    Catch ODBCEx As OdbcException
                        ' Database and other errors are only shown to the user. Processing then
                        ' continues with the reactivation below, as for a successful delete.
                        MessageBox.Show("Satz kann nicht gelöscht werden [" & ODBCEx.Message.ToString & "]" _
                                            , Me.Text, MessageBoxButtons.OK)
                    Catch ex As Exception
                        MessageBox.Show("Satz kann nicht gelöscht werden [" & ex.Message.ToString & "]" _
                                                , Me.Text, MessageBoxButtons.OK)
                    End Try
                Else
                    ' On No, the target is the following row. For example, with the active index 2
                    ' of 5 rows, intPos is 3 and row 3 is activated. With the active index 4 of 5,
                    ' intPos equals the count and row 4 stays active.
                    intPos = udgAnzeige.ActiveRow.Index + 1
                End If
            End With
            ' Level 1 is set before rows are activated, so that udgAnzeige_AfterRowActivate is
            ' allowed to load the newly activated record.
            iBSEbene = 1
            Ebene()
            ' After deleting the last row, for example index 4 of 5, the grid has 4 rows, which
            ' equals intPos, so the new last row 3 is activated. Otherwise the row that moved into
            ' the deleted slot, index intPos, is activated.
            If intPos > 0 And udgAnzeige.Rows.Count = intPos Then
                udgAnzeige.Rows(intPos - 1).Activated = True
            ElseIf intPos > 0 Then
                udgAnzeige.Rows(intPos).Activated = True
            ElseIf intPos = 0 And dvHIGLTRANSLATE.Count > 0 Then
                udgAnzeige.Rows(intPos).Activated = True
            Else
                ' No row is left to show, so Lese_GLTRANSLATE is called with all keys empty.
                strART = ""
                strPROGRAMM = ""
                strID = ""
                strSPRACHE = ""
                strEBENE = ""


                Lese_GLTRANSLATE(strART, strPROGRAMM, strID, strSPRACHE, strEBENE, _
                                 0)
            End If

            mache_Statistik()
            uteID.Select()
        Catch ex As Exception
            ' Errors are handed to Fehlermeldung together with the current stack trace. The
            ' handlers below follow the same pattern.
            Dim st As New StackTrace
            Dim errex As Exception = ex
            Dim fmld As New Fehlermeldung(st, errex, False, "")
        End Try
    End Sub
    Private Sub tsmiFZHilfe_Click(sender As Object, e As EventArgs) Handles tsmiFZHilfe.Click
        ' Help is opened by sending an F1 keystroke, so it goes through the same path as pressing
        ' the key.
        SendKeys.Send("{F1}")
    End Sub
    Private Sub tsmiLoeschen_Click(sender As Object, e As EventArgs) Handles tsmiLoeschen.Click
        ' Menu entries forward to their buttons through PerformClick, so each action runs in one
        ' handler only.
        Me.tsbLoeschen.PerformClick()
    End Sub
#End Region
#Region "Events des Datei Menüs"
    Private Sub tsmiDateiNeuerSatz_Click(sender As Object, e As EventArgs) Handles tsmiMaskeNeuerSatz.Click
        Me.btnNeu.PerformClick()
    End Sub
    Private Sub tsmiMaskeSuchen_Click(sender As Object, e As EventArgs) Handles tsmiMaskeSuchen.Click
        Me.tsbSuchen.PerformClick()
    End Sub

    Private Sub tsmiMaskeSpeichern_Click(sender As Object, e As EventArgs) Handles tsmiMaskeSpeichern.Click
        Me.btnSpeichern.PerformClick()
    End Sub
    Private Sub tsmiMaskeLoeschen_Click(sender As Object, e As EventArgs) Handles tsmiMaskeLoeschen.Click
        Me.tsbLoeschen.PerformClick()
    End Sub
    ''' <summary>
    ''' Switching ART clears the input line, sets level 99 and runs the save handler while
    ''' KeineEvents is True. The level-99 check stops a second pass if the handler is re-entered.
    ''' </summary>
    Private Sub ucboArt_ValueChanged(sender As Object, e As EventArgs) Handles ucboArt.ValueChanged
        Try
            If KeineEvents Then Exit Sub
            If iBSEbene = 99 Then Exit Sub

            ' The clearing runs while KeineEvents is still False, so the ValueChanged handlers of
            ' the cleared combos, such as ucboProgramm_ValueChanged, still run.
            Eingabezeile_leeren()
            iBSEbene = 99
            KeineEvents = True
            btnSpeichern_Click(Me, e)
            KeineEvents = False
        Catch ex As Exception
            Dim st As New StackTrace
            Dim errex As Exception = ex
            Dim fmld As New Fehlermeldung(st, errex, False, "")
        End Try
    End Sub

    Private Sub ucboProgramm_ValueChanged(sender As Object, e As EventArgs) Handles ucboProgramm.ValueChanged
        If KeineEvents Then Exit Sub
        Try
            If Not ucboProgramm.ActiveRow Is Nothing Then

                ' Fills the description field from the BEZ column of the chosen program row. With
                ' no active row, the description is left as it is.
                uteProgBez.Value = ucboProgramm.ActiveRow.Cells("BEZ").Value.ToString
            End If
        Catch ex As Exception
            Dim st As New StackTrace
            Dim errex As Exception = ex
            Dim fmld As New Fehlermeldung(st, errex, False, "")
        End Try
    End Sub
    Private Sub Eingabezeile_leeren()
        Try
            ' Only the six input controls are reset. ucboArt is not touched, so clearing does not
            ' re-trigger ucboArt_ValueChanged.
            ucboProgramm.Value = "" : uteProgBez.Value = "" : uteID.Value = ""
            ucboSprache.Value = "" : ucboEbene.Value = "" : uteWert.Value = ""


        Catch ex As Exception
            Dim st As New StackTrace
            Dim errex As Exception = ex
            Dim fmld As New Fehlermeldung(st, errex, False, "")
        End Try
    End Sub
#End Region
#Region "sonstige Funktionen"
    Private Sub udgAnzeige_AfterRowActivate(sender As Object, e As EventArgs) Handles udgAnzeige.AfterRowActivate
        Try
            ' Activation is ignored while iBSEbene is above 1, for example 99 during
            ' ucboArt_ValueChanged, so that edits in progress are not overwritten by a reload.
            If iBSEbene > 1 Then Exit Sub
            If udgAnzeige.ActiveRow Is Nothing Then Exit Sub

            Dim dRowV As Infragistics.Win.UltraWinGrid.UltraGridRow = udgAnzeige.ActiveRow
            Dim strART As String = ""
            Dim strPROGRAMM As String = ""
            Dim strID As String = ""
            Dim strSPRACHE As String = ""
            Dim strEBENE As String = ""

            strART = dRowV.Cells("ART").Value.ToString
            strPROGRAMM = dRowV.Cells("PROGRAMM").Value.ToString
            strID = dRowV.Cells("ID").Value.ToString
            strSPRACHE = dRowV.Cells("SPRACHE").Value.ToString
            strEBENE = dRowV.Cells("EBENE").Value.ToString

            ' Loads the record with the activated row's five keys, then returns the form to level
            ' 1 through Ebene.
            Lese_GLTRANSLATE(strART, strPROGRAMM, strID, strSPRACHE, strEBENE, _
                             0)
            iBSEbene = 1
            Ebene()

        Catch ex As Exception
            Dim st As New StackTrace
            Dim errex As Exception = ex
            Dim fmld As New Fehlermeldung(st, errex, False, "")
        End Try
    End Sub
#End Region
#Region "Drucken-Events"
    Private Sub tsmiMaskeDrucken_MouseDown(sender As Object, e As MouseEventArgs) Handles tsmiMaskeDrucken.MouseDown
        Try
            ' A right click switches to designer mode and raises the Click handler. That handler
            ' keeps the design mode, and its Finally block resets LLFunktion afterwards.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                LLFunktion = LLFkt.design
                tsmiMaskeDrucken.PerformClick()
            End If
        Catch ex As Exception
            Dim st As New StackTrace
            Dim errex As Exception = ex
            Dim fmld As New Fehlermeldung(st, errex, False, "")
        End Try
    End Sub
    Private Sub tsmiMaskeDrucken_Click(sender As Object, e As EventArgs) Handles tsmiMaskeDrucken.Click
        Try
            Dim strAktuellerForm As String
            Dim strSusiLLForm As String
            Dim blnPDFSusi As Boolean
            Dim intV0_Wert As Integer
            Dim pdsDruck As DataSet
            Dim LLFormular As String

            Try
                ' Any mode other than design, including none after a previous run, is treated as
                ' print.
                If LLFunktion = LLFkt.design Then

                Else
                    LLFunktion = LLFkt.print
                End If
                strAktuellerForm = Me.Name
                strSusiLLForm = Nothing
                blnPDFSusi = False

                If LLFunktion = LLFkt.print Then
                    LLFormular = strAktuellerForm
                    Dim AusFormat As DRLLVorlage.PGMAusgabeFormat = DRLLVorlage.PGMAusgabeFormat.Vorschau
                    ' The template dialog starts with PDF preselected when VoreinPDF is set,
                    ' otherwise with preview. The format the user finally picks decides
                    ' blnPDFSusi.
                    If iBSVariable.GLDLLVar.VoreinPDF = True Then
                        AusFormat = DRLLVorlage.PGMAusgabeFormat.PDF
                    Else
                        AusFormat = DRLLVorlage.PGMAusgabeFormat.Vorschau
                    End If
                    Dim DRVor As New DRLLVorlage
                    DRVor.VorlagenAuswahl(iBSVariable.GLDLLVar.LL_LicensingInfo _
                                            , iBSVariable.GLDLLVar.PfadLLVorlagen _
                                            , iBSVariable.GLDLLVar.VERFAHREN _
                                            , iBSVariable.GLDLLVar.Firma _
                                            , 0 _
                                            , LLFormular _
                                            , LlProject.List _
                                            , AusFormat)

                    If DRVor.ShowDialog = DialogResult.OK Then

                        strSusiLLForm = DRVor.RueckLLPfad
                        If DRVor.RueckAusgabeFormat = DRLLVorlage.PGMAusgabeFormat.PDF Then
                            blnPDFSusi = True
                        End If
                        ' When printing, the chosen template's file name replaces the form name as
                        ' the FORMULAR value in the header. In design mode, strSusiLLForm stays
                        ' Nothing and the form name is used.
                        strAktuellerForm = IO.Path.GetFileName(strSusiLLForm)
                        DRVor.Dispose()
                    Else
                        DRVor.Dispose()
                        ' Cancelling the dialog leaves the handler. The Finally block still resets
                        ' LLFunktion.
                        Exit Sub
                    End If

                End If
                intV0_Wert = 0
                pdsDruck = New DataSet

                ' The header table must exist before the relation below. Both tables receive V0 =
                ' 0, so every print line becomes a child of the single header row. If either
                ' builder fails, its error has already been reported, the table is missing, and
                ' Relations.Add throws into the outer Catch.
                Druckkopf_erzeugen(pdsDruck, strAktuellerForm, intV0_Wert)
                DruckDaten_Aufbereiten(pdsDruck, intV0_Wert)

                pdsDruck.Relations.Add(pdsDruck.Tables("DRUCKKOPF").Columns("V0") _
                                       , pdsDruck.Tables("DRUCKZEILE").Columns("V0"))
                ' Design mode opens the report designer on the prepared data set. Print mode hands
                ' the same data set, with DRUCKKOPF as the master table, to LLAufruf together with
                ' the chosen template path and output format.
                Select Case LLFunktion
                    Case LLFkt.design
                        Dim DRDes As New DRLLVorlage
                        DRDes.DesignerAufrufen(iBSVariable.GLDLLVar.LL_LicensingInfo _
                                                , iBSVariable.GLDLLVar.PfadLLVorlagen _
                                                , iBSVariable.GLDLLVar.VERFAHREN _
                                                , iBSVariable.GLDLLVar.Firma _
                                                , 0 _
                                                , strAktuellerForm _
                                                , pdsDruck _
                                                , "DRUCKKOPF" _
                                                , LlProject.List _
                                                , LlAutoMasterMode.AsFields)

                        DRDes.ShowDialog()


                        DRDes.Dispose()

                    Case LLFkt.print

                        ' Drucken in Liste(n)übersicht 
                        Dim LLAUFSETUP As New LLAufruf


                        Dim AusFo As LLAufruf.CLSAusgabeFormat


                        If blnPDFSusi = True Then
                            AusFo = LLAufruf.CLSAusgabeFormat.PDF
                        Else
                            AusFo = LLAufruf.CLSAusgabeFormat.Vorschau
                        End If

                        ' Die Variablen, die im LL-Startup vorhanden sein müssen, zu verteilen
                        LLAUFSETUP.Starten(iBSVariable.GLDLLVar.LL_LicensingInfo _
                            , iBSVariable.GLDLLVar.Benutzer _
                            , strSusiLLForm _
                            , pdsDruck _
                            , "DRUCKKOPF" _
                            , LlProject.List _
                            , LlAutoMasterMode.AsFields _
                            , AusFo, "")

                End Select
            Catch ex As Exception
                Dim st As New StackTrace
                Dim errex As Exception = ex
                Dim fmld As New Fehlermeldung(st, errex, False, "")
            End Try
        Finally
            ' Resetting here means that a later left click prints again, even after a design run,
            ' a cancel or an error.
            LLFunktion = LLFkt.none
        End Try
    End Sub

    ''' <summary>
    ''' Builds DRUCKZEILE from a copy of HIGLTRANSLATE, so the form's own data is not changed. A row
    ''' is dropped only when a grid row with all five equal keys is filtered out in the grid. Rows
    ''' with no matching grid row stay in the print data.
    ''' </summary>
    Private Sub DruckDaten_Aufbereiten(ByRef dsDruck As DataSet, ByVal V0_Wert As Integer)
        Try
            Dim dTabZeile As DataTable
            Dim TabZeileRow As DataRow
            Dim uRow As Infragistics.Win.UltraWinGrid.UltraGridRow


            dTabZeile = dsPGM.Tables("HIGLTRANSLATE").Copy

            For Each TabZeileRow In dTabZeile.Rows
                ' Rows that are already deleted in the source keep that state in the copy and are
                ' skipped, because their current values cannot be read.
                If TabZeileRow.RowState = DataRowState.Deleted Then Continue For
                For Each uRow In udgAnzeige.Rows

                    If uRow.Cells("ART").Value.ToString = TabZeileRow("ART").ToString AndAlso _
                        uRow.Cells("PROGRAMM").Value.ToString = TabZeileRow("PROGRAMM").ToString AndAlso _
                        uRow.Cells("ID").Value.ToString = TabZeileRow("ID").ToString AndAlso _
                        uRow.Cells("SPRACHE").Value.ToString = TabZeileRow("SPRACHE").ToString AndAlso _
                        uRow.Cells("EBENE").Value.ToString = TabZeileRow("EBENE").ToString Then

                        If uRow.IsFilteredOut = True Then
                            ' Delete only marks the copied row, and Exit For stops the search
                            ' through the grid. DefaultView.ToTable below leaves out the marked
                            ' rows.
                            TabZeileRow.Delete()
                            Exit For
                        End If
                    End If

                Next

            Next

            ' The printed lines come out ordered by the five key columns, independent of the
            ' grid's sort order.
            dTabZeile.DefaultView.Sort = "ART, PROGRAMM, ID, SPRACHE, EBENE "
            dsDruck.Tables.Add(dTabZeile.DefaultView.ToTable)

            ' The new table is the last one added, so it is renamed by index. It then gets the V0
            ' link column, filled with V0_Wert in every row.
            dsDruck.Tables(dsDruck.Tables.Count - 1).TableName = "DRUCKZEILE"
            dsDruck.Tables("DRUCKZEILE").Columns.Add("V0", GetType(Integer))

            For Each dRow As DataRow In dsDruck.Tables("DRUCKZEILE").Rows
                dRow.Item("V0") = V0_Wert
            Next


        Catch ex As Exception
            Dim st As New StackTrace
            Dim errex As Exception = ex
            Dim fmld As New Fehlermeldung(st, errex, False, "")
        End Try
    End Sub
    ''' <summary>
    ''' Creates the one-row header table DRUCKKOPF with company, user, application and form data,
    ''' replacing any existing table of that name so a second call does not fail on a duplicate
    ''' name.
    ''' </summary>
    Private Sub Druckkopf_erzeugen(ByRef dsDruck As DataSet, ByVal LLFormular As String _
                                    , ByVal V0_Wert As Integer)
        Try

            Dim DruckkopfRow As DataRow
            Dim dtDruckkopf As DataTable

            ' ###################################################################################### 
            '                      Druckkopf erstellen und Daten eintragen
            ' ###################################################################################### 
            dtDruckkopf = New DataTable("DRUCKKOPF")
            If dsDruck.Tables.Contains("DRUCKKOPF") Then
                dsDruck.Tables.Remove("DRUCKKOPF")
            End If

            dtDruckkopf = New DataTable("DRUCKKOPF")

            dtDruckkopf.Columns.Add("V0", GetType(Integer))
            ' Through the default value, the new row receives V0_Wert without an explicit
            ' assignment.
            dtDruckkopf.Columns("V0").DefaultValue = V0_Wert
            dtDruckkopf.Columns.Add("FIRMA", GetType(Decimal))
            dtDruckkopf.Columns.Add("FIRMABEZ", GetType(String))
            dtDruckkopf.Columns.Add("DATUM", GetType(String))
            dtDruckkopf.Columns.Add("UHRZEIT", GetType(String))
            dtDruckkopf.Columns.Add("KURZBENUTZER", GetType(String))
            dtDruckkopf.Columns.Add("BENUTZER", GetType(String))
            dtDruckkopf.Columns.Add("ANWENDUNGS_NAME", GetType(String))
            dtDruckkopf.Columns.Add("ANWENDUNGS_RELEASE", GetType(String))
            dtDruckkopf.Columns.Add("ANWENDUNGS_COPYRIGHT", GetType(String))
            dtDruckkopf.Columns.Add("PROGRAMM_NAME", GetType(String))
            dtDruckkopf.Columns.Add("FORMULAR", GetType(String))
            dtDruckkopf.Columns.Add("DATUM_LISTMO", GetType(DateTime))

            DruckkopfRow = dtDruckkopf.NewRow
            DruckkopfRow.Item("FIRMA") = iBSVariable.GLDLLVar.Firma
            DruckkopfRow.Item("FIRMABEZ") = iBSVariable.GLDLLVar.Firmenname

            ' Builds the date as day.month.year. Day 5 of month 3 gives "05.03." followed by the
            ' year, which is four digits because "00" only pads to a minimum width. The time is
            ' built the same way as hours:minutes.
            DruckkopfRow.Item("DATUM") = Format(DateTime.Today.Day, "00") & _
                                            "." & Format(DateTime.Today.Month, "00") & _
                                            "." & Format(DateTime.Today.Year, "00")
            DruckkopfRow.Item("UHRZEIT") = Format(Date.Now.Hour, "00") & _
                                            ":" & Format(Date.Now.Minute, "00")
            DruckkopfRow.Item("KURZBENUTZER") = iBSVariable.GLDLLVar.Benutzer
            DruckkopfRow.Item("BENUTZER") = iBSVariable.GLDLLVar.Benutzername

            DruckkopfRow.Item("ANWENDUNGS_NAME") = My.Application.Info.ProductName
            DruckkopfRow.Item("ANWENDUNGS_RELEASE") = My.Application.Info.Version.ToString
            DruckkopfRow.Item("ANWENDUNGS_COPYRIGHT") = My.Application.Info.Copyright

            DruckkopfRow.Item("PROGRAMM_NAME") = Me.Name
            DruckkopfRow.Item("FORMULAR") = LLFormular
            DruckkopfRow.Item("DATUM_LISTMO") = Now.Date

            dtDruckkopf.Rows.Add(DruckkopfRow)
            dsDruck.Tables.Add(dtDruckkopf)

        Catch ex As Exception
            Dim st As New StackTrace
            Dim errex As Exception = ex
            Dim fmld As New Fehlermeldung(st, errex, False, "")
        End Try
    End Sub
#End Region
#Region "Speichern und anders"
    ''' <summary>
    ''' Saves and then moves to the next grid row, then puts the cursor back into the control it was
    ''' in before. Nothing happens without an active row.
    ''' </summary>
    Private Sub btnSpeichernNext_Click(sender As Object, e As EventArgs) Handles btnSpeichernNext.Click
        Try
            If udgAnzeige.ActiveRow Is Nothing Then Exit Sub

            ' The last cursor position is captured before btnSpeichern runs, and that captured
            ' value is used to restore focus afterwards.
            Dim letzteCursorPos2 As Object = letzteCursorPos
            btnSpeichern.PerformClick()

            Dim intI As Integer = udgAnzeige.ActiveRow.Index

            ' Moves on only if a next row exists. On the last row, that row stays active.
            ' Activating the next row loads it through udgAnzeige_AfterRowActivate when iBSEbene
            ' is 1 or less.
            If (intI + 1 > udgAnzeige.Rows.Count - 1) = False Then
                udgAnzeige.Rows(intI + 1).Activated = True
            End If
            If (letzteCursorPos2 Is Nothing) = False Then
                ' Only text editors and combos are refocused. Any other remembered object is
                ' ignored.
                If TypeOf letzteCursorPos2 Is CYLARIA.ENTW.iBS.iBSuTextEditor Then
                    Dim ibst As CYLARIA.ENTW.iBS.iBSuTextEditor = DirectCast(letzteCursorPos2, CYLARIA.ENTW.iBS.iBSuTextEditor)
                    ibst.Select()
                ElseIf TypeOf letzteCursorPos2 Is CYLARIA.ENTW.iBS.iBSuCombo Then
                    Dim ibsc As CYLARIA.ENTW.iBS.iBSuCombo = DirectCast(letzteCursorPos2, CYLARIA.ENTW.iBS.iBSuCombo)
                    ibsc.Select()
                End If
            End If
        Catch ex As Exception
            Dim st As New StackTrace
            Dim errex As Exception = ex
            Dim fmld As New Fehlermeldung(st, errex, False, "")
        End Try
    End Sub
#End Region
#Region " Volltextsuche "

    Private Sub txtSuchtext_TextChanged(sender As Object, e As EventArgs) Handles txtSuchtext.TextChanged
        Try
            ' The filter is rebuilt on every text change, so the grid narrows while the user
            ' types.
            L_Suchen_Loc()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim errex As Exception = ex
            Dim fmld As New Fehlermeldung(st, errex, False, "")
        End Try
    End Sub


    ''' <summary>
    ''' Turns the search text into a RowFilter on dvHIGLTRANSLATE that requires every word to occur
    ''' somewhere in XALLES. For example, "abc   d'e" becomes XALLES like '%abc%' and XALLES like
    ''' '%d''e%'. Empty text gives an empty filter, which shows all rows. VolltextSuche is set to
    ''' True in both cases.
    ''' </summary>
    Private Sub L_Suchen_Loc()
        Try
            Dim strRowFilter As String = ""

            Dim strSuchText As String = Me.txtSuchtext.Text.Trim

            If strSuchText <> "" Then
                ' Doppelte Leerzeichen Vernichten
                Do
                    strSuchText = strSuchText.Replace("  ", " ")
                Loop Until InStr(strSuchText, "  ") = 0
                Dim strtokens() As String = strSuchText.Split(" "c)

                Dim intC As Integer

                For intC = 0 To strtokens.Length - 1
                    If intC = 0 Then
                        strRowFilter = "XALLES like '%" & FilterWert(strtokens(intC)) & "%'"
                    Else
                        strRowFilter &= " and XALLES like '%" & FilterWert(strtokens(intC)) & "%'"
                    End If
                Next

            End If

            ' Suchen 
            VolltextSuche = True

            dvHIGLTRANSLATE.RowFilter = strRowFilter

        Catch ex As Exception
            Dim st As New StackTrace
            Dim errex As Exception = ex
            Dim fmld As New Fehlermeldung(st, errex, False, "")
        End Try
    End Sub

    ''' <summary>
    ''' Escapes a word for a DataView LIKE pattern. The wildcard and bracket characters *, %, [ and
    ''' ] are wrapped in brackets so they match literally, and single quotes are doubled so the
    ''' string literal stays closed. For example, "50%" becomes "50[%]".
    ''' </summary>
    Private Function FilterWert(ByVal strWert As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each ch As Char In strWert
            Select Case ch
                Case "*"c, "%"c, "["c, "]"c
                    sb.Append("[").Append(ch).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(ch)
            End Select
        Next
        Return sb.ToString
    End Function
#End Region

#Region "Import"
    Private Sub tsmiFktEinlesenUFXML_Click(sender As Object, e As EventArgs) Handles tsmiFktEinlesenUFXML.Click
        Try
            ' Each import menu entry passes its own source key to Einlesen: "UF" here, "STD" and
            ' "XLS_F" in the two handlers below.
            Einlesen("UF")
        Catch ex As Exception
            Dim st As New StackTrace
            Dim errex As Exception = ex
            Dim fmld As New Fehlermeldung(st, errex, False, "")
        End Try
    End Sub

    Private Sub tsmiFktEinlesenStdXML_Click(sender As Object, e As EventArgs) Handles tsmiFktEinlesenStdXML.Click
        Try
            Einlesen("STD")
        Catch ex As Exception
            Dim st As New StackTrace
            Dim errex As Exception = ex
            Dim fmld As New Fehlermeldung(st, errex, False, "")
        End Try
    End Sub

    Private Sub tsmiFktEinlesenXLS_F_Click(sender As Object, e As EventArgs) Handles tsmiFktEinlesenXLS_F.Click
        Try
            Einlesen("XLS_F")
        Catch ex As Exception
            Dim st As New StackTrace
            Dim errex As Exception = ex
            Dim fmld As New Fehlermeldung(st, errex, False, "")
        End Try
    End Sub
#End Region

End Class
