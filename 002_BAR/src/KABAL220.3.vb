' Loads the positions of one project from the KABPOS table and prepares them for the position grid
' OZANZ, either as a flat list or through tree builders chosen by how many OZ stages are in use.
' It also loads the long text and the note of a single position. KAS113_LSHIFT splits each OZ into
' the shared G_ fields, which later steps read, chiefly G_DROZ for display and messages.
' L_OZ_LESEN must fill dtKABPOS before the list or tree code runs. DollarStatus carries the
' outcome between these methods, and the progress bar is switched on with L_PB_ANZ("EIN") and off
' with L_PB_ANZ("AUS").
Option Explicit On

Imports System.Data.Odbc
Imports System.Data.DataRow
Imports System.Runtime

Imports Microsoft
Imports System.Runtime.InteropServices
Imports GL

Partial Friend Class KABAL220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "OZ einsetzen"
    ''' <summary>
    ''' Shows the position held in OZAktuell. It loads the long text into RichTextBox and H_LANG,
    ''' then the note into NOTIZ. If the position does not exist, it leaves DollarStatus at -1.
    ''' </summary>
    Sub L_ANZ_OZ()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Fills the G_ fields from OZAktuell; G_DROZ is the form of the OZ that the not-found
        ' message below shows.
        KAS113.KAS113_LSHIFT(OZAktuell,
                    G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND,
                    G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

        Dim sqlCommand1 As New Odbc.OdbcCommand
        sqlCommand1.Parameters.Clear()

        Try
            sqlCommand1.Connection = cnnPGMKAIBS
            sqlCommand1.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            sqlCommand1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            sqlCommand1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            sqlCommand1.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell

            sqlCommand1.CommandType = CommandType.Text
            daKABPO1.SelectCommand = sqlCommand1
            dtKABPO1 = New DataTable
            daKABPO1.Fill(dtKABPO1)

            If dtKABPO1.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Position '" & G_DROZ & "' ist nicht vorhanden!")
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
                ' DollarStatus is 0 while the box is shown and set to -1 afterwards, so callers
                ' see a failed lookup.
                DollarStatus = 0
                ASK()
                DollarStatus = -1
                Exit Sub
            End If

            Try
                ' Formatted RTF_LANG is preferred; the plain LANG column is used only when no RTF
                ' value is stored.
                If dtKABPO1.Rows(0)("RTF_LANG") = Nothing Then
                    RichTextBox.Text = iBSStr(dtKABPO1.Rows(0)("LANG")).Trim
                Else
                    RichTextBox.Rtf = dtKABPO1.Rows(0)("RTF_LANG")
                End If

                ' After RTF is loaded, RichTextBox.Text returns the plain text without formatting
                ' codes, so H_LANG always receives plain text.
                H_LANG.Value = RichTextBox.Text
            Catch ex As Exception
                RichTextBox.Text = iBSStr(dtKABPO1.Rows(0)("LANG")).Trim
                H_LANG.Value = RichTextBox.Text
            End Try

        Catch ex As Exception
            ' On a query error the note is not loaded and NOTIZ keeps its previous value.
            Dim myST As New StackTrace(True)
            Dim Fehler As New Fehlermeldung(myST, ex, False, "")
            Exit Sub
        Finally
            If Not sqlCommand1 Is Nothing Then
                sqlCommand1.Dispose()
            End If
        End Try

        ' Cleared before the lookup so a position without a KABPON row does not show the previous
        ' position's note.
        NOTIZ.Value = "" 'Text löschen


        Dim sqlCommand3 As New Odbc.OdbcCommand
        Try

            sqlCommand3.Connection = cnnPGMKAIBS
            sqlCommand3.CommandText = "SELECT * FROM KABPON WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            sqlCommand3.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            sqlCommand3.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            sqlCommand3.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell

            sqlCommand3.CommandType = CommandType.Text
            daKABPON.SelectCommand = sqlCommand3
            dtKABPON = New DataTable
            daKABPON.Fill(dtKABPON)

            If dtKABPON.Rows.Count > 0 Then
                ' Only the first matching note row is used.
                NOTIZ.Value = iBSStr(dtKABPON.Rows(0)("NOTIZ")).Trim
            End If

        Catch ex As Exception
            Dim myST As New StackTrace(True)
            Dim Fehler As New Fehlermeldung(myST, ex, False, "")
        Finally
            If Not sqlCommand3 Is Nothing Then
                sqlCommand3.Dispose()
            End If
        End Try


    End Sub
#End Region

#Region "Alle Benötigten OZ einlesen"
    ''' <summary>
    ''' Reads every position of the project, sorted by OZ, into dtKABPOS and starts the progress bar
    ''' sized to the row count. On an empty project it closes the form.
    ''' </summary>
    Private Sub L_OZ_LESEN()
        iBS_SetStatusText("Einlesen Positionen (Datenbankzugriff) aktiv...")
        Refresh()

        DollarStatus = 0

        ' The grid stays hidden while it is reloaded; L_OZ_LIST shows it again.
        OZANZ.Hide()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim sqlCommand1 As New Odbc.OdbcCommand
        sqlCommand1.Parameters.Clear()

        Try
            sqlCommand1.Parameters.Clear()
            sqlCommand1.Connection = cnnPGMKAIBS
            sqlCommand1.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
            sqlCommand1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            sqlCommand1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ' This fixed string is a lower bound in a character comparison, so only OZ values that
            ' sort after it are read.
            sqlCommand1.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"

            sqlCommand1.CommandType = CommandType.Text
            daKABPOS.SelectCommand = sqlCommand1
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            ' When there are no rows, the form is closed and DollarStatus stays 0, not -1.
            If dtKABPOS.Rows.Count = 0 Then

                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Positionen im Projekt vorhanden!")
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

                Me.Close()
                Exit Sub
            End If

            ' The bar is started here; the callers switch it off with L_PB_ANZ("AUS").
            L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

        Catch ex As Exception
            Dim myST As New StackTrace(True)
            Dim Fehler As New Fehlermeldung(myST, ex, False, "")
            ' Only this exception path sets -1, which L_OZ_LIST checks.
            DollarStatus = -1
            Exit Sub
        Finally
            If Not sqlCommand1 Is Nothing Then
                sqlCommand1.Dispose()
            End If
        End Try


        iBS_SetStatusText("")
        Refresh()
    End Sub
#End Region

#Region "Positionen anzeigen als TREE"

    ''' <summary>
    ''' Reads the positions, then builds either a tree or the list. It then makes sure OZAktuell is
    ''' set and selects that position in the grid.
    ''' </summary>
    Private Sub L_OZ_TREE()


        L_OZ_LESEN()

        ' The G_OZST values come from the most recent KAS113_LSHIFT call, so the deepest stage
        ' level in use decides which tree builder runs.
        If G_OZST5 > 0 Then
            'Baumstruktur
            L_OZ_TREE5()
        ElseIf G_OZST4 > 0 Then
            'Baumstruktur
            L_OZ_TREE4()
        ElseIf G_OZST3 > 0 Then
            'Baumstruktur
            L_OZ_TREE3()
        ElseIf G_OZST2 > 0 Then
            'Baumstruktur
            L_OZ_TREE2()
        ElseIf G_OZST1 > 0 Then
            'Baumstruktur
            L_OZ_TREE1()
        Else
            ' L_OZ_LIST calls L_OZ_LESEN itself, so the positions are read a second time on this
            ' path.
            L_OZ_LIST()
        End If

        L_PB_ANZ("AUS", 0)

        ' In VB, an empty string also compares equal to Nothing, so an empty OZAktuell triggers
        ' this search.
        If OZAktuell = Nothing Then
            Try
                ' Picks the first row among the first 11 whose KZ_STUFE is False. With fewer rows,
                ' the index error is swallowed and OZAktuell may stay empty.
                For I As Integer = 0 To 10
                    If iBSBool(dtKABPOS.Rows(I)("KZ_STUFE")) = False Then
                        OZAktuell = iBSStr(dtKABPOS.Rows(I)("OZ"))
                        Exit For
                    End If
                Next
            Catch ex As Exception
            End Try
        End If

        'First Aktuellen Knoten lokalisieren
        For Each AktRow As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
            ' The loop stops at the first grid row for which L_HOLE_OZ returns True.
            If L_HOLE_OZ(AktRow) = True Then
                Exit Sub
            End If
        Next

    End Sub

#End Region

#Region "Positionen anzeigen als LISTE"

    ''' <summary>
    ''' Adds display columns to dtKABPOS and fills them row by row. It then binds the table to the
    ''' grid as a flat list.
    ''' </summary>
    Private Sub L_OZ_LIST()


        L_OZ_LESEN()
        ' Stops only after a read error; an empty project has already closed the form.
        If DollarStatus < 0 Then Exit Sub

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' These columns hold formatted strings for display; the numeric source columns stay
        ' unchanged.
        dtKABPOS.Columns.Add("DROZ", System.Type.GetType("System.String"))
        dtKABPOS.Columns.Add("LVM_", System.Type.GetType("System.String"))
        dtKABPOS.Columns.Add("DIM_", System.Type.GetType("System.String"))
        dtKABPOS.Columns.Add("KURZ", System.Type.GetType("System.String"))
        dtKABPOS.Columns.Add("PART", System.Type.GetType("System.String"))
        dtKABPOS.Columns.Add("EP__", System.Type.GetType("System.String"))
        dtKABPOS.Columns.Add("GP__", System.Type.GetType("System.String"))

        iBS_SetStatusText("Aufbereiten der Positionen aktiv...")
        Refresh()
        L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
        Dim pba As Integer = 0
        Dim P_PART As String = ""

        ' The step interval grows with the row count. For example, 750 rows give rr Mod 100, so
        ' the bar steps at rows 100, 200 and so on. Under 50 rows, pba is always 0, so every row
        ' after the first takes a step.
        For rr As Integer = 0 To dtKABPOS.Rows.Count - 1
            If dtKABPOS.Rows.Count < 50 Then
                pba = 0
            ElseIf dtKABPOS.Rows.Count < 100 Then
                pba = rr Mod 10
            ElseIf dtKABPOS.Rows.Count < 500 Then
                pba = rr Mod 50
            ElseIf dtKABPOS.Rows.Count < 1000 Then
                pba = rr Mod 100
            ElseIf dtKABPOS.Rows.Count < 2000 Then
                pba = rr Mod 200
            ElseIf dtKABPOS.Rows.Count < 3000 Then
                pba = rr Mod 300
            ElseIf dtKABPOS.Rows.Count < 4000 Then
                pba = rr Mod 400
            ElseIf dtKABPOS.Rows.Count < 5000 Then
                pba = rr Mod 500
            Else
                pba = rr Mod 1000
            End If

            If pba = 0 And rr > 0 Then
                UPB.PerformStep()
                iBS_SetStatusText("Aufbereiten der Positionen ['" & rr & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                Refresh()
            End If

            ' Overwrites the shared G_ fields for each row; G_DROZ becomes this row's display OZ.
            KAS113.KAS113_LSHIFT(CStr(dtKABPOS.Rows(rr)("OZ")),
                          G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND,
                          G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            With dtKABPOS.Rows(rr)
                .Item("DROZ") = G_DROZ
                .Item("KURZ") = iBSStr(dtKABPOS.Rows(rr)("TEXT")).Trim

                ' A non-empty DRUCK_OZ is shown in brackets in front of the short text.
                If iBSStr(dtKABPOS.Rows(rr)("DRUCK_OZ")).Trim <> "" Then
                    .Item("KURZ") = "[" & iBSStr(dtKABPOS.Rows(rr)("DRUCK_OZ")).Trim & "] " & .Item("KURZ")
                End If

                ' Stage rows get blank quantity, unit and unit price. PART and GP__ are not set
                ' for them and stay null.
                If iBSBool(dtKABPOS.Rows(rr)("KZ_STUFE")) = True Then
                    .Item("LVM_") = ""
                    .Item("DIM_") = ""
                    .Item("EP__") = ""
                Else
                    P_PART = ""
                    ' POSART "N" or 1 needs no lookup in KABPOA, so PART stays empty.
                    If iBSStr(dtKABPOS.Rows(rr)("POSART")).Trim = "N" Or iBSInt(dtKABPOS.Rows(rr)("POSART")) = 1 Then

                    Else
                        L_LESE_PA(iBSStr(dtKABPOS.Rows(rr)("POSART")).Trim, P_PART, "")
                    End If
                    .Item("PART") = P_PART
                    ' Quantity is shown with three decimals and group separators, for example
                    ' 1234.5 as 1.234,500 under a German culture.
                    .Item("LVM_") = iBSDec(dtKABPOS.Rows(rr)("LV_MENGE")).ToString("###,###,##0.000")
                    .Item("DIM_") = iBSStr(dtKABPOS.Rows(rr)("DIM")).Trim

                    ' The target unit price EP_ZIEL wins when it is non-zero; otherwise the
                    ' calculated EP_KAL is shown.
                    If iBSDec(dtKABPOS.Rows(rr)("EP_ZIEL")) = 0 Then
                        .Item("EP__") = iBSDec(dtKABPOS.Rows(rr)("EP_KAL")).ToString("###,###,##0.00") 'EP_KAL
                        ' The "0,00" check matches only where the current culture uses a comma as
                        ' decimal separator; zero is then shown as blank.
                        If .Item("EP__") = "0,00" Then .Item("EP__") = "" 'EP_KAL
                    Else
                        .Item("EP__") = iBSDec(dtKABPOS.Rows(rr)("EP_ZIEL")).ToString("###,###,##0.00") 'EP_ZIEL
                        If .Item("EP__") = "0,00" Then .Item("EP__") = ""
                    End If

                    .Item("GP__") = iBSDec(dtKABPOS.Rows(rr)("GP_KAL")).ToString("###,###,##0.00") 'GP_KAL
                    If .Item("GP__") = "0,00" Then .Item("GP__") = ""
                End If

                ' If no position is current yet, the first stage row becomes OZAktuell.
                If OZAktuell = "" And iBSBool(dtKABPOS.Rows(rr)("KZ_STUFE")) = True Then

                    OZAktuell = iBSStr(dtKABPOS.Rows(rr)("OZ"))
                End If
            End With
        Next
        P_TREE = False
        OZANZ.Show()
        ' The grid is bound only after every row is prepared, so it never shows half-filled
        ' columns.
        OZANZ.DataSource = dtKABPOS.DefaultView

        iBS_SetStatusText("Fertig")
        Refresh()
        OZANZ.Focus()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
        L_PB_ANZ("AUS", 0)
    End Sub

#End Region

#Region "PA lesen"
    ''' <summary>
    ''' Looks up position type _part in KABPOA. _nep returns "Text", "NEP" or "", and _bpa returns
    ''' the type's name.
    ''' </summary>
    Private Sub L_LESE_PA(_part As String, ByRef _nep As String, ByRef _bpa As String)
        _nep = ""
        _bpa = ""

        Dim sqlCommand1 As New Odbc.OdbcCommand
        Try
            sqlCommand1.Connection = cnnPGMKAIBS
            ' A match on either the number or the short code counts. iBSInt converts _part for the
            ' numeric NUMMER column.
            sqlCommand1.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER = ? OR KURZ = ?)"
            sqlCommand1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            sqlCommand1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            sqlCommand1.Parameters.Add("NUMMER", Odbc.OdbcType.Int).Value = iBSInt(_part)
            sqlCommand1.Parameters.Add("KURZ", Odbc.OdbcType.Char).Value = _part

            sqlCommand1.CommandType = CommandType.Text
            daKABPOA1.SelectCommand = sqlCommand1
            dtKABPOA1 = New DataTable
            daKABPOA1.Fill(dtKABPOA1)

            ' An unknown type shows a warning and returns "????" as _bpa, while _nep stays empty.
            If dtKABPOA1.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Bei der Position '" & G_DROZ & "' ist die Projektpositionsart '" & _part & "' nicht definiert!")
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
                _bpa = "????"
                Exit Sub
            End If
        Catch ex As Exception
            Dim myST As New StackTrace(True)
            Dim Fehler As New Fehlermeldung(myST, ex, False, "")
            ' On a query error both outputs stay empty.
            Exit Sub
        Finally
            If Not sqlCommand1 Is Nothing Then
                sqlCommand1.Dispose()
            End If
        End Try

        ' NURTEXT takes precedence over NEP. Only the first returned row is used when several rows
        ' match.
        If iBSBool(dtKABPOA1.Rows(0)("NURTEXT")) = True Then
            _nep = "Text"
        ElseIf iBSBool(dtKABPOA1.Rows(0)("NEP")) = True Then
            _nep = "NEP"
        End If
        _bpa = iBSStr(dtKABPOA1.Rows(0)("BEZEICHNUNG")).Trim
    End Sub
#End Region

End Class
