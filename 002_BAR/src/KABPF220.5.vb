' Sets up a form that opens two ODBC connections, loads reference and project data, and prepares
' the data adapters daKABPOS and daKABPRZ with generated insert, update and delete commands. The
' Load handler runs L_START and then translates the controls. L_START applies fonts, status-strip
' colours, sizing for shorter screens and tooltip settings, and ends with L_OZ_LIST. The DB2U
' helpers copy a DataRow column into a combo or numeric editor, and the matching 2DB helpers write
' an editor back, treating empty, Nothing and mostly zero as no value. dtKABPRZ and daKABPRZ are
' shared by L_HOLE_BA and the later adapter setup in L_START, so the order of those calls decides
' which table and select command remain.
Partial Class KABPF220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' ****************************************************************************************
    ' *  KALKULATION - Auftragsbearbeitung (Prozeßübersicht)
    ' ****************************************************************************************

#Region "Definitionen"

#End Region

    ''' <summary>
    ''' Runs the whole start-up once from the Load handler; any early Exit Sub in the adapter setup
    ''' below skips the tooltip setup and L_OZ_LIST.
    ''' </summary>
    Public Sub L_START()

        ' schreiben iBSSchriftstart in iBSVarProtokoll 
        GLModule.iBSVarProtokollWriteINI()
        KASOUT.START_INI()

        L_SCHRIST()

        BAR_Subs.PALAB(Me)

        ' Set before the connections open, so it is already True even when the rest of the
        ' start-up leaves early.
        StartMerker = True


        ' ########## Datenbank-Verbindung öffnen
        Try
            ' Any failure lands in the catch, sets DollarStatus to -999 and start-up carries on;
            ' if the first Open fails, the second connection is never configured or opened.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch er As Exception
            DollarStatus = -999
        End Try

    
        OZANZ.Hide()

        Me.Text = Me_Text

        Me.iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        iBS_StatusStrip.BackColor = STATUS_FARBE_H

        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi

        ' Only when SCREEN_VER is below 991 does the panel stretch and the form height shrink to
        ' 50 less than SCREEN_VER, e.g. 900 gives a height of 850.
        If SCREEN_VER < 991 Then
            Panel1.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            Me.Height = SCREEN_VER - 50

        End If

        ' "AUS" only hides the bar, so the maximum of 0 is ignored.
        L_PB_ANZ("AUS", 0)


        ' L_HOLE_BA fills dtKABPRZ and points daKABPRZ at its own command; the KABPRZ setup
        ' further down replaces both, so only BAUAKTE_PROJEKT is kept from that call.
        L_HOLE_VG()  ' einlesen vorgabedaten  
        L_HOLE_BA()


        ' Abteilungen aufbereiten für Combobox
        PART.DataSource = dtKABPOA
        PART.ValueMember = "KEY"
        PART.DisplayMember = "BEZEICHNUNG"

        PROJEKT_REF = PROJEKT_NR


        ' füllen dataadapter (positionen)
        Dim cmdKABPOS As New Odbc.OdbcCommand
        cmdKABPOS.Parameters.Clear()
        Try

            cmdKABPOS.Connection = cnnPGMKAIBS
            ' The FIRMA = -1 filter gives the adapter and table their column layout; rows are
            ' loaded only if such a FIRMA exists.
            cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"

            cmdKABPOS.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdKABPOS

            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

        Catch ex As Exception
            Dim tr As New StackTrace
            Dim err As New GL.Fehlermeldung(tr, ex, False)
            Exit Sub
        Finally

        End Try


        Try

            ' The builder derives insert, update and delete from the select command; True names
            ' parameters after columns, and update and delete generation fails without a key
            ' column, which the catch reports before leaving L_START.
            cbKABPOS = New Odbc.OdbcCommandBuilder(daKABPOS)
            daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
            daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
            daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)

        Catch ex As Exception
            Dim tr As New StackTrace
            Dim err As New GL.Fehlermeldung(tr, ex, False)
            Exit Sub
        Finally

        End Try

        ' füllen dataadapter (vorgaben)
        Dim cmdKABPRZ As New Odbc.OdbcCommand
        cmdKABPRZ.Parameters.Clear()
        Try

            cmdKABPRZ.Connection = cnnPGMKAIBS
            ' Same layout-only load as KABPOS, and it discards whatever L_HOLE_BA put into
            ' dtKABPRZ.
            cmdKABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"
            cmdKABPRZ.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmdKABPRZ

            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

        Catch ex As Exception
            Dim tr As New StackTrace
            Dim err As New GL.Fehlermeldung(tr, ex, False)
            Exit Sub
        Finally

        End Try


        Try

            cbKABPRZ = New Odbc.OdbcCommandBuilder(daKABPRZ)
            daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)

        Catch ex As Exception
            Dim tr As New StackTrace
            Dim err As New GL.Fehlermeldung(tr, ex, False)
            Exit Sub
        Finally

        End Try

        ' tooltip
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        ' toolstripmenu
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False

            ' toolstripmenu
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If

        End If

        ' abfrage oz zum anzeigen
        L_OZ_LIST()

    End Sub

    ''' <summary>
    ''' SCHRIST "Bold" wins first, then a checked menu item, then "Regular"; any other value with
    ''' the item unchecked leaves the fonts unchanged. Only the form's direct controls are set, and
    ''' A_PROJEKT stays bold in every branch, at size 9 for bold and 8 for regular.
    ''' </summary>
    Private Sub L_SCHRIST()

        Dim Ctrl As Control

        If SCHRIST = "Bold" Then

            For Each Ctrl In Me.Controls
                Ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
            Next Ctrl

            Me.A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)


        ElseIf tsm_SCHRIST.Checked Then
            For Each Ctrl In Me.Controls
                Ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
            Next Ctrl

            Me.A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)

        ElseIf SCHRIST = "Regular" Then
            For Each Ctrl In Me.Controls
                Ctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Regular)
            Next Ctrl

            Me.A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)

       End If


    End Sub

    ''' <summary>
    ''' F5, F7 or Escape, and F8 each focus their button, click it and return True so the base class
    ''' does not handle the key; Control, End and every other key go to the base.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Control Then

        ElseIf keyData = Keys.F5 Then
            Me.F5.Focus()
            Me.F5.PerformClick()
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            Me.F7.Focus()
            Me.F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            Me.F8.Focus()
            Me.F8.PerformClick()
            Return True
        ElseIf keyData = Keys.End Then
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Enter becomes a Tab only when LParam equals 20080415; every other Enter is passed to the
    ''' base handler unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' ### Eingabe mit Return als TAB
        If keyData = Keys.Enter Or keyData = Keys.Return Then
            If CInt(msg.LParam) = 20080415 Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return (True)
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Always returns True.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Return True

    End Function

   
    ''' <summary>
    ''' DBNull turns into an empty string, so it clears the combo to Nothing; unlike the numeric
    ''' helpers, zero is shown as 0.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow,
                           ByVal ue_FeldName As String,
                           ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        ' ### Wert aus Datenbank in Control aufbereiten
        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Empty and zero both give 0, not Nothing as in the Integer and Long variants; 2.5 is shown as
    ''' 2.5, while DBNull and 0 both show 0.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow,
                             ByVal ue_FeldName As String,
                             ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        ' ### Wert aus Datenbank in Control aufbereiten
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If

    End Sub

    ''' <summary>
    ''' AndAlso keeps CInt from running on an empty value; a stored 0 blanks the editor to Nothing.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow,
                              ByVal ue_FeldName As String,
                              ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        ' ### Wert aus Datenbank in Control aufbereiten
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub


    ''' <summary>
    ''' Same rule as DB2UNEInteger, converted with CLng.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow,
                            ByVal ue_FeldName As String,
                            ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub


 

    ''' <summary>
    ''' Only Nothing counts as empty here, so a selected 0 is written as 0; an empty combo writes
    ''' DBNull when ue_DBNull is set, otherwise ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, _
                       ByVal ue_FeldName As String, _
                       ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, _
                       ByVal ue_DBNull As Boolean, _
                       ByVal ue_Wert As Integer)

        ' ### Wert aus Control in Datenstrukur aufbereiten
        If Not ue_UCBO.Value Is Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    ''' <summary>
    ''' Nothing, empty text and zero all take the fallback: DBNull when ue_DBNull is True, else
    ''' ue_Wert. For example, an editor at 0 with ue_DBNull False and ue_Wert 1.5 writes 1.5.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow,
                             ByVal ue_FeldName As String,
                             ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor,
                             ByVal ue_DBNull As Boolean,
                             ByVal ue_Wert As Double)

        ' ### Wert aus Control in Datenstrukur aufbereiten

        If Not ue_UNE.Value Is Nothing Then
            If ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
                ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
            Else
                If ue_DBNull Then
                    ue_dr(ue_FeldName) = DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    ''' <summary>
    ''' The nonzero test uses CDbl while the stored value uses CInt; all empty cases take the same
    ''' fallback as UNE2DBDouble.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, _
                              ByVal ue_FeldName As String, _
                              ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, _
                              ByVal ue_DBNull As Boolean, _
                              ByVal ue_Wert As Integer)

        ' ### Wert aus Control in Datenstrukur aufbereiten
        If Not ue_UNE.Value Is Nothing Then
            If ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
                ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
            Else
                If ue_DBNull Then
                    ue_dr(ue_FeldName) = DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same as UNE2DBInteger, with both the test and the stored value using CLng.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, _
                           ByVal ue_FeldName As String, _
                           ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, _
                           ByVal ue_DBNull As Boolean, _
                           ByVal ue_Wert As Long)

        ' ### Wert aus Control in Datenstrukur aufbereiten
        If Not ue_UNE.Value Is Nothing Then
            If ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
                ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
            Else
                If ue_DBNull Then
                    ue_dr(ue_FeldName) = DBNull.Value
                Else
                    ue_dr(ue_FeldName) = ue_Wert
                End If
            End If
        Else
            If ue_DBNull Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub


    ''' <summary>
    ''' Translation runs after L_START, so it sees the controls as L_START left them.
    ''' </summary>
    Private Sub KABPF220_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        L_START()

        GL.iBSTranslate.iBSTranslateControl(Me)

    End Sub

    ''' <summary>
    ''' Any ART other than "AUS" resets the bar to 0, shows it, sets Maximum to V_MAX and the step
    ''' to 1; UPB_WiN decides between the themed fill and an opaque fill in UPB_FARBE_V and
    ''' UPB_FARBE_H.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, _
                        ByVal V_MAX As Integer)

        If ART = "AUS" Then
            UPB.Hide()
        Else
            UPB.Value = 0
            UPB.Show()
            UPB.Maximum = V_MAX

            If UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
                UPB.FillAppearance.ForeColor = UPB_FARBE_V
                UPB.FillAppearance.BackColor = UPB_FARBE_H
            End If

            UPB.Step = 1

        End If


    End Sub


    ''' <summary>
    ''' Builds BAUAKTE_PROJEKT as BAUAKTE, the item found in the project row and, if set,
    ''' BAUAKTE_PR, e.g. "X", "ABCD" and "P" give X\ABCD\P. An empty BAUAKTE leaves the value
    ''' untouched; no matching row, an item shorter than 4 characters or an error leave it "".
    ''' </summary>
    Private Sub L_HOLE_BA()


        If BAUAKTE = "" Then Exit Sub

        BAUAKTE_PROJEKT = ""
        Dim ERS_GRUPPE_PRO_MAN As String = ""

        ' lesen Projekt 
        Dim cmdKABPRZ As New Odbc.OdbcCommand
        cmdKABPRZ.Parameters.Clear()

        Try

            cmdKABPRZ.Connection = cnnPGMKAIBS

            ' ODBC binds the ? markers by position, so the parameters must be added in this order.
            cmdKABPRZ.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmdKABPRZ.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABPRZ.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR

            cmdKABPRZ.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmdKABPRZ

            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            If dtKABPRZ.Rows.Count = 0 Then
                Exit Sub
            End If

            ' Only the first matching row is used; a DBNull in DATEN makes CStr throw, and the
            ' catch then reports it.
            ERS_GRUPPE_PRO_MAN = GL.GLModule.iBSStr(GL.UFModule.GetItemID(CStr(dtKABPRZ.Rows(0).Item("DATEN")), "BAUAKTE"))

            If ERS_GRUPPE_PRO_MAN.Length < 4 Then
                Exit Sub
            End If

            If GL.GLModule.iBSStr(BAUAKTE_PR).Trim = "" Then
                BAUAKTE_PROJEKT = BAUAKTE & "\" & ERS_GRUPPE_PRO_MAN
            Else
                BAUAKTE_PROJEKT = BAUAKTE & "\" & ERS_GRUPPE_PRO_MAN & "\" & BAUAKTE_PR
            End If

        Catch ex As Exception
            Dim tR As New StackTrace
            Dim err As New GL.Fehlermeldung(tR, ex, False)

        Finally
            ' daKABPRZ.SelectCommand still points to this disposed command until L_START assigns a
            ' new one.
            If Not cmdKABPRZ Is Nothing Then cmdKABPRZ.Dispose()

        End Try


    End Sub

End Class
