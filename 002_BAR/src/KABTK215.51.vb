' Loads the header data for a pre-calculation menu form and switches how the OZANZ grid shows
' project positions. L_HOLE_PR reads the selected project from KABPRO, its status from KASPST and
' the user's saved menu settings from KAVOR. It fills A_PROJEKT and the G_OZ digit-count fields
' that L_ANZ_UM later passes to KAS113_LSHIFT, so L_ANZ_UM relies on L_HOLE_PR having loaded the
' project first. Both methods query through the form connection cnnPGMKAIBS, giving the shared
' data adapters a new parameterised command on each call. F8 is disabled when the project status
' is archived or the user's KAL_L setting is T.
Option Strict Off
Option Explicit On

Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '--------------------------------------------------------------------------------------------------------------------------------------------------
    'Modulname : KABTK215
    'Aufgabe   : Vorkalkulation - Menü
    '
    '
    '--------------------------------------------------------------------------------------------------------------------------------------------------
    'Änderungen:
    'Version |///////////////|Bemerkungen////////////////////////////////////////////////////////////////////////////////////////////////////////
    '    0   |    13.01.2010 | neu
    '    1   |    09.04.2013 | SQL-Parameter überarbeitet 
    '        |               | (Fk. alle Daten-Adapter u. Command auf Kollektion geändert u. AddWithValues verwendet)
    '    2   |    20.09.2022 | diverse .Designer-Codes (z. B. Positionierung der Bedienelemente) modifiziert
    '--------------------------------------------------------------------------------------------------------------------------------------------------
    ' Datenbankobjket
    '--------------------------------------------------------------------------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------------------------------------------------------------------------
    ' Datenbankverbindung
    '--------------------------------------------------------------------------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------------------------------------------------------------------------
    ' Unterformular: "Vorkalkulation-Queries (KAVOR)"
    ' Tabelle(n)   : KAVOR
    ' Key          : PROGRAMM + BENUTZER
    '--------------------------------------------------------------------------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------------------------------------------------------------------------
    ' Unterformular: "Projekte (KABPRO)"
    ' Tabelle(n)   : KABPRO
    ' Key          : FIRMA   + NUMMER
    '--------------------------------------------------------------------------------------------------------------------------------------------------

    '--------------------------------------------------------------------------------------------------------------------------------------------------
    ' Unterformular: "OZ-Stamm (KABPOS)"
    ' Tabelle(n)   : KABPOS
    ' Key          : FIRMA   + PROJEKT + OZ
    '--------------------------------------------------------------------------------------------------------------------------------------------------

