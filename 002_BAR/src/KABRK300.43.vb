' Part of the KABRK300 form: it saves the form's print presets and handles options-menu clicks
' that recolour or rebuild the RKANZ grid. L_SETZE_VA loads the KAVOR row for this form and the
' user key "ALLE" into dtKAVOR through daKAVOR. For each changed print text it asks the user
' through ASK whether to keep it, writes the accepted values into the DRVOR string and saves the
' row back. The check compares the form-level ART_x fields with their ART_x_Rett copies, and those
' copies are updated here once a new text is accepted. The menu handlers keep tsm_08 to tsm_12
' acting as a single-choice group and call L_RK_LIST after a change.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports iBS
Imports iBS.FTP
Imports iBS.Appl
Imports iBS.Strings
Imports iBS.DTS
Imports GL

Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders

Imports System.Drawing.Printing
Imports combit.ListLabel27.Internal
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel
Imports Microsoft.Win32
Imports System.ServiceProcess
Imports System.Security.Cryptography
Imports System.Text.Json
Imports System.Diagnostics.Eventing
Imports Aloaha.ZUGFeRD2
Imports Aloaha.ZUGFeRD2.Enums

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Form- Deklarationen"

    'PROGRAMM- Datenbank- Verbindung

    'DRVOR

#End Region

