' Handles menu and button actions of the project form. Two entries open the KAL603 or KAL604 print
' dialog modally, can first delete the user's KAVOR default record, and then record that variant
' as the last one used. Groups of menu items act as mutually exclusive options for list range and
' colour; each accepted change rebuilds the list through L_PR_LIST and passes rows to L_ZEIGE_PR
' until one returns True. Other handlers show the project's price and hour totals, lower the
' LizenzAkt counter in the MENUE record, swap KUBEZ1 and KUBEZ2, and write the .NET Framework
' registry entries to a text file. The daKAVOR adapter and dtKAVOR table are shared by several
' methods, so each fill clears dtKAVOR first, and the ASK dialog is driven through the shared
' ASKText and DollarStatus fields.
Option Explicit On
Imports System.IO
Imports Microsoft.Win32
Imports GL
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid

' Namensraum für das Programm "BAR"
' Erben von iBSForm
Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' ebene = 1 Projekt-Suche
    ' ebene = 2 Kostenermittlung in der Projekt ab gerufen werden kann

    Private Sub tsm_KAL603_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KAL603.Click
        ' WinForms resets Cursor.Current once messages are processed again, so the wait cursor
        ' only covers the work up to the dialog.
        Cursor.Current = Cursors.WaitCursor
        Dim frmKAL603 As KAL603
        ' On level 2 the F8 action runs before the print program opens.
        If ebene = 2 Then
            ' Klick auf den Button "F8 Etikettendruck"
            F8.PerformClick()
        End If

        ' The reset offer only appears while tsm_Programmauswahl is checked; otherwise the dialog
        ' opens straight away.
        If tsm_Programmauswahl.Checked = True Then
            ' Nachfrage welche Datei gelöscht werden soll
            ASKText = ""
            ' ASKText was just emptied, so every key T0 to T5, B0 to B5 and BI is written, empty
            ' ones included, giving the dialog a value for each line and button slot.
            PutItemID(ASKText, "T0", "Das Programm 'KAL603' wird jetzt aktiv!")
            PutItemID(ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            PutItemID(ASKText, "T2", "für den Benutzer '" & AppVar.BENUTZER & "' löschen!")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Nein")
            PutItemID(ASKText, "B1", "Ja (Löschen)")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")   '  I = Information
            ' DollarStatus is reset before ASK so a value left from an earlier dialog cannot
            ' trigger the delete.
            DollarStatus = 0
            ASK()
            ' Only the result 2 deletes; 0 or any other value leaves the KAVOR record in place.
            Select Case DollarStatus
                Case 2
                    Dim cmdKAVOR As New Odbc.OdbcCommand
                    Try
                        With cmdKAVOR
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            ' ODBC placeholders are positional, so BENUTZER must be added before
                            ' PROGRAMM to match the order in the statement.
                            .CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                            .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                            .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KAL603"
                            .CommandType = Data.CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch ex As Exception
                    Finally
                        ' A failed delete is caught and ignored, so the dialog still opens with
                        ' whatever default record remains; the command is disposed either way.
                        cmdKAVOR.Dispose()
                    End Try
            End Select
        End If

        frmKAL603 = New KAL603
        ' Keeps the modal print dialog from getting its own taskbar button.
        frmKAL603.ShowInTaskbar = False

        Try
            ' The form is disabled while the dialog runs; Finally re-enables it, also on the Exit
            ' Sub path after an error.
            Me.Enabled = False
            frmKAL603.ShowDialog()
            ' A form shown with ShowDialog is not disposed on close, so it is disposed here, but
            ' only when ShowDialog returns normally.
            frmKAL603.Dispose()
        Catch ex As Exception
            Dim neu As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            ' On error the method leaves before the last-program fields are set, so the previously
            ' recorded variant stays.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' These fields remember the choice; the tooltip then reads "Aufrufen der Letzten
        ' Programmvariante = 603".
        LetztesDruckProgramm = "KAL603"
        LetzteVariante = 603
        Me.tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & LetzteVariante
        ' The project display is reloaded for the number in H_NUMMER and focus goes back there.
        L_ANZ_PRO(H_NUMMER.Value)
        H_NUMMER.Focus()
    End Sub
    ''' <summary>
    ''' Same flow as the KAL603 handler, with KAL604 in the prompt and the delete, and 604 as the
    ''' recorded variant.
    ''' </summary>
    Private Sub tsm_KAL604_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KAL604.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frmKAL604 As KAL604
        If ebene = 2 Then
            ' Klick auf den Button "F8 Etikettendruck"
            F8.PerformClick()
        End If

        If tsm_Programmauswahl.Checked = True Then
            ' Nachfrage welche Datei gelöscht werden soll
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Programm 'KAL604' wird jetzt aktiv!")
            PutItemID(ASKText, "T1", "Bei auftretenden Problemen können Sie jetzt den Vorgabesatz")
            PutItemID(ASKText, "T2", "für den Benutzer '" & AppVar.BENUTZER & "' löschen!")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Nein")
            PutItemID(ASKText, "B1", "Ja (Löschen)")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")   '  I = Information
            DollarStatus = 0
            ASK()
            Select Case DollarStatus
                Case 2
                    Dim cmdKAVOR As New Odbc.OdbcCommand
                    Try
                        With cmdKAVOR
                            .Connection = cnnPGMKAIBS
                            .Parameters.Clear()
                            .CommandText = "DELETE KAVOR WHERE BENUTZER = ? AND PROGRAMM = ?"
                            .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                            ' Only the current user's default record for KAL604 is removed.
                            .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KAL604"
                            .CommandType = Data.CommandType.Text
                            .ExecuteNonQuery()
                        End With
                    Catch ex As Exception
                    Finally
                        cmdKAVOR.Dispose()
                    End Try
            End Select
        End If

        frmKAL604 = New KAL604
        frmKAL604.ShowInTaskbar = False

        Try
            Me.Enabled = False
            frmKAL604.ShowDialog()
            frmKAL604.Dispose()
        Catch ex As Exception
            Dim neu As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        LetztesDruckProgramm = "KAL604"
        LetzteVariante = 604
        Me.tsb_KABKA215.ToolTipText = "Aufrufen der Letzten Programmvariante = " & LetzteVariante
        L_ANZ_PRO(H_NUMMER.Value)
        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' The five range items ALL, LJA, LHJ, LVJ and 100 form one choice. If the clicked item reads
    ''' unchecked when this runs, it is only checked again and the list is not rebuilt; otherwise
    ''' the other four are cleared and the list reloaded.
    ''' </summary>
    Private Sub tsm_ANZ_LI_ALL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ANZ_LI_ALL.Click
        If tsm_ANZ_LI_ALL.Checked = False Then
            tsm_ANZ_LI_ALL.Checked = True
        Else
            tsm_ANZ_LI_LJA.Checked = False
            tsm_ANZ_LI_LHJ.Checked = False
            tsm_ANZ_LI_LVJ.Checked = False
            tsm_ANZ_LI_100.Checked = False

            ' L_PR_LIST rebuilds PRANZ first; the loop hands rows in order to L_ZEIGE_PR and stops
            ' at the first that returns True, or visits every row if none does.
            L_PR_LIST()
            For Each aktRow As UltraGridRow In PRANZ.Rows
                If L_ZEIGE_PR(aktRow) = True Then Exit For
            Next
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds and reshows the list without changing any option state.
    ''' </summary>
    Private Sub tsm_ANZ_LI_ALL_SO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ANZ_LI_ALL_SO.Click

        L_PR_LIST()
        For Each aktRow As UltraGridRow In PRANZ.Rows
            If L_ZEIGE_PR(aktRow) = True Then Exit For
        Next

    End Sub
    ''' <summary>
    ''' Range option LJA, same pattern as the ALL handler.
    ''' </summary>
    Private Sub tsm_ANZ_LI_JLA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ANZ_LI_LJA.Click
        If tsm_ANZ_LI_LJA.Checked = False Then
            tsm_ANZ_LI_LJA.Checked = True
        Else
            tsm_ANZ_LI_ALL.Checked = False
            tsm_ANZ_LI_LHJ.Checked = False
            tsm_ANZ_LI_LVJ.Checked = False
            tsm_ANZ_LI_100.Checked = False

            L_PR_LIST()
            For Each aktRow As UltraGridRow In PRANZ.Rows
                If L_ZEIGE_PR(aktRow) = True Then Exit For
            Next
        End If
    End Sub
    ''' <summary>
    ''' Range option LHJ, same pattern as the ALL handler.
    ''' </summary>
    Private Sub tsm_ANZ_LI_LHJ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ANZ_LI_LHJ.Click
        If tsm_ANZ_LI_LHJ.Checked = False Then
            tsm_ANZ_LI_LHJ.Checked = True
        Else
            tsm_ANZ_LI_ALL.Checked = False
            tsm_ANZ_LI_LJA.Checked = False
            tsm_ANZ_LI_LVJ.Checked = False
            tsm_ANZ_LI_100.Checked = False

            L_PR_LIST()
            For Each aktRow As UltraGridRow In PRANZ.Rows
                If L_ZEIGE_PR(aktRow) = True Then Exit For
            Next
        End If
    End Sub
    ''' <summary>
    ''' Range option LVJ, same pattern as the ALL handler.
    ''' </summary>
    Private Sub tsm_ANZ_LI_LVJ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ANZ_LI_LVJ.Click
        If tsm_ANZ_LI_LVJ.Checked = False Then
            tsm_ANZ_LI_LVJ.Checked = True
        Else
            tsm_ANZ_LI_ALL.Checked = False
            tsm_ANZ_LI_LJA.Checked = False
            tsm_ANZ_LI_LHJ.Checked = False
            tsm_ANZ_LI_100.Checked = False

            L_PR_LIST()
            For Each aktRow As UltraGridRow In PRANZ.Rows
                If L_ZEIGE_PR(aktRow) = True Then Exit For
            Next
        End If
    End Sub
    ''' <summary>
    ''' Range option 100, same pattern as the ALL handler.
    ''' </summary>
    Private Sub tsm_ANZ_LI_100_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ANZ_LI_100.Click
        If tsm_ANZ_LI_100.Checked = False Then
            tsm_ANZ_LI_100.Checked = True
        Else
            tsm_ANZ_LI_ALL.Checked = False
            tsm_ANZ_LI_LJA.Checked = False
            tsm_ANZ_LI_LHJ.Checked = False
            tsm_ANZ_LI_LVJ.Checked = False

            L_PR_LIST()
            For Each aktRow As UltraGridRow In PRANZ.Rows
                If L_ZEIGE_PR(aktRow) = True Then Exit For
            Next
        End If
    End Sub
    ''' <summary>
    ''' CheckedChanged also fires when the checked state is set from code, so the guard below is
    ''' needed during loading.
    ''' </summary>
    Private Sub tsm_SCHRIST1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST1.CheckedChanged
        If StartMerker = True Then
            ' Formload war noch nicht komplett durchgelaufen!
            Return
        End If

        ' Kalkulationsparameter-Daten (Projekttexte) abholen
        L_SCHRIST()
    End Sub

    ''' <summary>
    ''' Each PROFAV item clears tsm_ZEIHOE, reloads through L_HOLE_LP and reopens the menu.
    ''' </summary>
    Private Sub tsm_PROFAV_KUBEZ2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_PROFAV_KUBEZ2.Click
        tsm_ZEIHOE.Checked = False

        L_HOLE_LP()

        ' The parent dropdown is shown before the PROFAV submenu so the nested submenu opens again
        ' in place for the next pick.
        Me.tsm_OPTIONEN.ShowDropDown()
        Me.tsm_PROFAV.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same as the KUBEZ2 item.
    ''' </summary>
    Private Sub tsm_PROFAV_KUBEZ3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_PROFAV_KUBEZ3.Click
        tsm_ZEIHOE.Checked = False

        L_HOLE_LP()

        Me.tsm_OPTIONEN.ShowDropDown()
        Me.tsm_PROFAV.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same as the KUBEZ2 item.
    ''' </summary>
    Private Sub tsm_PROFAV_KUERZEL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_PROFAV_KUERZEL.Click
        tsm_ZEIHOE.Checked = False

        L_HOLE_LP()

        Me.tsm_OPTIONEN.ShowDropDown()
        Me.tsm_PROFAV.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Lowers by one the LizenzAkt value kept in the DRVOR text of the KAVOR record with PROGRAMM
    ''' MENUE and BENUTZER firma.
    ''' </summary>
    Private Sub L_LIZ_AB()
        Dim cmdKAVOR As New Odbc.OdbcCommand

        With cmdKAVOR
            .Parameters.Clear()
        End With

        Try
            With cmdKAVOR
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "MENUE"
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "firma"
                .CommandType = Data.CommandType.Text
            End With

            ' dtKAVOR is cleared before the fill so Rows(0) below is the MENUE record and not a
            ' row left from another query.
            daKAVOR.SelectCommand = cmdKAVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives insert, update and delete statements from the select; the True
            ' argument names their parameters after the columns.
            Dim builderKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)

            daKAVOR.InsertCommand = builderKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = builderKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = builderKAVOR.GetDeleteCommand(True)

            ' With no matching record Rows(0) throws, and the catch reports it through
            ' Fehlermeldung without writing anything.
            Dim DRVOR As String = dtKAVOR.Rows(0)("DRVOR")
            ' Example: LizenzAkt 3 is written back as "2"; a value of 0 or less is left unchanged.
            Dim LizenzAkt As Integer = iBSInt(GetItemID(DRVOR, "LizenzAkt"))
            If LizenzAkt > 0 Then PutItemID(DRVOR, "LizenzAkt", (LizenzAkt - 1).ToString("###0"))

            ' PROGRAMM and BENUTZER are set to the same values the row was selected by.
            With dtKAVOR.Rows(0)
                .Item("DRVOR") = DRVOR
                .Item("PROGRAMM") = "MENUE"
                .Item("BENUTZER") = "firma"
            End With

            ' Writes the changed row back through the generated update command.
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            Dim neu As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            cmdKAVOR.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Swaps KUBEZ1 and KUBEZ2 through tmp; at level 1 it first switches to level 2 via L_SCHALTEN.
    ''' </summary>
    Private Sub B_12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_12.Click
        Dim tmp As Object

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        tmp = KUBEZ1.Value
        KUBEZ1.Value = KUBEZ2.Value
        KUBEZ2.Value = tmp
    End Sub
    ''' <summary>
    ''' The three colour items BLACK, BLUE and GRUEN form one choice, handled like the range
    ''' options.
    ''' </summary>
    Private Sub tsm_ANZ_LI_FARBE_BLACK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ANZ_LI_FARBE_BLACK.Click
        If tsm_ANZ_LI_FARBE_BLACK.Checked = False Then
            tsm_ANZ_LI_FARBE_BLACK.Checked = True
        Else
            tsm_ANZ_LI_FARBE_BLUE.Checked = False
            tsm_ANZ_LI_FARBE_GRUEN.Checked = False

            L_PR_LIST()
            For Each aktRow As UltraGridRow In PRANZ.Rows
                If L_ZEIGE_PR(aktRow) = True Then Exit For
            Next
        End If
    End Sub
    ''' <summary>
    ''' Colour option BLUE, same pattern as BLACK.
    ''' </summary>
    Private Sub tsm_ANZ_LI_FARBE_BLUE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ANZ_LI_FARBE_BLUE.Click
        If tsm_ANZ_LI_FARBE_BLUE.Checked = False Then
            tsm_ANZ_LI_FARBE_BLUE.Checked = True
        Else
            tsm_ANZ_LI_FARBE_BLACK.Checked = False
            tsm_ANZ_LI_FARBE_GRUEN.Checked = False

            L_PR_LIST()
            For Each aktRow As UltraGridRow In PRANZ.Rows
                If L_ZEIGE_PR(aktRow) = True Then Exit For
            Next
        End If
    End Sub
    ''' <summary>
    ''' Colour option GRUEN, same pattern as BLACK.
    ''' </summary>
    Private Sub tsm_ANZ_LI_FARBE_GRUEN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_ANZ_LI_FARBE_GRUEN.Click
        If tsm_ANZ_LI_FARBE_GRUEN.Checked = False Then
            tsm_ANZ_LI_FARBE_GRUEN.Checked = True
        Else
            tsm_ANZ_LI_FARBE_BLACK.Checked = False
            tsm_ANZ_LI_FARBE_BLUE.Checked = False

            L_PR_LIST()
            For Each aktRow As UltraGridRow In PRANZ.Rows
                If L_ZEIGE_PR(aktRow) = True Then Exit For
            Next
        End If
    End Sub
    Private Sub tsm_SUMME_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_SUMME.Click
        Dim Summe As String = ""
        Dim Stunden As String = ""
        Dim cmdKABCT As New Odbc.OdbcCommand

        Try
            With cmdKABCT
                .Connection = cnnPGMKAIBS
                ' Both sums reuse one command; the first adds GP_KAL over all positions of project
                ' PROJEKT_NR in firm PR_FIRMA.
                .CommandText = "SELECT SUM (GP_KAL) FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ?"

                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .CommandType = Data.CommandType.Text
                ' The format groups thousands and keeps two decimals using the current culture;
                ' with German settings 1234567.5 becomes "1.234.567,50 €".
                Summe = iBSDec(cmdKABCT.ExecuteScalar).ToString("###,###,###,##0.00") & " €"

                ' Hours are STD_VOR times LV_MENGE per position, counted only where GP_KAL is not
                ' zero, e.g. 2.5 × 4 adds 10 h.
                .CommandText = "SELECT SUM (STD_VOR*LV_MENGE) FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND GP_KAL <> 0"
                ' Parameters are cleared and added again in the same order; otherwise the
                ' collection would hold four values for two placeholders.
                .Parameters.Clear()
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                Stunden = iBSDec(cmdKABCT.ExecuteScalar).ToString("###,###,###,##0.00") & " h"
            End With
        Catch ex As Exception
            Dim neu As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            ' If either sum fails, an error is reported and no dialog is shown.
            Exit Sub
        Finally
            cmdKABCT.Dispose()
        End Try

        Dim mele As String = ""
        Dim cmdKAVOR As New Odbc.OdbcCommand
        cmdKAVOR.Parameters.Clear()

        Try
            With cmdKAVOR
                .Connection = cnnPGMKAIBS
                ' Looks for any KAVOR record of program 210START; ORDER BY BENUTZER makes the
                ' alphabetically first user the one named.
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? ORDER BY BENUTZER"

                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "210START"
                .CommandType = Data.CommandType.Text

                daKAVOR.SelectCommand = cmdKAVOR
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                ' The row count returned by this Fill decides whether the note is set; only the
                ' first row's user is named.
                If daKAVOR.Fill(dtKAVOR) > 0 Then
                    mele = "Dieses Projekt wird momentan in einer Kostenermittlungsvariante von '" & iBSStr(dtKAVOR.Rows(0)("BENUTZER")).Trim & "' bearbeitet!"
                End If
            End With
        Catch ex As Exception
        Finally
        End Try

        ' A failing lookup is ignored, leaving mele empty so line T4 stays blank.
        ASKText = ""
        PutItemID(ASKText, "T0", "Die 'momentane' aktuelle Angebotssumme beträgt:")
        PutItemID(ASKText, "T1", "")
        ' Example line: "Summe = 1.234,00 € · Stunden = 10,00 h".
        PutItemID(ASKText, "T2", "Summe = " & Summe & " · Stunden = " & Stunden)
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", mele)
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")   '  I = Information
        DollarStatus = 0
        ' Only an OK button is offered, so DollarStatus is not read afterwards.
        ASK()
    End Sub
    Private Sub tsm_DOTNET_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_DOTNET.Click
        GetVersionFromRegistry()
    End Sub

    ''' <summary>
    ''' Gathers .NET Framework version entries below the NDP registry key into dtPROTO, one text
    ''' line each, writes them to a file and opens it in Notepad.
    ''' </summary>
    Private Sub GetVersionFromRegistry()
        ' dtPROTO is replaced on each call, so lines from an earlier run are dropped.
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", GetType(System.String))

        ' Opens the registry key for the .NET Framework entry.
        Using ndpKey As RegistryKey =
                RegistryKey.OpenRemoteBaseKey(RegistryHive.LocalMachine, "").
                OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\")

            ' OpenRemoteBaseKey with an empty machine name opens the local hive. Only subkeys
            ' whose names start with "v" are read.
            For Each versionKeyName As String In ndpKey.GetSubKeyNames()
                If versionKeyName.StartsWith("v") Then

                    Using versionKey As RegistryKey = ndpKey.OpenSubKey(versionKeyName)
                    ' Missing values default to empty strings, which the checks below treat as
                    ' absent.
                    Dim name As String = DirectCast(versionKey.GetValue("Version", ""), String)
                    Dim sp As String = versionKey.GetValue("SP", "").ToString()
                    Dim install As String = versionKey.GetValue("Install", "").ToString()
                    ' Without Install the key name and Version are listed; with Install "1" and an
                    ' SP value the SP is added, e.g. key v2.0, Version 2.0.1, SP 2 gives "v2.0
                    ' 2.0.1  SP2". Install without SP lists nothing.
                    If install = "" Then
                        ' No install info; it must be in a child subkey.
                        drPROTO = dtPROTO.NewRow
                        drPROTO("TEXT") = versionKeyName & "  " & name
                        dtPROTO.Rows.Add(drPROTO)
                    Else
                        If sp <> "" AndAlso install = "1" Then
                            drPROTO = dtPROTO.NewRow
                            drPROTO("TEXT") = versionKeyName & "  " & name & "  SP" + sp
                            dtPROTO.Rows.Add(drPROTO)
                        End If
                    End If

                    ' Children are only read when the version key has no Version of its own.
                    If name <> "" Then
                        Continue For
                    End If
                    For Each subKeyName As String In versionKey.GetSubKeyNames()
                        Using subKey As RegistryKey = versionKey.OpenSubKey(subKeyName)
                        name = DirectCast(subKey.GetValue("Version", ""), String)
                        If name <> "" Then
                            ' sp is replaced only when the child has a Version; otherwise the
                            ' parent's SP value carries into the child's line.
                            sp = subKey.GetValue("SP", "").ToString()
                        End If

                        install = subKey.GetValue("Install", "").ToString()

                        ' Child lines are indented and use the child key name, except this
                        ' no-Install case, which repeats the parent key name.
                        If install = "" Then 'No install info; it must be in a child subkey.
                            drPROTO = dtPROTO.NewRow
                            drPROTO("TEXT") = versionKeyName & "  " & name
                            dtPROTO.Rows.Add(drPROTO)
                        Else
                            ' With Install "1" the SP is appended when present; other Install
                            ' values produce no line.
                            If sp <> "" AndAlso install = "1" Then
                                drPROTO = dtPROTO.NewRow
                                drPROTO("TEXT") = "  " & subKeyName & "  " & name & "  SP" + sp
                                dtPROTO.Rows.Add(drPROTO)
                            ElseIf install = "1" Then
                                drPROTO = dtPROTO.NewRow
                                drPROTO("TEXT") = "  " & subKeyName & "  " & name
                                dtPROTO.Rows.Add(drPROTO)
                            End If
                        End If

                        End Using
                    Next subKeyName
                    End Using
                End If
            Next versionKeyName
        End Using

        ' The file is TMPDIR\DotNet_ plus the user and ".txt"; CreateText overwrites an existing
        ' file of that name.
        Dim PROTOFILE As String = TMPDIR & "\" & "DotNet_" & AppVar.BENUTZER & ".txt"
        Dim sw As StreamWriter = File.CreateText(PROTOFILE)
        sw.Write("Protokoll .NET Framework: " & Now & " von: " & AppVar.BENUTZERNAME & vbCrLf & vbCrLf)

        For Each drPROTO As DataRow In dtPROTO.Rows
            sw.Write(drPROTO("TEXT") & vbCrLf)
        Next
        ' The writer is closed before Notepad starts so all text is on disk; Process.Start does
        ' not wait for Notepad to exit.
        sw.Close()

        Process.Start("notepad.exe", PROTOFILE)

    End Sub


End Class
