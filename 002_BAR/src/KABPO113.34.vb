' Handles several button and menu events of the KABPO113 form: cycling the font of the H_LANG,
' H_TEXT and NOTIZ boxes, jumping to the first preliminary remark of the project, labelling the
' export menu entry and starting the standard export. The font handlers keep their state only in
' the B_FONT caption and the CB_FETT check box, so the two must stay in step. Messages and choices
' go through the shared ASKText string built by PutItemID, with DollarStatus reset to 0 before
' ASK() and read afterwards. The search loads KABPOS rows into the shared dtKABPOS table through
' daKABPOS and passes the first OZ to L_ANZ_OZ.
Imports System
Imports System.Data
Imports System.Data.Odbc
Imports BAR.BAR_Subs
Imports BAR.BAR_Global
Imports GL.UFModule
Imports GL.GLModule
Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "KALKOPOS"

#End Region

#Region "Font veräendern-3 Stufen"

    ''' <summary>
    ''' The caption names the size the next click will apply, not the size in use. With "Font 10"
    ''' the boxes get 10 pt and the caption becomes "Font 12", so repeated clicks go 10, 12, 8, 10.
    ''' CB_FETT decides between bold and regular. A caption matching none of the three values
    ''' changes nothing.
    ''' </summary>
    Private Sub B_FONT_Click(sender As Object, e As EventArgs) Handles B_FONT.Click

        If B_FONT.Text = "Font 10" And CB_FETT.Checked = False Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            H_TEXT.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            NOTIZ.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            B_FONT.Text = "Font 12"
        ElseIf B_FONT.Text = "Font 12" And CB_FETT.Checked = False Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            H_TEXT.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            NOTIZ.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            B_FONT.Text = "Font 8"
        ElseIf B_FONT.Text = "Font 8" And CB_FETT.Checked = False Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            H_TEXT.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            NOTIZ.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            B_FONT.Text = "Font 10"
        ElseIf B_FONT.Text = "Font 10" And CB_FETT.Checked = True Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
            H_TEXT.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
            NOTIZ.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
            B_FONT.Text = "Font 12"
        ElseIf B_FONT.Text = "Font 12" And CB_FETT.Checked = True Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
            H_TEXT.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
            NOTIZ.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
            B_FONT.Text = "Font 8"
        ElseIf B_FONT.Text = "Font 8" And CB_FETT.Checked = True Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_TEXT.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            NOTIZ.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            B_FONT.Text = "Font 10"
        End If

        ' Focus goes back to the position field so it does not stay on B_FONT after the click.
        H_POS.Focus()

    End Sub

    ''' <summary>
    ''' Applies the new style to the size already in use, so each caption maps back one step. "Font
    ''' 10" means 8 pt is showing, "Font 12" means 10 pt and "Font 8" means 12 pt. Any change to the
    ''' cycle order in B_FONT_Click needs the same change here.
    ''' </summary>
    Private Sub CB_FETT_CheckedChanged(sender As Object, e As EventArgs) Handles CB_FETT.CheckedChanged

        If B_FONT.Text = "Font 10" And CB_FETT.Checked = False Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            H_TEXT.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            NOTIZ.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        ElseIf B_FONT.Text = "Font 12" And CB_FETT.Checked = False Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            H_TEXT.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            NOTIZ.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
        ElseIf B_FONT.Text = "Font 8" And CB_FETT.Checked = False Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            H_TEXT.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            NOTIZ.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
        ElseIf B_FONT.Text = "Font 10" And CB_FETT.Checked = True Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            H_TEXT.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            NOTIZ.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        ElseIf B_FONT.Text = "Font 12" And CB_FETT.Checked = True Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
            H_TEXT.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
            NOTIZ.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        ElseIf B_FONT.Text = "Font 8" And CB_FETT.Checked = True Then
            H_LANG.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
            H_TEXT.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
            NOTIZ.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        End If

        H_POS.Focus()

    End Sub

#End Region

#Region "Vorhandene Vorbemerkungen suchen"

    Private Sub B_VB_Click(sender As Object, e As EventArgs) Handles B_VB.Click

        ' The two bounds differ only in their last three characters. The string range therefore
        ' covers OZ values whose leading colon-separated segments are blank, which is the form the
        ' message below gives for a preliminary remark.
        Dim svon As String = "   :   :   :   :   :        :   "
        Dim sbis As String = "   :   :   :   :   :        :zzz"
        Dim cmdKABPOS As OdbcCommand = New OdbcCommand()
        Dim OZ As String

        Try
            cmdKABPOS.Parameters.Clear()
            cmdKABPOS.Connection = cnnPGMKAIBS
            'SQL-Selectstring wird definiert
            cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? ORDER BY OZ"

            ' ODBC binds the ? markers by position, so the order of these Add calls must match the
            ' WHERE clause. The repeated parameter name OZ does no harm.
            cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = svon
            cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = sbis

            cmdKABPOS.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdKABPOS
            ' Each search gets a new table, so rows from an earlier search never end up in the
            ' result.
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            ' With no rows, the user is told how to create a preliminary remark. The method then
            ' returns before Rows(0) below could fail on an empty table.
            If dtKABPOS.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Es sind keine Vorbemerkungen vorhanden.")
                PutItemID(ASKText, "T1", "···")
                PutItemID(ASKText, "T2", "Sie können eine Vorbemerkung anlegen indem Sie die Positionsnummer vollständig entfernen")
                PutItemID(ASKText, "T3", "und nur im Feld 'Index' eine '1' eintragen und diese Position dann anlegen.")
                PutItemID(ASKText, "T4", "Diese so definierte Position ist dann eine 'Vorbemerkung'!")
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
        Catch ex As Exception
            ' Errors are reported through GL.Fehlermeldung and the method returns. Exit Sub inside
            ' Try still runs Finally, so the command is disposed on every path.
            Dim fm As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not (cmdKABPOS Is Nothing) Then cmdKABPOS.Dispose()
        End Try

        ' Rows are sorted by OZ, so row 0 holds the lowest matching OZ, and that value goes to
        ' L_ANZ_OZ.
        OZ = iBSStr(dtKABPOS.Rows(0).Item("OZ"))
        L_ANZ_OZ(OZ)

    End Sub

#End Region

#Region "Toolstrip Menü-Positionierung"

    ''' <summary>
    ''' Whenever the menu is entered, the export entry's caption is rewritten to name the checked
    ''' export types. If neither type is checked, the previous caption stays.
    ''' </summary>
    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter

        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked = True Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If

    End Sub

#End Region

    ''' <summary>
    ''' DRANZ_MERKER is cleared on each call, so only the "Ausgabe bearbeiten" choice below leaves
    ''' it set to True.
    ''' </summary>
    Private Sub tsm_STANDARD_Click(sender As Object, e As EventArgs) Handles tsm_STANDARD.Click

        'Default-Merker
        DRANZ_MERKER = False

        ' Without a Bauakte project there is nothing to ask, so the list goes straight to L_EXCEL
        ' with an empty target.
        If BAUAKTE_PROJEKT = "" Then

            Call L_EXCEL("")
        Else
            ASKText = ""
            PutItemID(ASKText, "T0", "Soll die Liste der Positionen zusätzlich in der Bauakte gespeichert werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", BAUAKTE_PROJEKT)
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Nein")
            PutItemID(ASKText, "B2", "Ausgabe bearbeiten")
            PutItemID(ASKText, "B3", "Abbruch")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()
            ' Results 1 to 3 follow the branch comments: 1 exports and also saves to the Bauakte,
            ' 2 exports only, 3 allows editing the output. Any other result, such as Abbruch, ends
            ' without export.
            If DollarStatus = 1 Then
                'Excel + Bauakte
                Call L_EXCEL(BAUAKTE_PROJEKT)
            ElseIf DollarStatus = 2 Then
                'Nur Excel
                Call L_EXCEL("")
            ElseIf DollarStatus = 3 Then
                'Ausgabe bearbeiten
                DRANZ_MERKER = True
                ' F8 is enabled only on the editing path, together with DRANZ_MERKER, before the
                ' export runs.
                F8.Enabled = True
                Call L_EXCEL("")
            Else
                Exit Sub
            End If
        End If

    End Sub

End Class
