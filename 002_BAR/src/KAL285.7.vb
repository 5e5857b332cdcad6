' Loads what the form needs from the database: a text for an OZ from KABPOS, the company name from
' GLFIRMA, the project folder path from KABPRZ, and the user's saved settings from KAVOR. Each
' method builds an ODBC command, attaches it to a shared data adapter, and fills a fresh or
' cleared DataTable. It then writes the results into form fields or controls. On error, each
' method reports through Fehlermeldung and stops. L_HOLE_VG saves a default settings row on first
' use and then maps each stored key onto checkbox, menu and dropdown states, so the form's
' controls must already exist.
Imports CYLARIA.ENTW.iBS
Imports GL
Partial Public Class KAL285
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Reads the KABPOS row for the company, the project and _oz that has KZ_STUFE set. It passes
    ''' that row's OZ to KAS113_LSHIFT along with the shared G_ fields and returns the trimmed TEXT
    ''' in _kt. DollarStatus stays 0 on success. If no row is found or the query fails, DollarStatus
    ''' is -1, _kt is "????", and the G_ fields keep their earlier values.
    ''' </summary>
    Private Sub L_LESE_ST(ByRef _oz As String, ByRef _kt As String)
        ' Reset first so that only the two failure paths below can report -1.
        DollarStatus = 0
        Dim cmd As New Odbc.OdbcCommand
        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND KZ_STUFE = ?"
            ' ODBC binds the ? markers by position, so the parameters must be added in the same
            ' order as they appear in the SQL.
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            ' KZ_STUFE is the fourth marker, so this helper call must come after OZ.
            DBZugriff.MacheCmdParameterBool(cmd, "KZ_STUFE", True)
            cmd.CommandType = CommandType.Text
            daKABPOS_1.SelectCommand = cmd
            ' A new table on each call stops rows from an earlier lookup from being mixed in.
            dtKABPOS_1 = New DataTable
            daKABPOS_1.Fill(dtKABPOS_1)
            If dtKABPOS_1.Rows.Count = 0 Then
                DollarStatus = -1
                _kt = "????"
                Exit Sub
            End If
            ' Only the first matching row is used if several match.
            KAS113_LSHIFT(dtKABPOS_1.Rows(0).Item("OZ"), _
                                G_OZST5, _
                                G_OZST4, _
                                G_OZST3, _
                                G_OZST2, _
                                G_OZST1, _
                                G_OZPOS, _
                                G_OZIND, _
                                G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

            _kt = GLModule.iBSStr(dtKABPOS_1.Rows(0).Item("TEXT")).Trim
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            DollarStatus = -1
            _kt = "????"
        Finally
            ' The Finally block disposes the command on every path, including the early Exit Sub
            ' inside the Try.
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the GLFIRMA row for FA_FIRMA, not PR_FIRMA, and sets bi_name1 to its trimmed BEZ1. If
    ''' no row is found or the query throws, the method returns early and bi_name1 keeps its
    ''' previous value.
    ''' </summary>
    Private Sub L_LESE_FI()
        Dim cmd As New Odbc.OdbcCommand
        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMDBIBS
            cmd.CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = FA_FIRMA
            cmd.CommandType = CommandType.Text
            daGLFIRMA.SelectCommand = cmd
            dtGLFIRMA = New DataTable
            daGLFIRMA.Fill(dtGLFIRMA)
            If dtGLFIRMA.Rows.Count = 0 Then Exit Sub
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try

        ' Runs only after Finally, and only when at least one row was found. It sits outside the
        ' Try, so an error here is not handled by this method.
        bi_name1 = GLModule.iBSStr(dtGLFIRMA.Rows(0).Item("BEZ1")).Trim
    End Sub

    ''' <summary>
    ''' Builds BAUAKTE_PROJEKT from BAUAKTE, the BAUAKTE item in the DATEN field of the project's
    ''' KABPRZ row, and BAUAKTE_PR when that is set. For example, BAUAKTE "ROOT" with item "P123"
    ''' gives "ROOT\P123", and adding BAUAKTE_PR "PLAN" gives "ROOT\P123\PLAN".
    ''' </summary>
    Private Sub L_HOLE_BA()
        ' This exit comes before the reset below, so an empty base folder leaves BAUAKTE_PROJEKT
        ' as it was.
        If BAUAKTE = "" Then Exit Sub

        ' Cleared here so that every later early exit or error leaves it empty rather than stale.
        BAUAKTE_PROJEKT = ""

        Dim bauakte_kurz As String = ""

        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmd.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = cmd
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
            If dtKABPRZ.Rows.Count = 0 Then Exit Sub
            bauakte_kurz = GLModule.iBSStr(UFModule.GetItemID(CStr(dtKABPRZ.Rows(0).Item("DATEN")), "BAUAKTE"))
            ' Items shorter than four characters count as unset. For example, "AB1" leaves
            ' BAUAKTE_PROJEKT empty.
            If bauakte_kurz.Length < 4 Then Exit Sub

            If GLModule.iBSStr(BAUAKTE_PR).Trim = "" Then
                BAUAKTE_PROJEKT = BAUAKTE & "\" & bauakte_kurz
            Else
                BAUAKTE_PROJEKT = BAUAKTE & "\" & bauakte_kurz & "\" & BAUAKTE_PR
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub  'LESEN BAUAKTE

    ''' <summary>
    ''' Configures GWANZ, then loads or creates the KAVOR row for this form name and user. The row's
    ''' DRVOR field is a key/value string read through UFModule.GetItemID, and it drives the window
    ''' position, printer, price source, options, output type, print template and quantity source.
    ''' </summary>
    Private Sub L_HOLE_VG()
        ' GWANZ is set before the query, so it is configured even when loading the settings fails.
        GWANZ.iBSFirma = AppVar.FIRMA
        GWANZ.iBSProgramm = Name
        GWANZ.iBSBenutzer = AppVar.BENUTZER
        GWANZ.iBSLayoutName = "STANDARD"
        GWANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        GWANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            ' Clear rather than new, so dtKAVOR must already exist. The table keeps its schema for
            ' the command builder.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The builder derives the insert, update and delete commands from the select above.
            ' The insert is needed because the default row is saved right away through Update.
            Dim dtkavor_update_comm As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = dtkavor_update_comm.GetInsertCommand(True)
            daKAVOR.UpdateCommand = dtkavor_update_comm.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = dtkavor_update_comm.GetDeleteCommand(True)
            '---------------------------------------------

            Dim DR_NEU As DataRow
            Dim DRVOR As String = ""
            ' On first use for this program and user, a row is saved with CB_ZUS=T,
            ' Vorlage=KAL285, position 0/0 and ERSETZEN=N. Every other key is absent, so the
            ' branches below fall back to their empty-value defaults.
            If dtKAVOR.Rows.Count = 0 Then
                DR_NEU = dtKAVOR.NewRow

                UFModule.PutItemID(DRVOR, "CB_ZUS", "T")
                UFModule.PutItemID(DRVOR, "Vorlage", "KAL285")
                UFModule.PutItemID(DRVOR, "X_POS", "0")
                UFModule.PutItemID(DRVOR, "Y_POS", "0")
                UFModule.PutItemID(DRVOR, "ERSETZEN", "N")

                DR_NEU.Item("DRVOR") = DRVOR
                DR_NEU.Item("PROGRAMM") = Me.Name
                DR_NEU.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(DR_NEU)
                daKAVOR.Update(dtKAVOR)
            Else
                ' If several rows match, only the first is used.
                DRVOR = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
            End If

            x_pos = GLModule.iBSInt(UFModule.GetItemID(DRVOR, "X_POS"))
            y_pos = GLModule.iBSInt(UFModule.GetItemID(DRVOR, "Y_POS"))

            ' The saved position is checked against each screen's width and height, not its
            ' origin, and the loop stops at the first failure. With screens 1920 and 1280 wide,
            ' x=1500 fails on the second screen, so the position counts as invalid.
            Dim screens() As Screen = Screen.AllScreens
            Dim _posok As Boolean = True
            Dim screen_string As String = ""
            For Each _screen As Screen In screens
                screen_string = screen_string & _screen.DeviceName
                Dim b_w, b_h As Integer
                b_w = _screen.Bounds.Width
                b_h = _screen.Bounds.Height
                If x_pos > b_w Then
                    _posok = False
                    Exit For
                End If
                If y_pos > b_h Then
                    _posok = False
                    Exit For
                End If
            Next

            ' StartMerker is off only while tsm_NORM is clicked from code, and it is restored
            ' right after.
            If _posok = False Then
                StartMerker = False
                tsm_NORM.PerformClick()
                StartMerker = True
            End If

            ' ZENTRIERT=T forces centering by zeroing the position, which leads into the x_pos=0
            ' branch below.
            If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "ZENTRIERT")) = "T" Then
                tsm_CENTER.Checked = True
                x_pos = 0
                y_pos = 0
            End If
            ' Only x decides this. With x=0 and y=300, the form is still centered.
            If x_pos = 0 Then
                Me.StartPosition = FormStartPosition.CenterScreen
            Else
                Me.SetDesktopBounds(x_pos, y_pos, Width, Height)
            End If

            DD_DRU.Text = GLModule.iBSStr(UFModule.GetItemID(DRVOR, "DD_DRU"))

            ' An empty value checks only the own-price box and clears DD_KA. E, L, M and O each
            ' check their own box without clearing the others. Any other value between "1" and
            ' "999999" goes into DD_KA.
            If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "EIGENE_PREISE")) = "" Then
                CB_EP_EP.Checked = True
                CB_EP_LO.Checked = False
                CB_EP_MA.Checked = False
                CB_EP_OH.Checked = False
                DD_KA.Value = Nothing
            ElseIf GLModule.iBSStr(UFModule.GetItemID(DRVOR, "EIGENE_PREISE")) = "E" Then
                CB_EP_EP.Checked = True
            ElseIf GLModule.iBSStr(UFModule.GetItemID(DRVOR, "EIGENE_PREISE")) = "L" Then
                CB_EP_LO.Checked = True
            ElseIf GLModule.iBSStr(UFModule.GetItemID(DRVOR, "EIGENE_PREISE")) = "M" Then
                CB_EP_MA.Checked = True
            ElseIf GLModule.iBSStr(UFModule.GetItemID(DRVOR, "EIGENE_PREISE")) = "O" Then
                CB_EP_OH.Checked = True
            ElseIf GLModule.iBSStr(UFModule.GetItemID(DRVOR, "EIGENE_PREISE")) >= "1" And GLModule.iBSStr(UFModule.GetItemID(DRVOR, "EIGENE_PREISE")) <= "999999" Then
                DD_KA.Value = GLModule.iBSStr(UFModule.GetItemID(DRVOR, "EIGENE_PREISE"))
            End If

            ' A value of T also runs L_SCHRIST at once, applying that option during load.
            If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "tsm_SCHRIST")) = "" Then
                tsm_SCHRIST.Checked = False
            ElseIf GLModule.iBSStr(UFModule.GetItemID(DRVOR, "tsm_SCHRIST")) = "T" Then
                tsm_SCHRIST.Checked = True
                L_SCHRIST()
            Else
                tsm_SCHRIST.Checked = False
            End If

            ' An empty value checks CB_ZUS, CB_ZFAK, CB_BGK, CB_AGK and CB_WUG, but leaves CB_EP0
            ' and CB_KAX285 unchecked. For all of these, only "T" checks and any other value
            ' unchecks.
            If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "CB_ZUS")).Trim = "" Then
                CB_ZUS.Checked = True
            ElseIf GLModule.iBSStr(UFModule.GetItemID(DRVOR, "CB_ZUS")).Trim = "T" Then
                CB_ZUS.Checked = True
            Else
                CB_ZUS.Checked = False
            End If

            '-------------------------------------------

            If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "CB_EP0")).Trim = "" Then
                CB_EP0.Checked = False
            ElseIf GLModule.iBSStr(UFModule.GetItemID(DRVOR, "CB_EP0")).Trim = "T" Then
                CB_EP0.Checked = True
            Else
                CB_EP0.Checked = False
            End If

            '-------------------------------------------

            If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "ERSETZEN")).Trim = "" Then
                ' An empty or unknown value selects CB_NER. N, H and M select CB_NIE, CB_HOE and
                ' CB_MIT.
                CB_NER.Checked = True
            ElseIf GLModule.iBSStr(UFModule.GetItemID(DRVOR, "ERSETZEN")).Trim = "N" Then
                CB_NIE.Checked = True
            ElseIf GLModule.iBSStr(UFModule.GetItemID(DRVOR, "ERSETZEN")).Trim = "H" Then
                CB_HOE.Checked = True
            ElseIf GLModule.iBSStr(UFModule.GetItemID(DRVOR, "ERSETZEN")).Trim = "M" Then
                CB_MIT.Checked = True
            Else
                CB_NER.Checked = True
            End If

            '-------------------------------------------

            If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "AUSGABE")).Trim = "" Then
                ' An empty value or P selects PDF, and V, D and W select their own boxes. Any
                ' other value selects CB_EXL, so Excel is the fallback.
                CB_PDF.Checked = True
            ElseIf GLModule.iBSStr(UFModule.GetItemID(DRVOR, "AUSGABE")).Trim = "P" Then
                CB_PDF.Checked = True
            ElseIf GLModule.iBSStr(UFModule.GetItemID(DRVOR, "AUSGABE")).Trim = "V" Then
                CB_VOR.Checked = True
            ElseIf GLModule.iBSStr(UFModule.GetItemID(DRVOR, "AUSGABE")).Trim = "D" Then
                CB_DRD.Checked = True
            ElseIf GLModule.iBSStr(UFModule.GetItemID(DRVOR, "AUSGABE")).Trim = "W" Then
                CB_DRW.Checked = True
            Else
                CB_EXL.Checked = True
            End If

            '--------------------------------------------

            If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "CB_KAX285")).Trim = "" Then
                CB_KAX285.Checked = False
            ElseIf GLModule.iBSStr(UFModule.GetItemID(DRVOR, "CB_KAX285")).Trim = "T" Then
                CB_KAX285.Checked = True
            Else
                CB_KAX285.Checked = False
            End If

            '--------------------------------------------

            If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "Vorlage")).Trim = "" Then
                ' If no template is stored, KAL285 is used and no template comment is read.
                DD_DV.Value = "KAL285"
            Else
                DD_DV.Value = GLModule.iBSStr(UFModule.GetItemID(DRVOR, "Vorlage")).Trim

                Dim LLKM As New LLKommentar
                Try
                    ' Only the part before "-->" names the .LST file in DRUCKVORLAGEN. For
                    ' example, "KAL285-->X" reads "KAL285.LST". Errors are swallowed, so a missing
                    ' file leaves DRUVOR_KOM unchanged.
                    LLKM.LeseKommentar(DRUCKVORLAGEN & "\" & CType(DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None), String())(0) & ".LST", iBSVariable.GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
                Catch ex As Exception
                End Try

            End If

            '--------------------------------------------

            If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "Mengenherkunft")).Trim = "" Then
                ' An empty value or L selects LV, and anything else selects VA. Both menu items
                ' and the button text are set together so they stay consistent.
                tsm_MH_LV.Checked = True
                tsm_MH_VA.Checked = False
                tssb_MH.Text = "Mengenherkunft: LV"
            ElseIf GLModule.iBSStr(UFModule.GetItemID(DRVOR, "Mengenherkunft")).Trim = "L" Then
                tsm_MH_LV.Checked = True
                tsm_MH_VA.Checked = False
                tssb_MH.Text = "Mengenherkunft: LV"
            Else
                tsm_MH_LV.Checked = False
                tsm_MH_VA.Checked = True
                tssb_MH.Text = "Mengenherkunft: VA"
            End If

            '--------------------------------------------

            If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "CB_ZFAK")).Trim = "" Then
                CB_ZFAK.Checked = True
            ElseIf GLModule.iBSStr(UFModule.GetItemID(DRVOR, "CB_ZFAK")).Trim = "T" Then
                CB_ZFAK.Checked = True
            Else
                CB_ZFAK.Checked = False
            End If

            '--------------------------------------------

            If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "CB_BGK")).Trim = "" Then
                CB_BGK.Checked = True
            ElseIf GLModule.iBSStr(UFModule.GetItemID(DRVOR, "CB_BGK")).Trim = "T" Then
                CB_BGK.Checked = True
            Else
                CB_BGK.Checked = False
            End If

            '--------------------------------------------

            If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "CB_AGK")).Trim = "" Then
                CB_AGK.Checked = True
            ElseIf GLModule.iBSStr(UFModule.GetItemID(DRVOR, "CB_AGK")).Trim = "T" Then
                CB_AGK.Checked = True
            Else
                CB_AGK.Checked = False
            End If

            '--------------------------------------------

            If GLModule.iBSStr(UFModule.GetItemID(DRVOR, "CB_WUG")).Trim = "" Then
                CB_WUG.Checked = True
            ElseIf GLModule.iBSStr(UFModule.GetItemID(DRVOR, "CB_WUG")).Trim = "T" Then
                CB_WUG.Checked = True
            Else
                CB_WUG.Checked = False
            End If

        Catch ex As Exception
            ' An error stops the remaining settings from being applied, while those already set
            ' stay in place.
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try

    End Sub 'VG

End Class
