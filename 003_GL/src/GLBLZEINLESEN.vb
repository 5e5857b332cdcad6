' Replaces the contents of the GLBANKDB table with bank code rows read from an Excel workbook,
' inside one database transaction. Loading the form opens the ODBC connection and fills dtGLBANKDB
' once to get its columns. Choosing a file through uteBLZ's editor button loads all current
' GLBANKDB rows, marks each of them deleted, then appends the workbook rows as new rows. The
' shared adapter daGLBANKDB carries the generated DELETE and INSERT commands, and the OK button
' sends all pending deletions and insertions through it under transPGM, committing only if the
' whole update succeeds. Errors are reported through Fehlermeldung and not rethrown.
Imports System.Data.Odbc
Imports iBSAll

Partial Public Class GLBLZEINLESEN

#Region "Form-spezifische Variable"

    '------------------------------------
    ' PGM-DB-Connection
    '------------------------------------
    Private cnnPGMDBIBS As New OdbcConnection
    ''' <summary>
    ''' Created on each OK click in btnOK_Click and attached to the adapter's DELETE and INSERT
    ''' commands in GLBANKDB_Update; it is Nothing until the first click.
    ''' </summary>
    Private transPGM As OdbcTransaction

    ''' <summary>
    ''' Shared by InitPGM, EinlesenBLZ_aus_iBS and GLBANKDB_Update: the first two each replace its
    ''' SELECT and regenerate the DELETE and INSERT commands, and the last one writes with them.
    ''' </summary>
    Private daGLBANKDB As New OdbcDataAdapter
    ''' <summary>
    ''' Holds the pending change set: existing rows in Deleted state and workbook rows in Added
    ''' state, until AcceptChanges runs after a commit.
    ''' </summary>
    Private dtGLBANKDB As New DataTable

#End Region

#Region "Anfang Form-Definitionen"

    Dim KeineEvents As Boolean = True

