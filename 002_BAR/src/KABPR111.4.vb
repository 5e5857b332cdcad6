' Two routines save project settings for the current firm (BAR_Global.PR_FIRMA) and project number
' (H_NUMMER). L_UPDATE_KABPRO reloads the KABPRO row into the shared dtKABPRO through daKABPRO,
' changes one column chosen by its argument, and writes the table back. L_UPDATE_KABPRZ reloads
' KABPRZ into dtKABPRZ through daKABPRZ, stores menu check states as T/F items in the DATEN text,
' and writes it back. Both replace the shared table and the adapter's SelectCommand on each call,
' so the Update call works on freshly loaded rows.
Imports System.Data.Odbc
Imports GL
Imports VS = V100.Steuerelemente

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' _akt picks the column to change: "ME_RUND" flips the stored flag rather than reading a menu
    ''' item, "ADRESSEN" copies the tst_ADRESSEN text, and "AUTOBLATT" copies the tsm_AUTOBLATT
    ''' check state. Any other value changes nothing, but Update still runs.
    ''' </summary>
    Private Sub L_UPDATE_KABPRO(ByVal _akt As String)

        Dim myKabproCommand As New OdbcCommand

        myKabproCommand.Parameters.Clear()

        Try

            myKabproCommand.Connection = cnnPGMKAIBS
            myKabproCommand.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            myKabproCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            myKabproCommand.Parameters.Add("NUMMER", OdbcType.Char).Value = H_NUMMER.Value
            myKabproCommand.CommandType = CommandType.Text
            daKABPRO.SelectCommand = myKabproCommand

            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

        Catch myex As Exception
            ' If loading fails, the error goes to GL.Fehlermeldung and the method returns before
            ' any row is touched. The command is disposed here because the Finally block is empty.
            Dim myST As New StackTrace
            Dim myFM As New GL.Fehlermeldung(myST, myex, False, "")
            myKabproCommand.Dispose()
            Exit Sub
        Finally
        End Try


        Try
            If _akt = "ME_RUND" Then
                ' Rows(0) needs the select to have found a row. With none, the exception is caught
                ' below and reported, and nothing is written. Example: a stored true becomes
                ' false, and a stored false becomes true.
                If iBSBool(dtKABPRO.Rows(0).Item("ME_RUND")) = True Then
                    dtKABPRO.Rows(0).Item("ME_RUND") = iBSDBBool(False)
                Else
                    dtKABPRO.Rows(0).Item("ME_RUND") = iBSDBBool(True)
                End If

            ElseIf _akt = "ADRESSEN" Then
                dtKABPRO.Rows(0).Item("ADRESSEN") = tst_ADRESSEN.Text

            ElseIf _akt = "AUTOBLATT" Then
                If tsm_AUTOBLATT.Checked = True Then
                    dtKABPRO.Rows(0).Item("AUTOBLATT") = iBSDBBool(True)
                Else
                    dtKABPRO.Rows(0).Item("AUTOBLATT") = iBSDBBool(False)
                End If
            End If
            daKABPRO.Update(dtKABPRO)
        Catch myex As Exception
            Dim myST As New StackTrace
            Dim myFM As New GL.Fehlermeldung(myST, myex, False, "")
        Finally
            myKabproCommand.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Unlike L_UPDATE_KABPRO, this routine creates the row when none exists, so the first save for
    ''' a project inserts its settings.
    ''' </summary>
    Private Sub L_UPDATE_KABPRZ()
        Dim myKabprzCommand As New OdbcCommand
        Dim myDaten As String
        Dim myDR As DataRow

        myKabprzCommand.Parameters.Clear()

        Try

            myKabprzCommand.Connection = cnnPGMKAIBS
            myKabprzCommand.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            myKabprzCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            myKabprzCommand.Parameters.Add("PROJEKT", OdbcType.Char).Value = H_NUMMER.Value
            myKabprzCommand.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = myKabprzCommand

            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

        Catch myex As Exception
            Dim myST As New StackTrace
            Dim myFM As New GL.Fehlermeldung(myST, myex, False, "")
            myKabprzCommand.Dispose()
            Exit Sub
        Finally
        End Try

        ' This runs outside the Try; an empty result gets a new row and a null DATEN starts as
        ' empty text.
        If dtKABPRZ.Rows.Count = 0 Then
            dtKABPRZ.Rows.Add(dtKABPRZ.NewRow())
        End If
        ' Only the first row is used, even if the select returns several.
        myDR = dtKABPRZ.Rows(0)
        If IsDBNull(myDR("DATEN")) Then
            myDaten = ""
        Else
            myDaten = CStr(myDR("DATEN"))
        End If

        '*** NK2 Rundung
        If tsm_NK2_RUND.Checked = True Then
            ' Each menu flag is stored in DATEN as "T" or "F" under its own key. Other items
            ' already in DATEN are passed along to PutItemID with it.
            PutItemID(myDaten, "NK2_RUND", "T")
        Else
            PutItemID(myDaten, "NK2_RUND", "F")
        End If

        '*** BGLA
        If tsm_BGLA.Checked = True Then
            PutItemID(myDaten, "BGLA", "T")
        Else
            PutItemID(myDaten, "BGLA", "F")
        End If

        '*** LVM_NOTIZ
        If tsm_LVM_NOTIZ.Checked = True Then
            PutItemID(myDaten, "LVM_NOTIZ", "T")
        Else
            PutItemID(myDaten, "LVM_NOTIZ", "F")
        End If

        '*** VAM_NOTIZ
        If tsm_VAM_NOTIZ.Checked = True Then
            PutItemID(myDaten, "VAM_NOTIZ", "T")
        Else
            PutItemID(myDaten, "VAM_NOTIZ", "F")
        End If

        '*** tsm_SCHME
        If tsm_SCHME.Checked = True Then
            PutItemID(myDaten, "SCHME", "T")
        Else
            PutItemID(myDaten, "SCHME", "F")
        End If

        '*** tsm_REB2009
        If tsm_REB2009.Checked = True Then
            PutItemID(myDaten, "REB2009", "T")
        Else
            PutItemID(myDaten, "REB2009", "F")
        End If

        '*** tsm_VAM_NOTIZ
        If tsm_VAM_NOTIZ.Checked = True Then
            ' VAM_NOTIZ is written a second time from the same menu item, so the value matches the
            ' one from the earlier step.
            PutItemID(myDaten, "VAM_NOTIZ", "T")
        Else
            PutItemID(myDaten, "VAM_NOTIZ", "F")
        End If

        '*** tsm_ANL1
        If tsm_ANL1.Checked = True Then
            ' This key keeps the "tsm_" prefix, unlike the other keys, so any reader of DATEN must
            ' use "tsm_ANL1" exactly.
            PutItemID(myDaten, "tsm_ANL1", "T")
        Else
            PutItemID(myDaten, "tsm_ANL1", "F")
        End If


        ' FIRMA and PROJEKT are set on every save, so a row added above carries its key fields.
        myDR("DATEN") = myDaten
        myDR("FIRMA") = BAR_Global.PR_FIRMA
        myDR("PROJEKT") = H_NUMMER.Value

        Try
            daKABPRZ.Update(dtKABPRZ)
        Catch myex As Exception
            ' A write failure is shown through BAR_Subs.ASK, not Fehlermeldung. The text gives
            ' message T0 with T1–T5 empty, B0 "OK" as the only button label, and BI "W".
            ' DollarStatus is reset to 0 before the call.
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Schreiben von KABPRZ!")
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
        Finally
            ' The command is disposed whether or not the update succeeded.
            myKabprzCommand.Dispose()
        End Try

    End Sub


End Class
