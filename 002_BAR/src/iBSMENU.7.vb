' Sets the logged-in user's current project. L_PR_AKT takes the project from the active PRANZ row,
' or from a pending number in BAR_Global.PROZUF_NR, and writes it with the firm into the user's
' KAUSER row over ODBC. It then stores the project in BAR_Global.PROJEKT_NR and PROJEKT_AKT,
' selects the matching PVANZ row and calls L_LESE_PR. A double-click in PRANZ writes the same two
' fields through the adapter commands that L_PR_AKT builds. Messages are assembled as item/value
' pairs in BAR_Global.ASKText and shown by iB.ASK.
Option Strict Off

Imports System.Drawing.Color
Imports System.Data.Odbc
Imports System.Security.AccessControl

Imports [iS] = GL.GLModule
Imports uF = GL.UFModule
Imports uS = GL.USFunctions
Imports iB = BAR.BAR_Subs

Imports iBSGLModule


Partial Public Class iBSMENU
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Globals"

#End Region

#Region "Subroutinen"

    ''' <summary>
    ''' _ruhe "N" shows a confirmation after saving, and any other value saves silently. A non-empty
    ''' _mf is turned into the firm number by iBSInt instead of using AppVar.FIRMA.
    ''' </summary>
    Private Sub L_PR_AKT(_ruhe As String, Optional _mf As String = "")

        Dim i As Int32 = 0
        Dim PR_AKT As String = ""
        Dim dbCmd As OdbcCommand
        Dim dbBuilder As OdbcCommandBuilder

        ' A DollarStatus of 999 turns exactly one call into a no-op and resets the flag to 0, so
        ' the next call runs normally.
        If BAR_Global.DollarStatus = 999 Then
            BAR_Global.DollarStatus = 0
            Exit Sub
        End If

        ' A pending project number activates and selects the PRANZ row whose trimmed NUMMER equals
        ' it, and deactivates the other rows it passes. The number is cleared at the first match,
        ' so the fallback in the Catch below only sees it when no row matched.
        If BAR_Global.PROZUF_NR <> "" Then
            For i7 = 0 To PRANZ.Rows.Count - 1
                If [iS].iBSStr(PRANZ.Rows(i7).Cells("NUMMER").Value).Trim = BAR_Global.PROZUF_NR Then
                    Try
                        ' StartMerker is True only while this row is being activated and selected
                        ' from code.
                        StartMerker = True
                        PRANZ.Rows(i7).Activated = True
                        PRANZ.Rows(i7).Selected = True
                        StartMerker = False
                    Catch ex As Exception

                    End Try
                    BAR_Global.PROZUF_NR = ""
                Else
                    Try
                        PRANZ.Rows(i7).Activated = False
                        PRANZ.Rows(i7).Selected = False
                    Catch ex As Exception

                    End Try
                End If
            Next
        End If

        ' Reading ActiveRow throws when there is no active row. The pending number is then used
        ' instead, and with neither one the routine ends without writing anything.
        Try
            PR_AKT = [iS].iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim
        Catch ex As Exception
            If BAR_Global.PROZUF_NR = "" Then
                Exit Sub
            Else
                PR_AKT = BAR_Global.PROZUF_NR
                BAR_Global.PROZUF_NR = ""
            End If
        End Try

        ' The connection is closed and reopened with AppVar.cnnStrgKAIBS on every call. If opening
        ' fails, the error is reported and nothing is saved.
        cnnPGMKAIBS.Close()
        cnnPGMKAIBS.Dispose()
        Try
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            Dim neu As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
            Exit Sub
        End Try

        dbCmd = New OdbcCommand
        dbCmd.Parameters.Clear()
        Try
            With dbCmd
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
                ' The single positional ? placeholder is bound to AppVar.BENUTZER, so the table
                ' holds only this user's rows.
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
                daKAUSER.SelectCommand = dbCmd
            End With

            dtKAUSER.Clear()
            daKAUSER.Fill(dtKAUSER)

            ' The builder derives insert, update and delete commands from the SELECT so that
            ' daKAUSER.Update can write the edited row back. PRANZ_DoubleClickCell relies on these
            ' commands already being set.
            dbBuilder = New OdbcCommandBuilder(daKAUSER)
            daKAUSER.InsertCommand = dbBuilder.GetInsertCommand(True)
            daKAUSER.UpdateCommand = dbBuilder.GetUpdateCommand(True)
            daKAUSER.DeleteCommand = dbBuilder.GetDeleteCommand(True)
        Catch ex As Exception
            Dim neu As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
            Exit Sub
        Finally

        End Try
        Try
            With dtKAUSER
                ' Rows(0) requires the user to have a KAUSER row; with none, the outer Catch
                ' reports the error and exits. Example: _mf "3" stores firm 3, while _mf "" stores
                ' AppVar.FIRMA.
                dtKAUSER.Rows(0).Item("FIRMA") = If(_mf = "", AppVar.FIRMA, GL.GLModule.iBSInt(_mf))
                dtKAUSER.Rows(0).Item("PROJEKT") = PR_AKT
            End With

            Try
                daKAUSER.Update(dtKAUSER)
                ' The globals change only after Update succeeds, so a failed save leaves
                ' PROJEKT_NR and PROJEKT_AKT as they were.
                BAR_Global.PROJEKT_NR = PR_AKT
                BAR_Global.PROJEKT_AKT = BAR_Global.PROJEKT_NR

                If _ruhe = "N" Then
                    'OK
                    BAR_Global.ASKText = ""
                    ' Example: PR_AKT "4711" gives T0 "'4711' ist jetzt das aktuelle Projekt!". T0
                    ' to T5 are text lines and B0 to B5 button captions, with unused slots set to
                    ' empty.
                    uF.PutItemID(BAR_Global.ASKText, "T0", "'" & BAR_Global.PROJEKT_NR & "'" & " ist jetzt das aktuelle Projekt!")
                    uF.PutItemID(BAR_Global.ASKText, "T1", "")
                    uF.PutItemID(BAR_Global.ASKText, "T2", "")
                    uF.PutItemID(BAR_Global.ASKText, "T3", "")
                    uF.PutItemID(BAR_Global.ASKText, "T4", "")
                    uF.PutItemID(BAR_Global.ASKText, "T5", "")
                    uF.PutItemID(BAR_Global.ASKText, "B0", "OK")
                    uF.PutItemID(BAR_Global.ASKText, "B1", "")
                    uF.PutItemID(BAR_Global.ASKText, "B2", "")
                    uF.PutItemID(BAR_Global.ASKText, "B3", "")
                    uF.PutItemID(BAR_Global.ASKText, "B4", "")
                    uF.PutItemID(BAR_Global.ASKText, "B5", "")
                    uF.PutItemID(BAR_Global.ASKText, "BI", "!")
                    BAR_Global.DollarStatus = 0
                    iB.ASK()
                End If
            Catch ex As Exception
                'Fehlermeldung:Das Projekt konnte nicht als aktuelle Projekt gespeichert werden!
                BAR_Global.ASKText = ""
                ' A failed save shows two text lines with BI "F", logs the exception and exits.
                ' This skips the PVANZ selection and L_LESE_PR.
                uF.PutItemID(BAR_Global.ASKText, "T0", "Das Projekt konnte nicht als aktuelle Projekt gespeichert werden!")
                uF.PutItemID(BAR_Global.ASKText, "T1", "Fehler beim Schreiben des aktuellen Projektes!")
                uF.PutItemID(BAR_Global.ASKText, "T2", "")
                uF.PutItemID(BAR_Global.ASKText, "T3", "")
                uF.PutItemID(BAR_Global.ASKText, "T4", "")
                uF.PutItemID(BAR_Global.ASKText, "T5", "")
                uF.PutItemID(BAR_Global.ASKText, "B0", "OK")
                uF.PutItemID(BAR_Global.ASKText, "B1", "")
                uF.PutItemID(BAR_Global.ASKText, "B2", "")
                uF.PutItemID(BAR_Global.ASKText, "B3", "")
                uF.PutItemID(BAR_Global.ASKText, "B4", "")
                uF.PutItemID(BAR_Global.ASKText, "B5", "")
                uF.PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                iB.ASK()
                Dim neu As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
                Exit Sub
            End Try
        Catch ex As Exception
            Dim neu As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
            Exit Sub
        Finally
            ' dbCmd is disposed on every exit from this block, including the Exit Sub paths.
            If Not dbCmd Is Nothing Then dbCmd.Dispose()

        End Try

        ' All PVANZ rows are deselected first, so at most the matched row ends up selected.
        For i = 0 To PVANZ.Rows.Count - 1
            Try
                PVANZ.Rows(i).Activated = False
                PVANZ.Rows(i).Selected = False
            Catch ex As Exception

            End Try
        Next

        For i = 0 To PVANZ.Rows.Count - 1
            Try
                ' The project part of each cell's first line must equal PROJEKT_NR, and the first
                ' hit wins.
                If [iS].iBSStr(PVANZ.Rows(i).Cells("PRO").Value).Split(vbCrLf)(0).Split("/")(1).Trim = BAR_Global.PROJEKT_NR Then
                    PVANZ.Rows(i).Activated = True
                    PVANZ.Rows(i).Selected = True
                    Exit For
                End If
            Catch ex As Exception

            End Try
        Next

        ' L_LESE_PR is reached only after a successful save.
        L_LESE_PR()

        Exit Sub
    End Sub

    ''' <summary>
    ''' Expects dtKAUSER to hold the user's row and the update commands, as set up by L_PR_AKT. The
    ''' first row is read inside the Try.
    ''' </summary>
    Private Sub PRANZ_DoubleClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.DoubleClickCellEventArgs) Handles PRANZ.DoubleClickCell
        Try
            Dim row As DataRow = dtKAUSER.Rows(0)
            With dtKAUSER
                dtKAUSER.Rows(0).Item("FIRMA") = AppVar.FIRMA
                ' Unlike L_PR_AKT, this handler stores AppVar.FIRMA as the firm with no override.
                dtKAUSER.Rows(0).Item("PROJEKT") = [iS].iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim
            End With

            ' If Update fails, control jumps to the Catch, so the globals stay unchanged and only
            ' the error report appears, without the confirmation.
            daKAUSER.Update(dtKAUSER)
            BAR_Global.PROJEKT_NR = [iS].iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim
            BAR_Global.PROJEKT_AKT = BAR_Global.PROJEKT_NR

            BAR_Global.ASKText = ""
            uF.PutItemID(BAR_Global.ASKText, "T0", [iS].iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim & " ist jetzt das aktuelle Projekt")
            uF.PutItemID(BAR_Global.ASKText, "T1", "")
            uF.PutItemID(BAR_Global.ASKText, "T2", "")
            uF.PutItemID(BAR_Global.ASKText, "T3", "")
            uF.PutItemID(BAR_Global.ASKText, "T4", "")
            uF.PutItemID(BAR_Global.ASKText, "T5", "")
            uF.PutItemID(BAR_Global.ASKText, "B0", "OK")
            uF.PutItemID(BAR_Global.ASKText, "B1", "")
            uF.PutItemID(BAR_Global.ASKText, "B2", "")
            uF.PutItemID(BAR_Global.ASKText, "B3", "")
            uF.PutItemID(BAR_Global.ASKText, "B4", "")
            uF.PutItemID(BAR_Global.ASKText, "B5", "")
            uF.PutItemID(BAR_Global.ASKText, "BI", "!")
            BAR_Global.DollarStatus = 0
            iB.ASK()
        Catch ex As Exception
            Dim neu As New GL.Fehlermeldung(New StackTrace(), ex, False, "")
            Exit Sub
        Finally

        End Try
    End Sub

    Private Sub L_SCHRIST()
        ' Only the exact values "Bold" and "Regular" change fonts; any other value leaves them
        ' untouched. Me.Controls holds just the form's direct children.
        If BAR_Global.SCHRIST = "Bold" Then
            For Each ctl As Control In Me.Controls
                ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf BAR_Global.SCHRIST = "Regular" Then
            For Each ctl As Control In Me.Controls
                ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
        End If
    End Sub

#End Region

End Class
