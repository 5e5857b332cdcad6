' Checks the position numbers (OZ) stored in KABPOS for the current firm and project against the
' OZ mask, and stops at the first one that has a value in a level the mask defines with zero
' digits. Rows are read in OZ order. Each OZ is broken into level parts by KAS113_LSHIFT and by
' splitting on colons, and levels are tested from 5 down to 1. A violation is reported through ASK
' with a message built in ASKText. DollarStatus is -1 when the project has no positions, 0 when a
' violation was shown, and is otherwise left unchanged.
Option Explicit On

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports GL

Partial Public Class KAL113
    Inherits CYLARIA.ENTW.iBS.iBSForm


    '====================================================================
    '                         P R U E F _ O Z
    '====================================================================
    Private Sub PRUEF_OZ()

        '== KABPOS auslesen ==
        Dim cmd1 As New Odbc.OdbcCommand
        ' The two ? placeholders are bound by position, as ODBC does, so FIRMA must be added
        ' before PROJEKT.
        cmd1.Parameters.Clear()
        cmd1.Connection = cnnPGMKAIBS
        cmd1.CommandText = "SELECT OZ FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? ORDER BY OZ"
        cmd1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
        cmd1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
        cmd1.CommandType = CommandType.Text
        daKABPOS.SelectCommand = cmd1
        ' A new table replaces the one from any earlier run, so rows from another project cannot
        ' carry over into the loop.
        dtKABPOS = New DataTable
        daKABPOS.Fill(dtKABPOS)
        ' With no positions there is nothing to check, and -1 lets the caller tell this case apart
        ' from the 0 set when a violation is shown.
        If dtKABPOS.Rows.Count = 0 Then
            DollarStatus = -1
            Exit Sub
        End If

        Dim key_kabpos_old As String = ""
        For i% = 0 To dtKABPOS.Rows.Count - 1
            ' The checks below treat G_OZST5 to G_OZST1 as the mask's digit count per level, as
            ' the messages state, and G_POS as this row's position part.
            KAS113_LSHIFT(CStr(dtKABPOS.Rows(i)("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, _
                    G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            ' Rows whose position part is blank are skipped without any level check.
            If iBSStr(G_POS).Trim = "" Then
                Continue For
            End If

            Try
                ' posOZ(0) holds level 5 and posOZ(4) holds level 1. An OZ with fewer than four
                ' colons makes a later index fail. Because And evaluates both sides, this throws
                ' even when that level is allowed, and the row goes to the Catch.
                Dim posOZ As String() = dtKABPOS.Rows(i)("OZ").Split(CChar(":"))

                '== OZ-Stufe 5 ==
                If G_OZST5 = 0 And posOZ(0) <> "   " Then
                    ' Example: with G_OZST5 = 0 and an OZ starting with ' 12:', posOZ(0) is ' 12',
                    ' which differs from three spaces, so this block fires and the message shows
                    ' the value as '12'. Spaces in the quoted OZ appear as middle dots so that
                    ' blanks stay visible.
                    key_kabpos_old = iBSStr((dtKABPOS.Rows(i)("OZ"))).Replace(" ", "·")
                    ASKText = ""
                    PutItemID(ASKText, "T0", "In der OZ Maske ist die 'Stufe 5' mit '0' Stellen definiert!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Die Position '" & key_kabpos_old & "' hat aber in der 'Stufe 5' einen Wert '" & iBSStr(posOZ(0)).Trim & "'!")
                    PutItemID(ASKText, "T3", "Bitte die 'OZ Maske' bearbeiten und in der 'Stufe 5' die benötigte Stellenanzahl eintragen!")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "I")
                    ' DollarStatus 0 marks the failed check before the dialog is shown.
                    DollarStatus = 0
                    Call ASK()
                    ' Leaving the loop reports only the first offending row and, since levels are
                    ' tested from 5 down, only that row's highest offending level.
                    Exit For
                End If

                '== OZ-Stufe 4 ==
                If G_OZST4 = 0 And posOZ(1) <> "   " Then
                    ' Same check for level 4 against posOZ(1). The blocks differ only in the index
                    ' and the level number in the texts.
                    key_kabpos_old = iBSStr((dtKABPOS.Rows(i)("OZ"))).Replace(" ", "·")
                    ASKText = ""
                    PutItemID(ASKText, "T0", "In der OZ Maske ist die 'Stufe 4' mit '0' Stellen definiert!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Die Position '" & key_kabpos_old & "' hat aber in der 'Stufe 4' einen Wert '" & iBSStr(posOZ(1)).Trim & "'!")
                    PutItemID(ASKText, "T3", "Bitte die 'OZ Maske' bearbeiten und in der 'Stufe 4' die benötigte Stellenanzahl eintragen!")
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
                    Call ASK()
                    Exit For
                End If

                '== OZ-Stufe 3 ==
                If G_OZST3 = 0 And posOZ(2) <> "   " Then
                    key_kabpos_old = iBSStr((dtKABPOS.Rows(i)("OZ"))).Replace(" ", "·")
                    ASKText = ""
                    PutItemID(ASKText, "T0", "In der OZ Maske ist die 'Stufe 3' mit '0' Stellen definiert!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Die Position '" & key_kabpos_old & "' hat aber in der 'Stufe 3' einen Wert '" & iBSStr(posOZ(2)).Trim & "'!")
                    PutItemID(ASKText, "T3", "Bitte die 'OZ Maske' bearbeiten und in der 'Stufe 3' die benötigte Stellenanzahl eintragen!")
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
                    Call ASK()
                    Exit For
                End If

                '== OZ-Stufe 2 ==
                If G_OZST2 = 0 And posOZ(3) <> "   " Then
                    key_kabpos_old = iBSStr((dtKABPOS.Rows(i)("OZ"))).Replace(" ", "·")
                    ASKText = ""
                    PutItemID(ASKText, "T0", "In der OZ Maske ist die 'Stufe 2' mit '0' Stellen definiert!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Die Position '" & key_kabpos_old & "' hat aber in der 'Stufe 2' einen Wert '" & iBSStr(posOZ(3)).Trim & "'!")
                    PutItemID(ASKText, "T3", "Bitte die 'OZ Maske' bearbeiten und in der 'Stufe 2' die benötigte Stellenanzahl eintragen!")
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
                    Call ASK()
                    Exit For
                End If

                '== OZ-Stufe 1 ==
                If G_OZST1 = 0 And posOZ(4) <> "   " Then
                    ' Level 1 uses the last split part, posOZ(4).
                    key_kabpos_old = iBSStr((dtKABPOS.Rows(i)("OZ"))).Replace(" ", "·")
                    ASKText = ""
                    PutItemID(ASKText, "T0", "In der OZ Maske ist die 'Stufe 1' mit '0' Stellen definiert!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Die Position '" & key_kabpos_old & "' hat aber in der 'Stufe 1' einen Wert '" & iBSStr(posOZ(4)).Trim & "'!")
                    PutItemID(ASKText, "T3", "Bitte die 'OZ Maske' bearbeiten und in der 'Stufe 1' die benötigte Stellenanzahl eintragen!")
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
                    Call ASK()
                    Exit For
                End If

            Catch ex As Exception
                ' Any exception for a row, such as a missing split part, skips that row, and the
                ' loop carries on with the next OZ.
                Continue For
            End Try

        Next i

    End Sub

End Class
