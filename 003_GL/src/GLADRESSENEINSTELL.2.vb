' Fills the address settings form's lookup tables and handles its keys. Each display routine first
' calls a read routine (LeseGLPARAM, LeseGLADTEXT or LeseGLADKLW) and then walks the table that
' routine leaves filled. It parses the keyed text in the DATEN column with GetItemID or
' GetErstesItem and copies the values into a form-level DataTable such as dtAnrede, dtBranche or
' dtLand. Every routine catches its own exceptions and reports them through Fehlermeldung, so one
' failed load does not stop the others. Row filters used during parsing are reset in Finally
' blocks so that the bound views show all rows again.
Imports System.Data.SqlClient
Imports System.Diagnostics

Imports iBS.Strings
Imports iBS.FBS
Imports UFF.UsUFF
Imports CYLARIA.ENTW.iBS
Imports iBSVariable

Partial Public Class GLADRESSENEINSTELL
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Formulareinstellungen"
    ''' <summary>
    ''' Maps function keys to the form's buttons: F1 opens help for this form's name, F7 or Escape
    ''' clicks the end button, and F8 clicks the save button. Clicking the buttons rather than
    ''' calling code directly means each key runs exactly the same handler as the mouse.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then
            Dim iBSgl As New telleRioGlobal
            iBSgl.HilfeAufrufen(GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        ElseIf (keyData = Keys.F7) OrElse (keyData = Keys.Escape) Then
            Me.btnEnde.PerformClick()
            Return True
        ElseIf (keyData = Keys.F8) Then
            ' Moving focus to the save button first lets the control being edited leave and
            ' validate before the save handler runs.
            Me.btnSpeichern.Focus()
            Me.btnSpeichern.PerformClick()
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function
    ''' <summary>
    ''' Only the keypad Enter is turned into Tab, so it moves to the next field; the main Enter key
    ''' has a different LParam and keeps its default behaviour.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter _
           AndAlso msg.LParam.ToInt32 = &H11C0001 Then    '--> Scan-Code 28 mit Extended-Flag (Enter-Taste des Ziffernblocks)
            SendKeys.Send("{TAB}")
            Return True
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
    End Function
#End Region

#Region "Form Level Variables"
    'Form Level Variables

#End Region

#Region "Process Sub Calls"
    'Process Sub Calls
    Private Sub AnzeigenANREDE()
        Dim CurrKey As String = ""
        Dim CurrData As String = ""
        Try
            'Tabelle Anreden lesen und Daten anzeigen (GLPARAM: GRUPPE='ANREDE', SO_NR=''
            dtAnrede.Rows.Clear()

            ' After this call, each row of dtGLPARAM becomes one salutation row.
            LeseGLPARAM("ANREDE", "")


            For Each dr As DataRow In dtGLPARAM.Rows
                Dim ANREDErow As DataRow = dtAnrede.NewRow
                ' The short form comes from the ANREDE item of DATEN and the letter form from the
                ' BRIEF item. DATAROW keeps a reference to the source parameter row.
                ANREDErow("ANREDE") = GetItemID(iBSStr(dr("DATEN")), "ANREDE") 'kurz
                ANREDErow("BRIEFANREDE") = GetItemID(iBSStr(dr("DATEN")), "BRIEF")  'lang
                ANREDErow("DATAROW") = dr

                dtAnrede.Rows.Add(ANREDErow)
            Next
            ' Marks the rows just loaded as unchanged, so only later edits show up as modified.
            dtAnrede.AcceptChanges()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim died As New Fehlermeldung(st, ex, False, "")
        Finally
            dtAnrede.DefaultView.RowFilter = ""
        End Try
    End Sub
    Private Sub AnzeigenADR_GRUPPEN_GRUPPE()
        'Tabelle Einstellung GLADTEXT lesen und Daten anzeigen
        Try

            dtGLADTEXT.Rows.Clear()
            dtGLADKLW.Rows.Clear()
            dtGruppe.Rows.Clear()
            dtUntergruppe.Rows.Clear()
            ' The GLADTEXT rows read with argument 1 become the group list, with LFDNR used as the
            ' group number.
            LeseGLADTEXT(1)


            For Each dr As DataRow In dtGLADTEXT.Rows
                Dim Row As DataRow = dtGruppe.NewRow
                Row("GRUPPE") = CInt(dr("LFDNR"))
                Row("BEZ") = dr("BEZ").ToString.TrimEnd
                Row("DATAROW") = dr
                dtGruppe.Rows.Add(Row)
            Next
            dtGruppe.AcceptChanges()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim died As New Fehlermeldung(st, ex, False, "")
        Finally
            'Filter ausschalten
            dtGLADTEXT.DefaultView.RowFilter = ""
            HilfNR_GLADTEXT = 0
        End Try

    End Sub
    ''' <summary>
    ''' Loads the subgroups of whichever group is active in ugGruppen, so it must run after a group
    ''' row is selected. With no active row the access fails, and the exception is caught and
    ''' reported.
    ''' </summary>
    Private Sub AnzeigenADR_GRUPPEN_UNTERGRUPPE()
        'Tabelle Einstellung GLADKLW lesen und Daten anzeigen

        Try

            dtGLADKLW.Rows.Clear()
            dtUntergruppe.Rows.Clear()

            'Gruppe des ausgewählten Datensatzes master
            LeseGLADKLW(iBSInt(ugGruppen.ActiveRow.Cells("GRUPPE").Value))

            For Each dr As DataRow In dtGLADKLW.Rows
                Dim Row As DataRow = dtUntergruppe.NewRow
                Row("GRUPPE") = CInt(dr("LFDNR"))
                Row("BEZ") = dr("BEZ").ToString.TrimEnd
                ' XANZAHL is converted with CInt, so a null value in the source row raises an
                ' error and the remaining subgroups are not loaded.
                Row("XANZAHL") = CInt(dr("XANZAHL"))
                Row("DATAROW") = dr
                dtUntergruppe.Rows.Add(Row)
            Next
            dtUntergruppe.AcceptChanges()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim died As New Fehlermeldung(st, ex, False, "")
        Finally
            'Filter ausschalten
            dtGLADTEXT.DefaultView.RowFilter = ""
            HilfNR_GLADTEXT = 0
        End Try
    End Sub

    Private Sub AnzeigenADR_STATUS()
        Dim CurrKey As String = ""
        Dim CurrData As String = ""

        Try
            'Tabelle Status-Zuordnung lesen und Daten anzeigen (GLPARAM: GRUPPE='ADR_STATUS', SO_NR='' 

            LeseGLPARAM("ADR_STATUS", "*")

            ' Existing status rows are kept and only their T_STATUS text is blanked. Statuses
            ' missing from the parameter string therefore end up with an empty text.
            For Each dr As DataRow In dtADR_STATUS.Rows
                dr("T_STATUS") = ""
            Next

            ' The texts are applied only when exactly one parameter row exists; with none or
            ' several, every T_STATUS stays empty.
            If Not dtGLPARAM Is Nothing AndAlso dtGLPARAM.Rows.Count = 1 Then
                'aktuelle Angaben auslesen und in dtADR_STATUS auffüllen
                Dim RestString As String = dtGLPARAM.Rows(0).Item("DATEN").ToString
                ' The loop ends only when RestString becomes blank, so GetErstesItem must remove
                ' the item it returns from RestString.
                While RestString.Trim <> ""
                    'Relevante Parameter laden
                    GetErstesItem(RestString, CurrKey, CurrData)


                    If CurrKey.Trim <> "" Then
                        dtADR_STATUS.DefaultView.RowFilter = "STATUS='" & CurrKey & "'"
                        ' A key is applied only if it matches exactly one status row; unknown keys
                        ' are ignored. For example, the key A with the data "Aktiv  " sets
                        ' T_STATUS of row STATUS='A' to "Aktiv".
                        If dtADR_STATUS.DefaultView.Count = 1 Then
                            dtADR_STATUS.DefaultView(0).Item("T_STATUS") = CurrData.TrimEnd
                        End If
                    End If
                End While
            End If
            dtADR_STATUS.AcceptChanges()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim died As New Fehlermeldung(st, ex, False, "")
        Finally
            dtADR_STATUS.DefaultView.RowFilter = ""
        End Try
    End Sub

    Private Sub AnzeigenADR_VL()
        Try
            ' Both boxes are cleared first, so they stay empty when the parameter row is missing,
            ' duplicated or has blank DATEN.
            uteADR_VL_GEIBS.Text = "" 'Vorhaltung 
            uteADR_VL_KAIBS.Text = "" 'Vorhaltung Kapitalanlage
            'Tabelle GLPARAM lesen und Daten anzeigen GRUPPE='ADR_VL' (DATEN: Alle Datenbanken mit Verantwortlichen auszugeben, die in e-IBS vorkommen.
            'in VL_parameter hinzugefügt die Datenquelle: DBUSER_GEIBS, DBUSER_KAIBS,
            LeseGLPARAM("ADR_VL", "*")

            If Not dtGLPARAM Is Nothing AndAlso dtGLPARAM.Rows.Count = 1 Then
                Dim daten As String = iBSStr(dtGLPARAM.Rows(0).Item("DATEN")).Trim

                'Verantwortlicher Vorhaltung (DBUSER_GEIBS=*

                If daten.Trim = "" Then
                    'nichts machen
                Else
                    ' Each box shows the value stored under its own key in DATEN, with trailing
                    ' blanks removed.
                    uteADR_VL_GEIBS.Text = GetItemID(daten, "DBUSER_GEIBS").TrimEnd
                    uteADR_VL_KAIBS.Text = GetItemID(daten, "DBUSER_KAIBS").TrimEnd

                End If
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim died As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

    Private Sub AnzeigenBRANCHE()
        'Tabelle Einstellung Branche lesen und Daten anzeigen

        Dim CurrKey As String = ""
        Dim CurrData As String = ""

        Try
            dtBranche.Rows.Clear()

            LeseGLPARAM("BRANCHE", "#")

            If Not dtGLPARAM Is Nothing AndAlso dtGLPARAM.Rows.Count = 1 Then
                'aktuelle Angaben auslesen und in dtBranche auffüllen
                Dim RestString As String = dtGLPARAM.Rows(0).Item("DATEN").ToString
                While RestString.Trim <> ""
                    GetErstesItem(RestString, CurrKey, CurrData)
                    ' Keys that convert to 0 or less are skipped, so only positive branch numbers
                    ' become rows.
                    If iBSInt(CurrKey) > 0 Then

                        Dim BRANCHErow As DataRow = dtBranche.NewRow

                        BRANCHErow("BRANCHE_NR") = iBSInt(CurrKey)
                        BRANCHErow("BRANCHE_BEZ") = CurrData

                        dtBranche.Rows.Add(BRANCHErow)
                    End If
                End While
            End If
            dtBranche.AcceptChanges()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim died As New Fehlermeldung(st, ex, False, "")
        End Try
    End Sub
    Private Sub AnzeigenLAND()
        Dim LANDrow As DataRow = Nothing
        Dim CurrKey As String = ""
        Dim CurrData As String = ""
        Dim ZUSATZ As String = ""
        Try
            ' Detaching the grid while the table is rebuilt avoids refreshing it for each row. The
            ' Finally block reattaches it even if loading fails.
            ugLand.DataSource = Nothing
            dtLand.Rows.Clear()

            LeseGLPARAM("LAND", "")

            ' Country data is spread over several parameter rows, one per SO_NR. Items with the
            ' same LKZ from different rows are merged into a single dtLand row.
            For Each dr As DataRow In dtGLPARAM.Rows
                CurrData = dr("DATEN").ToString
                While CurrData.Trim <> ""
                    GetErstesItem(CurrData, CurrKey, ZUSATZ)
                    If CurrKey.Trim <> "" Then
                        dtLand.DefaultView.RowFilter = "LKZ='" & CurrKey.Trim & "'"
                        ' The filter finds the existing row for this country code; a new row is
                        ' created only the first time the code appears.
                        If dtLand.DefaultView.Count = 0 Then
                            LANDrow = dtLand.NewRow
                            LANDrow("LKZ") = CurrKey.Trim
                            dtLand.Rows.Add(LANDrow)
                        Else
                            LANDrow = dtLand.DefaultView(0).Row
                        End If
                        ' SO_NR decides which column the item's value fills: # gives BEZ, #1
                        ' KZ_LAND, #2 SPR and #3 FW_CODE. Any other SO_NR still creates the LKZ
                        ' row but fills nothing. For example, DE found in the # row and in the #2
                        ' row gives one row with both BEZ and SPR set.
                        If iBSStr(dr("SO_NR")).TrimEnd = "#" Then
                            LANDrow("BEZ") = ZUSATZ

                        ElseIf iBSStr(dr("SO_NR")).TrimEnd = "#1" Then
                            LANDrow("KZ_LAND") = iBSInt(ZUSATZ)

                        ElseIf iBSStr(dr("SO_NR")).TrimEnd = "#2" Then
                            LANDrow("SPR") = ZUSATZ

                        ElseIf iBSStr(dr("SO_NR")).TrimEnd = "#3" Then
                            LANDrow("FW_CODE") = iBSInt(ZUSATZ)

                        End If
                    End If
                End While
            Next
            dtLand.AcceptChanges()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim died As New Fehlermeldung(st, ex, False, "")
        Finally
            ' The filter must be cleared before the grid is rebound, otherwise the grid would show
            ' only the last country looked up.
            dtLand.DefaultView.RowFilter = ""
            ugLand.DataSource = dtLand
        End Try
    End Sub
#End Region

#Region "Control Events"
    'Control Events
#End Region

End Class
