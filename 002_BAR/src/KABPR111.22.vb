' Windows form code that loads the screen, writes numeric editor values into data rows, sets up
' the progress bar and fills the SAANZ selection grid with program entries. Load registers the
' menu start and end callbacks, runs L_START and then translates the form's controls. L_HOLE_SA
' builds a two-column table (program code S1, caption ART) for SAANZ. It uses either a fixed
' default list or fifteen entries read from the settings string, and only the stored entries may
' get French captions from the GLTRANSLATE table. SAANZ_ZH is set together with the grid data.
Imports CYLARIA.ENTW.iBS
Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region "Deklarationen"
#End Region
#Region "Steuerelemente"
#End Region
#Region "Sub UNE2DBLong (ue_dr as datarow, ue_Feldname as string, ByRef ue_UNE as iBSuNumericEditor,ue_DbNull as boolean, ue_wert as long)"
    ''' <summary>
    ''' Writes the editor's value into the named field only when it is set, non-empty and non-zero.
    ''' Otherwise the field becomes DBNull if ue_DBNull is True, or ue_Wert if not. For example, an
    ''' editor holding 0 with ue_DBNull False and ue_Wert 5 stores 5, while an editor holding 12
    ''' stores 12 whatever the flags say. The editor is passed ByRef but is never reassigned here.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub
#End Region
#Region "Load"
    ''' <summary>
    ''' The menu start and end callbacks are registered before L_START runs, and control translation
    ''' is applied only after L_START has finished.
    ''' </summary>
    Private Sub KABPR111_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        GL.GLModule.MenuPGMStart(AddressOf iBSMENU.PGMStart)
        GL.GLModule.MenuPGMEnde(AddressOf iBSMENU.PGMEnde)
        ' dtAUTAR keeps the numbers of the projects opened in this session (L_AUFRUF), for KABAR700.
        If dtAUTAR.Columns.Count = 0 Then dtAUTAR.Columns.Add("NUMMER")
        L_START()
        Call GL.iBSTranslate.iBSTranslateControl(Me)
    End Sub
#End Region
#Region "Prozedur zur Progreszbaranzeige"
    ''' <summary>
    ''' ART "AUS" hides the bar and shows F3. Any other value resets the bar to 0, sizes it to the
    ''' splitter width, shows it and scales V_MAX down to a step count.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, Optional ByVal V_MAX As Integer = 0)
        If ART = "AUS" Then
            UPB.Hide()
            F3.Show()
        Else
            UPB.Value = 0
            UPB.Width = SPLITTER_HLI.Width
            UPB.Show()
            ' Values under 50 (including the default 0) are kept as they are. Larger ones are
            ' divided by a band divisor, reduced by 1 and rounded away from zero. For example, 75
            ' gives 7.5 - 1 = 6.5, which rounds to 7, and 250 gives 250 / 50 - 1 = 4.
            If V_MAX < 50 Then
            ElseIf V_MAX < 100 Then
                V_MAX = CInt(Math.Round(V_MAX / 10 - 1, 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 500 Then
                V_MAX = CInt(Math.Round(V_MAX / 50 - 1, 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 1000 Then
                V_MAX = CInt(Math.Round(V_MAX / 100 - 1, 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 2000 Then
                V_MAX = CInt(Math.Round(V_MAX / 200 - 1, 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 3000 Then
                V_MAX = CInt(Math.Round(V_MAX / 300 - 1, 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 4000 Then
                V_MAX = CInt(Math.Round(V_MAX / 400 - 1, 0, MidpointRounding.AwayFromZero))
            ElseIf V_MAX < 5000 Then
                V_MAX = CInt(Math.Round(V_MAX / 500 - 1, 0, MidpointRounding.AwayFromZero))
            Else
                V_MAX = CInt(Math.Round(V_MAX / 1000 - 1, 0, MidpointRounding.AwayFromZero))
            End If
            UPB.Maximum = V_MAX
            ' With UPB_WiN set, the themed default fill is used. Otherwise the fill is made
            ' transparent and the two global colours are applied as fore and back colour.
            If BAR_Global.UPB_WiN = True Then
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
            Else
                UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                UPB.FillAppearance.ForeColor = BAR_Global.UPB_FARBE_V
                UPB.FillAppearance.BackColor = BAR_Global.UPB_FARBE_H
            End If
            UPB.Step = 1
        End If
    End Sub
#End Region
#Region "Sub L_HOLE_SA"
    ''' <summary>
    ''' Clears the grid's data source first, so a failure in the default branch leaves SAANZ
    ''' unbound.
    ''' </summary>
    Private Sub L_HOLE_SA(ByVal _liste As String)
        SAANZ.DataSource = Nothing
        Dim dtg_24 As DataTable = New DataTable()
        dtg_24.TableName = "art"
        dtg_24.Columns.Add("S1", GetType(System.String))
        dtg_24.Columns.Add("ART", GetType(System.String))

        ' An empty SAANZ_01 item in the settings string means no stored list exists, so the fixed
        ' fifteen-entry default is used and SAANZ_ZH is set to 36.
        If GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_01")) = "" Then
            Try
                dtg_24.Rows.Add("QUICKY", "P r o g r a m m f a v o r i t e n")
                dtg_24.Rows.Add("KABPO113", "P o s i t i o n s v e r w a l t u n g")
                dtg_24.Rows.Add("KABOZ111", "OZ M a s k e [Definition der Positionsnummer]")
                dtg_24.Rows.Add("KABDT111", "D a t e n i m p o r t [GAEB]")
                dtg_24.Rows.Add("KABEU111", "D a t e n i m p o r t [Excel]")
                dtg_24.Rows.Add("KABKD111", "K a l k u l a t i o n s d a t e n")
                dtg_24.Rows.Add("KABZG111", "Z u s c h l ä g e")
                dtg_24.Rows.Add("KABKA111", "K o s t e n a r t e n")
                dtg_24.Rows.Add("KABPA111", "P o s i t i o n s a r t e n")
                dtg_24.Rows.Add("KABAT111", "A n g e b o t s t e x t e")
                dtg_24.Rows.Add("KABEA111", "EP A u f t e i l u n g")
                dtg_24.Rows.Add("KABAD111", "A u f t r a g s d a t e n")
                dtg_24.Rows.Add("KABSB111", "P r o j e k t n a c h l ä s s e")
                dtg_24.Rows.Add("KABAZ111", "R e c h n u n g e n")
                dtg_24.Rows.Add("KABSP111", "B i e t e r l i s t e")
                SAANZ_ZH = 36
                SAANZ.DataSource = dtg_24
            Catch ex As Exception
                ' Errors are reported through Fehlermeldung, and the method exits before SAANZ is
                ' bound.
                Dim st As New StackTrace()
                Dim objFehlermeldung As New GL.Fehlermeldung(st, ex, False)
                Exit Sub
            Finally
            End Try
        Else
            ' Exactly fifteen rows are always added, one per slot SAANZ_01 to SAANZ_15, each
            ' pairing the code item with its matching T caption item. Slots 1 to 12 are added even
            ' when their values are empty.
            For i As Integer = 0 To 14
                If i = 0 Then
                    dtg_24.Rows.Add(GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_01")), GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_01T")))
                ElseIf i = 1 Then
                    dtg_24.Rows.Add(GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_02")), GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_02T")))
                ElseIf i = 2 Then
                    dtg_24.Rows.Add(GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_03")), GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_03T")))
                ElseIf i = 3 Then
                    dtg_24.Rows.Add(GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_04")), GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_04T")))
                ElseIf i = 4 Then
                    dtg_24.Rows.Add(GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_05")), GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_05T")))
                ElseIf i = 5 Then
                    dtg_24.Rows.Add(GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_06")), GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_06T")))
                ElseIf i = 6 Then
                    dtg_24.Rows.Add(GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_07")), GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_07T")))
                ElseIf i = 7 Then
                    dtg_24.Rows.Add(GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_08")), GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_08T")))
                ElseIf i = 8 Then
                    dtg_24.Rows.Add(GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_09")), GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_09T")))
                ElseIf i = 9 Then
                    dtg_24.Rows.Add(GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_10")), GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_10T")))
                ElseIf i = 10 Then
                    dtg_24.Rows.Add(GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_11")), GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_11T")))
                ElseIf i = 11 Then
                    dtg_24.Rows.Add(GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_12")), GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_12T")))
                ElseIf i = 12 Then
                    ' For slot 13, KABAZ111 and KABSB111 always get their fixed captions, whatever
                    ' text is stored in SAANZ_13T.
                    Select Case GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_13"))
                        Case "KABAZ111"
                            dtg_24.Rows.Add("KABAZ111", "R e c h n u n g e n")
                        Case "KABSB111"
                            dtg_24.Rows.Add("KABSB111", "P r o j e k t n a c h l ä s s e")
                        Case Else
                            dtg_24.Rows.Add(GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_13")), GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_13T")))
                    End Select
                ElseIf i = 13 Then
                    ' An empty slot 14 falls back to KABSP111 with its fixed caption.
                    Select Case GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_14"))
                        Case ""
                            dtg_24.Rows.Add("KABSP111", "B i e t e r l i s t e")
                        Case Else
                            dtg_24.Rows.Add(GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_14")), GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_14T")))
                    End Select
                ElseIf i = 14 Then
                    ' An empty slot 15 falls back to QUICKY with the unspaced caption
                    ' "Programmfavoriten".
                    Select Case GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_15"))
                        Case ""
                            dtg_24.Rows.Add("QUICKY", "Programmfavoriten")
                        Case Else
                            dtg_24.Rows.Add(GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_15")), GL.GLModule.iBSStr(GL.UFModule.GetItemID(_liste, "SAANZ_15T")))
                    End Select
                End If
            Next
            ' In this branch SAANZ_ZH comes from the stored settings rather than the default 36.
            SAANZ_ZH = GL.GLModule.iBSInt(GL.UFModule.GetItemID(_liste, "SAANZ_ZH"))
            'Translate
            Try
                ' Only for language "F" is each caption trimmed, lowercased and used as the ID for
                ' the lookup. The first matching WERT, trimmed, replaces the caption, and a
                ' caption with no match stays as it is.
                If AppVar.Sprache = "F" Then
                    Dim myoc As New Odbc.OdbcDataAdapter()
                    Dim dat1 As New DataTable
                    Dim ocb As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder()
                    For i3 As Integer = 0 To dtg_24.Rows.Count - 1
                        Using ocm As New Odbc.OdbcCommand
                            ' Each row's lookup has its own Try, so a failed query leaves only
                            ' that caption untranslated and the loop goes on.
                            Try
                                ocm.Connection = cnnPGMDBIBS
                                ocm.CommandText = "SELECT * FROM GLTRANSLATE WHERE ID = ? AND SPRACHE = ?"
                                ocm.Parameters.Add("ID", Odbc.OdbcType.Char).Value = GL.GLModule.iBSStr(dtg_24.Rows(i3)("ART")).Trim.ToLower
                                ocm.Parameters.Add("SPRACHE", Odbc.OdbcType.Char).Value = "F"
                                ocm.CommandType = CommandType.Text
                                myoc.SelectCommand = ocm
                                ' dat1 is reused across rows, so it is cleared before each fill to
                                ' keep an earlier row's result from being applied again.
                                dat1.Clear()
                                myoc.Fill(dat1)
                                If dat1.Rows.Count > 0 Then
                                    dtg_24.Rows(i3)("ART") = GL.GLModule.iBSStr(dat1.Rows(0)("WERT")).Trim
                                End If
                            Catch ex As Exception
                            End Try
                        End Using
                    Next
                End If
            Catch ex As Exception
            End Try
            ' The grid is bound only after translation, so it shows the final captions.
            SAANZ.DataSource = dtg_24
            ' The loop variable is not used; each pass clears activation on the grid's active row.
            ' When there is no active row, accessing Activated throws, and the empty Catch
            ' swallows it.
            For Each su_ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In SAANZ.Rows
                Try
                    If SAANZ.ActiveRow.Activated Then SAANZ.ActiveRow.Activated = False
                Catch ex As Exception
                End Try
            Next
        End If
    End Sub
#End Region

End Class
