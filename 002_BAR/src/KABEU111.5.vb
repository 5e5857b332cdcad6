' Code behind the KABEU111 form that pastes clipboard columns into the EXANZ grid and writes a
' meta position to the KABPOS table over ODBC. L_EIN_OZ, or L_EIN_DO when no OZ exist yet,
' rebuilds EXCEL_EIN with one row per clipboard line, binds it to EXANZ and sets HITS to the row
' count. The other L_EIN_* methods proceed only when HITS is nonzero; each writes one clipboard
' line into one column of each grid row, starting at the first row and moving down. Dialogs are
' built by filling ASKText with PutItemID and calling ASK, which reports the pressed button
' through DollarStatus. L_META_NEU deletes any KABPOS row with the same firm, project and OZ,
' inserts a new one, reloads it and then fills in and saves its remaining fields.
#Region " Imports "
Imports Microsoft.VisualBasic
Imports VB = Microsoft.VisualBasic
Imports System.IO.Path
Imports System.Data.Odbc

Imports System.Threading.Thread
Imports System.Diagnostics

Imports iBS = CYLARIA.ENTW.iBS

Imports GL.UFModule

Imports BAR.BAR_Global
Imports BAR.BAR_Subs

#End Region

Partial Friend Class KABEU111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Daten "

#End Region

