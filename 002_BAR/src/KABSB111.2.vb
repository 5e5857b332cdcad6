' Saves the project settings entered on this form in two steps. First it refuses to save while any
' of the ten rows has a percentage but no text. It then writes the ten rows (text, percentage and
' three flags each) and the selected MW code into the project's KABPRO record. Last, it stores the
' ten AA values inside the DATEN string of the project's KABPRZ record, creating that record first
' if it does not exist. Both records are found by PR_FIRMA and PROJEKT_AKT over cnnPGMKAIBS, and
' the form members daKABPRO/dtKABPRO and daKABPRZ/dtKABPRZ are reloaded here. Only a run with no
' failures reaches L_SETZE_VG and closes the form.
Imports System.Data.SqlClient
Imports GL

Partial Class KABSB111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs in a fixed order: validation, then KABPRO, then KABPRZ, then L_SETZE_VG and Close.
    ''' Every early Exit Sub, whether from a validation message or a caught error, leaves the form
    ''' open, and whatever was already written stays written.
    ''' </summary>
    Public Sub L_SPEICHERN()
        ' A row is invalid when its percentage is not 0 and its text is empty. Rows are checked
        ' from 1 to 10, and only the first invalid row is reported. For example, if row 3 has
        ' percentage 5 and no text, the message appears, the cursor goes to NL_BEZ03, and nothing
        ' is saved.
        If NL_PRO01.Value <> 0 And NL_BEZ01.Value = "" Then
            ' ASKText is emptied first so that no items from an earlier dialog are carried into
            ' this one. The dialog gets one message line in T0 and a single button, B0 "OK". All
            ' other text and button slots are set to empty.
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben einen Prozentsatz eingegeben, aber keinen dazu passenden Text!")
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
            ' After the dialog the cursor is placed on the missing text, so the user can fill it
            ' in and save again.
            NL_BEZ01.Focus()
            Exit Sub
        End If

        ' Rows 2 to 10 repeat the row 1 check, each with its own fields. A change to the message
        ' or the dialog layout must be made in all ten blocks.
        If NL_PRO02.Value <> 0 And NL_BEZ02.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben einen Prozentsatz eingegeben, aber keinen dazu passenden Text!")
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
            NL_BEZ02.Focus()
            Exit Sub
        End If

        If NL_PRO03.Value <> 0 And NL_BEZ03.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben einen Prozentsatz eingegeben, aber keinen dazu passenden Text!")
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
            NL_BEZ03.Focus()
            Exit Sub
        End If

        If NL_PRO04.Value <> 0 And NL_BEZ04.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben einen Prozentsatz eingegeben, aber keinen dazu passenden Text!")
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
            NL_BEZ04.Focus()
            Exit Sub
        End If

        If NL_PRO05.Value <> 0 And NL_BEZ05.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben einen Prozentsatz eingegeben, aber keinen dazu passenden Text!")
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
            NL_BEZ05.Focus()
            Exit Sub
        End If

        If NL_PRO06.Value <> 0 And NL_BEZ06.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben einen Prozentsatz eingegeben, aber keinen dazu passenden Text!")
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
            NL_BEZ06.Focus()
            Exit Sub
        End If

        If NL_PRO07.Value <> 0 And NL_BEZ07.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben einen Prozentsatz eingegeben, aber keinen dazu passenden Text!")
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
            NL_BEZ07.Focus()
            Exit Sub
        End If

        If NL_PRO08.Value <> 0 And NL_BEZ08.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben einen Prozentsatz eingegeben, aber keinen dazu passenden Text!")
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
            NL_BEZ08.Focus()
            Exit Sub
        End If

        If NL_PRO09.Value <> 0 And NL_BEZ09.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben einen Prozentsatz eingegeben, aber keinen dazu passenden Text!")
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
            NL_BEZ09.Focus()
            Exit Sub
        End If

        If NL_PRO10.Value <> 0 And NL_BEZ10.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben einen Prozentsatz eingegeben, aber keinen dazu passenden Text!")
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
            NL_BEZ10.Focus()
            Exit Sub
        End If

        ' *************************************
        ' Daten unter KABPRO speichenr 
        ' *************************************

        Dim cmd As New Odbc.OdbcCommand

        ' Loads the project's KABPRO record, which is keyed by FIRMA and NUMMER. NUMMER receives
        ' the current project, PROJEKT_AKT.
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            ' ODBC binds "?" placeholders by position, not by name. The Parameters.Add calls must
            ' therefore stay in the same order as the placeholders.
            cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = PROJEKT_AKT
            cmd.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmd
            ' A fresh DataTable ensures that rows from an earlier load are not mixed with this one
            ' before the edits below.
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)
        Catch ex As Exception
            ' A failed load is reported through Fehlermeldung, and the method returns before
            ' anything is written.
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

        Try
            ' This block edits the first loaded row in place. If no KABPRO record matched, Rows(0)
            ' throws, the catch below reports it, and nothing is saved.
            dtKABPRO.Rows(0)("NL_BEZ01") = NL_BEZ01.Value
            dtKABPRO.Rows(0)("NL_PRO01") = NL_PRO01.Value
            ' Each check box is stored through iBSDBBool rather than as a raw Boolean. All three
            ' flags of every row are written, whether they are checked or not.
            If NL_ZWI01.Checked Then
                dtKABPRO.Rows(0)("NL_ZWI01") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_ZWI01") = iBSDBBool(False)
            End If
            If NL_FRE01.Checked Then
                dtKABPRO.Rows(0)("NL_FRE01") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_FRE01") = iBSDBBool(False)
            End If
            If NL_FAN01.Checked Then
                dtKABPRO.Rows(0)("NL_FAN01") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_FAN01") = iBSDBBool(False)
            End If

            dtKABPRO.Rows(0)("NL_BEZ02") = NL_BEZ02.Value
            dtKABPRO.Rows(0)("NL_PRO02") = NL_PRO02.Value
            If NL_ZWI02.Checked Then
                dtKABPRO.Rows(0)("NL_ZWI02") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_ZWI02") = iBSDBBool(False)
            End If
            If NL_FRE02.Checked Then
                dtKABPRO.Rows(0)("NL_FRE02") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_FRE02") = iBSDBBool(False)
            End If
            If NL_FAN02.Checked Then
                dtKABPRO.Rows(0)("NL_FAN02") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_FAN02") = iBSDBBool(False)
            End If

            ' NL_AB is copied only for row 2; no other row has an NL_AB field.
            dtKABPRO.Rows(0)("NL_AB02") = NL_AB02.Value

            dtKABPRO.Rows(0)("NL_BEZ03") = NL_BEZ03.Value
            dtKABPRO.Rows(0)("NL_PRO03") = NL_PRO03.Value
            If NL_ZWI03.Checked Then
                dtKABPRO.Rows(0)("NL_ZWI03") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_ZWI03") = iBSDBBool(False)
            End If
            If NL_FRE03.Checked Then
                dtKABPRO.Rows(0)("NL_FRE03") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_FRE03") = iBSDBBool(False)
            End If
            If NL_FAN03.Checked Then
                dtKABPRO.Rows(0)("NL_FAN03") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_FAN03") = iBSDBBool(False)
            End If

            dtKABPRO.Rows(0)("NL_BEZ04") = NL_BEZ04.Value
            dtKABPRO.Rows(0)("NL_PRO04") = NL_PRO04.Value
            If NL_ZWI04.Checked Then
                dtKABPRO.Rows(0)("NL_ZWI04") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_ZWI04") = iBSDBBool(False)
            End If
            If NL_FRE04.Checked Then
                dtKABPRO.Rows(0)("NL_FRE04") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_FRE04") = iBSDBBool(False)
            End If
            If NL_FAN04.Checked Then
                dtKABPRO.Rows(0)("NL_FAN04") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_FAN04") = iBSDBBool(False)
            End If

            dtKABPRO.Rows(0)("NL_BEZ05") = NL_BEZ05.Value
            dtKABPRO.Rows(0)("NL_PRO05") = NL_PRO05.Value
            If NL_ZWI05.Checked Then
                dtKABPRO.Rows(0)("NL_ZWI05") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_ZWI05") = iBSDBBool(False)
            End If
            If NL_FRE05.Checked Then
                dtKABPRO.Rows(0)("NL_FRE05") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_FRE05") = iBSDBBool(False)
            End If
            If NL_FAN05.Checked Then
                dtKABPRO.Rows(0)("NL_FAN05") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_FAN05") = iBSDBBool(False)
            End If

            dtKABPRO.Rows(0)("NL_BEZ06") = NL_BEZ06.Value
            dtKABPRO.Rows(0)("NL_PRO06") = NL_PRO06.Value
            If NL_ZWI06.Checked Then
                dtKABPRO.Rows(0)("NL_ZWI06") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_ZWI06") = iBSDBBool(False)
            End If
            If NL_FRE06.Checked Then
                dtKABPRO.Rows(0)("NL_FRE06") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_FRE06") = iBSDBBool(False)
            End If
            If NL_FAN06.Checked Then
                dtKABPRO.Rows(0)("NL_FAN06") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_FAN06") = iBSDBBool(False)
            End If

            dtKABPRO.Rows(0)("NL_BEZ07") = NL_BEZ07.Value
            dtKABPRO.Rows(0)("NL_PRO07") = NL_PRO07.Value
            If NL_ZWI07.Checked Then
                dtKABPRO.Rows(0)("NL_ZWI07") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_ZWI07") = iBSDBBool(False)
            End If
            If NL_FRE07.Checked Then
                dtKABPRO.Rows(0)("NL_FRE07") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_FRE07") = iBSDBBool(False)
            End If
            If NL_FAN07.Checked Then
                dtKABPRO.Rows(0)("NL_FAN07") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_FAN07") = iBSDBBool(False)
            End If

            dtKABPRO.Rows(0)("NL_BEZ08") = NL_BEZ08.Value
            dtKABPRO.Rows(0)("NL_PRO08") = NL_PRO08.Value
            If NL_ZWI08.Checked Then
                dtKABPRO.Rows(0)("NL_ZWI08") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_ZWI08") = iBSDBBool(False)
            End If
            If NL_FRE08.Checked Then
                dtKABPRO.Rows(0)("NL_FRE08") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_FRE08") = iBSDBBool(False)
            End If
            If NL_FAN08.Checked Then
                dtKABPRO.Rows(0)("NL_FAN08") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_FAN08") = iBSDBBool(False)
            End If

            dtKABPRO.Rows(0)("NL_BEZ09") = NL_BEZ09.Value
            dtKABPRO.Rows(0)("NL_PRO09") = NL_PRO09.Value
            If NL_ZWI09.Checked Then
                dtKABPRO.Rows(0)("NL_ZWI09") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_ZWI09") = iBSDBBool(False)
            End If
            If NL_FRE09.Checked Then
                dtKABPRO.Rows(0)("NL_FRE09") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_FRE09") = iBSDBBool(False)
            End If
            If NL_FAN09.Checked Then
                dtKABPRO.Rows(0)("NL_FAN09") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_FAN09") = iBSDBBool(False)
            End If

            dtKABPRO.Rows(0)("NL_BEZ10") = NL_BEZ10.Value
            dtKABPRO.Rows(0)("NL_PRO10") = NL_PRO10.Value
            If NL_ZWI10.Checked Then
                dtKABPRO.Rows(0)("NL_ZWI10") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_ZWI10") = iBSDBBool(False)
            End If
            If NL_FRE10.Checked Then
                dtKABPRO.Rows(0)("NL_FRE10") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_FRE10") = iBSDBBool(False)
            End If
            If NL_FAN10.Checked Then
                dtKABPRO.Rows(0)("NL_FAN10") = iBSDBBool(True)
            Else
                dtKABPRO.Rows(0)("NL_FAN10") = iBSDBBool(False)
            End If

            ' If no MW box is checked, MW01 is checked. This changes the visible box as well as
            ' the saved value, so every save stores some MW code.
            If MW01.Checked = False Then
                If MW02.Checked = False Then
                    If MW03.Checked = False Then
                        If MW04.Checked = False Then
                            If MW05.Checked = False Then
                                If MW06.Checked = False Then
                                    If MW07.Checked = False Then
                                        If MW08.Checked = False Then
                                            If MW09.Checked = False Then
                                                If MW10.Checked = False Then
                                                    MW01.Checked = True
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' Each checked box overwrites the value set before it, so the last checked box in
            ' order 01 to 10 wins. For example, if MW03 and MW07 are both checked, "07" is stored.
            ' The initial "0" never survives, because the step above guarantees that at least one
            ' box is checked.
            dtKABPRO.Rows(0)("NL_MWST") = "0"
            If MW01.Checked Then
                dtKABPRO.Rows(0)("NL_MWST") = "01"
            End If
            If MW02.Checked Then
                dtKABPRO.Rows(0)("NL_MWST") = "02"
            End If
            If MW03.Checked Then
                dtKABPRO.Rows(0)("NL_MWST") = "03"
            End If
            If MW04.Checked Then
                dtKABPRO.Rows(0)("NL_MWST") = "04"
            End If
            If MW05.Checked Then
                dtKABPRO.Rows(0)("NL_MWST") = "05"
            End If
            If MW06.Checked Then
                dtKABPRO.Rows(0)("NL_MWST") = "06"
            End If
            If MW07.Checked Then
                dtKABPRO.Rows(0)("NL_MWST") = "07"
            End If
            If MW08.Checked Then
                dtKABPRO.Rows(0)("NL_MWST") = "08"
            End If
            If MW09.Checked Then
                dtKABPRO.Rows(0)("NL_MWST") = "09"
            End If
            If MW10.Checked Then
                dtKABPRO.Rows(0)("NL_MWST") = "10"
            End If

            ' Only the edited row is written back through the adapter. If this call throws, the
            ' catch below ends the method before KABPRZ is touched.
            daKABPRO.Update(dtKABPRO)

        Catch ex As Exception
            ' This catch covers a missing row, a failed column assignment and a failed update
            ' alike. In each case the user sees the Fehlermeldung and the form stays open.
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally

        End Try


        ' *************************************
        ' Daten unter KABPRZ speichenr 
        ' *************************************

        Dim SDATEN As String = ""

        ' KABPRO is already saved at this point. A failure from here on does not undo it, so the
        ' two records can end up out of step.
        Dim cmd1 As New Odbc.OdbcCommand

        cmd1.Parameters.Clear()

        Try
            cmd1.Connection = cnnPGMKAIBS
            ' KABPRZ holds the same project under the column PROJEKT rather than NUMMER. It is
            ' filled with the same PR_FIRMA and PROJEKT_AKT values.
            cmd1.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmd1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
            cmd1.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmd1
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
            ' The return value of this Fill is the number of rows it read. Zero means the project
            ' has no KABPRZ record yet, and one is created below.
            If daKABPRZ.Fill(dtKABPRZ) = 0 Then
                ' A new record starts with DATEN holding the keys AA_01 to AA_10, each set to "0",
                ' and with FIRMA and PROJEKT taken from the current project.
                Dim AddRow1 As DataRow = dtKABPRZ.NewRow
                PutItemID(SDATEN, "AA_01", "0")
                PutItemID(SDATEN, "AA_02", "0")
                PutItemID(SDATEN, "AA_03", "0")
                PutItemID(SDATEN, "AA_04", "0")
                PutItemID(SDATEN, "AA_05", "0")
                PutItemID(SDATEN, "AA_06", "0")
                PutItemID(SDATEN, "AA_07", "0")
                PutItemID(SDATEN, "AA_08", "0")
                PutItemID(SDATEN, "AA_09", "0")
                PutItemID(SDATEN, "AA_10", "0")
                AddRow1("DATEN") = SDATEN
                AddRow1("FIRMA") = PR_FIRMA
                AddRow1("PROJEKT") = PROJEKT_AKT
                dtKABPRZ.Rows.Add(AddRow1)
                ' This Update inserts the new record before any AA values from the form are
                ' applied.
                daKABPRZ.Update(dtKABPRZ)

                ' Re-reads the record just inserted, so that dtKABPRZ holds it as stored in the
                ' database before it is edited below. The parameters are cleared first because the
                ' same command object is reused.
                cmd1.Parameters.Clear()
                cmd1.Connection = cnnPGMKAIBS
                cmd1.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
                cmd1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                cmd1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
                cmd1.CommandType = CommandType.Text
                daKABPRZ.SelectCommand = cmd1
                dtKABPRZ = New DataTable
                daKABPRZ.Fill(dtKABPRZ)

                ' DATEN is converted from Object to String here. If the column held DBNull, the
                ' conversion would throw and end in the catch below.
                SDATEN = dtKABPRZ.Rows(0)("DATEN")
            Else
                SDATEN = dtKABPRZ.Rows(0)("DATEN")
            End If

        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
            ' This runs on both the success path and the error path. On the error path it runs
            ' after the Exit Sub in the catch.
            If Not cmd1 Is Nothing Then cmd1.Dispose()
        End Try

        ' The same ten keys that a new record received as "0" are now set from the form fields. A
        ' newly created record therefore ends up holding the entered values, not zeros. Keys in
        ' DATEN other than AA_01 to AA_10 are left as PutItemID finds them.
        PutItemID(SDATEN, "AA_01", AA_01.Value)
        PutItemID(SDATEN, "AA_02", AA_02.Value)
        PutItemID(SDATEN, "AA_03", AA_03.Value)
        PutItemID(SDATEN, "AA_04", AA_04.Value)
        PutItemID(SDATEN, "AA_05", AA_05.Value)
        PutItemID(SDATEN, "AA_06", AA_06.Value)
        PutItemID(SDATEN, "AA_07", AA_07.Value)
        PutItemID(SDATEN, "AA_08", AA_08.Value)
        PutItemID(SDATEN, "AA_09", AA_09.Value)
        PutItemID(SDATEN, "AA_10", AA_10.Value)

        ' The record is written back to its first row. Unlike the steps above, this update is not
        ' inside a Try, so a failure here goes to the caller instead of Fehlermeldung. In that
        ' case L_SETZE_VG and Close are not reached.
        dtKABPRZ.Rows(0)("DATEN") = SDATEN
        daKABPRZ.Update(dtKABPRZ)

        ' Reached only when validation passed and both records were saved. L_SETZE_VG runs before
        ' the form closes.
        L_SETZE_VG()
        Me.Close()
    End Sub

End Class
