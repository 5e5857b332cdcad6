' Handles the form's menu, toolbar and function-key events for a partial form class that also
' declares ODBC connections, data adapter and DataTable pairs, and state fields used by its other
' members. The list-mode menu items and the search box set the shared fields P_SORT and P_TREE and
' then call L_OZ_TREE. F7 briefly flashes its button and, unless CB_STUFE is checked, writes the
' TEXT column of every dtPROTO row to a per-user file in TMPDIR and opens it in Notepad. It then
' closes the form.
Imports GL

Partial Class KABUP113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Dim Me_Text As String = "Umbenennen Positionen|Stufen [08.03.2021]"

    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben

    Dim cnnPGMDBIBS As New Odbc.OdbcConnection

    Dim cnnPGMKAIBS As New Odbc.OdbcConnection

    Dim daKAVOR As New Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable

    Dim daKASFIT As New Odbc.OdbcDataAdapter
    Dim dtKASFIT As New DataTable

    Dim daKABPRO As New Odbc.OdbcDataAdapter
    Dim dtKABPRO As New DataTable

    Dim daKABPOS As New Odbc.OdbcDataAdapter
    Dim dtKABPOS As New DataTable

    Dim daOKABPOS As New Odbc.OdbcDataAdapter
    Dim dtOKABPOS As New DataTable

    Dim daKABPOS_REF As New Odbc.OdbcDataAdapter
    Dim dtKABPOS_REF As New DataTable

    Dim daKABPON As New Odbc.OdbcDataAdapter
    Dim dtKABPON As New DataTable

    Dim daKABTL As New Odbc.OdbcDataAdapter
    Dim dtKABTL As New DataTable

    Dim daKABEKT As New Odbc.OdbcDataAdapter
    Dim dtKABEKT As New DataTable

    Dim daKABMEK As New Odbc.OdbcDataAdapter
    Dim daKABMED As New Odbc.OdbcDataAdapter
    Dim dtKABMED As New DataTable

    Dim daKABKTM As New Odbc.OdbcDataAdapter
    Dim dtKABKTM As New DataTable

    Dim daKABAOP As New Odbc.OdbcDataAdapter
    Dim dtKABAOP As New DataTable

    Dim daKABGOZ As New Odbc.OdbcDataAdapter
    Dim dtKABGOZ As New DataTable

    Dim daKABPOM As New Odbc.OdbcDataAdapter
    Dim dtKABPOM As New DataTable

    Dim daKABPOT As New Odbc.OdbcDataAdapter
    Dim dtKABPOT As New DataTable

    Dim daKABPOV As New Odbc.OdbcDataAdapter
    Dim dtKABPOV As New DataTable

    Dim daKABPOD As New Odbc.OdbcDataAdapter
    Dim dtKABPOD As New DataTable

    Dim daKABME4 As New Odbc.OdbcDataAdapter
    Dim dtKABME4 As New DataTable

    Dim dtKABKOA As New DataTable

    Dim dtPROTO As New DataTable
    Dim drPROTO As DataRow = dtPROTO.NewRow

    Dim AKPR As String = ""
    Dim LEPO As String = ""
    Dim MEMA As String = ""

    Dim letztesFeld As Boolean = False

    Dim P_TREE As Boolean = True
    Dim StartMerker As Boolean = True

    Dim ebene As Integer = 1

    Dim nicht_da_oz As Boolean = True
    Dim nicht_da_no As Boolean = True

    Dim AKT_FELD As String = ""

    Dim P_SORT As String = ""
    Dim ka_gruppe As String = "A"

    Dim nichts_machen As Boolean = False

    Dim HITS As Integer = 0

    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100

    Dim ARCHIV_Verzeichnis As String = ""

    Dim Position_Alt As String = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        System.Diagnostics.Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        System.Diagnostics.Process.Start("notepad.exe")
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        BAR_Subs.RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    Private Sub tsb_Umschalten_Click(sender As Object, e As EventArgs) Handles tsb_Umschalten.Click
        L_ANZ_UM()
    End Sub

    Private Sub tsm_ALLE_Click(sender As Object, e As EventArgs) Handles tsm_ALLE.Click
        ' The three list menu items and the text search share this pattern and differ only in the
        ' P_SORT value (empty, "WVL", "LVMENGE" or "TEXTSUCHE"). P_TREE is always set to False,
        ' and both fields are assigned before L_OZ_TREE runs.
        P_SORT = ""
        P_TREE = False
        L_OZ_TREE()
    End Sub

    Private Sub tsm_WVL_Click(sender As Object, e As EventArgs) Handles tsm_WVL.Click
        P_SORT = "WVL"
        P_TREE = False
        L_OZ_TREE()
    End Sub

    Private Sub tsm_LVM_Click(sender As Object, e As EventArgs) Handles tsm_LVM.Click
        P_SORT = "LVMENGE"
        P_TREE = False
        L_OZ_TREE()
    End Sub

    Private Sub tsm_TEXT_LostFocus(sender As Object, e As EventArgs) Handles tsm_TEXT.LostFocus
        ' An empty search box shows a message through BAR_Subs.ASK instead of starting a search.
        ' Nothing in P_SORT or P_TREE changes, so the current list stays as it is.
        If tsm_TEXT.Text = "" Then
            ' ASKText is cleared first so entries from an earlier message cannot carry over. All
            ' keys T0–T5 and B0–B5 are then written, with only T0 and B0 given text.
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Sie haben keinen Suchtext eingegeben!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "W")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
        Else
            ' A non-empty search box switches the list to "TEXTSUCHE" mode. This handler runs
            ' whenever the box loses focus, not only after its text has changed.
            P_SORT = "TEXTSUCHE"
            P_TREE = False
            L_OZ_TREE()
        End If
    End Sub

    Private Sub F2_Click(sender As Object, e As EventArgs) Handles F2.Click
        OZANZ.Focus()
    End Sub

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        ' The button is shown in F7Farbe for about 100 ms and then set to F7_FARBE_H. Refresh
        ' forces a repaint before the UI thread sleeps; otherwise the first colour would never
        ' appear.
        F7.BackColor = F7Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        ' The protocol file is written and opened only when CB_STUFE is unchecked. The form closes
        ' in either case.
        If Not CB_STUFE.Checked Then
            ' The file name depends only on TMPDIR and the user name and has no extension. Each
            ' run by the same user therefore reuses the same file.
            Dim file As String = TMPDIR & "\Umbenennen von Positionen_" & AppVar.BENUTZER
            ' File.CreateText overwrites an existing file of that name, so only the latest
            ' protocol is kept.
            Dim objStreamWriter As System.IO.StreamWriter = System.IO.File.CreateText(file)
            ' The header line holds the user name and the current date and time, formatted by CStr
            ' in the current culture.
            objStreamWriter.Write("Umbenennen von Positionen_" & AppVar.BENUTZER & "_" & CStr(Date.Now) & vbCrLf)
            For Each dr As DataRow In dtPROTO.Rows
                objStreamWriter.Write(dr.Item("TEXT") & vbCrLf)
            Next
            ' The writer is closed before Notepad starts so that all buffered text is on disk when
            ' the file is opened.
            objStreamWriter.Close()
            Process.Start("notepad.exe", file)
        End If
        Me.Close()
    End Sub
End Class
