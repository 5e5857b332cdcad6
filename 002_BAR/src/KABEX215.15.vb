' Part of the KABEX215 form that restores each user's saved window, menu and splitter settings and
' copies values between DataRow columns and combo or numeric editor controls. The settings live in
' one KAVOR row per form name and user, whose DRVOR column holds keyed entries read with
' GetItemID. A default row is written when none exists, and those values are then applied.
' StartMerker is shared between L_HOLE_VG and the Resize handler, which does nothing while it is
' True. L_PB_ANZ shows the UPB progress bar in F2's place and scales its maximum down for large
' counts.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices.Marshal
Imports System.Threading
Imports iBSFM

Partial Class KABEX215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' NEUE ENTER-ROUTINE siehe Familie .- IMMER EINBINDEN
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Enter becomes a Tab only when the message's LParam equals the fixed value below. Any
        ' other key, or Enter with any other LParam, goes to the base handler unchanged.
        If keyData = Keys.Enter Then
            If msg.LParam = 20080415 Then
                SendKeys.Send("{TAB}")
                ' Returning True marks the key as handled, so the base class does not also process
                ' the Enter.
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    ' NEUE ENTER-ROUTINE siehe Familie .- IMMER EINBINDEN

    Private Function InitPGM() As Boolean

        ' Always returns True and does no other work.
        Return True

    End Function


    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo)
        ' A DBNull column gives an empty string from ToString, so it clears the combo. Otherwise
        ' CInt converts the value and throws if the column text is not numeric.
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Unlike the Integer and Long variants, an empty or 0.0 column sets the editor to 0 rather
    ''' than Nothing. For example, 2.5 shows as 2.5, while DBNull and 0 both show as 0.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr.Item(ue_FeldName)) <> 0.0 Then
            ue_UNE.Value = CDbl(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If
    End Sub
    ''' <summary>
    ''' An empty column and a stored 0 both leave the editor empty (Nothing), so a zero in the
    ''' database displays as blank.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        'Laden von Datenbank in Ultranumericeditor
        If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr.Item(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Same as DB2UNEInteger but uses CLng, so a column value such as 3000000000 loads without the
    ''' overflow CInt would raise.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        'Laden von Datenbank in Ultranumericeditor
        If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr.Item(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' A non-Nothing combo value is written with CInt. Without a selection the column gets DBNull
    ''' when ue_DBNull is True, otherwise the fallback ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        'Schreiben von Ultracombo in Datenbank
        If Not (ue_UCBO.Value Is Nothing) Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull Then
                ue_dr.Item(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    ''' <summary>
    ''' Nothing, empty text and 0.0 all count as no value. A zero typed by the user is therefore
    ''' stored as DBNull or ue_Wert, never as the editor's own zero.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        'Schreiben von Ultranumericeditor in Datenbank
        If Not (ue_UNE.Value Is Nothing) AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0.0 Then
            ue_dr.Item(ue_FeldName) = CDbl(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr.Item(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    ''' <summary>
    ''' The zero test uses CDbl but the stored value uses CInt, which rounds half to even: 2.5
    ''' passes the test and is stored as 2.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        'Schreiben von Ultranumericeditor in Datenbank
        If Not (ue_UNE.Value Is Nothing) AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0.0 Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr.Item(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    ''' <summary>
    ''' Here both the zero test and the stored value use CLng, so an editor value of 0.4 rounds to 0
    ''' and is treated as no value.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        'Schreiben von Ultranumericeditor in Datenbank
        If Not (ue_UNE.Value Is Nothing) AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr.Item(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    Private Sub KABEX215_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' While StartMerker is True, resize events are ignored entirely.
        If StartMerker = True Then Exit Sub

        ' Only maximized or normal windows trigger tsm_POS, so minimizing never does.
        If Me.WindowState = FormWindowState.Maximized Or Me.WindowState = FormWindowState.Normal Then
            tsm_POS.PerformClick()
        End If

    End Sub

    Private Sub KABEX215_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus

    End Sub

    Private Sub KABEX215_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave

    End Sub
    Private Sub KABEX215_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' L_START runs first, so the translation is applied to the controls as L_START has left
        ' them.
        L_START()
        GL.iBSTranslate.iBSTranslateControl(Me)
    End Sub

    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)
        ' "AUS" hides the bar, shows F2 again and ignores V_MAX.
        If ART = "AUS" Then
            UPB.Hide()
            F2.Show()
            Exit Sub
        End If

        UPB.Value = 0
        UPB.Show()
        ' The bar takes F2's width and is shown in its place while F2 is hidden.
        UPB.Width = F2.Width
        F2.Hide()

        ' Counts under 50 keep their value as the maximum. Larger counts are divided by a
        ' band-dependent divisor, and 1 is subtracted before rounding away from zero.
        If V_MAX < 50 Then
            ' Maximum bleibt
        ElseIf V_MAX < 100 Then
            ' Example: V_MAX 75 gives 75 / 10 - 1 = 6.5, which rounds to 7.
            V_MAX = CInt(Math.Round(V_MAX / 10 - 1, 0, MidpointRounding.AwayFromZero))
        ElseIf V_MAX < 500 Then
            ' Example: V_MAX 250 gives 250 / 50 - 1 = 4.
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
            ' Example: V_MAX 6000 gives 6000 / 1000 - 1 = 5, and 12000 gives 11.
            V_MAX = CInt(Math.Round(V_MAX / 1000 - 1, 0, MidpointRounding.AwayFromZero))
        End If

        UPB.Maximum = V_MAX
        ' UPB_WiN selects the default themed fill. Otherwise the fill is made transparent and the
        ' global fore and back colours are applied.
        If BAR_Global.UPB_WiN Then
            ' die neue Version
            UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Default
        Else
            UPB.FillAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
            UPB.FillAppearance.ForeColor = BAR_Global.UPB_FARBE_V
            UPB.FillAppearance.BackColor = BAR_Global.UPB_FARBE_H
        End If
        UPB.Step = 1


    End Sub

    ''' <summary>
    ''' Configures the PRANZ, ROANZ and TLEKT components, loads or creates this user's KAVOR row,
    ''' and applies every stored setting. Any exception ends the method silently, leaving later
    ''' settings unapplied.
    ''' </summary>
    Private Sub L_HOLE_VG()

        ' Each component gets the same company, program (this form's name), user, "STANDARD"
        ' layout, connection string and layout-management flag.
        Me.PRANZ.iBSFirma = Me.AppVar.FIRMA
        Me.PRANZ.iBSProgramm = Me.Name
        Me.PRANZ.iBSBenutzer = Me.AppVar.BENUTZER
        Me.PRANZ.iBSLayoutName = "STANDARD"
        Me.PRANZ.iBSConnectionString = Me.AppVar.cnnStrgDBIBS
        Me.PRANZ.iBSLayoutVerwalten = Me.AppVar.LayoutVerwalten
        PRANZ.Hide()

        Me.ROANZ.iBSFirma = Me.AppVar.FIRMA
        Me.ROANZ.iBSProgramm = Me.Name
        Me.ROANZ.iBSBenutzer = Me.AppVar.BENUTZER
        Me.ROANZ.iBSLayoutName = "STANDARD"
        Me.ROANZ.iBSConnectionString = Me.AppVar.cnnStrgDBIBS
        Me.ROANZ.iBSLayoutVerwalten = Me.AppVar.LayoutVerwalten
        ROANZ.Hide()

        Me.TLEKT.iBSFirma = Me.AppVar.FIRMA
        Me.TLEKT.iBSProgramm = Me.Name
        Me.TLEKT.iBSBenutzer = Me.AppVar.BENUTZER
        Me.TLEKT.iBSLayoutName = "STANDARD"
        Me.TLEKT.iBSConnectionString = Me.AppVar.cnnStrgDBIBS
        ' TLEKT is configured like the other two but, unlike them, is not hidden here.
        Me.TLEKT.iBSLayoutVerwalten = Me.AppVar.LayoutVerwalten


        Dim odb_cmd As New OdbcCommand

        odb_cmd.Parameters.Clear()

        Try
            odb_cmd.Connection = Me.cnnPGMKAIBS
            ' ODBC parameters are positional "?" markers, so the PROGRAMM parameter must be added
            ' before BENUTZER.
            odb_cmd.CommandText = "" & _
                                    "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            odb_cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            odb_cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = Me.AppVar.BENUTZER
            odb_cmd.CommandType = CommandType.Text
            Me.daKAVOR.SelectCommand = odb_cmd

            Me.dtKAVOR.Clear()
            Me.daKAVOR.Fill(dtKAVOR)

            ' The command builder derives insert, update and delete commands from the select;
            ' passing True names their parameters after the columns.
            Dim odb_cb As New OdbcCommandBuilder(daKAVOR)
            Me.daKAVOR.InsertCommand = odb_cb.GetInsertCommand(True)
            Me.daKAVOR.UpdateCommand = odb_cb.GetUpdateCommand(True)
            Me.daKAVOR.DeleteCommand = odb_cb.GetDeleteCommand(True)

            Dim item_DRVOR As String = ""

            ' When the query returns no rows, a default row is built and saved.
            If Me.daKAVOR.Fill(Me.dtKAVOR) = 0 Then
                Dim datenZeile As DataRow
                datenZeile = Me.dtKAVOR.NewRow

                ' PutItemID is called with item_DRVOR and one key/value pair per default: check
                ' flags as "T"/"F", splitter distances, window position and size.
                PutItemID(item_DRVOR, "tsm_NFE", "F")
                PutItemID(item_DRVOR, "tsm_TT", "T")
                PutItemID(item_DRVOR, "UE_TL", "T")
                PutItemID(item_DRVOR, "UE_EKT", "F")
                PutItemID(item_DRVOR, "VERDI", "F")
                PutItemID(item_DRVOR, "EKT_ANZ", "F")
                PutItemID(item_DRVOR, "SPLITTER_HOR", "100")
                PutItemID(item_DRVOR, "SPLITTER_HOU", "320")
                PutItemID(item_DRVOR, "SPLITTER_VER", "300")
                PutItemID(item_DRVOR, "X_POS", "0")
                PutItemID(item_DRVOR, "Y_POS", "0")
                PutItemID(item_DRVOR, "ME_X", "690")
                PutItemID(item_DRVOR, "ME_Y", "900")
                PutItemID(item_DRVOR, "MERKER_MAX", "F")

                datenZeile.Item("DRVOR") = item_DRVOR
                datenZeile.Item("PROGRAMM") = Me.Name
                datenZeile.Item("BENUTZER") = Me.AppVar.BENUTZER

                Me.dtKAVOR.Rows.Add(datenZeile)
                ' Update writes the new row at once, so the next load finds it instead of
                ' recreating it.
                Me.daKAVOR.Update(Me.dtKAVOR)
            Else
                item_DRVOR = Me.dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' A stored "T" maximizes the window, and the saved size and position are then not read
            ' at all.
            If iBSStr(GetItemID(item_DRVOR, "MERKER_MAX")) = "T" Then
                Me.WindowState = FormWindowState.Maximized
            Else

                ' Defaults of 690 by 900 apply when a stored size is below 200 or cannot be
                ' converted.
                Dim me_x_neu As Integer = 690
                Dim me_y_neu As Integer = 900
                Try
                    me_x_neu = iBSInt(GetItemID(item_DRVOR, "ME_X"))
                    me_y_neu = iBSInt(GetItemID(item_DRVOR, "ME_Y"))
                    If me_x_neu < 200 Then me_x_neu = 690
                    If me_y_neu < 200 Then me_y_neu = 900
                Catch ex As Exception
                    me_x_neu = 690
                    me_y_neu = 900
                End Try
                ' A stored height of exactly 880 is replaced with 900.
                If me_y_neu = 880 Then me_y_neu = 900
                x_pos = iBSInt(GetItemID(item_DRVOR, "X_POS"))
                y_pos = iBSInt(GetItemID(item_DRVOR, "Y_POS"))

                Dim monitorArray As Screen() = Screen.AllScreens
                Dim XE_ok As Boolean = True
                Dim display As String = ""
                Dim monitorHeight As Integer
                Dim monitorWidth As Integer

                ' The saved position is compared against each monitor's width and height, not its
                ' origin. With monitors 1920 and 1280 wide, an x_pos of 1500 fails on the second
                ' one.
                For Each monitor As Screen In monitorArray
                    display += monitor.DeviceName
                    monitorWidth = monitor.Bounds.Width
                    monitorHeight = monitor.Bounds.Height
                    If x_pos > monitorWidth Then
                        XE_ok = False
                        Exit For
                    End If
                    If y_pos > monitorHeight Then
                        XE_ok = False
                        Exit For
                    End If

                Next

                ' StartMerker is dropped to False only around the tsm_NORM click, so a resize
                ' raised by it is not ignored, then set back to True.
                If XE_ok = False Then
                    StartMerker = False
                    tsm_NORM.PerformClick()
                    StartMerker = True
                End If

                ' An x_pos of 0 centers the form regardless of y_pos; any other value sets both
                ' position and size.
                If x_pos = 0 Then

                    Me.StartPosition = FormStartPosition.CenterScreen

                Else
                    SetDesktopBounds(x_pos, y_pos, me_x_neu, me_y_neu)
                End If
            End If

            ' For this and most flags below, a missing entry and any value other than "T" both
            ' mean unchecked. A checked tsm_SCHRIST also runs L_SCHRIST.
            If iBSStr(GetItemID(item_DRVOR, "tsm_SCHRIST")) = "" Then
                Me.tsm_SCHRIST.Checked = False
            Else
                If iBSStr(GetItemID(item_DRVOR, "tsm_SCHRIST")) = "T" Then
                    Me.tsm_SCHRIST.Checked = True
                    L_SCHRIST()
                Else
                    Me.tsm_SCHRIST.Checked = False
                End If
            End If

            If iBSStr(GetItemID(item_DRVOR, "tsm_POLI")) = "" Then
                Me.tsm_POLI.Checked = False
            Else
                If iBSStr(GetItemID(item_DRVOR, "tsm_POLI")) = "T" Then
                    Me.tsm_POLI.Checked = True
                Else
                    Me.tsm_POLI.Checked = False
                End If
            End If

            ' This entry uses "R", not "T", to check tsm_AUF_PRANZ.
            If iBSStr(GetItemID(item_DRVOR, "AUFSETZEN")) = "R" Then
                Me.tsm_AUF_PRANZ.Checked = True
            Else
                Me.tsm_AUF_PRANZ.Checked = False
            End If

            If iBSStr(GetItemID(item_DRVOR, "tsm_TLE")) = "" Then
                Me.tsm_TLE.Checked = False
            Else
                If iBSStr(GetItemID(item_DRVOR, "tsm_TLE")) = "T" Then
                    Me.tsm_TLE.Checked = True
                Else
                    Me.tsm_TLE.Checked = False
                End If
            End If

            ' tsm_NFE and tsm_TT default to checked when their entry is missing, unlike the other
            ' flags.
            If iBSStr(GetItemID(item_DRVOR, "tsm_NFE")) = "" Then
                Me.tsm_NFE.Checked = True
            Else
                If iBSStr(GetItemID(item_DRVOR, "tsm_NFE")) = "T" Then
                    Me.tsm_NFE.Checked = True
                Else
                    Me.tsm_NFE.Checked = False
                End If
            End If

            If iBSStr(GetItemID(item_DRVOR, "tsm_TT")) = "" Then
                Me.tsm_TT.Checked = True
            Else
                If iBSStr(GetItemID(item_DRVOR, "tsm_TT")) = "T" Then
                    Me.tsm_TT.Checked = True
                Else
                    Me.tsm_TT.Checked = False
                End If
            End If

            ' EKT_ANZ sets the ekt_anzeige field rather than a menu item.
            If iBSStr(GetItemID(item_DRVOR, "EKT_ANZ")) = "T" Then
                Me.ekt_anzeige = True
            Else
                Me.ekt_anzeige = False
            End If


            If iBSStr(GetItemID(item_DRVOR, "tsm_SYNC")) = "" Then
                Me.tsm_SYNC.Checked = False
            Else
                If iBSStr(GetItemID(item_DRVOR, "tsm_SYNC")) = "T" Then
                    Me.tsm_SYNC.Checked = True
                Else
                    Me.tsm_SYNC.Checked = False
                End If
            End If

            If iBSStr(GetItemID(item_DRVOR, "tsm_KOA")) = "" Then
                Me.tsm_KOA.Checked = False
            Else
                If iBSStr(GetItemID(item_DRVOR, "tsm_KOA")) = "T" Then
                    Me.tsm_KOA.Checked = True
                Else
                    Me.tsm_KOA.Checked = False
                End If
            End If

            If iBSStr(GetItemID(item_DRVOR, "tsm_HT")) = "" Then
                Me.tsm_HT.Checked = False
            Else
                If iBSStr(GetItemID(item_DRVOR, "tsm_HT")) = "T" Then
                    Me.tsm_HT.Checked = True
                Else
                    Me.tsm_HT.Checked = False
                End If
            End If


            If iBSStr(GetItemID(item_DRVOR, "VERDI")) = "T" Then
                Me.tsm_VERDI.Checked = True
            Else
                Me.tsm_VERDI.Checked = False
            End If




            If iBSStr(GetItemID(item_DRVOR, "UE_TL")) = "T" Then
                Me.tsm_UETL.Checked = True
            Else
                Me.tsm_UETL.Checked = False
            End If

            If iBSStr(GetItemID(item_DRVOR, "UE_EKT")) = "T" Then
                Me.tsm_UEEKT.Checked = True
            Else
                Me.tsm_UEEKT.Checked = False
            End If

            If iBSStr(GetItemID(item_DRVOR, "tsm_PROREF")) = "" Then
                Me.tsm_PROREF.Checked = False
            Else
                If iBSStr(GetItemID(item_DRVOR, "tsm_PROREF")) = "T" Then
                    Me.tsm_PROREF.Checked = True
                Else
                    Me.tsm_PROREF.Checked = False
                End If
            End If


            ' "Standard" and any unrecognised colour name leave tscb_POLI unchanged. Each other
            ' name sets both its text and matching back colour.
            If iBSStr(GetItemID(item_DRVOR, "POLI_Farbe")).Trim = "Standard" Then


            ElseIf iBSStr(GetItemID(item_DRVOR, "POLI_Farbe")).Trim = "Gelb" Then
                Me.tscb_POLI.Text = "Gelb"
                Me.tscb_POLI.BackColor = Drawing.Color.Yellow
            ElseIf iBSStr(GetItemID(item_DRVOR, "POLI_Farbe")).Trim = "Grün" Then
                Me.tscb_POLI.Text = "Grün"
                Me.tscb_POLI.BackColor = Drawing.Color.LightGreen
            ElseIf iBSStr(GetItemID(item_DRVOR, "POLI_Farbe")).Trim = "Rot" Then
                Me.tscb_POLI.Text = "Rot"
                Me.tscb_POLI.BackColor = Drawing.Color.Red
            ElseIf iBSStr(GetItemID(item_DRVOR, "POLI_Farbe")).Trim = "Blau" Then
                Me.tscb_POLI.Text = "Blau"
                Me.tscb_POLI.BackColor = Drawing.Color.LightBlue
            ElseIf iBSStr(GetItemID(item_DRVOR, "POLI_Farbe")).Trim = "Dunkelrot" Then
                Me.tscb_POLI.Text = "Dunkelrot"
                Me.tscb_POLI.BackColor = Drawing.Color.Firebrick
            ElseIf iBSStr(GetItemID(item_DRVOR, "POLI_Farbe")).Trim = "Beige" Then
                Me.tscb_POLI.Text = "Beige"
                Me.tscb_POLI.BackColor = Drawing.Color.PeachPuff
            End If

            If iBSStr(GetItemID(item_DRVOR, "tsm_NOTIZ")) = "" Then
                Me.tsm_NOTIZ.Checked = False
            Else
                If iBSStr(GetItemID(item_DRVOR, "tsm_NOTIZ")) = "T" Then
                    Me.tsm_NOTIZ.Checked = True
                Else
                    Me.tsm_NOTIZ.Checked = False
                End If
            End If


            ' For each splitter, a stored 0 or a failed conversion falls back to that splitter's
            ' default distance.
            Dim Item_int As Integer = 0
            Try

                Item_int = iBSInt(GetItemID(item_DRVOR, "SPLITTER_HOR"))
                If Item_int = 0 Then Item_int = 100
            Catch ex As Exception
                Item_int = 100
            End Try
            Me.SPLITTER_HOR.SplitterDistance = Item_int

            Try

                Item_int = iBSInt(GetItemID(item_DRVOR, "SPLITTER_HOU"))
                If Item_int = 0 Then Item_int = 320
            Catch ex As Exception
                Item_int = 320
            End Try
            Me.SPLITTER_HOU.SplitterDistance = Item_int

            Try

                Item_int = iBSInt(GetItemID(item_DRVOR, "SPLITTER_VER"))
                If Item_int = 0 Then Item_int = 300
            Catch ex As Exception
                Item_int = 300
            End Try
            Me.SPLITTER_VER.SplitterDistance = Item_int

            ' SPLITTER_LTN is not among the defaults written for a new row, so new users get 118
            ' from this fallback.
            Try
                Item_int = iBSInt(GetItemID(item_DRVOR, "SPLITTER_LTN"))
                If Item_int = 0 Then Item_int = 118
            Catch ex As Exception
                Item_int = 118
            End Try
            Me.SPLITTER_LTN.SplitterDistance = Item_int

            ' All four splitters get a single-line border whether or not their distances came from
            ' stored values.
            Me.SPLITTER_HOR.BorderStyle = BorderStyle.FixedSingle
            Me.SPLITTER_HOU.BorderStyle = BorderStyle.FixedSingle
            Me.SPLITTER_VER.BorderStyle = BorderStyle.FixedSingle
            Me.SPLITTER_LTN.BorderStyle = BorderStyle.FixedSingle

        Catch ex As Exception

            ' Errors are swallowed, and the Finally block still runs.
            Exit Sub

        Finally

            ' The command is disposed on every exit path, including the silent error exit.
            If Not (odb_cmd Is Nothing) Then
                odb_cmd.Dispose()
            End If

        End Try

    End Sub

End Class