#Region " Meta Positionen "
    ''' <summary>
    ''' Keeps one KABPOS row per firm, project and OZ: the old row is deleted, a key-only row is
    ''' inserted through daKABPOS, reloaded, and then given its text, level flag and zero amounts in
    ''' a second Update.
    ''' </summary>
    Sub L_META_NEU(ByVal ozneu As String)

        ' An empty OZ writes nothing, not even the delete.
        If ozneu = "" Then Exit Sub

        Dim sqlCom As New OdbcCommand
        Try
            With sqlCom
                'Löschen der Meta-Pos. ggf. : damit es keine doppelte gibt
                .Connection = cnnPGMKAIBS
                .Parameters.Clear()
                .CommandText = "DELETE FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
                .Parameters.Add("OZ", OdbcType.Char).Value = ozneu
                .CommandType = CommandType.Text

                ' The delete count is not checked, so a new OZ with nothing to delete goes on the
                ' same way as a replaced one.
                If .ExecuteNonQuery = 0 Then
                End If

            End With

        Catch ex As Exception
        Finally
        End Try

        Try

            With Me

                ' Only the three key columns are set for the insert; the other fields are filled
                ' on the reloaded row further down.
                Dim rowNEWKABPOS As DataRow = dtKABPOS.NewRow()
                rowNEWKABPOS("FIRMA") = PR_FIRMA
                rowNEWKABPOS("PROJEKT") = PROJEKT_AKT
                rowNEWKABPOS("OZ") = ozneu
                dtKABPOS.Rows.Add(rowNEWKABPOS)
                daKABPOS.Update(dtKABPOS)


                sqlCom.Parameters.Clear()
                Try
                    sqlCom.Connection = cnnPGMKAIBS
                    sqlCom.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    sqlCom.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    sqlCom.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
                    sqlCom.Parameters.Add("OZ", OdbcType.Char).Value = ozneu
                    sqlCom.CommandType = CommandType.Text
                    ' The adapter's SelectCommand now stays on this single-OZ query, so any later
                    ' Fill through daKABPOS returns only this position.
                    daKABPOS.SelectCommand = sqlCom
                    ' dtKABPOS is replaced by a new table, so after this sub it holds only the
                    ' reloaded row, not the rows it held before.
                    dtKABPOS = New DataTable
                    daKABPOS.Fill(dtKABPOS)
                Catch ex As Exception
                    Dim stObj As New StackTrace()
                    Dim oFehler As New GL.Fehlermeldung(stObj, ex, False, "")
                    Exit Sub
                Finally
                End Try

            End With

        Catch ex As Exception
            Dim stObj As New StackTrace()
            Dim oFehler As New GL.Fehlermeldung(stObj, ex, False, "")
            Exit Sub
        Finally
            If Not sqlCom Is Nothing Then sqlCom.Dispose()
        End Try

        ' Rows(0) expects the reload to have returned the inserted row; the fields set here are
        ' saved as a change to that row by the Update below.
        dtKABPOS.Rows(0)("TEXT") = META_KT.Value
        dtKABPOS.Rows(0)("KZ_STUFE") = GL.iBSDBBool(True)

        ' Quantity and target price are written as the string "0".
        dtKABPOS.Rows(0)("LV_MENGE") = "0"
        dtKABPOS.Rows(0)("EP_ZIEL") = "0"

        ' Failures in the insert and reload above are reported and end the sub. A failure in the
        ' delete above stays silent.
        Try
            daKABPOS.Update(dtKABPOS)


        Catch ex As Exception
            Dim stObj As New StackTrace()
            Dim oFehler As New GL.Fehlermeldung(stObj, ex, False, "")
        Finally
        End Try

    End Sub

#End Region

#Region " Positionen "
    ''' <summary>
    ''' Fills the OZ column from the clipboard: every line becomes a new EXCEL_EIN row, replacing
    ''' what was loaded before, and HITS ends as the number of lines.
    ''' </summary>
    Private Sub L_EIN_OZ()


        DollarStatus = 0
        If Clipboard.ContainsText() = False Then
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Es ist kein Text in der Zwischenablage vorhanden!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
            ' DollarStatus is left at -1 when the paste is abandoned.
            DollarStatus = -1
            Exit Sub
        End If

        ' A nonzero HITS means OZ rows are already loaded; the user must confirm before they are
        ' replaced.
        If HITS > 0 Then
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Es sind schon Daten in der Spalte 'OZ' =Ordnungszahlen vorhanden!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "Überschreiben?")
            Call PutItemID(ASKText, "B1", "Abbrechen")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            ' A DollarStatus of 2 cancels; any other answer carries on and overwrites.
            If DollarStatus = 2 Then
                DollarStatus = -1
                Exit Sub
            End If
        End If

        Dim MyContent() As String
        Dim tmp As String
        tmp = Clipboard.GetText
        ' The text is split on CR only, so each line after the first begins with the LF of a CRLF
        ' pair. Example: "1.1" CRLF "1.2" CRLF gives "1.1", LF "1.2" and a lone LF, so three
        ' pieces, the last empty after the LF is dropped.
        MyContent = tmp.Split(New Char() {ChrW(13)})
        Dim I As Integer = 0
        Dim strOZ As String = ""


        ' All earlier rows are cleared, so the grid holds only the pasted lines afterwards.
        EXCEL_EIN.Clear()
        Dim upbound As Integer = MyContent.GetUpperBound(0)

        For I = 0 To upbound
            strOZ = MyContent(I)

            Try
                ' Only the LF left by the CR split is dropped; a leading space or minus sign is
                ' kept.
                If strOZ.StartsWith(vbLf) Then
                    strOZ = strOZ.Substring(1)
                End If


            Catch ex As Exception
                strOZ = ""

            End Try



            ' The OZ goes in the first of the seven columns; the others start empty and are filled
            ' by the other paste methods.
            EXCEL_EIN.Rows.Add(New Object() {strOZ, "", "", "", "", "", ""})
            HITS = I

        Next
        ' HITS held the last index, so adding one gives the line count: 3 for the example above,
        ' including the empty trailing row.
        HITS = HITS + 1
        EIN_VON.Value = 1
        EIN_BIS.Value = HITS

        ' Clearing DataSource first makes the grid rebind to the refilled EXCEL_EIN.
        EXANZ.DataSource = Nothing
        EXANZ.DataSource = EXCEL_EIN
        EXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False)
    End Sub

    ''' <summary>
    ''' Writes clipboard lines into the LV column, line i into grid row i, counting from the first
    ''' row.
    ''' </summary>
    Private Sub L_EIN_LV()


        DollarStatus = 0
        ' Without OZ rows there is nothing to paste into, so the user is told and DollarStatus
        ' ends at -1.
        If HITS = 0 Then
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Bitte erst die Spalte 'OZ' mit den Ordnungszahlen füllen!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            DollarStatus = -1
            Exit Sub
        End If

        Dim MyContent() As String

        Dim tmp As String
        tmp = Clipboard.GetText
        MyContent = tmp.Split(New Char() {ChrW(13)})
        Dim I As Integer = 0
        Dim strLV As String = ""

        ' The active row is the write target; it starts at the first row and each BelowRow moves
        ' it down one, so line order must match the OZ row order.
        EXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False)
        Dim upbound As Integer = MyContent.GetUpperBound(0)

        For I = 0 To upbound
            strLV = MyContent(I)


            Try
                If strLV.StartsWith(vbLf) Then
                    strLV = strLV.Substring(1)
                End If

            Catch ex As Exception
                strLV = ""
            End Try
            ' All dots are removed, so "1.250,5" is stored as "1250,5".
            strLV = strLV.Replace(".", "")

            EXANZ.ActiveRow.Cells("LV").Value = strLV
            EXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowRow, False, False)

        Next
        EXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False)

    End Sub
    ''' <summary>
    ''' Same row-by-row paste as L_EIN_LV, into the ME column and without removing dots.
    ''' </summary>
    Private Sub L_EIN_ME()


        DollarStatus = 0
        If HITS = 0 Then
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Bitte erst die Spalte 'OZ' mit den Ordnungszahlen füllen!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            DollarStatus = -1
            Exit Sub
        End If

        Dim MyContent() As String
        Dim tmp As String
        tmp = Clipboard.GetText
        MyContent = tmp.Split(New Char() {ChrW(13)})
        Dim I As Integer = 0
        Dim strME As String = ""

        EXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False)
        Dim upbound As Integer = MyContent.GetUpperBound(0)

        For I = 0 To upbound
            strME = MyContent(I)

            Try
                If strME.StartsWith(vbLf) Then
                    strME = strME.Substring(1)
                End If


            Catch ex As Exception
                strME = ""
            End Try

            EXANZ.ActiveRow.Cells("ME").Value = strME
            EXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowRow, False, False)

        Next
        EXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False)
    End Sub
    ''' <summary>
    ''' Same row-by-row paste into the KT column, with a character replacement applied to the whole
    ''' clipboard text before splitting.
    ''' </summary>
    Private Sub L_EIN_KT()


        DollarStatus = 0
        If HITS = 0 Then
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Bitte erst die Spalte 'OZ' mit den Ordnungszahlen füllen!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            DollarStatus = -1
            Exit Sub
        End If

        Dim MyContent() As String
        Dim tmp As String
        tmp = Clipboard.GetText.Replace(" ", " ")
        MyContent = tmp.Split(New Char() {ChrW(13)})
        Dim I As Integer = 0
        Dim strKT As String = ""

        EXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False)
        Dim upbound As Integer = MyContent.GetUpperBound(0)

        For I = 0 To upbound
            strKT = MyContent(I)

            Try
                If strKT.StartsWith(vbLf) Then
                    strKT = strKT.Substring(1)
                End If


            Catch ex As Exception
                strKT = ""
            End Try

            EXANZ.ActiveRow.Cells("KT").Value = strKT
            EXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowRow, False, False)

        Next
        EXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False)
    End Sub
    ''' <summary>
    ''' Pastes into the LT column, leaving a cell unchanged where its clipboard line is empty.
    ''' </summary>
    Private Sub L_EIN_LT()


        DollarStatus = 0
        If HITS = 0 Then
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Bitte erst die Spalte 'OZ' mit den Ordnungszahlen füllen!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            DollarStatus = -1
            Exit Sub
        End If

        Dim MyContent() As String
        Dim tmp As String
        tmp = Clipboard.GetText
        MyContent = tmp.Split(New Char() {ChrW(13)})
        Dim I As Integer = 0
        Dim strLT As String = ""

        EXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False)
        Dim upbound As Integer = MyContent.GetUpperBound(0)

        For I = 0 To upbound
            strLT = MyContent(I)

            Try


                If strLT.StartsWith(vbLf) Then
                    strLT = strLT.Substring(1)
                End If


            Catch ex As Exception
                strLT = ""
            End Try


            Try
                ' An empty line keeps the existing LT value, and any error while setting the cell
                ' is ignored.
                If strLT = "" Then
                Else
                    EXANZ.ActiveRow.Cells("LT").Value = strLT
                End If

            Catch ex As Exception

            End Try
            ' The row still advances for empty lines, so lines and rows stay paired.
            EXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowRow, False, False)

        Next
        EXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False)
    End Sub
    ''' <summary>
    ''' Same row-by-row paste into the EP column, removing dots as L_EIN_LV does.
    ''' </summary>
    Private Sub L_EIN_EP()


        DollarStatus = 0
        If HITS = 0 Then
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Bitte erst die Spalte 'OZ' mit den Ordnungszahlen füllen!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            DollarStatus = -1
            Exit Sub
        End If

        Dim MyContent() As String
        Dim tmp As String
        tmp = Clipboard.GetText
        MyContent = tmp.Split(New Char() {ChrW(13)})
        Dim I As Integer = 0
        Dim strEP As String = ""

        EXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False)
        Dim upbound As Integer = MyContent.GetUpperBound(0)

        For I = 0 To upbound
            strEP = MyContent(I)

            Try
                If strEP.StartsWith(vbLf) Then
                    strEP = strEP.Substring(1)
                End If


            Catch ex As Exception
                strEP = ""
            End Try
            ' Example: "12.345,67" becomes "12345,67".
            strEP = strEP.Replace(".", "")

            EXANZ.ActiveRow.Cells("EP").Value = strEP
            EXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowRow, False, False)


        Next
        EXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False)
    End Sub
    ''' <summary>
    ''' Pastes the DO column; when no OZ are loaded it can first create one row per clipboard line
    ''' with generated OZ values 10, 20, 30 and so on.
    ''' </summary>
    Private Sub L_EIN_DO()


        DollarStatus = 0
        If HITS = 0 Then
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Bitte erst die Spalte 'OZ' mit den Ordnungszahlen füllen!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "OZ automatisch erzeugen")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            ' A DollarStatus of 1 stops; any other answer carries on with HITS still 0, which
            ' takes the generating branch below.
            If DollarStatus = 1 Then
                DollarStatus = -1
                Exit Sub
            End If
        End If

        Dim MyContent() As String

        Dim tmp As String
        tmp = Clipboard.GetText
        MyContent = tmp.Split(New Char() {ChrW(13)})
        Dim I As Integer = 0
        Dim strDO As String = ""

        Dim intOzErz As Integer
        ' Runs only when no OZ were loaded, including after the dialog above was answered to
        ' continue.
        If HITS = 0 Then
            intOzErz = 10
            EXCEL_EIN.Clear()
            Dim upbound As Integer = MyContent.GetUpperBound(0)

            For I = 0 To upbound
                strDO = MyContent(I)

                Try
                    If strDO.StartsWith(vbLf) Then
                        strDO = strDO.Substring(1)
                    End If


                Catch ex As Exception
                    strDO = ""

                End Try
                ' The OZ comes from the counter and the line text goes in the seventh column.
                ' Example: three lines give OZ 10, 20 and 30.
                EXCEL_EIN.Rows.Add(New Object() {intOzErz.ToString(0), "", "", "", "", "", strDO})

                intOzErz = intOzErz + 10
                HITS = I
            Next
            ' As in L_EIN_OZ, HITS becomes the line count and sets the EIN_VON to EIN_BIS range.
            HITS = HITS + 1
            EIN_VON.Value = 1
            EIN_BIS.Value = HITS

            EXANZ.DataSource = Nothing
            EXANZ.DataSource = EXCEL_EIN
            EXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False)

        End If

        EXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False)
        ' This loop runs in both cases, writing each line to the DO cell of the matching row,
        ' starting again at the first row.
        For I = 0 To MyContent.GetUpperBound(0)
            strDO = MyContent(I)

            Try
                If strDO.StartsWith(vbLf) Then
                    strDO = strDO.Substring(1)
                End If


            Catch ex As Exception
                strDO = ""

            End Try

            EXANZ.ActiveRow.Cells("DO").Value = strDO
            EXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowRow, False, False)

        Next
        ' Leaves the first row active, as the other paste methods do.
        EXANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False)
    End Sub
#End Region
End Class