#Region "Alle Register allgemein"

    ''' <summary>
    ''' Saves the print presets of this form. The texts ART_N, ART_A, ART_T, ART_S, ART_G, ART_O and
    ''' ART_X are stored only with the user's consent, while ART_W, ART_K, ART_B, ART_L and ANG_T
    ''' are always written. A declined text still differs from its _Rett copy, so it is asked about
    ''' again on the next call while the field keeps that value.
    ''' </summary>
    Private Sub L_SETZE_VA()

        Using befehl As New OdbcCommand
            'Vorauswahl aus DB lesen und setzen
            'Die anderen Vorauswahlwerte werden beim Drucken gesichert
            befehl.Parameters.Clear()
            Try
                befehl.Connection = cnnPGMKAIBS
                ' ODBC binds the ? placeholders by position, so the two parameters must be added
                ' in this order; the names given to Add are not matched against the SQL.
                befehl.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                befehl.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
                befehl.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
                befehl.CommandType = CommandType.Text
                ' The adapter needs this select command so that OdbcCommandBuilder below can
                ' derive the insert, update and delete statements from the KAVOR columns.
                daKAVOR.SelectCommand = befehl
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                Dim cb As New OdbcCommandBuilder(daKAVOR)

                ' Passing True names the generated parameters after the columns. The commands are
                ' fixed on the adapter so that Update at the end can write the edited row.
                daKAVOR.InsertCommand = cb.GetInsertCommand(True)
                daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

                Dim DRVOR As String = ""
                ' Only the first matching row is used. If the query finds no row, Rows(0) throws,
                ' and a DBNull in DRVOR fails the conversion to String; both cases end in the
                ' catch block and nothing is saved.
                DRVOR = dtKAVOR.Rows(0)("DRVOR")
                With dtKAVOR.Rows(0)
                    'prüfen, ob sich ein Drucktext geändert hat. Wenn ja, in KAVOR ändern

                    If ART_N <> ART_N_Rett Then
                        ' ASKText is cleared and rebuilt as a key-value string for ASK: keys T0 to
                        ' T5 receive the message lines, B0 and B1 the captions Ja and Nein, the
                        ' other B keys stay empty, and BI is set to "?".
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Der 'alte' Drucktext für Normalrechnungen '" & ART_N_Rett & "' wurde geändert!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "Soll der neue Drucktext '" & ART_N & "' dauerhaft übernommen werden?")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "Ja")
                        PutItemID(ASKText, "B1", "Nein")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "?")
                        ' DollarStatus is reset before ASK so that a value left from an earlier
                        ' dialog cannot count as consent; only 1 stores the new text.
                        DollarStatus = 0
                        ASK()
                        If DollarStatus = 1 Then
                            ' Example: with ART_N_Rett "Rechnung" and ART_N "Rechnung Nr.",
                            ' accepting writes "Rechnung Nr." under key ART_N in DRVOR and makes
                            ' it the new _Rett value, so the next call no longer asks.
                            PutItemID(DRVOR, "ART_N", ART_N)
                            ART_N_Rett = ART_N
                        End If
                    End If


                    ' Same dialog and store steps for the text of Abschlagsrechnungen in ART_A.
                    If ART_A <> ART_A_Rett Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Der 'alte' Drucktext für Abschlagsrechnungen '" & ART_A_Rett & "' wurde geändert!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "Soll der neue Drucktext '" & ART_A & "' dauerhaft übernommen werden?")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "Ja")
                        PutItemID(ASKText, "B1", "Nein")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "?")
                        DollarStatus = 0
                        ASK()
                        If DollarStatus = 1 Then
                            PutItemID(DRVOR, "ART_A", ART_A)
                            ART_A_Rett = ART_A
                        End If
                    End If

                    ' Same dialog and store steps for the text of Teilschlußrechnungen in ART_T.
                    If ART_T <> ART_T_Rett Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Der 'alte' Drucktext für Teilschlußrechnungen '" & ART_T_Rett & "' wurde geändert!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "Soll der neue Drucktext '" & ART_T & "' dauerhaft übernommen werden?")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "Ja")
                        PutItemID(ASKText, "B1", "Nein")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "?")
                        DollarStatus = 0
                        ASK()
                        If DollarStatus = 1 Then
                            PutItemID(DRVOR, "ART_T", ART_T)
                            ART_T_Rett = ART_T
                        End If
                    End If

                    ' Same dialog and store steps for the text of Schlußrechnungen in ART_S.
                    If ART_S <> ART_S_Rett Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Der 'alte' Drucktext für Schlußrechnungen '" & ART_S_Rett & "' wurde geändert!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "Soll der neue Drucktext '" & ART_S & "' dauerhaft übernommen werden?")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "Ja")
                        PutItemID(ASKText, "B1", "Nein")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "?")
                        DollarStatus = 0
                        ASK()
                        If DollarStatus = 1 Then
                            PutItemID(DRVOR, "ART_S", ART_S)
                            ART_S_Rett = ART_S
                        End If
                    End If

                    ' Same steps for ART_G; the message names no invoice kind.
                    If ART_G <> ART_G_Rett Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Der 'alte' Drucktext '" & ART_G_Rett & "' wurde geändert!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "Soll der neue Drucktext '" & ART_G & "' dauerhaft übernommen werden?")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "Ja")
                        PutItemID(ASKText, "B1", "Nein")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "?")
                        DollarStatus = 0
                        ASK()
                        If DollarStatus = 1 Then
                            PutItemID(DRVOR, "ART_G", ART_G)
                            ART_G_Rett = ART_G
                        End If
                    End If

                    ' Same steps for ART_O; the message names no invoice kind.
                    If ART_O <> ART_O_Rett Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Der 'alte' Drucktext '" & ART_O_Rett & "' wurde geändert!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "Soll der neue Drucktext '" & ART_O & "' dauerhaft übernommen werden?")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "Ja")
                        PutItemID(ASKText, "B1", "Nein")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "?")
                        DollarStatus = 0
                        ASK()
                        If DollarStatus = 1 Then
                            PutItemID(DRVOR, "ART_O", ART_O)
                            ART_O_Rett = ART_O
                        End If
                    End If

                    'vvvv 11.07.2022 
                    If ART_X <> ART_X_Rett Then
                        ' Same steps for ART_X, stored under key ART_X in DRVOR.
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Der 'alte' Drucktext '" & ART_X_Rett & "' wurde geändert!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "Soll der neue Drucktext '" & ART_X & "' dauerhaft übernommen werden?")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "Ja")
                        PutItemID(ASKText, "B1", "Nein")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "?")
                        DollarStatus = 0
                        ASK()
                        If DollarStatus = 1 Then
                            PutItemID(DRVOR, "ART_X", ART_X)
                            ART_X_Rett = ART_X
                        End If
                    End If
                    'bbbb

                    PutItemID(DRVOR, "ART_W", ART_W)
                    ' Together with ART_W above, these entries are written on every call, without
                    ' asking, with whatever the fields hold now. ANG_T is stored under the key
                    ' ANGEBOT, not under its field name.
                    PutItemID(DRVOR, "ART_K", ART_K)
                    PutItemID(DRVOR, "ART_B", ART_B)
                    PutItemID(DRVOR, "ART_L", ART_L)
                    PutItemID(DRVOR, "ANGEBOT", ANG_T)

                    ' The edited DRVOR string goes back into the row. PROGRAMM and BENUTZER get
                    ' the same values the row was selected with, so its key columns stay
                    ' unchanged.
                    .Item("DRVOR") = DRVOR
                    .Item("PROGRAMM") = Me.Name
                    .Item("BENUTZER") = "ALLE"
                End With
                ' Update sends the row through the UPDATE command generated above. If another
                ' session changed the row since Fill, that command's WHERE clause matches no row,
                ' and Update throws DBConcurrencyException, which ends in the catch block.
                daKAVOR.Update(dtKAVOR)

            Catch ex As Exception
                ' Errors are not rethrown: the stack trace, with file information, and the
                ' exception go to GL.Fehlermeldung, and the method then returns normally.
                Dim st As New StackTrace(True)
                Dim Fehl As New GL.Fehlermeldung(st, ex)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Switches the RKANZ grid between a black-on-white display and the list built by L_RK_LIST.
    ''' </summary>
    Private Sub tsm_SW_Click(sender As Object, e As EventArgs) Handles tsm_SW.Click

        ' When checked, every cell of every row gets black text on a white background, set on the
        ' cell's own appearance. When unchecked, the options menu is reopened and L_RK_LIST
        ' rebuilds the list.
        If tsm_SW.Checked = True Then
            For Each RK As Infragistics.Win.UltraWinGrid.UltraGridRow In RKANZ.Rows
                For Each ZE As Infragistics.Win.UltraWinGrid.UltraGridCell In RK.Cells
                    ZE.Appearance.ForeColor = Color.Black
                    ZE.Appearance.BackColor = Color.White
                Next
            Next
        Else
            tsm_OPTIONEN.ShowDropDown()
            Call L_RK_LIST()
        End If

    End Sub

    ''' <summary>
    ''' tsm_08 to tsm_12 form a single-choice group, and each of the five handlers runs the same
    ''' steps for its own item.
    ''' </summary>
    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click

        ' If the item is unchecked when its Click runs, it is set checked again and the handler
        ' returns without reloading. Only this handler also reopens both dropdowns on that path.
        If tsm_08.Checked = False Then
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        ' Unchecking the other four leaves exactly one item of the group checked before the list
        ' is rebuilt.
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        ' OPTIONEN is reopened before its GRAD submenu so that the menu stays open after the
        ' click; L_RK_LIST then rebuilds the list.
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
        Call L_RK_LIST()
    End Sub
    ''' <summary>
    ''' Same group logic for tsm_09, except that the early return does not reopen the dropdowns.
    ''' </summary>
    Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click

        If tsm_09.Checked = False Then
            tsm_09.Checked = True
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
        Call L_RK_LIST()
    End Sub
    ''' <summary>
    ''' Same group logic for tsm_10, except that the early return does not reopen the dropdowns.
    ''' </summary>
    Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click

        If tsm_10.Checked = False Then
            tsm_10.Checked = True
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
        Call L_RK_LIST()
    End Sub
    ''' <summary>
    ''' Same group logic for tsm_11, except that the early return does not reopen the dropdowns.
    ''' </summary>
    Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click

        If tsm_11.Checked = False Then
            tsm_11.Checked = True
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
        Call L_RK_LIST()
    End Sub
    ''' <summary>
    ''' Same group logic for tsm_12, except that the early return does not reopen the dropdowns.
    ''' </summary>
    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click

        If tsm_12.Checked = False Then
            tsm_12.Checked = True
            Exit Sub
        End If

        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
        Call L_RK_LIST()
    End Sub

#End Region

End Class
