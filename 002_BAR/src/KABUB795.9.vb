' Handles the menu, toolbar and button events of this form and looks up one cost-account row. The
' INFO item reads the GLOBAL/ALLE row from KAVOR and builds PROGRAMM_INFO from it before it opens
' an owned ANZINFO window. The Quicky item shows a modal QUICKY dialog while this form is
' disabled, then moves on to F8 or F7 depending on FolgeProgramm. L_LESEN_BKA reports its result
' through the shared DollarStatus and sets D3 from the row it finds. The mouse handlers highlight
' F2, F7 and F8 while the pointer is over them.
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports GL
Imports System.Data.Odbc

Partial Friend Class KABUB795
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Menüpunkt INFO"
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        ' The Finally block disposes this command on every path, although daKAVOR still holds it
        ' as its SelectCommand.
        Dim cmdINFO As New OdbcCommand
        cmdINFO.Parameters.Clear()

        Try
            cmdINFO.Connection = cnnPGMKAIBS
            cmdINFO.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdINFO.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmdINFO.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmdINFO.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdINFO
            ' Clearing first keeps Fill from adding to rows left by an earlier click, so Rows(0)
            ' belongs to this query.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim strINFO As String = ""
            ' With no settings row, the message and button slots are written into ASKText by item
            ' ID and ASK is called; the info window is then not opened.
            If dtKAVOR.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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
                Exit Sub
            Else
                ' DRVOR holds keyed items, and GetItemID picks the INFO entry out of it.
                strINFO = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' For example, an INFO item of " X:\Info " gives "X:\Info\795 Sollkostenübergabe".
            PROGRAMM_INFO = iBSStr(GetItemID(strINFO, "INFO")).Trim & "\795 Sollkostenübergabe"

        Catch ex As Exception
            ' Any failure in the lookup goes to GL.Fehlermeldung and ends the handler before the
            ' window is created.
            Dim Fehler = New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmdINFO Is Nothing Then
                cmdINFO.Dispose()
            End If
        End Try

        Dim INFOForm As New ANZINFO
        ' As an owned form, the window is minimized and closed together with this form.
        AddOwnedForm(INFOForm)
        INFOForm.ShowInTaskbar = True
        INFOForm.Text = Me.Text

        Try
            INFOForm.Show()
            INFOForm.Activate()
        Catch ex As Exception
            Dim Fehler = New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try
    End Sub
#End Region
#Region "Menüpunkt Optionen"
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        ' Opens the Optionen drop-down when this item is clicked.
        tsm_OPTIONEN.ShowDropDown()

    End Sub
#End Region
#Region "Schaltfläche Quicky"
    Private Sub tsb_QUICKY_Click(sender As Object, e As EventArgs) Handles tsb_QUICKY.Click
        ' The toolbar button reuses the menu handler, so both run the same code.
        tsm_QUICKY.PerformClick()
    End Sub
    Private Sub tsm_QUICKY_Click(sender As Object, e As EventArgs) Handles tsm_QUICKY.Click
        Dim myVorschlag As New QUICKY
        myVorschlag.QUICKY_NAM = Me.Name
        myVorschlag.QUICKY_BEZ = "795" & vbCrLf & "S o l l k o s t e n --> C o n t r o l l i n g"
        myVorschlag.ShowInTaskbar = False
        Try
            ' The form stays disabled while the dialog is open, and Finally re-enables it even
            ' when an exception is thrown.
            Me.Enabled = False
            myVorschlag.AutoScroll = True
            myVorschlag.ShowInTaskbar = False
            myVorschlag.ShowDialog()
            myVorschlag.Dispose()
        Catch ex As Exception
            Dim Fehler = New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        ' This step is reached only when no exception occurred. An empty FolgeProgramm focuses F8;
        ' any other value clicks F7.
        If FolgeProgramm = "" Then
            F8.Focus()
        Else
            F7.PerformClick()
        End If
    End Sub
#End Region
#Region "Lesen KOA-Daten zur BKA"
    ''' <summary>
    ''' On return, DollarStatus is 0 when a KABKOA row matched the current PR_FIRMA, project and
    ''' number. It is -1 when no row matched or the query failed.
    ''' </summary>
    Sub L_LESEN_BKA(_pnr As String, _ka As String)

        DollarStatus = 0

        Dim cmdX3 As New OdbcCommand

        Try
            cmdX3.Parameters.Clear()
            cmdX3.Connection = cnnPGMKAIBS
            cmdX3.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?"
            cmdX3.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdX3.Parameters.Add("PROJEKT", OdbcType.Char).Value = _pnr
            cmdX3.Parameters.Add("NUMMER", OdbcType.Char).Value = _ka
            cmdX3.CommandType = CommandType.Text
            daKABKOAX.SelectCommand = cmdX3
            ' A fresh table on each call keeps rows from an earlier lookup out of the result.
            dtKABKOAX = New DataTable
            daKABKOAX.Fill(dtKABKOAX)
            If dtKABKOAX.Rows.Count = 0 Then
                DollarStatus = -1
                Exit Sub
            End If

        Catch ex As Exception
            Dim myZHIFehler = New GL.Fehlermeldung(New StackTrace, ex, False, "")
            DollarStatus = -1
            Exit Sub
        Finally
            If Not cmdX3 Is Nothing Then cmdX3.Dispose()
        End Try

        ' This line runs only on success, because both failure paths exit early, so D3 keeps its
        ' old value after a failure.
        D3 = iBSInt(dtKABKOAX.Rows(0).Item("BEBU_SACH"))

    End Sub
#End Region
#Region "Menüpunkt Schriftart"
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is set, checked changes are ignored. Otherwise L_SCHRIST runs and the
        ' Optionen drop-down is shown again.
        If StartMerker Then Exit Sub
        Call L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub
#End Region
#Region "Schaltflächen"
    ''' <summary>
    ''' On entry, the button gets the FTAbs color, a bold 8-point FTAfx font and the focus.
    ''' MouseLeave restores FTAbi and FTAf0, and F7 and F8 follow the same pattern.
    ''' </summary>
    Private Sub F2_MouseEnter(sender As Object, e As EventArgs) Handles F2.MouseEnter

        F2.ForeColor = FTAbs
        F2.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F2.Focus()

    End Sub

    Private Sub F2_MouseLeave(sender As Object, e As EventArgs) Handles F2.MouseLeave

        F2.ForeColor = FTAbi
        F2.Font = FTAf0

    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter

        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()

    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave

        F7.ForeColor = FTAbi
        F7.Font = FTAf0

    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter

        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()

    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave

        F8.ForeColor = FTAbi
        F8.Font = FTAf0

    End Sub
#End Region

End Class