#Region " QUERIES & Zuweisungen "

    '--------------------------------------------------------------------------------------------------------------------------------------------------
    ' procedure       : Projektname und eventuell Projektstatus holen  
    '--------------------------------------------------------------------------------------------------------------------------------------------------

    Private Sub L_HOLE_PR()

        ' Looks up the project row by company PR_FIRMA and number PROJEKT_NR; ODBC binds the
        ' positional ? placeholders in the order the parameters are added, not by their names.
        Dim cmd As Odbc.OdbcCommand = New Odbc.OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = ("SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?")
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmd
            dtKABPRO = New DataTable
            dtKABPRO.Clear()
            daKABPRO.Fill(dtKABPRO)
            ' With no matching project the user is told and the form is closed by L_ENDE; Return
            ' keeps the code after the Try from reading Rows(0) of an empty table, and Finally
            ' still disposes cmd.
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                ' ASKText is reset and rebuilt with PutItemID; only T0 and B0 get text here, and
                ' every other slot is set to empty.
                PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden !")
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
                L_ENDE()
                Return
            End If
            Dim P_NR As String = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim
            Dim Pkubez1 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            Dim Pkubez2 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            Dim Pkubez3 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim
            ' Example: number 4711 with KUBEZ1 Nord, an empty KUBEZ2 and KUBEZ3 Bau shows "4711 -
            ' Nord  Bau", because the separating spaces stay even when a part is empty.
            A_PROJEKT.Text = P_NR & " - " & Pkubez1 & " " & Pkubez2 & " " & Pkubez3
            ' The digit counts of each OZ level are kept in form fields: S5 down to S1, then
            ' position and index. L_ANZ_UM hands them to KAS113_LSHIFT when splitting OZ values.
            G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))
        Catch ex As Exception
            ' A database error is reported and the form closed; Return also skips the status and
            ' settings steps below, which read Rows(0).
            Dim neu As New Fehlermeldung(New StackTrace, ex)
            L_ENDE()
            Return
        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try
        ' This is reached only after a row was found, so Rows(0) exists. A blank REFERENZ leaves
        ' PROJEKT_REF as it was rather than clearing it.
        If iBSStr(dtKABPRO.Rows(0).Item("REFERENZ")).Trim <> "" Then
            PROJEKT_REF = iBSStr(dtKABPRO.Rows(0).Item("REFERENZ")).Trim
        End If

        ' The status lookup runs only when the project has a status, and it is keyed by ST_FIRMA
        ' rather than the project company PR_FIRMA.
        If iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim <> "" Then
            Dim cmd1 As Odbc.OdbcCommand = New Odbc.OdbcCommand
            Try
                cmd1.Parameters.Clear()
                cmd1.Connection = cnnPGMKAIBS
                cmd1.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? AND STATUS = ?"
                cmd1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ST_FIRMA
                cmd1.Parameters.Add("STATUS", Odbc.OdbcType.Char).Value = iBSStr(dtKABPRO.Rows(0).Item("STATUS")).Trim
                cmd1.CommandType = CommandType.Text
                daKASPST.SelectCommand = cmd1
                dtKASPST = New DataTable
                daKASPST.Fill(dtKASPST)
                If dtKASPST.Rows.Count > 0 Then
                    ' An archived status (ARCHIV = T) warns the user and disables F8, but unlike
                    ' the missing-project case the form stays open.
                    If iBSStr(dtKASPST.Rows(0).Item("ARCHIV")).Trim = "T" Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Zuschläge und Kosten dieses Projektes sind geschützt!")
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
                        PutItemID(ASKText, "BI", "I")
                        DollarStatus = 0
                        ASK()
                        F8.Enabled = False
                    End If
                End If
            Catch ex As Exception
                Dim neu As New Fehlermeldung(New StackTrace, ex)
                ' On a status error the method returns before the KAVOR step, so the user's KAL_L
                ' setting is not applied.
                Return
            Finally
                If cmd1 IsNot Nothing Then
                    cmd1.Dispose()
                End If
            End Try
        End If
        Dim cmd2 As Odbc.OdbcCommand = New Odbc.OdbcCommand

        cmd2.Parameters.Clear()
        Try
            cmd2.Connection = cnnPGMKAIBS
            cmd2.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd2.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "MENUE"
            cmd2.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd2.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd2
            ' dtKAVOR is cleared rather than recreated, so it must already exist. Clearing keeps
            ' rows from an earlier call from adding up, since Fill appends.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim DRVOR As String = ""
            If dtKAVOR.Rows.Count > 0 Then
                DRVOR = iBSStr(dtKAVOR.Rows(0).Item("DRVOR")).Trim
                ' DRVOR holds the user's saved menu settings as a keyed string. KAL_L = T also
                ' disables F8, so either this or an archived status is enough to block it. With no
                ' KAVOR row, F8 keeps its current state.
                If iBSStr(GetItemID(DRVOR, "KAL_L")).Trim = "T" Then
                    Me.F8.Enabled = False
                End If
            End If
        Catch ex As Exception
            ' Errors at this step are only reported and the form stays open.
            Dim neu As New Fehlermeldung(New StackTrace, ex)
        Finally
            If cmd2 IsNot Nothing Then
                cmd2.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the position view with P_TREE as the switch: each call flips it and rebuilds the
    ''' tree with L_OZ_TREE. Only the switch to True reloads KABPOS beforehand.
    ''' </summary>
    Private Sub L_ANZ_UM()

        ' The grid is detached from its data source before either branch rebuilds the view.
        OZANZ.DataSource = Nothing

        Dim cmdVPM As Odbc.OdbcCommand = New Odbc.OdbcCommand

        If P_TREE Then
            P_TREE = False
            L_OZ_TREE()
        Else
            P_TREE = True
            Try
                cmdVPM.Connection = cnnPGMKAIBS
                ' Loads the project's positions whose OZ sorts after the fixed comparison string,
                ' in OZ order. The comparison is between character strings, so the exact padded
                ' layout of that string matters.
                cmdVPM.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
                cmdVPM.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmdVPM.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                cmdVPM.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = "   :   :   :   :   :        :999"
                cmdVPM.CommandType = CommandType.Text
                daKABPOS.SelectCommand = cmdVPM
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                Dim OZ_Merker As String = ""
                ' Each OZ is passed to KAS113_LSHIFT with the G_OZ digit counts from L_HOLE_PR.
                ' The loop stops at the first row for which G_POS is non-empty after the call, so
                ' the G_ST, G_POS and G_IND values left for L_OZ_TREE are those of that row. If no
                ' row qualifies they are those of the last row, and with no rows the loop does not
                ' run.
                For Zähler As Integer = 0 To dtKABPOS.Rows.Count - 1
                    OZ_Merker = iBSStr(dtKABPOS.Rows(Zähler).Item("OZ"))
                    KAS113_LSHIFT(OZ_Merker, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    If G_POS <> "" Then
                        Exit For
                    End If
                Next
                L_OZ_TREE()
            Catch ex As Exception
                Dim neu As New Fehlermeldung(New StackTrace, ex)
                ' On error the tree is not rebuilt and OZANZ keeps no data source, while P_TREE
                ' stays True.
                Return
            Finally
                If cmdVPM IsNot Nothing Then
                    cmdVPM.Dispose()
                End If
            End Try
        End If

    End Sub

#End Region

End Class
