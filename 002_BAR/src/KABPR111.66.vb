' Handles right-clicks on the ninth and tenth favourite buttons, and maps a numeric program
' variant to the program that is launched next. A right-click unchecks all ten favourite buttons
' and asks through ASK whether to remove the favourite or move it one slot. It then rewrites the
' user's KAUSERZ row, whose DATEN column holds each slot as the keyed items PROG_Nxx and PROG_Bxx.
' Removal hides the button and its separator directly, while a move calls L_HOLE_PF to rebuild the
' bar. L_FOLGE sets FolgeProgramm, records LetzteVariante and calls L_AUFRUF_QUICKY, with ASKText
' and DollarStatus carrying dialog text in and the answer out.
Imports System.Drawing.Printing
Imports System.IO
Imports System.Data.Odbc

Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Aloaha_ZUGFeRD.ZUGFeRD

Imports System.Net.NetworkInformation

Imports Ionic.Zip
Imports GL


Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Right-click menu for favourite slot 9. Status 2 removes it, 3 swaps it with slot 10 and 4
    ''' swaps it with slot 8. Each branch loads, edits and saves the single KAUSERZ row of the
    ''' current user.
    ''' </summary>
    Private Sub tsb_P09_MouseDown(sender As Object, e As MouseEventArgs) Handles tsb_P09.MouseDown
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                ' Every favourite button is unchecked before the dialog opens, whatever the answer
                ' turns out to be.
                tsb_P01.Checked = False
                tsb_P02.Checked = False
                tsb_P03.Checked = False
                tsb_P04.Checked = False
                tsb_P05.Checked = False
                tsb_P06.Checked = False
                tsb_P07.Checked = False
                tsb_P08.Checked = False
                tsb_P09.Checked = False
                tsb_P10.Checked = False
                ' ASKText is emptied first so that items from an earlier dialog do not carry over.
                ' Each PutItemID then sets one keyed item: T0 to T5 are text lines, B0 to B5 are
                ' button captions, and BI is a further item.
                BAR_Global.ASKText = ""
                PutItemID(ASKText, "T0", "Soll dieser Programmfavorit (=9) entfernt werden?")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "Abbruch")
                PutItemID(ASKText, "B1", "OK")
                PutItemID(ASKText, "B2", "Nach rechts verschieben")
                PutItemID(ASKText, "B3", "Nach links verschieben")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                ' DollarStatus is reset before ASK so that only this dialog's answer selects a
                ' branch. The branches below pair 2 with the OK caption B1, 3 with B2 (move right)
                ' and 4 with B3 (move left).
                DollarStatus = 0
                ASK()
                If DollarStatus = 2 Then
                    ' Removal path: fetch the user's row, blank both keys of slot 9, write the row
                    ' back and hide the button.
                    Dim PROC_CMD As New OdbcCommand
                    Try
                        PROC_CMD.Connection = cnnPGMKAIBS
                        ' The single ? is an ODBC positional placeholder, bound by order to the
                        ' BENUTZER parameter added on the next line, not by its name.
                        PROC_CMD.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                        PROC_CMD.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                        PROC_CMD.CommandType = CommandType.Text
                        daKAUSERZ.SelectCommand = PROC_CMD
                        daKAUSERZ.Fill(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim path As String = ""
                        ' If the select or the fill fails, the exception is handed to
                        ' Fehlermeldung and the handler ends without touching DATEN or the
                        ' buttons.
                        Dim ff As New Fehlermeldung(st, ex, False, path)

                        Exit Sub
                    Finally
                    End Try
                    ' The command builder derives insert, update and delete statements from the
                    ' select command just assigned. The True argument makes the generated
                    ' parameters take column names. daKAUSERZ.Update relies on these statements to
                    ' write the edited row back.
                    Dim custCB As New OdbcCommandBuilder(daKAUSERZ)
                    daKAUSERZ.InsertCommand = custCB.GetInsertCommand(True)
                    daKAUSERZ.UpdateCommand = custCB.GetUpdateCommand(True)
                    daKAUSERZ.DeleteCommand = custCB.GetDeleteCommand(True)
                    ' Only the first row is used. If the user has no KAUSERZ row, Rows(0) throws
                    ' here, outside any Try block.
                    Dim Temp As String = CType(dtKAUSERZ.Rows(0)!DATEN, String)
                    Dim Row As DataRow = dtKAUSERZ.Rows(0)

                    ' Emptying both the name key and the B key clears the slot. The move branches
                    ' test only the B key to decide whether a slot is empty.
                    PutItemID(Temp, "PROG_N09", "")
                    PutItemID(Temp, "PROG_B09", "")

                    ' Assigning to the fetched row marks it as modified, so the following Update
                    ' sends the generated UPDATE for it.
                    Row!DATEN = Temp
                    Row!BENUTZER = AppVar.BENUTZER

                    Try
                        ' On a failed save the handler returns before hiding the button, so slot 9
                        ' stays visible on the bar.
                        daKAUSERZ.Update(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim path As String = ""
                        Dim ff As New Fehlermeldung(st, ex, False, path)
                        Exit Sub
                    Finally
                        PROC_CMD.Dispose()
                    End Try


                    ' The button and its separator tss_P09 are hidden in place, without reloading
                    ' the bar from the database.
                    tsb_P09.Visible = False
                    tss_P09.Visible = False
                ElseIf DollarStatus = 3 Then
                    'Favoriten nach rechts verschieben
                    Dim PROC_CMD As New OdbcCommand
                    ' Move right: same fetch as the removal path, after which slots 9 and 10 are
                    ' exchanged inside DATEN.
                    Try
                        PROC_CMD.Connection = cnnPGMKAIBS
                        PROC_CMD.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                        PROC_CMD.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                        PROC_CMD.CommandType = CommandType.Text
                        daKAUSERZ.SelectCommand = PROC_CMD
                        daKAUSERZ.Fill(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim path As String = ""
                        Dim ff As New Fehlermeldung(st, ex, False, path)

                        Exit Sub
                    Finally
                    End Try
                    Dim custCB As New OdbcCommandBuilder(daKAUSERZ)
                    daKAUSERZ.InsertCommand = custCB.GetInsertCommand(True)
                    daKAUSERZ.UpdateCommand = custCB.GetUpdateCommand(True)
                    daKAUSERZ.DeleteCommand = custCB.GetDeleteCommand(True)
                    ' Temp is a working copy of DATEN. All slot edits happen on it, and they reach
                    ' the row only through the assignment to Row!DATEN further down.
                    Dim Temp As String = CType(dtKAUSERZ.Rows(0)!DATEN, String)
                    Dim Row As DataRow = dtKAUSERZ.Rows(0)
                    ' Slot 9's values are captured first because both outcomes below overwrite
                    ' PROG_N09 and PROG_B09 before, or while, slot 10 receives them.
                    Dim pn09 As String = iBSStr(GetItemID(Temp, "PROG_N09"))
                    Dim pb09 As String = iBSStr(GetItemID(Temp, "PROG_B09"))
                    ' Slot 10 counts as empty when its B key is blank. In that case slot 9 simply
                    ' moves across and is cleared: 9=A with 10 empty gives 9 empty and 10=A.
                    If iBSStr(GetItemID(Temp, "PROG_B10")) = "" Then
                        PutItemID(Temp, "PROG_N10", pn09)
                        PutItemID(Temp, "PROG_B10", pb09)
                        PutItemID(Temp, "PROG_N09", "")
                        PutItemID(Temp, "PROG_B09", "")
                    Else
                        ' Otherwise the two slots trade places: 9=A and 10=B become 9=B and 10=A.
                        PutItemID(Temp, "PROG_N09", iBSStr(GetItemID(Temp, "PROG_N10")))
                        PutItemID(Temp, "PROG_B09", iBSStr(GetItemID(Temp, "PROG_B10")))
                        PutItemID(Temp, "PROG_N10", pn09)
                        PutItemID(Temp, "PROG_B10", pb09)
                    End If

                    Row!DATEN = Temp
                    Row!BENUTZER = AppVar.BENUTZER

                    Try
                        daKAUSERZ.Update(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim path As String = ""
                        ' In the move branches a failed save does not leave the handler. L_HOLE_PF
                        ' below still runs and rebuilds the bar from whatever is stored.
                        Dim ff As New Fehlermeldung(st, ex, False, path)
                    Finally
                        PROC_CMD.Dispose()
                    End Try

                    ' L_HOLE_PF rebuilds the favourite buttons from the stored data, so the moved
                    ' entry shows up in its new position.
                    L_HOLE_PF()
                ElseIf DollarStatus = 4 Then
                    'Favoriten nach links verschieben
                    Dim PROC_CMD As New OdbcCommand
                    Try
                        PROC_CMD.Connection = cnnPGMKAIBS
                        PROC_CMD.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                        PROC_CMD.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                        PROC_CMD.CommandType = CommandType.Text
                        daKAUSERZ.SelectCommand = PROC_CMD
                        daKAUSERZ.Fill(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim path As String = ""
                        Dim ff As New Fehlermeldung(st, ex, False, path)

                        Exit Sub
                    Finally
                    End Try
                    Dim custCB As New OdbcCommandBuilder(daKAUSERZ)
                    daKAUSERZ.InsertCommand = custCB.GetInsertCommand(True)
                    daKAUSERZ.UpdateCommand = custCB.GetUpdateCommand(True)
                    daKAUSERZ.DeleteCommand = custCB.GetDeleteCommand(True)
                    Dim Temp As String = CType(dtKAUSERZ.Rows(0)!DATEN, String)
                    Dim Row As DataRow = dtKAUSERZ.Rows(0)
                    ' Move left mirrors the move-right branch, with slot 8 as the partner. For
                    ' example, 9=A and 8=B become 8=A and 9=B.
                    Dim pn09 As String = iBSStr(GetItemID(Temp, "PROG_N09"))
                    Dim pb09 As String = iBSStr(GetItemID(Temp, "PROG_B09"))

                    ' An empty slot 8, judged by a blank PROG_B08, just receives slot 9's values
                    ' while slot 9 is cleared.
                    If iBSStr(GetItemID(Temp, "PROG_B08")) = "" Then
                        PutItemID(Temp, "PROG_N08", pn09)
                        PutItemID(Temp, "PROG_B08", pb09)
                        PutItemID(Temp, "PROG_N09", "")
                        PutItemID(Temp, "PROG_B09", "")
                    Else
                        PutItemID(Temp, "PROG_N09", iBSStr(GetItemID(Temp, "PROG_N08")))
                        PutItemID(Temp, "PROG_B09", iBSStr(GetItemID(Temp, "PROG_B08")))
                        PutItemID(Temp, "PROG_N08", pn09)
                        PutItemID(Temp, "PROG_B08", pb09)
                    End If

                    Row!DATEN = Temp
                    Row!BENUTZER = AppVar.BENUTZER

                    Try
                        daKAUSERZ.Update(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim path As String = ""
                        Dim ff As New Fehlermeldung(st, ex, False, path)
                    Finally
                        PROC_CMD.Dispose()
                    End Try

                    ' The bar is rebuilt after the swap, whether or not the save above succeeded.
                    L_HOLE_PF()
                End If
            ' A left click is matched here but does nothing in this handler.
            Case Windows.Forms.MouseButtons.Left
        End Select

    End Sub

    ''' <summary>
    ''' Right-click menu for slot 10, the highest favourite slot handled in this class. Status 2
    ''' removes it and status 3 swaps it with slot 9; there is no move-right branch.
    ''' </summary>
    Private Sub tsb_P10_MouseDown(sender As Object, e As MouseEventArgs) Handles tsb_P10.MouseDown
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                tsb_P01.Checked = False
                tsb_P02.Checked = False
                tsb_P03.Checked = False
                tsb_P04.Checked = False
                tsb_P05.Checked = False
                tsb_P06.Checked = False
                tsb_P07.Checked = False
                tsb_P08.Checked = False
                tsb_P09.Checked = False
                tsb_P10.Checked = False
                BAR_Global.ASKText = ""
                PutItemID(ASKText, "T0", "Soll dieser Programmfavorit (=10) entfernt werden?")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "Abbruch")
                PutItemID(ASKText, "B1", "OK")
                ' B2 is the only move caption. B3 is never set for this dialog, so status 3 is the
                ' only move handled below.
                PutItemID(ASKText, "B2", "Nach links verschieben")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()
                ' Same removal path as for slot 9, applied to PROG_N10 and PROG_B10, with tsb_P10
                ' and tss_P10 hidden at the end.
                If DollarStatus = 2 Then
                    Dim PROC_CMD As New OdbcCommand
                    Try
                        PROC_CMD.Connection = cnnPGMKAIBS
                        PROC_CMD.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                        PROC_CMD.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                        PROC_CMD.CommandType = CommandType.Text
                        daKAUSERZ.SelectCommand = PROC_CMD
                        daKAUSERZ.Fill(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim path As String = ""
                        Dim ff As New Fehlermeldung(st, ex, False, path)

                        Exit Sub
                    Finally
                    End Try
                    Dim custCB As New OdbcCommandBuilder(daKAUSERZ)
                    daKAUSERZ.InsertCommand = custCB.GetInsertCommand(True)
                    daKAUSERZ.UpdateCommand = custCB.GetUpdateCommand(True)
                    daKAUSERZ.DeleteCommand = custCB.GetDeleteCommand(True)
                    Dim Temp As String = CType(dtKAUSERZ.Rows(0)!DATEN, String)
                    Dim Row As DataRow = dtKAUSERZ.Rows(0)

                    PutItemID(Temp, "PROG_N10", "")
                    PutItemID(Temp, "PROG_B10", "")

                    Row!DATEN = Temp
                    Row!BENUTZER = AppVar.BENUTZER

                    Try
                        daKAUSERZ.Update(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim path As String = ""
                        ' Unlike the slot 9 removal, a failed save here does not end the handler,
                        ' so the button and separator are still hidden below.
                        Dim ff As New Fehlermeldung(st, ex, False, path)
                    Finally
                        PROC_CMD.Dispose()
                    End Try

                    tsb_P10.Visible = False
                    tss_P10.Visible = False
                ElseIf DollarStatus = 3 Then
                    'Favoriten nach links verschieben
                    Dim PROC_CMD As New OdbcCommand
                    Try
                        PROC_CMD.Connection = cnnPGMKAIBS
                        PROC_CMD.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
                        PROC_CMD.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                        PROC_CMD.CommandType = CommandType.Text
                        daKAUSERZ.SelectCommand = PROC_CMD
                        daKAUSERZ.Fill(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim path As String = ""
                        Dim ff As New Fehlermeldung(st, ex, False, path)

                        Exit Sub
                    Finally
                    End Try
                    Dim custCB As New OdbcCommandBuilder(daKAUSERZ)
                    daKAUSERZ.InsertCommand = custCB.GetInsertCommand(True)
                    daKAUSERZ.UpdateCommand = custCB.GetUpdateCommand(True)
                    daKAUSERZ.DeleteCommand = custCB.GetDeleteCommand(True)
                    Dim Temp As String = CType(dtKAUSERZ.Rows(0)!DATEN, String)
                    Dim Row As DataRow = dtKAUSERZ.Rows(0)
                    ' Slot 10's values are captured before the exchange overwrites them.
                    Dim pn10 As String = iBSStr(GetItemID(Temp, "PROG_N10"))
                    Dim pb10 As String = iBSStr(GetItemID(Temp, "PROG_B10"))

                    ' Slot 10 moves into slot 9 when slot 9's B key is blank, and slot 10 is then
                    ' cleared.
                    If iBSStr(GetItemID(Temp, "PROG_B09")) = "" Then
                        PutItemID(Temp, "PROG_N09", pn10)
                        PutItemID(Temp, "PROG_B09", pb10)
                        PutItemID(Temp, "PROG_N10", "")
                        PutItemID(Temp, "PROG_B10", "")
                    Else
                        ' Otherwise the slots trade places: 9=A and 10=B become 9=B and 10=A.
                        PutItemID(Temp, "PROG_N10", iBSStr(GetItemID(Temp, "PROG_N09")))
                        PutItemID(Temp, "PROG_B10", iBSStr(GetItemID(Temp, "PROG_B09")))
                        PutItemID(Temp, "PROG_N09", pn10)
                        PutItemID(Temp, "PROG_B09", pb10)
                    End If

                    Row!DATEN = Temp
                    Row!BENUTZER = AppVar.BENUTZER

                    Try
                        daKAUSERZ.Update(dtKAUSERZ)
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim path As String = ""
                        Dim ff As New Fehlermeldung(st, ex, False, path)
                    Finally
                        PROC_CMD.Dispose()
                    End Try

                    ' The bar is rebuilt from the stored favourites so that the exchanged slots
                    ' are shown in their new order.
                    L_HOLE_PF()
                End If
            ' Left clicks on slot 10 are matched but do nothing here.
            Case Windows.Forms.MouseButtons.Left
        End Select

    End Sub

    ''' <summary>
    ''' Maps the variant number in _folge to a program code, records it as the last variant and
    ''' launches it through L_AUFRUF_QUICKY. Variant 900 and unknown numbers leave the method early.
    ''' </summary>
    Private Sub L_FOLGE(ByVal _folge As String)
        'Welches Programm nun als nächstes starten?
        Cursor.Current = Cursors.WaitCursor
        ' The shared project values are refreshed from the header fields before any branch runs,
        ' so this also happens on the 900 and unknown-variant exits.
        PROJEKT_AKT = CStr(H_NUMMER.Value)
        PROJEKT_ANZ = CStr(H_NUMMER.Value & " " & A_PROJEKT.Value)
        BAUHERR_ANZ = CStr("Bauherr: " & BAUHERR.Value)
        Dim sav_Firma As Integer = PR_FIRMA 'wird von Prozeduren auf NULL gesetzt
        ' Each ElseIf converts _folge again with iBSInt, and the first match sets FolgeProgramm;
        ' for example, "20" gives KASMA020. The codes do not always echo the number: 380 maps to
        ' KABRK300 and 720 maps to KABDT111.
        If iBSInt(_folge) = 1 Then      'Projektverwaltung
            FolgeProgramm = "KASFT001"
        ElseIf iBSInt(_folge) = 2 Then  'Adressen
            FolgeProgramm = "GLADRESSEN"
        ElseIf iBSInt(_folge) = 3 Then  'Messen & Regeln
            FolgeProgramm = "GLME"
        ElseIf iBSInt(_folge) = 4 Then  'Positionsverwaltung
            FolgeProgramm = "KASPA004"
        ElseIf iBSInt(_folge) = 6 Then  'Gewerke
            FolgeProgramm = "KASGW006"
        ElseIf iBSInt(_folge) = 7 Then  'Stammdaten
            FolgeProgramm = "KASST007"
        ElseIf iBSInt(_folge) = 8 Then  'BKs
            FolgeProgramm = "KASBK008"
        ElseIf iBSInt(_folge) = 9 Then  'TXs
            FolgeProgramm = "KASTX009"
        ElseIf iBSInt(_folge) = 10 Then  'Kalkulation
            FolgeProgramm = "KASKA010"
        ElseIf iBSInt(_folge) = 12 Then  'Abschlagsrechnungen / Stunden
            FolgeProgramm = "KASSA012"
        ElseIf iBSInt(_folge) = 15 Then  'LVs
            FolgeProgramm = "KASKT015"
        ElseIf iBSInt(_folge) = 20 Then          'Angebot schreiben/generieren
            FolgeProgramm = "KASMA020"
        ElseIf iBSInt(_folge) = 22 Then          'Geräte
            FolgeProgramm = "KASGE022"
        ElseIf iBSInt(_folge) = 24 Then          'Lohn
            FolgeProgramm = "KASLO024"
        ElseIf iBSInt(_folge) = 25 Then          'Sätze/Mitarbeiter
            FolgeProgramm = "KASSM025"
        ElseIf iBSInt(_folge) = 30 Then         'Tagesleistungslisten
            FolgeProgramm = "KASTL030"
        ElseIf iBSInt(_folge) = 80 Then         'Formularverwaltung+Textbausteine
            FolgeProgramm = "KASFO080"

        ElseIf iBSInt(_folge) = 113 Then        'Einkauf
            FolgeProgramm = "KABPO113"
        ElseIf iBSInt(_folge) = 115 Then        'Materiallager
            FolgeProgramm = "KABGO115"
        ElseIf iBSInt(_folge) = 280 Then        'Besprechungsprotokolle
            FolgeProgramm = "KAL280"
        ElseIf iBSInt(_folge) = 285 Then        'Bautagebuch
            FolgeProgramm = "KAL285"

        ElseIf iBSInt(_folge) = 210 Then        'Abbuchungen
            FolgeProgramm = "KABSK210"
        ElseIf iBSInt(_folge) = 213 Then        'Kontakte
            FolgeProgramm = "KABKK213"
        ElseIf iBSInt(_folge) = 215 Then        'Listen
            FolgeProgramm = "KABTK215"
        ElseIf iBSInt(_folge) = 220 Then        'ENTWICKLUNG
            FolgeProgramm = "KABEN220"
        ElseIf iBSInt(_folge) = 250 Then        'Anwesenheitsliste
            FolgeProgramm = "KAL250"
        ElseIf iBSInt(_folge) = 255 Then        'Urlaubsplanung
            FolgeProgramm = "KABUR255"
        ElseIf iBSInt(_folge) = 265 Then        'Gehaltsabrechnung
            FolgeProgramm = "KAL265"
        ElseIf iBSInt(_folge) = 266 Then        'Gehaltsabrechnung
            FolgeProgramm = "KAL266"
        ElseIf iBSInt(_folge) = 268 Then        'Gehaltsabrechnung
            FolgeProgramm = "KAL268"

        ElseIf iBSInt(_folge) = 300 Then        'Geschäftsmonat buchen
            FolgeProgramm = "KABGM300"
        ElseIf iBSInt(_folge) = 305 Then        'Terminmonitor
            FolgeProgramm = "KABTM305"
        ElseIf iBSInt(_folge) = 310 Then        'Finanzmonitor
            FolgeProgramm = "KABME310"
        ElseIf iBSInt(_folge) = 350 Then        'Grundsicherung
            FolgeProgramm = "KAL350"
        ElseIf iBSInt(_folge) = 370 Then        'Kassen-/Bank-Buch
            FolgeProgramm = "KAL370"
        ElseIf iBSInt(_folge) = 373 Then        'Soll-Ist-Vergleichsliste
            FolgeProgramm = "KAL373"
        ElseIf iBSInt(_folge) = 374 Then        'Privatentnahmen
            FolgeProgramm = "KAL374"
        ElseIf iBSInt(_folge) = 380 Then        'Kassenbuch nach BMF
            FolgeProgramm = "KABRK300"

        ElseIf iBSInt(_folge) = 500 Then        'Info Telefon
            FolgeProgramm = "KABKO500"
        ElseIf iBSInt(_folge) = 510 Then        'NoTiz
            FolgeProgramm = "KABNK510"
        ElseIf iBSInt(_folge) = 600 Then        'Bankeinzug
            FolgeProgramm = "KAL600"
        ElseIf iBSInt(_folge) = 601 Then        'DATEV
            FolgeProgramm = "KAL601"
        ElseIf iBSInt(_folge) = 602 Then        'Archiv KAZIP
            FolgeProgramm = "KAL602"
        ElseIf iBSInt(_folge) = 603 Then        'Arbeitnehmer-Sparzulage
            FolgeProgramm = "KAL603"
        ElseIf iBSInt(_folge) = 604 Then
            FolgeProgramm = "KAL604"            'Tagesabschluss
        ElseIf iBSInt(_folge) = 700 Then        'Archivierung
            FolgeProgramm = "KABAR700"
        ElseIf iBSInt(_folge) = 710 Then        'Datenräume
            FolgeProgramm = "KABRA710"
        ElseIf iBSInt(_folge) = 720 Then        'Datenaustausch
            FolgeProgramm = "KABDT111"
        ElseIf iBSInt(_folge) = 722 Then        'Uebertragungen
            FolgeProgramm = "KABEU111"
        ElseIf iBSInt(_folge) = 730 Then        'ZUFeRD-Rechnungen
            FolgeProgramm = "KABA8730"
        ElseIf iBSInt(_folge) = 790 Then        'Mastertable
            FolgeProgramm = "KABIE790"
        ElseIf iBSInt(_folge) = 795 Then        'Adressbuch-Upload
            FolgeProgramm = "KABUB795"
        ElseIf iBSInt(_folge) = 900 Then
            ' Variant 900 only clicks the menu item tsm_KADFA900 and returns. FolgeProgramm and
            ' LetzteVariante stay unchanged, and the tooltip keeps the previous last variant.
            tsm_KADFA900.PerformClick()
            Exit Sub
        ElseIf iBSInt(_folge) = 920 Then
            FolgeProgramm = "KADGL920"
        ElseIf iBSInt(_folge) = 995 Then
            FolgeProgramm = "KADPP995"          'Präferenzen
        ElseIf iBSInt(_folge) = 999 Then
            FolgeProgramm = "FTP999"            'Zugangsdescriptor FTP
        Else
            ' A number without a branch, such as "17", shows "Die Variante '17' ist nicht
            ' vorhanden!" with a single OK button. The method then returns before LetzteVariante
            ' is changed.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Variante '" & _folge & "' ist nicht vorhanden!")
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
        ' Two targets get extra preparation before the launch: KASST007 first runs L_HOLE_ST, and
        ' KASFT001 triggers a click on the F3 button.
        If FolgeProgramm = "KASST007" Then L_HOLE_ST()
        If FolgeProgramm = "KASFT001" Then F3.PerformClick()
        ' LetzteVariante keeps the raw _folge text, and the tooltip of tsb_KABKA215 shows it; for
        ' "20" it ends in "= 20".
        LetzteVariante = _folge
        tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & LetzteVariante

        ' FolgeProgramm holds the code chosen above at the moment L_AUFRUF_QUICKY is called.
        L_AUFRUF_QUICKY()

        ' FolgeProgramm is emptied once the launch call returns, so it holds a code only between
        ' the dispatch above and this line.
        FolgeProgramm = ""

    End Sub
End Class