#End Region

    '-------------------------------------
    ' Differenz Funktionstastenbelegung/ Tooltip
    '-------------------------------------
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' Returning True marks the key as handled so the base class does not process it as well;
        ' every other key goes to the base implementation.
        If keyData = Keys.F1 Then

            Dim j As New telleRioGlobal
            j.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return (True)

        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            btnEnde.PerformClick()
            Return (True)

        ElseIf keyData = Keys.F8 Then
            btnOK.Focus()
            ' PerformClick raises Click only when the button can be selected, so F8 does nothing
            ' while btnOK is disabled because no workbook rows were read.
            btnOK.PerformClick()
            Return (True)

        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    '-------------------------------------
    ' Daten einlesen BLZ aus iBS
    '-------------------------------------
    Private Sub EinlesenBLZ_aus_iBS()

        Dim cmdGLBANKDB As OdbcCommand = Nothing
        Dim cbGLBANKDB As OdbcCommandBuilder


        Try

            cmdGLBANKDB = New OdbcCommand
            cmdGLBANKDB.Connection = cnnPGMDBIBS
            cmdGLBANKDB.CommandText = "SELECT * FROM GLBANKDB"
            cmdGLBANKDB.CommandType = CommandType.Text
            ' Overwrites the SELECT set by InitPGM so the fill below returns every GLBANKDB row.
            daGLBANKDB.SelectCommand = cmdGLBANKDB
            cbGLBANKDB = New OdbcCommandBuilder(daGLBANKDB)

            ' The command builder derives these statements from the SELECT; only DELETE and INSERT
            ' are generated, because the change set never holds modified rows.
            daGLBANKDB.DeleteCommand = cbGLBANKDB.GetDeleteCommand(True)
            daGLBANKDB.InsertCommand = cbGLBANKDB.GetInsertCommand(True)

            ' Appends rows to the existing columns; filled rows are in Unchanged state, which lets
            ' Delete mark them for a DELETE instead of dropping them from the table.
            daGLBANKDB.Fill(dtGLBANKDB)

            uneBLZinIBS.Value = dtGLBANKDB.Rows.Count

            ' Marking every existing row deleted makes the later update remove all current rows in
            ' the same transaction that inserts the workbook rows, so the import is a full
            ' replacement.
            For i As Integer = dtGLBANKDB.Rows.Count - 1 To 0 Step -1
                dtGLBANKDB.Rows(i).Delete()
            Next

        Catch exp As Exception
            ' A failure is only reported; the click handler still goes on to the file dialog with
            ' whatever rows were loaded.
            Dim st As New StackTrace
            Dim er As New Fehlermeldung(st, exp, False, "")

        Finally
            If cmdGLBANKDB IsNot Nothing Then
                cmdGLBANKDB.Dispose()
            End If
        End Try

    End Sub

    '-------------------------------------
    ' Daten einlesen BLZ aus Excel
    '-------------------------------------
    Private Sub EinlesenBLZ_aus_Datei()

        Dim workbook As Infragistics.Documents.Excel.Workbook = Nothing
        Dim worksheet As Infragistics.Documents.Excel.Worksheet = Nothing

        Dim maxRows As Integer
        Dim cntr As Integer = 0 'Zählt Datentabellenzeilen
        Dim rowNo As Integer = 1 'Zählt Excelzeilen,ab 2.Zeile

        Try
            workbook = New Infragistics.Documents.Excel.Workbook
            workbook = Infragistics.Documents.Excel.Workbook.Load(uteBLZ.Text)
            worksheet = workbook.Worksheets(0) 'Tabelle1

            Dim drGLBANKDB As DataRow

            Do
                ' A blank first cell ends the import, even if later rows hold data.
                If iBSStr(worksheet.Rows(rowNo).Cells(0).Value).Trim <> "" Then
                    ' Rows whose column 10 value starts with D are skipped without ending the
                    ' loop, and they are not counted in cntr.
                    If Mid(iBSStr(worksheet.Rows(rowNo).Cells(10).Value).Trim, 1, 1) <> "D" Then 'KZ_AEND<> ,D'(D=gelöscht 

                        drGLBANKDB = dtGLBANKDB.NewRow

                        ' Each cell is trimmed and cut to the column's length with Mid; for
                        ' example, a cell holding " 123456789 " becomes "12345678". A value that
                        ' trims to empty is stored as an empty string.
                        drGLBANKDB.Item("BLZ") = Mid(iBSStr(worksheet.Rows(rowNo).Cells(0).Value).Trim, 1, 8)
                        drGLBANKDB.Item("KZ_BLZ_EIGEN") = Mid(iBSStr(worksheet.Rows(rowNo).Cells(1).Value).Trim, 1, 1)
                        drGLBANKDB.Item("VKBEZ") = Mid(iBSStr(worksheet.Rows(rowNo).Cells(2).Value).Trim, 1, 58)
                        drGLBANKDB.Item("PLZ") = Mid(iBSStr(worksheet.Rows(rowNo).Cells(3).Value).Trim, 1, 5)
                        drGLBANKDB.Item("ORT") = Mid(iBSStr(worksheet.Rows(rowNo).Cells(4).Value).Trim, 1, 35)
                        drGLBANKDB.Item("KBEZ_BTX") = Mid(iBSStr(worksheet.Rows(rowNo).Cells(5).Value).Trim, 1, 27)
                        drGLBANKDB.Item("PAN") = Mid(iBSStr(worksheet.Rows(rowNo).Cells(6).Value).Trim, 1, 5)
                        drGLBANKDB.Item("BIC") = Mid(iBSStr(worksheet.Rows(rowNo).Cells(7).Value).Trim, 1, 11)
                        drGLBANKDB.Item("KZ_PRUEF") = Mid(iBSStr(worksheet.Rows(rowNo).Cells(8).Value).Trim, 1, 2)
                        drGLBANKDB.Item("LFDNR") = Mid(iBSStr(worksheet.Rows(rowNo).Cells(9).Value).Trim, 1, 6)
                        drGLBANKDB.Item("KZ_AEND") = Mid(iBSStr(worksheet.Rows(rowNo).Cells(10).Value).Trim, 1, 1)
                        drGLBANKDB.Item("KZ_LOESCH") = Mid(iBSStr(worksheet.Rows(rowNo).Cells(11).Value).Trim, 1, 1)
                        drGLBANKDB.Item("BLZ_NEU") = Mid(iBSStr(worksheet.Rows(rowNo).Cells(12).Value).Trim, 1, 8)

                        dtGLBANKDB.Rows.Add(drGLBANKDB)

                        cntr = cntr + 1

                    End If
                Else
                    Exit Do
                End If
                ' The Until test below checks the next row's first cell, so reading stops at the
                ' first blank row; rowNo reaching 65000 also stops it, which makes index 64999 the
                ' last row read.
                rowNo = rowNo + 1
            Loop Until (iBSStr(worksheet.Rows(rowNo).Cells(0).Value).Trim = "") OrElse rowNo = 65000

            ' Only rows actually added are counted, and the click handler enables btnOK from this
            ' value.
            uneBLZinExcel.Value = cntr

        Catch exp As Exception
            Dim st As New StackTrace
            Dim er As New Fehlermeldung(st, exp, False, "")

        Finally

            worksheet = Nothing
            workbook = Nothing

        End Try


    End Sub


    '-------------------------------------
    ' Initialisierung
    '-------------------------------------
    Private Sub InitPGM()

        Dim cmdGLBANKDB As OdbcCommand = Nothing
        Dim cbGLBANKDB As OdbcCommandBuilder

        Try

            cmdGLBANKDB = New OdbcCommand
            cmdGLBANKDB.Connection = cnnPGMDBIBS
            ' Even when no row matches this LFDNR literal, Fill still creates dtGLBANKDB's columns
            ' from the result set, so NewRow in EinlesenBLZ_aus_Datei has the GLBANKDB columns.
            cmdGLBANKDB.CommandText = "SELECT * FROM GLBANKDB " & _
                          "WHERE LFDNR = '++++++'"

            cmdGLBANKDB.CommandType = CommandType.Text
            daGLBANKDB.SelectCommand = cmdGLBANKDB
            cbGLBANKDB = New OdbcCommandBuilder(daGLBANKDB)

            daGLBANKDB.DeleteCommand = cbGLBANKDB.GetDeleteCommand(True)
            daGLBANKDB.InsertCommand = cbGLBANKDB.GetInsertCommand(True)

            daGLBANKDB.Fill(dtGLBANKDB)

        Catch exp As Exception
            Dim st As New StackTrace
            Dim er As New Fehlermeldung(st, exp, False, "")

        Finally
            If cmdGLBANKDB IsNot Nothing Then
                cmdGLBANKDB.Dispose()
            End If
        End Try

    End Sub

    '-------------------------------------
    ' Datensaetze updaten / einfuegen
    '-------------------------------------
    Private Function GLBANKDB_Update() As Boolean

        Try
            Me.Cursor = Cursors.WaitCursor
            iBS_SetStatusText("Bitte warten ...")

            ' The commands must run on the transaction opened by btnOK_Click, because a command on
            ' a connection with an active local transaction has to be enlisted in it.
            daGLBANKDB.DeleteCommand.Transaction = transPGM
            daGLBANKDB.InsertCommand.Transaction = transPGM
            ' Keeps rows in their Deleted and Added states after Update, so after a rollback the
            ' same changes are still pending and OK can retry; btnOK_Click accepts them only after
            ' a commit.
            daGLBANKDB.AcceptChangesDuringUpdate = False
            ' An exception on any row stops the update and returns False, which makes the caller
            ' roll back every statement already sent.
            daGLBANKDB.Update(dtGLBANKDB)

            Return True

        Catch exp As Exception
            Dim st As New StackTrace
            Dim er As New Fehlermeldung(st, exp, False, "")

            Return False

        Finally
            Me.Cursor = Cursors.Default
            iBS_SetStatusText("")
        End Try

    End Function


    '-------------------------------------
    ' Ereignisprozedur LOAD
    '-------------------------------------
    Private Sub EINSTGEEIN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' A modal form keeps its default position; a modeless one is placed at StartPosX/StartPosY
        ' only when it runs from the menu program.
        If Me.Modal Then
        Else
            If iBSVariable.GLDLLVar.MitMenueProgramm = True Then
                Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
            End If

        End If

        '-------------------------------------
        'Standard Tastaturbelegung
        '-------------------------------------
        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnOK, "F8")

        '-------------------------------------
        ' Connection zur DB oeffnen       
        '-------------------------------------
        cnnPGMDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
        ' The connection stays open for the life of the form and is closed in FormClosing; a
        ' failure to open here is not caught.
        cnnPGMDBIBS.Open()

        '-------------------------------------
        ' Tabellenstruktur laden
        '-------------------------------------
        InitPGM()

        KeineEvents = False

    End Sub

    Private Sub EINSTGEEIN_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '-------------------------------------
        'Connection zur DB schließen
        '-------------------------------------
        cnnPGMDBIBS.Close()

    End Sub
    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    '-------------------------------------
    ' Ereignisprozedur OK-Click
    '-------------------------------------
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Try

            '-----------------------------------------------------------------------
            ' Transaktion beginnen
            '-----------------------------------------------------------------------
            transPGM = cnnPGMDBIBS.BeginTransaction

            ' A False result covers any exception raised during the update, so both branches
            ' finish the transaction.
            If GLBANKDB_Update() = True Then
                '---------------------------------------------------------------------
                ' Transaktion committen
                '---------------------------------------------------------------------
                transPGM.Commit()
                ' Resets the row states after the commit, so a second OK click finds nothing
                ' pending and writes nothing.
                dtGLBANKDB.AcceptChanges()
                MessageBox.Show("Bankleitzahlen vollständig abgestellt.", MyBase.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                '---------------------------------------------------------------------
                ' Transaktion rueckabwickeln und Meldung
                '---------------------------------------------------------------------
                transPGM.Rollback()
                MessageBox.Show("Fehler beim Abstellen der Bankleitzahlen. Es wurde nichts geschrieben.", MyBase.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch exp As Exception
            ' An exception from BeginTransaction, Commit or Rollback is only reported here.
            Dim st As New StackTrace
            Dim er As New Fehlermeldung(st, exp, False, "")
        End Try

    End Sub

    '-------------------------------------
    ' Ereignisprozedur uteBLZ-EditorButtonClick
    '-------------------------------------

    Private Sub uteBLZ_EditorButtonClick(sender As Object, e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles uteBLZ.EditorButtonClick

        Dim ofd As OpenFileDialog = Nothing

        Try
            ' Each button click rebuilds the change set from scratch: the table rows are cleared,
            ' GLBANKDB is read again and marked deleted, and the workbook rows are added.
            Me.Cursor = Cursors.WaitCursor

            ' Datatable leeren
            dtGLBANKDB.Rows.Clear()
            ' rote Zahlenfelder start leer
            uneBLZinIBS.Value = Nothing
            uneBLZinExcel.Value = Nothing

            ' The database rows are loaded and marked deleted before the dialog opens, so they are
            ' pending deletion even if the dialog is cancelled.
            EinlesenBLZ_aus_iBS()

            ofd = New OpenFileDialog
            If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                uteBLZ.Text = ofd.FileName
                EinlesenBLZ_aus_Datei()
            End If

            ' btnOK is enabled only when the workbook added at least one row, which also controls
            ' the F8 shortcut.
            If iBSInt(uneBLZinExcel.Value) > 0 Then
                btnOK.Enabled = True
            Else
                btnOK.Enabled = False
            End If

        Catch exp As Exception
            Dim st As New StackTrace
            Dim er As New Fehlermeldung(st, exp, False, "")
        Finally
            Me.Cursor = Cursors.Default
            If ofd IsNot Nothing Then
                ofd.Dispose()
            End If
        End Try

    End Sub

End Class
