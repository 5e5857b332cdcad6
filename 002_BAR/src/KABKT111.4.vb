' Maintains the cost-carrier records (Kostenträger) in table KABKTR for the current firm and
' project through a two-level entry form. At level 1 (ebene = 1) only the number field is active.
' Enter, Tab or Down there looks the number up: no row leads to L_ANL_NEU, a found row to L_ANZ,
' and the focus then moves to H_BEZ1. The first detail field that receives focus switches to level
' 2 through L_SCHALTEN, which locks the number and changes the function keys. Fields share
' dtKABKTR, ebene, DollarStatus, ASKText and AKT_FELD. L_LOESCHEN needs the row loaded by the
' lookup.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinEditors
Partial Friend Class KABKT111
    Inherits iBSForm


    ''' <summary>
    ''' Asks for confirmation, then deletes the cost carrier for PR_FIRMA, PROJEKT_AKT and the
    ''' trimmed H_NUMMER value. Whether the delete succeeds or fails, the list is reloaded with
    ''' L_HOLE_KT and the focus goes back to the number field.
    ''' </summary>
    Private Sub L_LOESCHEN()
        Dim KTN As String

        ' The number shown in the question comes from the loaded row, so dtKABKTR must hold at
        ' least one row or Rows(0) throws before any dialog appears. The key used for the delete
        ' comes from H_NUMMER instead.
        KTN = iBSStr(dtKABKTR.Rows(0).Item("NUMMER")).Trim
        ASKText = ""
        PutItemID(ASKText, "T0", "Soll der Kostenträger")
        PutItemID(ASKText, "T1", "'" & KTN & "'")
        PutItemID(ASKText, "T2", "gelöscht werden?")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Abbrechen")
        PutItemID(ASKText, "B1", "Löschen")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        ' DollarStatus is cleared so that only the ASK dialog sets it. A value of 1 afterwards
        ' leaves the method with nothing deleted.
        DollarStatus = 0
        ASK()
        If DollarStatus = 1 Then
            Exit Sub
        End If
        Dim DELCMD As New OdbcCommand
        Try
            DELCMD.Connection = cnnPGMKAIBS
            DELCMD.Parameters.Clear()
            ' ODBC placeholders are positional, so the parameters must be added in the same order
            ' as the question marks: FIRMA, PROJEKT, NUMMER.
            DELCMD.CommandText = "DELETE FROM KABKTR WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?"
            DELCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            DELCMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
            DELCMD.Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(H_NUMMER.Value).Trim
            DELCMD.CommandType = CommandType.Text
            DELCMD.ExecuteNonQuery()
        Catch ex As Exception
            ' A database error is reported in a dialog instead of being rethrown, so execution
            ' still reaches the reload below.
            ASKText = ""
            PutItemID(ASKText, "T0", "Löschen Kostenträger fehlgeschlagen!")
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
        Finally
            ' The command is disposed in Finally so it is released on both the success path and
            ' the error path.
            DELCMD.Dispose()
        End Try
        ' Reloading after the delete refreshes the list whether or not the row was removed.
        L_HOLE_KT()
        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Sets which controls and function keys are usable for the current level in ebene. Level 1 is
    ''' number entry; any other value is detail editing of a loaded or new record.
    ''' </summary>
    Private Sub L_SCHALTEN()

        ' These are enabled before the level check, so they stay enabled when level 2 is refused
        ' below.
        H_NUMMER.Enabled = True
        KTANZ.Enabled = True
        ' Level 1: F5, F6, F11 and F12 are on, F8 is off, and F7 reads as Ende. The method returns
        ' before L_ANZ is called.
        If ebene = 1 Then
            F7.Text = "F7: Ende"
            F5.Enabled = True
            F6.Enabled = True
            F8.Enabled = False
            F11.Enabled = True
            F12.Enabled = True
            Exit Sub
        End If

        ' L_ANZ is run again here. A negative DollarStatus afterwards is reset to 0 and the
        ' level-2 locking is skipped, leaving the number field and KTANZ enabled.
        L_ANZ()
        If DollarStatus < 0 Then
            DollarStatus = 0
            Exit Sub
        End If
        ' Level 2 locks the number field and the list so the key cannot change while editing. F7
        ' becomes Abbruch and F8 is enabled, while F5, F6, F11 and F12 are turned off.
        KTANZ.Enabled = False
        F7.Text = "F7: Abbruch"
        H_NUMMER.Enabled = False
        F5.Enabled = False
        F6.Enabled = False
        F7.Enabled = True
        F8.Enabled = True
        F11.Enabled = False
        F12.Enabled = False

    End Sub

    ''' <summary>
    ''' Clears DollarStatus on entry, so an old value cannot affect the next lookup or L_SCHALTEN
    ''' check.
    ''' </summary>
    Private Sub H_NUMMER_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_NUMMER.Enter

        DollarStatus = 0
        H_NUMMER.Appearance.ForeColor = FARBE_AKT_V
        H_NUMMER.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kostenträgernummer [Anlage: Neue Nummer eingeben, dann mit Enter auslösen!")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Starts the lookup on Enter, Tab or Down. Escape and F7 are routed to the F7 button.
    ''' </summary>
    Private Sub H_NUMMER_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_NUMMER.KeyDown

        ' The End case has no body, so this Select has no effect.
        Select Case e.KeyValue
            Case Keys.End

        End Select

        ' After clicking F7, execution continues to the key filter below. That filter returns,
        ' because neither Escape nor F7 is one of the three lookup keys.
        If e.KeyValue = Keys.Escape Or e.KeyValue = Keys.F7 Then
            F7.PerformClick()
        End If
        If e.KeyValue <> Keys.Enter And e.KeyValue <> Keys.Tab And e.KeyValue <> Keys.Down Then Exit Sub

        ' An empty number only shows an information dialog. No query runs and the focus stays
        ' here.
        If H_NUMMER.Value = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben keine Kostenträgernummer eingegeben!")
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
            Exit Sub
        End If
        ' The value is trimmed before it is used as the query key. If the conversion throws, the
        ' field is set to "0" and that is looked up instead.
        Try
            H_NUMMER.Value = iBSStr(H_NUMMER.Value).Trim
        Catch ex As Exception
            H_NUMMER.Value = "0"
        End Try

        Dim SCMD As New OdbcCommand
        Try
            SCMD.Connection = cnnPGMKAIBS
            ' Reads the row matching firm, project and number; the parameter order must again
            ' match the placeholders.
            SCMD.CommandText = "SELECT * FROM KABKTR WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?"
            SCMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            SCMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT
            SCMD.Parameters.Add("NUMMER", OdbcType.Char).Value = H_NUMMER.Value
            SCMD.CommandType = CommandType.Text
            daKABKTR.SelectCommand = SCMD
            ' A new DataTable for each lookup ensures that rows from an earlier number do not stay
            ' in dtKABKTR. L_LOESCHEN reads Rows(0) from this table.
            dtKABKTR = New DataTable
            daKABKTR.Fill(dtKABKTR)

            ' Zero rows means the number is new, so creation starts with L_ANL_NEU. Any row means
            ' the record exists and is shown by L_ANZ.
            If dtKABKTR.Rows.Count = 0 Then
                L_ANL_NEU()
            Else

                L_ANZ()

            End If


        Catch ex As Exception
            ' A failed query or fill is passed to Fehlermeldung together with the current stack
            ' trace. The focus move below still runs.
            Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            SCMD.Dispose()

        End Try

        ' Moving the focus here runs H_BEZ1_Enter. While ebene is 1, that handler switches to
        ' level 2 through L_SCHALTEN.
        H_BEZ1.Focus()


    End Sub

    ''' <summary>
    ''' Leaving the number field sets the FARBE_WIF colours, while the detail fields use FARBE_ANZ
    ''' when they lose focus.
    ''' </summary>
    Private Sub H_NUMMER_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_NUMMER.Leave

        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Entering any detail field at level 1 raises ebene to 2 before L_SCHALTEN runs, so the
    ''' level-2 branch is taken. At level 2, later entries skip the switch.
    ''' </summary>
    Private Sub H_BEZ1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_BEZ1.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' AKT_FELD records the field that has focus.
        AKT_FELD = "BEZEICHNUNG"

        H_BEZ1.Appearance.ForeColor = FARBE_AKT_V
        H_BEZ1.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' H_BEZ1 is the top of the chain: Up refocuses this same field, while Enter and Down both go
    ''' to H_BEZ2. The remaining navigation keys have empty cases and do nothing.
    ''' </summary>
    Private Sub H_BEZ1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_BEZ1.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                H_BEZ1.Focus()
            Case Keys.Down
                H_BEZ2.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                H_BEZ2.Focus()
            ' F16 clicks F7, the same as Escape or F7 in the number field.
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    ''' <summary>
    ''' Losing focus returns the field to the FARBE_ANZ colours, replacing the FARBE_AKT colours set
    ''' on entry.
    ''' </summary>
    Private Sub H_BEZ1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_BEZ1.Leave

        H_BEZ1.Appearance.ForeColor = FARBE_ANZ_V
        H_BEZ1.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' The same level check as H_BEZ1 applies, so focus can enter the detail fields at any of them
    ''' and still trigger level 2.
    ''' </summary>
    Private Sub H_BEZ2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_BEZ2.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "BEZ2"

        H_BEZ2.Appearance.ForeColor = FARBE_AKT_V
        H_BEZ2.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Up goes back to H_BEZ1; Enter and Down go on to H_BEZ3.
    ''' </summary>
    Private Sub H_BEZ2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_BEZ2.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                H_BEZ1.Focus()
            Case Keys.Down
                H_BEZ3.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                H_BEZ3.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub H_BEZ2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_BEZ2.Leave

        H_BEZ2.Appearance.ForeColor = FARBE_ANZ_V
        H_BEZ2.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub H_BEZ3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_BEZ3.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "BEZ3"

        H_BEZ3.Appearance.ForeColor = FARBE_AKT_V
        H_BEZ3.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' H_BEZ3 ends the description lines, so Enter and Down continue to the address block at
    ''' AG_ANREDE.
    ''' </summary>
    Private Sub H_BEZ3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles H_BEZ3.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                H_BEZ2.Focus()
            Case Keys.Down
                AG_ANREDE.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                AG_ANREDE.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub H_BEZ3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles H_BEZ3.Leave

        H_BEZ3.Appearance.ForeColor = FARBE_ANZ_V
        H_BEZ3.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' AKT_FELD is set after the level switch, so it still names this field after L_SCHALTEN has
    ''' changed the function keys.
    ''' </summary>
    Private Sub AG_ANREDE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_ANREDE.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "AG_ANREDE"
        AG_ANREDE.Appearance.ForeColor = FARBE_AKT_V
        AG_ANREDE.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Up returns to H_BEZ3, the last description line, while Enter and Down lead to AG_NAME1.
    ''' </summary>
    Private Sub AG_ANREDE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_ANREDE.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                H_BEZ3.Focus()
            Case Keys.Down
                AG_NAME1.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                AG_NAME1.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub AG_ANREDE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_ANREDE.Leave

        AG_ANREDE.Appearance.ForeColor = FARBE_ANZ_V
        AG_ANREDE.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Same entry pattern as the other detail fields: level switch, AKT_FELD, then the active
    ''' colours.
    ''' </summary>
    Private Sub AG_NAME1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME1.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "AG_NAME1"
        AG_NAME1.Appearance.ForeColor = FARBE_AKT_V
        AG_NAME1.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' The four name lines form a simple chain: Up goes to the previous line and Enter or Down to
    ''' the next.
    ''' </summary>
    Private Sub AG_NAME1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_NAME1.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                AG_ANREDE.Focus()
            Case Keys.Down
                AG_NAME2.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                AG_NAME2.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub AG_NAME1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME1.Leave

        AG_NAME1.Appearance.ForeColor = FARBE_ANZ_V
        AG_NAME1.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub AG_NAME2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME2.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "AG_NAME2"
        AG_NAME2.Appearance.ForeColor = FARBE_AKT_V
        AG_NAME2.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub
    Private Sub AG_NAME2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_NAME2.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                AG_NAME1.Focus()
            Case Keys.Down
                AG_NAME3.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                AG_NAME3.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub AG_NAME2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME2.Leave

        AG_NAME2.Appearance.ForeColor = FARBE_ANZ_V
        AG_NAME2.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub AG_NAME3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME3.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        AKT_FELD = "AG_NAME3"

        AG_NAME3.Appearance.ForeColor = FARBE_AKT_V
        AG_NAME3.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub AG_NAME3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_NAME3.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                AG_NAME2.Focus()
            Case Keys.Down
                AG_NAME4.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                AG_NAME4.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub AG_NAME3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME3.Leave

        AG_NAME3.Appearance.ForeColor = FARBE_ANZ_V
        AG_NAME3.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub AG_NAME4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME4.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "AG_NAME4"
        AG_NAME4.Appearance.ForeColor = FARBE_AKT_V
        AG_NAME4.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' AG_NAME4 is the last name line; Enter and Down leave the name block for AG_STR.
    ''' </summary>
    Private Sub AG_NAME4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_NAME4.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                AG_NAME3.Focus()
            Case Keys.Down
                AG_STR.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                AG_STR.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub AG_NAME4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_NAME4.Leave

        AG_NAME4.Appearance.ForeColor = FARBE_ANZ_V
        AG_NAME4.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub AG_STR_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_STR.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "AG_STR"
        AG_STR.Appearance.ForeColor = FARBE_AKT_V
        AG_STR.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' AG_STR sits between AG_NAME4 and AG_LKZ in the chain.
    ''' </summary>
    Private Sub AG_STR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_STR.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                AG_NAME4.Focus()
            Case Keys.Down
                AG_LKZ.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                AG_LKZ.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub AG_STR_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_STR.Leave

        AG_STR.Appearance.ForeColor = FARBE_ANZ_V
        AG_STR.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub AG_LKZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_LKZ.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "AG_LKZ"
        AG_LKZ.Appearance.ForeColor = FARBE_AKT_V
        AG_LKZ.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' AG_LKZ comes before AG_PLZ in the focus order, so the country code is entered ahead of the
    ''' postal code.
    ''' </summary>
    Private Sub AG_LKZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_LKZ.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                AG_STR.Focus()
            Case Keys.Down
                AG_PLZ.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                AG_PLZ.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    Private Sub AG_LKZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_LKZ.Leave

        AG_LKZ.Appearance.ForeColor = FARBE_ANZ_V
        AG_LKZ.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub

    Private Sub AG_PLZ_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_PLZ.Enter

        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "AG_PLZ"
        AG_PLZ.Appearance.ForeColor = FARBE_AKT_V
        AG_PLZ.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' AG_PLZ passes Enter and Down on to AG_ORT, whose handlers are not part of this class file.
    ''' F16 behaves as in every other detail field.
    ''' </summary>
    Private Sub AG_PLZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles AG_PLZ.KeyDown

        Select Case e.KeyValue
            Case Keys.Up
                AG_LKZ.Focus()
            Case Keys.Down
                AG_ORT.Focus()
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.Enter
                AG_ORT.Focus()
            Case Keys.F16
                F7.PerformClick()
            Case Keys.End
        End Select

    End Sub

    ''' <summary>
    ''' As in all detail fields, leaving resets the colours and clears the status text, and
    ''' Me.Refresh() makes the change visible at once.
    ''' </summary>
    Private Sub AG_PLZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles AG_PLZ.Leave

        AG_PLZ.Appearance.ForeColor = FARBE_ANZ_V
        AG_PLZ.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Me.Refresh()

    End Sub


End Class
