' Holds part of the KABME310 form: reading this user's saved KAL350 setting that decides
' Anzeige_ARNR, plus the focus and menu handlers of the input fields. Every shown field except
' tst_IX calls L_SETZE_VG when it loses focus. tst_IX first refuses values above 5 with an ASK
' dialog. The one-sheet menu item relabels B_BL_MENGE and calls L_ME_ANZ.
Imports GL

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Grundsätzliches"


#End Region
#Region "Laden und Füllen Tabellen"
    ''' <summary>
    ''' Reads the KAVOR row stored for program KAL350 and the current user, and sets Anzeige_ARNR
    ''' from its DRVOR text.
    ''' </summary>
    Private Sub L_HOLE_VG_KAL350()
        Dim cmdKAVOR As New Odbc.OdbcCommand
        cmdKAVOR.Parameters.Clear()
        Try

            'TOP
            cmdKAVOR.Connection = cnnPGMKAIBS
            cmdKAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdKAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KAL350"
            cmdKAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdKAVOR

            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' With no stored row, Anzeige_ARNR keeps whatever value it already had.
            If dtKAVOR.Rows.Count = 0 Then Exit Sub
            ' Only the first returned row is used, even if several match.
            Dim DRVOR As String = iBSStr(dtKAVOR.Rows(0).Item("DRVOR")).Trim
            ' Only a trimmed value of exactly "T" gives True; empty, "F" or anything else gives
            ' False, e.g. "T " becomes "T" and yields True.
            If iBSStr(GetItemID(DRVOR, "tsm_ARNR")).Trim = "" Then
                Anzeige_ARNR = False
            Else
                If iBSStr(GetItemID(DRVOR, "tsm_ARNR")).Trim = "T" Then
                    Anzeige_ARNR = True
                Else
                    Anzeige_ARNR = False
                End If
            End If
        Catch ex As Exception
            ' On any failure the exception and a stack trace go to Fehlermeldung, and Anzeige_ARNR
            ' is left unchanged.
            Dim st As New StackTrace(True)
            Dim fm As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            ' The Finally block also runs after both Exit Sub paths, so the command is disposed
            ' every time.
            If Not cmdKAVOR Is Nothing Then
                cmdKAVOR.Dispose()
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Leaving each of these fields recalculates through L_SETZE_VG.
    ''' </summary>
    Private Sub tst_T1_LostFocus(sender As Object, e As EventArgs) Handles tst_T1.LostFocus
        L_SETZE_VG()
    End Sub
    Private Sub tst_T2_LostFocus(sender As Object, e As EventArgs) Handles tst_T2.LostFocus
        L_SETZE_VG()
    End Sub
    Private Sub tst_T3_LostFocus(sender As Object, e As EventArgs) Handles tst_T3.LostFocus
        L_SETZE_VG()
    End Sub
    Private Sub tst_T4_LostFocus(sender As Object, e As EventArgs) Handles tst_T4.LostFocus
        L_SETZE_VG()
    End Sub
    Private Sub tst_T5_LostFocus(sender As Object, e As EventArgs) Handles tst_T5.LostFocus
        L_SETZE_VG()
    End Sub
    Private Sub tst_T6_LostFocus(sender As Object, e As EventArgs) Handles tst_T6.LostFocus
        L_SETZE_VG()
    End Sub
    Private Sub tst_T7_LostFocus(sender As Object, e As EventArgs) Handles tst_T7.LostFocus
        L_SETZE_VG()
    End Sub
    Private Sub tst_T8_LostFocus(sender As Object, e As EventArgs) Handles tst_T8.LostFocus
        L_SETZE_VG()
    End Sub
    Private Sub tst_T9_LostFocus(sender As Object, e As EventArgs) Handles tst_T9.LostFocus
        L_SETZE_VG()
    End Sub
    Private Sub tst_T0_LostFocus(sender As Object, e As EventArgs) Handles tst_T0.LostFocus
        L_SETZE_VG()
    End Sub
    Private Sub tst_LBNR_LostFocus(sender As Object, e As EventArgs) Handles tst_LBNR.LostFocus
        L_SETZE_VG()
    End Sub
    Private Sub tst_IX_LostFocus(sender As Object, e As EventArgs) Handles tst_IX.LostFocus
        ' For example "7" triggers the warning, while "5" passes on to L_SETZE_VG.
        If iBSInt(tst_IX.Text) > 5 Then
            ' ASKText is rebuilt from empty so no keys from an earlier dialog remain; only T0
            ' holds text and only B0 gets a button caption.
            ASKText = ""
            PutItemID(ASKText, "T0", "Eine Indexschrittweite größer '5' ist nicht möglich!")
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
            ' The rejected value is cleared, and L_SETZE_VG is not called for it.
            tst_IX.Text = ""
        Else
            L_SETZE_VG()
        End If
    End Sub

    Private Sub tst_MEVOR_LostFocus(sender As Object, e As EventArgs) Handles tst_MEVOR.LostFocus
        L_SETZE_VG()
    End Sub

    Private Sub tsm_1BLATT_Click(sender As Object, e As EventArgs) Handles tsm_1BLATT.Click
        ' Checked already holds the state after the click, so the label shows the new setting.
        If tsm_1BLATT.Checked Then
            B_BL_MENGE.Text = "Blattmenge (1!)"
            B_BL_MENGE.Appearance.ForeColor = Color.DarkBlue
        Else
            B_BL_MENGE.Text = "Blattmenge"
            B_BL_MENGE.Appearance.ForeColor = Color.Black
        End If
        L_ME_ANZ()
        ' Reopens the options drop-down after the item is clicked.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

End Class
