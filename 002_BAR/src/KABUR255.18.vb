' Menu handlers for the KABUR255 form. The INFO item reads the global settings row from KAVOR over
' the shared ODBC connection and derives the help directory into PROGRAMM_INFO. It then opens an
' ANZINFO window owned by this form. Items tsm_08 to tsm_12 form one choice group and refresh the
' list through L_ANZ, while the TLB items form a second group that only updates check marks. The
' EXCEL item exports through L_EXCEL and asks first whether a copy should go into the current
' Bauakte project.
Imports BAR.BAR_Global
Imports CYLARIA.ENTW.iBS
Imports BAR.BAR_Subs
Imports GL

Partial Public Class KABUR255
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Menü"


    ''' <summary>
    ''' Loads the global settings record, for program GLOBAL and user ALLE, to find where the help
    ''' files live. If no record exists, it shows a message box and stops without opening the
    ''' window. Any exception is reported and also prevents the window from opening.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_INFO.Click

        Dim cmdKAVOR As Odbc.OdbcCommand = New Odbc.OdbcCommand
        cmdKAVOR.Parameters.Clear()

        Try
            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR
            ' The shared table is emptied before filling, so Rows(0) below always comes from this
            ' query and not from rows left by an earlier call.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim DRVOR As String = ""
            If dtKAVOR.Rows.Count = 0 Then
                ' The message box is described as keyed items. T0 to T5 hold text lines, B0 to B5
                ' hold button captions with empty ones left blank, and BI holds the icon flag.
                ' DollarStatus is reset before ASK so a result from an earlier dialog cannot leak
                ' through.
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
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                Exit Sub
            End If
            ' Only the first matching row is used, and its DRVOR column is itself a keyed item
            ' string read with GetItemID.
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")

            ' The INFO entry is trimmed and the Urkalkulation subfolder is appended. For example,
            ' an entry of "D:\Info " gives "D:\Info\Urkalkulation".
            PROGRAMM_INFO = iBSStr(GetItemID(DRVOR, "INFO")).Trim() & "\Urkalkulation"

        Catch ex As Exception
            ' The error is handed to Fehlermeldung together with the current stack trace. The Exit
            ' Sub then skips opening the info window.
            Dim st As StackTrace = New StackTrace
            Dim FM As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            Exit Sub

        Finally
            ' Runs on every path, including both early Exit Sub branches, so the command is always
            ' disposed.
            cmdKAVOR.Dispose()
        End Try

        Dim INFO As New ANZINFO
        ' Registering ANZINFO as an owned form keeps it above this form and ties its minimizing
        ' and closing to the owner.
        AddOwnedForm(INFO)

        INFO.ShowInTaskbar = True
        INFO.Text = Me.Text
        Try
            INFO.Show()
            INFO.Activate()
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim FM As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try


    End Sub

    ''' <summary>
    ''' Handles one of five mutually exclusive options, tsm_08 to tsm_12, and the other four
    ''' handlers mirror it. If the item is unchecked on entry, it is checked and the menus are
    ''' reopened without refreshing. If it is already checked, the other four are cleared and the
    ''' list is redrawn. ShowDropDown on both levels keeps the menu open after the click.
    ''' </summary>
    Private Sub tsm_08_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_08.Click

        If Not tsm_08.Checked Then
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        ' All five option handlers call L_ANZ with these same arguments, so the chosen option must
        ' be read from the check states rather than passed in.
        L_ANZ("", "zzzzzzz")
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    Private Sub tsm_09_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_09.Click

        If Not tsm_09.Checked Then
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        L_ANZ("", "zzzzzzz")
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    Private Sub tsm_10_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_10.Click

        If Not tsm_10.Checked Then
            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        L_ANZ("", "zzzzzzz")
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    Private Sub tsm_11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_11.Click

        If Not tsm_11.Checked Then
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False

        L_ANZ("", "zzzzzzz")
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    Private Sub tsm_12_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_12.Click

        If Not tsm_12.Checked Then
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False

        L_ANZ("", "zzzzzzz")
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' First handler of the TLB option group, made up of U, 40, 30, 20, 10 and 0, and the following
    ''' five handlers mirror it. Unlike the tsm_08 group, no redraw is triggered here, so the
    ''' selection only takes effect wherever the check states are read later.
    ''' </summary>
    Private Sub tsm_TLB_U_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_TLB_U.Click

        If Not tsm_TLB_U.Checked Then
            tsm_TLB_U.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_TLB.ShowDropDown()
            Exit Sub
        End If

        tsm_TLB_40.Checked = False
        tsm_TLB_30.Checked = False
        tsm_TLB_20.Checked = False
        tsm_TLB_10.Checked = False
        tsm_TLB_0.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_TLB.ShowDropDown()


    End Sub

    Private Sub tsm_TLB_40_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_TLB_40.Click

        If Not tsm_TLB_40.Checked Then
            tsm_TLB_40.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_TLB.ShowDropDown()
            Exit Sub
        End If

        tsm_TLB_U.Checked = False
        tsm_TLB_30.Checked = False
        tsm_TLB_20.Checked = False
        tsm_TLB_10.Checked = False
        tsm_TLB_0.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_TLB.ShowDropDown()

    End Sub

    Private Sub tsm_TLB_30_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_TLB_30.Click

        If Not tsm_TLB_30.Checked Then
            tsm_TLB_30.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_TLB.ShowDropDown()
            Exit Sub
        End If

        tsm_TLB_U.Checked = False
        tsm_TLB_40.Checked = False
        tsm_TLB_20.Checked = False
        tsm_TLB_10.Checked = False
        tsm_TLB_0.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_TLB.ShowDropDown()

    End Sub

    Private Sub tsm_TLB_20_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_TLB_20.Click

        If Not tsm_TLB_20.Checked Then
            tsm_TLB_20.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_TLB.ShowDropDown()
            Exit Sub
        End If

        tsm_TLB_U.Checked = False
        tsm_TLB_40.Checked = False
        tsm_TLB_30.Checked = False
        tsm_TLB_10.Checked = False
        tsm_TLB_0.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_TLB.ShowDropDown()

    End Sub

    Private Sub tsm_TLB_10_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_TLB_10.Click

        If Not tsm_TLB_10.Checked Then
            tsm_TLB_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_TLB.ShowDropDown()
            Exit Sub
        End If

        tsm_TLB_U.Checked = False
        tsm_TLB_40.Checked = False
        tsm_TLB_30.Checked = False
        tsm_TLB_20.Checked = False
        tsm_TLB_0.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_TLB.ShowDropDown()

    End Sub

    Private Sub tsm_TLB_0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_TLB_0.Click

        If Not tsm_TLB_0.Checked Then
            tsm_TLB_0.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_TLB.ShowDropDown()
            Exit Sub
        End If

        tsm_TLB_U.Checked = False
        tsm_TLB_40.Checked = False
        tsm_TLB_30.Checked = False
        tsm_TLB_20.Checked = False
        tsm_TLB_10.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_TLB.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Closing the form runs the normal FormClosing and FormClosed events rather than ending the
    ''' application.
    ''' </summary>
    Private Sub tsm_ENDE_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Without a current Bauakte project, it exports directly with an empty target. Otherwise it
    ''' asks with three buttons, and the answer selects the L_EXCEL argument.
    ''' </summary>
    Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click

        If BAUAKTE_PROJEKT = "" Then
            L_EXCEL("")
        Else

            ASKText = ""
            PutItemID(ASKText, "T0", "Soll die Urkalkulation zusätzlich in der Bauakte gespeichert werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", BAUAKTE_PROJEKT)
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Nein")
            PutItemID(ASKText, "B2", "Abbruch")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()

            ' Status 1, from the OK path, exports and also stores the file under BAUAKTE_PROJEKT.
            ' Status 2, from the No path, exports only. Any other value, including Cancel or a
            ' closed dialog, does nothing.
            If DollarStatus = 1 Then
                Call L_EXCEL(BAUAKTE_PROJEKT)
            ElseIf DollarStatus = 2 Then
                Call L_EXCEL("")
            Else
                Exit Sub
            End If
        End If
    End Sub

#End Region


End Class
