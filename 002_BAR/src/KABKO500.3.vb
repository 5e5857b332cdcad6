' Lists the KABKOS entries of firm PR_FIRMA within the date range DAT_VON to DAT_BIS in the KOANZ
' grid, copies one entry into the form fields when a cell is clicked, and deletes the selected
' grid rows on right-click after asking for confirmation. L_KO_ANZ and L_KO_ANZ1 both fill the
' shared adapter daKABKOS into the shared table dtKABKOS, so after a click dtKABKOS holds only
' that one record while the grid stays bound to dvKABKOS over the earlier table. Messages go
' through ASKText, filled by PutItemID with the text in T0 and button captions in B0 and B1.
' DollarStatus is reset to 0 before each ASK() and is read afterwards.
Option Strict Off
Option Explicit On

Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports System
Imports System.IO.Directory
Imports GL


Partial Friend Class KABKO500
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Loads the single KABKOS record keyed by PR_FIRMA, project _pnr and ident _inr and copies its
    ''' columns into the edit fields; KOANZ_ClickCell calls it with the clicked row's PROJEKT and
    ''' IDENT.
    ''' </summary>
    Private Sub L_KO_ANZ1(_pnr As String, _inr As Integer)


        '************************************************************************************************
        'Unterprogramm    :   L_KO_ANZ1                                                           *
        '                                                                                               *
        '                                                                                               *
        '                                                                                               *
        '************************************************************************************************
        Dim cmdKABKOS As New System.Data.Odbc.OdbcCommand
        cmdKABKOS.Parameters.Clear()
        Try
            cmdKABKOS.Connection = cnnPGMKAIBS
            cmdKABKOS.CommandText = "SELECT * FROM KABKOS WHERE FIRMA = ? AND PROJEKT = ? AND IDENT = ?"
            ' OdbcCommand binds parameters by position to the ? placeholders, so the Add order
            ' must match FIRMA, PROJEKT, IDENT in the SQL; the names are not used for matching.
            cmdKABKOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABKOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = _pnr
            cmdKABKOS.Parameters.Add("IDENT", Odbc.OdbcType.Char).Value = _inr
            cmdKABKOS.CommandType = CommandType.Text
            daKABKOS.SelectCommand = cmdKABKOS
            ' A fresh table is created each time, so rows and extra display columns from L_KO_ANZ
            ' are not carried into this one-record read.
            dtKABKOS = New DataTable
            dtKABKOS.Clear()
            daKABKOS.Fill(dtKABKOS)
            ' No matching row, e.g. the entry was deleted meanwhile: the message is shown and the
            ' method returns before any field is touched, so the form keeps the previous record's
            ' values.
            If dtKABKOS.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Kann den gewählten Datensatz nicht lesen!")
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
                Exit Sub
            End If

        Catch Excp As System.Exception
            Dim stTrace As New StackTrace()
            Dim Fehler As New GL.Fehlermeldung(stTrace, Excp, False, "")
            ' On a database error the fields are left unchanged as well; the Finally block still
            ' disposes the command before the return.
            Exit Sub
        Finally
            If Not cmdKABKOS Is Nothing Then
                cmdKABKOS.Dispose()
            End If
        End Try

        'Textausgabe auf dem Formular
        F7.Text = "F7:Abbruch"
        ' Only row 0 is read, so if several rows match the key the first one returned by the
        ' database wins.
        KST.Value = iBSStr(dtKABKOS.Rows(0)("PROJEKT")).Trim
        ANR.Value = iBSStr(dtKABKOS.Rows(0)("ARNR")).Trim
        BEZ.Value = iBSStr(dtKABKOS.Rows(0)("BEZ")).Trim
        LINR.Value = iBSInt(dtKABKOS.Rows(0)("LIEFERANT"))
        LINR_A.Value = dtKABKOS.Rows(0)("KOMMENTAR")
        LNR.Value = iBSStr(dtKABKOS.Rows(0)("LINR")).Trim
        ANR.Value = iBSStr(dtKABKOS.Rows(0)("ARNR")).Trim
        ' Custom format with grouping and three decimals in the current culture, e.g. 1234.5
        ' becomes "1,234.500" under an English culture and "1.234,500" under a German one.
        MEN.Value = iBSDec(dtKABKOS.Rows(0)("MENGE")).ToString("###,###,##0.000")
        H_EP.Value = iBSDec(dtKABKOS.Rows(0)("PREIS")).ToString("###,###,##0.00")
        H_ME.Value = iBSStr(dtKABKOS.Rows(0)("ME")).Trim
        H_DAT.Value = iBSDate(dtKABKOS.Rows(0)("DATUM"))
        KA.Value = iBSStr(dtKABKOS.Rows(0)("KA")).Trim
        IDENT.Value = iBSStr(dtKABKOS.Rows(0)("IDENT")).Trim

        'Focus auf Suchfeld: Wert
        KST.Focus()


    End Sub



    ''' <summary>
    ''' Deletes every selected KOANZ row from KABKOS after one confirmation question, then rebuilds
    ''' the grid from the database.
    ''' </summary>
    Public Sub L_KO_LOE()

        '************************************************************************************************
        'Unterprogramm    :   L_KO_LOE                                                                   *
        '                                                                                               *
        '   Aufgabe       :   Selektierte Datensätze löschen                                              *
        '                                                                                               *
        '************************************************************************************************

        ASKText = ""

        Dim Anzahl As Integer
        Dim AskMeldung As String
        Dim row As UltraGridRow

        'Liste auf selektierte zeilen (markierte) scannen und nur für markierte Zeilen folgende Aktion eintragen
        'Anzahl der markierten Zeilen ermitteln und aufaddieren
        Anzahl = 0
        ' Counting and painting the selected rows red in one pass lets the user see which rows the
        ' question refers to.
        For Each row In KOANZ.Rows
            If row.Selected Then
                Anzahl = Anzahl + 1
                row.Appearance.BackColor = Color.Red
            End If
        Next

        AskMeldung = ""

        'Je nach  Anzahl der selektierten Zeilen
        If Anzahl = 0 Then
            'Gar keine Zeile markiert? Dann nix wie raus aus der Prozedur
            Exit Sub
        Else
            'mindestens eine Zeile ist markiert. Nun muss man wissen, ob genau eine Zeile
            'markiert ist oder mehrere. Nur für den Fall einer einzelnen wird auch eine andere Frage formuliert als bei einer Mehrfachauswahl
            If Anzahl = 1 Then
                'Eine Einzelzeile ist markiert. Frage nach dem Löschen der einzelnen Zeile
                AskMeldung = "Soll die markierte Zeile gelöscht werden?"
            Else
                'Mehrfachauswahl. Nun den Text auf Mehrfachauswahl formulieren
                AskMeldung = "Sollen die '" & Anzahl & "' markierten Zeilen gelöscht werden?"
            End If
        End If

        '****************************************************************************************************************
        'Löschabfrage passend zu 1 oder mehreren Kandidaten für eine löschung wird formuliert und abgefragt
        ASKText = ""
        ' The question differs only by count, e.g. three selected rows give "Sollen die '3'
        ' markierten Zeilen gelöscht werden?".
        PutItemID(ASKText, "T0", AskMeldung)
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Nein")
        PutItemID(ASKText, "B1", "OK")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        'Statusvariable auf nicht gedrückt - also 0 - setzen. Ist sie beim Return 1 - dann NEIN gedrückt
        DollarStatus = 0
        ' ASK() is expected to set DollarStatus from the button pressed; only the value 1 is
        ' treated as a refusal.
        ASK()

        '****************************************************************************************************************
        'Frage-Prozedur mit der Frage, ob man wirklich löschen will, wurde beendet
        'Nun den Status in der Variable Dollarstatus überprüfen
        If DollarStatus = 1 Then   'NEIN wurde gedrückt
            'Also NEIN wurde geklickt, statt JA. Nun die Markierung der ZeilenFarbe zurücksetzen

            For Each row In KOANZ.Rows
                ' On refusal the rows are deselected and their colour is set back to AKT_ZEILE_H,
                ' so nothing stays red and a later right-click starts with an empty selection.
                If row.Selected Then
                    row.Selected = False
                    row.Appearance.BackColor = AKT_ZEILE_H
                End If
            Next

        Else
            'Das Löschen ist mit OK bestätigt worden. Nun tatsächlich löschen
            'Deklaration der Lösch-Variablen
            Dim strL_Schluessel As String = ""
            Dim lngL_Schluessel As Integer = 0

            ' Any DollarStatus other than 1, including an unchanged 0, reaches this loop. Each
            ' selected row is deleted with its own command, and a failure for one row is reported
            ' and the loop continues with the next one.
            For Each row In KOANZ.Rows
                If row.Selected Then
                    '1. Datenherkunft ermitteln
                    strL_Schluessel = iBSStr(row.Cells("PROJEKT").Value).Trim
                    ' The key is taken from the grid row, which holds the trimmed PROJEKT written
                    ' by L_KO_ANZ, and IDENT is bound as an integer here.
                    lngL_Schluessel = iBSInt(row.Cells("IDENT").Value)
                    Dim cmdDL As New System.Data.Odbc.OdbcCommand
                    Try
                        cmdDL.Connection = cnnPGMKAIBS
                        cmdDL.Parameters.Clear()
                        cmdDL.CommandText = "DELETE FROM KABKOS WHERE FIRMA = ? AND PROJEKT = ? AND IDENT = ?"
                        cmdDL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        cmdDL.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = strL_Schluessel
                        cmdDL.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = lngL_Schluessel
                        cmdDL.CommandType = CommandType.Text
                        cmdDL.ExecuteNonQuery()
                    Catch Excp As System.Exception
                        ASKText = ""
                        ' The failure message names the row by its IDENT value, e.g. "Löschen der
                        ' Zeile '42' fehlgeschlagen!".
                        PutItemID(ASKText, "T0", "Löschen der Zeile '" & lngL_Schluessel & "' fehlgeschlagen!")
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

                    Finally
                        If Not cmdDL Is Nothing Then
                            cmdDL.Dispose()
                        End If
                    End Try
                End If
            Next

            '****************************************************************************************************************
            'Löschroutine durchgelaufen und wieder anzeigen
            L_KO_ANZ()

        End If

    End Sub

    ''' <summary>
    ''' Reads all KABKOS entries in the chosen date range, joined with KABPRO for the project's
    ''' KUBEZ1, adds formatted text columns and binds the result to KOANZ. The grid is unbound and
    ''' hidden while this runs.
    ''' </summary>
    Private Sub L_KO_ANZ()

        '************************************************************************************************
        'Unterprogramm    :   L_KO_ANZ                                                                  *
        '                                                                                               *
        '                                                                                               *
        '                                                                                               *
        '************************************************************************************************


        'Mauszeiger auf Sanduhr
        Cursor.Current = Cursors.WaitCursor

        'Datensourcezuweisung aufheben
        KOANZ.DataSource = Nothing
        'Tabelle nicht anzeigen
        KOANZ.Hide()

        'Kopfdaten lesen
        Dim cmdKABKOS As New System.Data.Odbc.OdbcCommand
        Try
            cmdKABKOS.Parameters.Clear()
            cmdKABKOS.Connection = cnnPGMKAIBS
            ' The join keeps only entries whose projekt has a kabpro row with that nummer, and
            ' both date bounds are inclusive; rows are ordered by project, then by date.
            cmdKABKOS.CommandText = "select kabkos.firma,kabkos.projekt,kabkos.ident,kabkos.arnr,kabkos.bez,kabkos.linr,kabkos.datum,kabkos.menge,kabkos.me,kabkos.ka,kabkos.preis,kabkos.kommentar,kabkos.lieferant,kabpro.kubez1 from kabkos, kabpro where kabkos.firma = ? and kabpro.nummer = kabkos.projekt and kabkos.datum >= ? and kabkos.datum <= ? order by projekt asc,datum asc"
            cmdKABKOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            ' Both date parameters are named DATUM, which does no harm because ODBC binds by
            ' position: the first is the lower bound DAT_VON, the second the upper bound DAT_BIS.
            cmdKABKOS.Parameters.Add("DATUM", Odbc.OdbcType.DateTime).Value = DAT_VON.Value
            cmdKABKOS.Parameters.Add("DATUM", Odbc.OdbcType.DateTime).Value = DAT_BIS.Value
            cmdKABKOS.CommandType = CommandType.Text
            daKABKOS.SelectCommand = cmdKABKOS
            dtKABKOS = New DataTable
            daKABKOS.Fill(dtKABKOS)
            ' With an empty result the method returns here, leaving KOANZ hidden and unbound. The
            ' progress bar has not been switched on yet, so it does not need to be turned off.
            If dtKABKOS.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Daten im Anzeigezeitraum vorhanden!")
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
                Exit Sub
            End If

            'Anzeige des Fortschrittsbalken ein
            L_PB_ANZ("EIN", dtKABKOS.Rows.Count)

            'Variablen definieren
            Dim intL_AZK As Integer
            Dim str_O_PNR As String
            Dim lng_O_LINR As Integer
            Dim str_O_ARNR As String
            Dim istL As Integer
            Dim strL_LNR As String
            Dim int_ZKM As Integer

            'Count auf 0 setzen
            intL_AZK = 0
            str_O_PNR = ""
            lng_O_LINR = 0
            str_O_ARNR = ""
            istL = 0
            strL_LNR = ""
            int_ZKM = 0

            'Tabelle um die Anzeigespalten MEN, EP_, GP_ und ALL erweitern
            dtKABKOS.Columns.Add("MEN", GetType(String))
            ' The added columns hold display strings. MENGE and PREIS stay numeric, and MEN, EP_,
            ' GP_ and ALL are the formatted views of them.
            dtKABKOS.Columns.Add("EP_", GetType(String))
            dtKABKOS.Columns.Add("GP_", GetType(String))
            dtKABKOS.Columns.Add("ALL", GetType(String))

            Dim intL_Z As Integer

            'Schleife über alle Datenzeilen
            For intL_Z = 0 To dtKABKOS.Rows.Count - 1
                'Einen Schritt weiterrücken PB()
                UPB.PerformStep()
                Dim numrows As Integer
                numrows = dtKABKOS.Rows.Count
                'Nach Read Zeilen Refresh damit die Forms aufgebaut wird
                intL_AZK = (intL_Z Mod 100)
                ' The status line and form are refreshed on every 100th row, never on row 0, e.g.
                ' 250 rows give updates at rows 100 and 200.
                If intL_AZK = 0 And intL_Z > 0 Then
                    iBS_SetStatusText("Einlesen Lieferscheine... ['" & intL_Z & "' von'" & numrows & "'] aktiv...")
                    Me.Refresh()
                End If

                Dim dtrKSTR As DataRow
                dtrKSTR = dtKABKOS.Rows(intL_Z)
                ' Trimming PROJEKT and KUBEZ1 in place matters because ALL below is built from
                ' these trimmed values and the delete key is later read from PROJEKT.
                dtrKSTR.Item("PROJEKT") = iBSStr(dtKABKOS.Rows(intL_Z)("PROJEKT")).Trim
                dtrKSTR.Item("KUBEZ1") = iBSStr(dtKABKOS.Rows(intL_Z)("KUBEZ1")).Trim
                dtrKSTR.Item("MEN") = iBSDec(dtKABKOS.Rows(intL_Z)("MENGE")).ToString("###,###,##0.000")
                dtrKSTR.Item("EP_") = iBSDec(dtKABKOS.Rows(intL_Z)("PREIS")).ToString("###,###,##0.00")
                ' The total is computed on the decimal values before formatting, e.g. PREIS 2.50
                ' times MENGE 4.000 gives "10.00".
                dtrKSTR.Item("GP_") = (iBSDec(dtKABKOS.Rows(intL_Z)("PREIS")) * iBSDec(dtKABKOS.Rows(intL_Z)("MENGE"))).ToString("###,###,##0.00")
                ' ALL joins project number and KUBEZ1 without a separator, e.g. "P100" and "Halle"
                ' become "P100Halle".
                dtrKSTR.Item("ALL") = dtrKSTR.Item("PROJEKT") & dtrKSTR.Item("KUBEZ1")

            Next

            'Tabelle binden
            dvKABKOS = New DataView(dtKABKOS)
            ' An empty RowFilter shows every row of dtKABKOS in the grid.
            dvKABKOS.RowFilter = ""
            KOANZ.DataSource = dvKABKOS


            'Tabelle anzeigen und nach vorne holen
            iBS_SetStatusText("Fertig")
            Me.Refresh()
            KOANZ.Show()

        Catch Excp As System.Exception
            ' The exception and current stack trace are handed to GL.Fehlermeldung, and the method
            ' returns with the grid still hidden; the Finally block disposes the command.
            Dim stTrace As New StackTrace()
            Dim Fehler As New GL.Fehlermeldung(stTrace, Excp, False, "")
            Exit Sub
        Finally
            If Not cmdKABKOS Is Nothing Then
                cmdKABKOS.Dispose()
            End If
        End Try


        'Mauszeiger wieder freigeben
        Cursor.Current = Cursors.Arrow
        'Anzeige Fortschrittsbalken aus
        L_PB_ANZ("AUS", 0)

    End Sub

    ''' <summary>
    ''' A cell click loads the clicked entry into the edit fields. Clicks are ignored while
    ''' StartMerker is True or when no cell is active.
    ''' </summary>
    Private Sub KOANZ_ClickCell(sender As Object, e As ClickCellEventArgs) Handles KOANZ.ClickCell
        'Click auf das lese-Control Feld
        If StartMerker = True Then Exit Sub
        If KOANZ.ActiveCell Is Nothing Then Exit Sub

        ' Selecting the clicked row also makes it count as a delete candidate for a later
        ' right-click in L_KO_LOE.
        KOANZ.ActiveRow.Activate()
        KOANZ.ActiveRow.Selected = True

        L_KO_ANZ1(iBSStr(KOANZ.ActiveRow.Cells("PROJEKT").Value).Trim, iBSInt(KOANZ.ActiveRow.Cells("IDENT").Value))
    End Sub


    ''' <summary>
    ''' A right mouse button press anywhere on the grid starts the delete dialog for the rows
    ''' selected at that moment; L_KO_LOE returns at once if none are selected.
    ''' </summary>
    Private Sub KOANZ_MouseDown(sender As Object, e As MouseEventArgs) Handles KOANZ.MouseDown
        If e.Button = MouseButtons.Right Then
            'Rechten Maustaste wurde gedrückt. Ziehe den Löschdialog hoch
            L_KO_LOE()
        ElseIf e.Button = MouseButtons.Left Then

        End If

    End Sub

End Class
