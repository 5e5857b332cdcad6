' After a user name has been entered, the login form loads that user's menu modules, display
' settings and permissions from ODBC tables and decides which main menu is preselected. For one
' hard-coded user name it first runs a chain of blocking control animations that reveal extra
' buttons and frames. It then runs five stages against cnnKAIBS in a fixed order: the company-wide
' MENUE row in KAVOR, the user's MENUE row, the user's KABPR111 row, the KAUSERZ row and the
' KAUSERE permission row. Missing user rows are inserted with defaults, and results are written
' into shared BAR_Global fields and the form's checkboxes. Each stage sets LB_ANZ and repaints,
' because the work runs on the UI thread, and the method ends by sliding B_AUFZU into place and
' playing the login sound.
#Region " Imports "

Imports VB = Microsoft.VisualBasic

Imports System
Imports System.Windows.Forms.Design
Imports System.Drawing
Imports System.Drawing.Design
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Threading

Imports System.Data
Imports System.Data.Odbc

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors

Imports Microsoft.Win32

Imports GL

#End Region ' Imports

Partial Public Class iBSLOGIN
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' USER als Eingabe
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub L_HOLE_BE()

        ' Starts True and is set False only when the company-level MENUE record holds "F" under
        ' ALF. A False value later forces the ALF checkbox off and disables it, so a missing
        ' company row leaves ALF available.
        Dim blnKeinModulZugeordnet As Boolean = True
        '*****************************
        'Benutzer eingegeben???
        If AppVar.BENUTZER = "" Then Exit Sub
        '*****************************

        'Passwort Eingabefeld einblenden
        If AppVar.BENUTZER = "mb" Then
            ' Keeps the original back colour so it can be restored once the shrink animation has
            ' finished.
            Dim clrFarbe As System.Drawing.Color = Me.txtPasswort.BackColor
            '*****************************
            Me.txtPasswort.BackColor = Color.LightGreen
            ' Shrinks the field in 2-pixel steps until its width is 160 or less. F3 appears as the
            ' width passes 196 or 197. Both values are tested because the parity of the starting
            ' width decides which one the 2-pixel steps hit; e.g. a start width of 220 reaches
            ' 196, and 221 reaches 197.
            While Me.txtPasswort.Width > 160
                '*****************************
                Me.txtPasswort.Width -= 2
                ' Reassigns the current position unchanged, so the field shrinks from its right
                ' edge while its left edge stays put.
                Me.txtPasswort.Location = New System.Drawing.Point(Me.txtPasswort.Location.X, Me.txtPasswort.Location.Y)
                ' Refresh plus a short Sleep forces each frame to be painted, because the loop
                ' blocks the UI thread and no other painting happens until it ends.
                Me.Refresh()
                Thread.Sleep(2)
                If Me.txtPasswort.Width = 196 Or Me.txtPasswort.Width = 197 Then F3.Visible = True
                '*****************************
            End While
            '*****************************
            F2.Visible = True
            '*****************************
            Me.txtPasswort.BackColor = clrFarbe
            '*****************************
            Me.B_380.Visible = True
            '*****************************
            Dim IntX As Integer = B_380.Location.X
            ' B_380 moves left first, drawn in Coral, and then up in its normal colour, so the two
            ' legs are visible as separate motions.
            Dim IntY As Integer = B_380.Location.Y
            Dim clrFarbeFT As System.Drawing.Color = Me.B_380.ForeColor
            B_380.ForeColor = Color.Coral
            ' Steps of 2 pixels stop at X 16 or 15, depending on whether the start X is even or
            ' odd.
            While IntX > 16
                IntX -= 2
                B_380.Location = New System.Drawing.Point(IntX, IntY)
                Me.Refresh()
                Thread.Sleep(1)
            End While
            B_380.ForeColor = clrFarbeFT
            ' The vertical leg stops at Y 79 or 78, which is the row that B_FTP is later brought
            ' to.
            While IntY > 79
                IntY -= 2
                B_380.Location = New System.Drawing.Point(IntX, IntY)
                Me.Refresh()
                Thread.Sleep(1)
            End While
            '*****************************
            Me.B_BIS.Visible = True
            '*****************************
            IntX = B_BIS.Location.X
            IntY = B_BIS.Location.Y
            ' B_BIS moves down to Y 101 or more and then left, so it ends in the left column under
            ' B_380.
            While IntY < 101
                IntY += 2
                B_BIS.Location = New System.Drawing.Point(IntX, IntY)
                Me.Refresh()
                Thread.Sleep(1)
            End While
            While IntX > 16
                IntX -= 2
                B_BIS.Location = New System.Drawing.Point(IntX, IntY)
                Me.Refresh()
                Thread.Sleep(1)
            End While
            '*****************************
            Me.B_FTP.Visible = True
            '*****************************
            IntX = B_FTP.Location.X
            IntY = B_FTP.Location.Y
            ' clrFarbe is reused here to hold B_FTP's own back colour; the password field's colour
            ' was already restored above.
            clrFarbe = Me.B_FTP.BackColor
            Me.B_FTP.BackColor = Color.LightGreen
            While IntY < 101
                IntY += 2
                B_FTP.Location = New System.Drawing.Point(IntX, IntY)
                Me.Refresh()
                Thread.Sleep(1)
            End While
            While IntX > 16
                IntX -= 2
                B_FTP.Location = New System.Drawing.Point(IntX, IntY)
                Me.Refresh()
                Thread.Sleep(1)
            End While
            '*****************************
            IntX = B_FTP.Width
            ' Widens B_FTP one pixel at a time to twice B_380's width minus 5; e.g. a B_380 width
            ' of 80 gives a final B_FTP width of 155.
            While IntX < (B_380.Width * 2) - 5
                IntX += 1
                B_FTP.Width = IntX
                Me.Refresh()
                Thread.Sleep(1)
            End While
            ' Snaps B_FTP to B_380's X and then one pixel lower, and gives B_380 the same width so
            ' both line up in one column.
            B_FTP.Location = New System.Drawing.Point(B_380.Location.X, IntY)
            B_FTP.Location = New System.Drawing.Point(B_FTP.Location.X, B_FTP.Location.Y + 1)
            B_380.Width = B_FTP.Width
            IntX = B_380.Location.X
            IntY = B_FTP.Location.Y
            ' Slides B_FTP up onto B_380's row. B_380 is hidden further down, so B_FTP takes its
            ' place.
            While IntY > 79
                IntY -= 2
                B_FTP.Location = New System.Drawing.Point(IntX, IntY)
                Me.Refresh()
                Thread.Sleep(1)
            End While
            Me.B_FTP.BackColor = clrFarbe
            '*****************************
            F4.Location = New System.Drawing.Point(B_FTP.Location.X, B_FTP.Location.Y)
            F4.Visible = True
            ' F4 slides right from B_FTP's position. The last drawn offset is 68, because the loop
            ' draws 0, 2 … 68 and exits when intAddi reaches 70.
            Dim intAddi As Integer = 0
            While intAddi < 70
                F4.Location = New System.Drawing.Point(B_FTP.Location.X + intAddi, B_FTP.Location.Y)
                Me.Refresh()
                Thread.Sleep(1)
                intAddi += 2
            End While
            F4.Height += 3
            '*****************************
            B_380.Visible = False
            '*****************************
            GB_2.Location = New Point(GB_1.Location.X, GB_2.Location.Y)
            Me.Refresh()
            Thread.Sleep(1)
            GB_2.Width = GB_1.Width
            B_TP001.Visible = True
            '*****************************
        End If
        ' Every user, not only the animated one, continues from here with the database stages.
        LB_ANZ.Text = "Firmenmodule prüfen..."
        Me.Refresh()
        Thread.Sleep(1)
        Dim cmdFIRMA As New Odbc.OdbcCommand
        cmdFIRMA.Parameters.Clear()

        'Aktivierte Firmenmodule lesen
        Try
            ' First stage: reads the company-wide MENUE record stored under the fixed user
            ' "firma". Its DRVOR column is a key-value string read through GetItemID.
            cmdFIRMA.Connection = cnnKAIBS
            cmdFIRMA.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdFIRMA.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "MENUE"
            cmdFIRMA.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "firma"
            cmdFIRMA.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdFIRMA
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim STRDATENFIRMA As String = ""
            ' Only the first row is used. With no row, STRDATENFIRMA stays empty and the ALF test
            ' below runs against the empty string.
            If dtKAVOR.Rows.Count > 0 Then
                STRDATENFIRMA = dtKAVOR.Rows(0).Item("DRVOR")
            Else
                blnKeinModulZugeordnet = True
            End If

            If iBSStr(UFModule.GetItemID(STRDATENFIRMA, "ALF")).Trim = "F" Then blnKeinModulZugeordnet = False

        Catch ex As Exception
            ' Errors are reported through GL.Fehlermeldung and execution continues with the next
            ' stage instead of leaving the method.
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
        Finally
            If cmdFIRMA IsNot Nothing Then
                cmdFIRMA.Dispose()
            End If
        End Try

        LB_ANZ.Text = "Benutzermodule prüfen..."
        Me.Refresh()
        Thread.Sleep(1)
        ' Clearing first matters because ODBC binds "?" placeholders by position. Parameters left
        ' over from the previous query would shift PROGRAMM and BENUTZER to the wrong
        ' placeholders.
        cmdFIRMA.Parameters.Clear()
        Try
            cmdFIRMA.Connection = cnnKAIBS
            cmdFIRMA.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdFIRMA.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "MENUE"
            cmdFIRMA.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdFIRMA.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdFIRMA
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            ' The command builder derives insert, update and delete statements from the select
            ' just set. Passing True names the parameters after the columns. It is needed here so
            ' that the new row below can be written back through Update.
            Dim cmdKAVOR As New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cmdKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cmdKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cmdKAVOR.GetDeleteCommand(True)
            Dim STRDATEN As String = ""
            ' A user without a MENUE row gets one with ALF and HOE set to "F". A failure of that
            ' Update is ignored, and in this branch none of the module checkboxes is made visible.
            If dtKAVOR.Rows.Count = 0 Then
                Dim NEWROW As DataRow = dtKAVOR.NewRow
                PutItemID(STRDATEN, "ALF", "F")
                PutItemID(STRDATEN, "HOE", "F")
                NEWROW.Item("DRVOR") = STRDATEN
                NEWROW.Item("PROGRAMM") = "MENUE"
                NEWROW.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(NEWROW)
                Try
                    daKAVOR.Update(dtKAVOR)
                Catch ex As Exception
                End Try
            Else

                ' An existing row always shows the HOE, 111 and PFO checkboxes. ALF appears only
                ' when the user's ALF entry is "T".
                STRDATEN = dtKAVOR.Rows(0).Item("DRVOR")
                CB_HOE.Visible = True
                CB_111.Visible = True
                If iBSStr(UFModule.GetItemID(STRDATEN, "ALF")).Trim = "T" Then CB_ALF.Visible = True
                CB_PFO.Visible = True
            End If
            '-------------------------------------------------------
            LB_ANZ.Text = "Benutzerdaten laden..."
            Me.Refresh()
            Thread.Sleep(1)
            ' Concatenates the trimmed entries V01 to V20 into one string with no separators. For
            ' example, V01 "A", V02 empty and V03 "C" give "AC". In the new-row case STRDATEN
            ' holds only the ALF and HOE entries just written.
            BAR_Global.VerboteneVarianten = iBSStr(UFModule.GetItemID(STRDATEN, "V01")).Trim
            BAR_Global.VerboteneVarianten += iBSStr(UFModule.GetItemID(STRDATEN, "V02")).Trim
            BAR_Global.VerboteneVarianten += iBSStr(UFModule.GetItemID(STRDATEN, "V03")).Trim
            BAR_Global.VerboteneVarianten += iBSStr(UFModule.GetItemID(STRDATEN, "V04")).Trim
            BAR_Global.VerboteneVarianten += iBSStr(UFModule.GetItemID(STRDATEN, "V05")).Trim
            BAR_Global.VerboteneVarianten += iBSStr(UFModule.GetItemID(STRDATEN, "V06")).Trim
            BAR_Global.VerboteneVarianten += iBSStr(UFModule.GetItemID(STRDATEN, "V07")).Trim
            BAR_Global.VerboteneVarianten += iBSStr(UFModule.GetItemID(STRDATEN, "V08")).Trim
            BAR_Global.VerboteneVarianten += iBSStr(UFModule.GetItemID(STRDATEN, "V09")).Trim
            BAR_Global.VerboteneVarianten += iBSStr(UFModule.GetItemID(STRDATEN, "V10")).Trim
            BAR_Global.VerboteneVarianten += iBSStr(UFModule.GetItemID(STRDATEN, "V11")).Trim
            BAR_Global.VerboteneVarianten += iBSStr(UFModule.GetItemID(STRDATEN, "V12")).Trim
            BAR_Global.VerboteneVarianten += iBSStr(UFModule.GetItemID(STRDATEN, "V13")).Trim
            BAR_Global.VerboteneVarianten += iBSStr(UFModule.GetItemID(STRDATEN, "V14")).Trim
            BAR_Global.VerboteneVarianten += iBSStr(UFModule.GetItemID(STRDATEN, "V15")).Trim
            BAR_Global.VerboteneVarianten += iBSStr(UFModule.GetItemID(STRDATEN, "V16")).Trim
            BAR_Global.VerboteneVarianten += iBSStr(UFModule.GetItemID(STRDATEN, "V17")).Trim
            BAR_Global.VerboteneVarianten += iBSStr(UFModule.GetItemID(STRDATEN, "V18")).Trim
            BAR_Global.VerboteneVarianten += iBSStr(UFModule.GetItemID(STRDATEN, "V19")).Trim
            BAR_Global.VerboteneVarianten += iBSStr(UFModule.GetItemID(STRDATEN, "V20")).Trim
        Catch ex As Exception
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
        Finally
            If cmdFIRMA IsNot Nothing Then
                cmdFIRMA.Dispose()
            End If
        End Try

        LB_ANZ.Text = "Benutzerdaten lesen..."
        Me.Refresh()
        Thread.Sleep(1)
        cmdFIRMA.Parameters.Clear()
        Try
            cmdFIRMA.Connection = cnnKAIBS
            cmdFIRMA.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            ' Third stage: the per-user KABPR111 record supplies the header, F7 and F8 colours,
            ' the sound settings and the font.
            cmdFIRMA.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KABPR111"
            cmdFIRMA.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdFIRMA.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdFIRMA
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim STRDATEN As String = ""
            ' The row count returned by Fill decides whether the colour names are parsed. Without
            ' a row, the three colour globals are not touched.
            If daKAVOR.Fill(dtKAVOR) > 0 Then
                STRDATEN = dtKAVOR.Rows(0).Item("DRVOR")

                ' Maps a stored colour name to a Color. An empty entry falls back to PeachPuff,
                ' while a name not listed leaves HeaderFarbe at whatever value it already had.
                Select Case iBSStr(UFModule.GetItemID(STRDATEN, "HeaderFarbe")).Trim
                    Case "PeachPuff" : BAR_Global.HeaderFarbe = Color.PeachPuff
                    Case "Firebrick" : BAR_Global.HeaderFarbe = Color.Firebrick
                    Case "LightBlue" : BAR_Global.HeaderFarbe = Color.LightBlue
                    Case "LemonChiffon" : BAR_Global.HeaderFarbe = Color.LemonChiffon
                    Case "LightGreen" : BAR_Global.HeaderFarbe = Color.LightGreen
                    Case "LightCyan" : BAR_Global.HeaderFarbe = Color.LightCyan
                    Case "LightGoldenrodYellow" : BAR_Global.HeaderFarbe = Color.LightGoldenrodYellow
                    Case "LightGray" : BAR_Global.HeaderFarbe = Color.LightGray
                    Case "LightCoral" : BAR_Global.HeaderFarbe = Color.LightCoral
                    Case "LightSalmon" : BAR_Global.HeaderFarbe = Color.LightSalmon
                    Case "LightPink" : BAR_Global.HeaderFarbe = Color.LightPink
                    Case "LightSlateGray" : BAR_Global.HeaderFarbe = Color.LightSlateGray
                    Case "LightYellow" : BAR_Global.HeaderFarbe = Color.LightYellow
                    Case "WhiteSmoke" : BAR_Global.HeaderFarbe = Color.WhiteSmoke
                    Case "CornflowerBlue" : BAR_Global.HeaderFarbe = Color.CornflowerBlue
                    Case "FloralWhite" : BAR_Global.HeaderFarbe = Color.FloralWhite
                    Case "Goldenrod" : BAR_Global.HeaderFarbe = Color.Goldenrod
                    Case "Honeydew" : BAR_Global.HeaderFarbe = Color.Honeydew
                    Case "MintCream" : BAR_Global.HeaderFarbe = Color.MintCream
                    Case "" : BAR_Global.HeaderFarbe = Color.PeachPuff
                End Select
                ' Same scheme for F7: an empty entry gives LightCoral and an unknown name changes
                ' nothing.
                Select Case iBSStr(UFModule.GetItemID(STRDATEN, "F7Farbe")).Trim
                    Case "Firebrick" : BAR_Global.F7Farbe = Color.Firebrick
                    Case "LightCoral" : BAR_Global.F7Farbe = Color.LightCoral
                    Case "LightCyan" : BAR_Global.F7Farbe = Color.LightCyan
                    Case "LightGray" : BAR_Global.F7Farbe = Color.LightGray
                    Case "LightPink" : BAR_Global.F7Farbe = Color.LightPink
                    Case "LightSalmon" : BAR_Global.F7Farbe = Color.LightSalmon
                    Case "Honeydew" : BAR_Global.F7Farbe = Color.Honeydew
                    Case "MintCream" : BAR_Global.F7Farbe = Color.MintCream
                    Case "" : BAR_Global.F7Farbe = Color.LightCoral
                End Select
                ' Same scheme for F8: an empty entry gives LightGreen and an unknown name changes
                ' nothing.
                Select Case iBSStr(UFModule.GetItemID(STRDATEN, "F8Farbe")).Trim
                    Case "Yellow" : BAR_Global.F8Farbe = Color.Yellow
                    Case "LightYellow" : BAR_Global.F8Farbe = Color.LightYellow
                    Case "Green" : BAR_Global.F8Farbe = Color.Green
                    Case "LightGreen" : BAR_Global.F8Farbe = Color.LightGreen
                    Case "Blue" : BAR_Global.F8Farbe = Color.Blue
                    Case "LightBlue" : BAR_Global.F8Farbe = Color.LightBlue
                    Case "Gray" : BAR_Global.F8Farbe = Color.Gray
                    Case "LightGray" : BAR_Global.F8Farbe = Color.LightGray
                    Case "LightSeaGreen" : BAR_Global.F8Farbe = Color.LightSeaGreen
                    Case "Honeydew" : BAR_Global.F8Farbe = Color.Honeydew
                    Case "MintCream" : BAR_Global.F8Farbe = Color.MintCream
                    Case "" : BAR_Global.F8Farbe = Color.LightGreen
                End Select

            End If
            ' The sound settings are read even when no KABPR111 row exists, in which case they
            ' come from the empty STRDATEN.
            BAR_Global.TonProgrammEnde = iBSStr(UFModule.GetItemID(STRDATEN, "TON_ENDE"))
            BAR_Global.TonLogin = iBSStr(UFModule.GetItemID(STRDATEN, "TON_LOGIN"))
            BAR_Global.TonProgrammFavorit = iBSStr(UFModule.GetItemID(STRDATEN, "TON_PROFAV"))
            ' Unlike the colours, the font entry is not trimmed. Any value not listed, including
            ' empty, falls back to Microsoft Sans Serif.
            Select Case iBSStr(UFModule.GetItemID(STRDATEN, "FTA"))
                Case "Microsoft Sans Serif" : BAR_Global.FTAfx = "Microsoft Sans Serif"
                Case "Broadway" : BAR_Global.FTAfx = "Broadway"
                Case "Comic Sans MS" : BAR_Global.FTAfx = "Comic Sans MS"
                Case "Old English Text MT" : BAR_Global.FTAfx = "Old English Text MT"
                Case "Forte" : BAR_Global.FTAfx = "Forte"
                Case "Segoe Script" : BAR_Global.FTAfx = "Segoe Script"
                Case "Baskerville Old Face" : BAR_Global.FTAfx = "Baskerville Old Face"
                Case "Jokerman" : BAR_Global.FTAfx = "Jokerman"
                Case Else : BAR_Global.FTAfx = "Microsoft Sans Serif"
            End Select

        Catch ex As Exception
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
        Finally
            If cmdFIRMA IsNot Nothing Then
                cmdFIRMA.Dispose()
            End If
        End Try


        LB_ANZ.Text = "Benutzermodule laden..."
        Me.Refresh()

        ' Fourth stage: the KAUSERZ row holds the user's personal DATEN string. This block is not
        ' inside a Try, so a database error here leaves the method and propagates to the caller.
        Dim cmdSource As New Odbc.OdbcCommand
        cmdSource.Parameters.Clear()
        cmdSource.Connection = cnnKAIBS
        cmdSource.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
        cmdSource.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
        cmdSource.CommandType = CommandType.Text
        daKAUSERZ.SelectCommand = cmdSource
        dtKAUSERZ.Clear()
        daKAUSERZ.Fill(dtKAUSERZ)
        Dim UserCommandBuilder As New Odbc.OdbcCommandBuilder(daKAUSERZ)
        daKAUSERZ.InsertCommand = UserCommandBuilder.GetInsertCommand(True)
        daKAUSERZ.UpdateCommand = UserCommandBuilder.GetUpdateCommand(True)
        daKAUSERZ.DeleteCommand = UserCommandBuilder.GetDeleteCommand(True)
        Dim STRDATENBENUTZER As String = ""
        ' A new user gets CB_ALF, CB_HOE and CB_PFO stored as "F". The sound and UPB globals are
        ' not assigned in this branch.
        If dtKAUSERZ.Rows.Count = 0 Then
            Dim NEWROW As DataRow = dtKAUSERZ.NewRow
            PutItemID(STRDATENBENUTZER, "CB_ALF", "F")
            PutItemID(STRDATENBENUTZER, "CB_HOE", "F")
            PutItemID(STRDATENBENUTZER, "CB_PFO", "F")
            NEWROW.Item("DATEN") = STRDATENBENUTZER
            NEWROW.Item("BENUTZER") = AppVar.BENUTZER
            dtKAUSERZ.Rows.Add(NEWROW)
            daKAUSERZ.Update(dtKAUSERZ)
        Else
            Try
                STRDATENBENUTZER = dtKAUSERZ.Rows(0).Item("DATEN")
            Catch ex As Exception
            End Try
            ' Sound stays on unless TON_AUS is exactly "T". An empty entry or any other value
            ' turns it on.
            If iBSStr(UFModule.GetItemID(STRDATENBENUTZER, "TON_AUS")).Trim = "" Then
                Me.CB_SOUND_ON.Checked = True
                BAR_Global.SoundOnOff = True
            Else
                If iBSStr(UFModule.GetItemID(STRDATENBENUTZER, "TON_AUS")).Trim = "T" Then
                    Me.CB_SOUND_ON.Checked = False
                    BAR_Global.SoundOnOff = False
                Else
                    Me.CB_SOUND_ON.Checked = True
                    BAR_Global.SoundOnOff = True
                End If
            End If
            ' UPB_WiN is True for an empty entry or "T" and False for any other value.
            If iBSStr(UFModule.GetItemID(STRDATENBENUTZER, "UPB_WIN")).Trim = "" Then
                BAR_Global.UPB_WiN = True
            Else
                If iBSStr(UFModule.GetItemID(STRDATENBENUTZER, "UPB_WIN")).Trim = "T" Then
                    BAR_Global.UPB_WiN = True
                Else
                    BAR_Global.UPB_WiN = False
                End If
            End If
            ' Builds opaque colours from separate R, G and B integer entries. Color.FromArgb
            ' throws if a component is outside 0–255, and this code has no Try around it.
            BAR_Global.UPB_FARBE_V = Color.FromArgb(255, iBSInt(UFModule.GetItemID(STRDATENBENUTZER, "UPB_FARBE_VR")), iBSInt(UFModule.GetItemID(STRDATENBENUTZER, "UPB_FARBE_VG")), iBSInt(UFModule.GetItemID(STRDATENBENUTZER, "UPB_FARBE_VB")))
            BAR_Global.UPB_FARBE_H = Color.FromArgb(255, iBSInt(UFModule.GetItemID(STRDATENBENUTZER, "UPB_FARBE_HR")), iBSInt(UFModule.GetItemID(STRDATENBENUTZER, "UPB_FARBE_HG")), iBSInt(UFModule.GetItemID(STRDATENBENUTZER, "UPB_FARBE_HB")))

        End If

        'Berechtigungen einlesen

        Dim cmdKAUSERE As New Odbc.OdbcCommand

        cmdKAUSERE.Parameters.Clear()

        Try

            '*****************************
            'Programmberechtigung 
            '*****************************
            cmdKAUSERE.Connection = cnnKAIBS
            ' Fifth stage: the permission row is loaded into BAR_Global's adapter and table, so it
            ' stays available outside this form.
            cmdKAUSERE.CommandText = "SELECT * FROM KAUSERE WHERE BENUTZER = ?"
            cmdKAUSERE.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdKAUSERE.CommandType = CommandType.Text
            BAR_Global.daKAUSERE.SelectCommand = cmdKAUSERE
            BAR_Global.dtKAUSERE.Clear()
            BAR_Global.daKAUSERE.Fill(BAR_Global.dtKAUSERE)
            Dim cmdKAUSERE1 As New Odbc.OdbcCommandBuilder(BAR_Global.daKAUSERE)
            BAR_Global.daKAUSERE.InsertCommand = cmdKAUSERE1.GetInsertCommand(True)
            BAR_Global.daKAUSERE.UpdateCommand = cmdKAUSERE1.GetUpdateCommand(True)
            BAR_Global.daKAUSERE.DeleteCommand = cmdKAUSERE1.GetDeleteCommand(True)
            '*****************************
            If BAR_Global.dtKAUSERE.Rows.Count = 0 Then
                ' A user without permissions gets a default row. It has an empty PROJEKT_VON,
                ' PROJEKT_BIS set to ten "Z" characters, the create, change and delete flags set
                ' to true, and empty group and P01–P05 fields.
                Dim NEWROW As DataRow = BAR_Global.dtKAUSERE.NewRow
                NEWROW.Item("BENUTZER") = AppVar.BENUTZER
                NEWROW.Item("PROJEKT_VON") = ""
                NEWROW.Item("PROJEKT_BIS") = "ZZZZZZZZZZ"
                NEWROW.Item("STATUS") = ""
                NEWROW.Item("KATALOG") = ""
                NEWROW.Item("ANLEGEN") = iBSDBBool(True)
                NEWROW.Item("AENDERN") = iBSDBBool(True)
                NEWROW.Item("LOESCHEN") = iBSDBBool(True)
                NEWROW.Item("GRUPPE") = ""
                NEWROW.Item("P01") = ""
                NEWROW.Item("P02") = ""
                NEWROW.Item("P03") = ""
                NEWROW.Item("P04") = ""
                NEWROW.Item("P05") = ""
                BAR_Global.dtKAUSERE.Rows.Add(NEWROW)
                BAR_Global.daKAUSERE.Update(BAR_Global.dtKAUSERE)
            End If
            '*****************************

            If iBSStr(UFModule.GetItemID(STRDATENBENUTZER, "CB_ALF")).Trim = "T" Then Me.CB_ALF.Checked = True : BAR_Global.StandardMenue = "ALF"
            ' Runs after the stored CB_ALF flag was applied. If ALF was just selected, the box is
            ' unchecked again, but StandardMenue may still read "ALF" until a later line
            ' overwrites it; if no other box is checked, the fallback below then picks 111.
            If blnKeinModulZugeordnet = False Then
                Me.CB_ALF.Checked = False
                Me.CB_ALF.Text = "Nicht aktiviert: ALF"
                Me.CB_ALF.Enabled = False
            End If
            ' The stored flags are applied in the order ALF, BAR, HOE, PFO. Each "T" checks its
            ' box and overwrites StandardMenue, and the key CB_BAR drives the CB_111 box.
            If iBSStr(UFModule.GetItemID(STRDATENBENUTZER, "CB_BAR")).Trim = "T" Then Me.CB_111.Checked = True : BAR_Global.StandardMenue = "111"
            If iBSStr(UFModule.GetItemID(STRDATENBENUTZER, "CB_HOE")).Trim = "T" Then Me.CB_HOE.Checked = True : BAR_Global.StandardMenue = "HOE"
            If iBSStr(UFModule.GetItemID(STRDATENBENUTZER, "CB_PFO")).Trim = "T" Then Me.CB_PFO.Checked = True : BAR_Global.StandardMenue = "PFO"

            ' When no box is checked, 111 becomes the default. L_SETZE_BE is called only in this
            ' fallback.
            If CB_111.Checked = False And CB_HOE.Checked = False And CB_ALF.Checked = False And CB_PFO.Checked = False Then
                CB_111.Checked = True
                BAR_Global.StandardMenue = "111"
                L_SETZE_BE()
            End If

            ' LB_SRG shows a diamond whose back colour marks the chosen main menu.
            Me.LB_SRG.Text = "♦"
            ' The ElseIf chain gives priority 111, then HOE, then ALF, then PFO, and it unchecks
            ' the others so only one stays selected. For example, stored CB_HOE "T" and CB_PFO "T"
            ' leave StandardMenue at "PFO" after the lines above, but here HOE wins, so it becomes
            ' "HOE" and PFO is unchecked.
            If CB_111.Checked = True Then
                BAR_Global.StandardMenue = "111"
                CB_ALF.Checked = False
                Me.CB_HOE.Checked = False
                Me.CB_PFO.Checked = False
                Me.LB_SRG.Appearance.BackColor = Color.Red
                Me.tipFTaste.SetToolTip(Me.B_AUFZU, "Hauptauswahl: Projektverwaltung.")

            ElseIf CB_HOE.Checked = True Then
                BAR_Global.StandardMenue = "HOE"
                CB_ALF.Checked = False
                Me.CB_111.Checked = False
                Me.CB_PFO.Checked = False
                Me.LB_SRG.Appearance.BackColor = Color.Green
                Me.tipFTaste.SetToolTip(Me.B_AUFZU, "Hauptauswahl: Standardmenü.")

            ElseIf CB_ALF.Checked = True Then
                BAR_Global.StandardMenue = "ALF"
                CB_111.Checked = False
                Me.CB_HOE.Checked = False
                Me.CB_PFO.Checked = False
                Me.LB_SRG.Appearance.BackColor = Color.Yellow
                Me.tipFTaste.SetToolTip(Me.B_AUFZU, "Hauptauswahl: Allgemeinfaktura.")

            ElseIf CB_PFO.Checked = True Then
                BAR_Global.StandardMenue = "PFO"
                CB_111.Checked = False
                Me.CB_HOE.Checked = False
                Me.CB_ALF.Checked = False
                Me.LB_SRG.Appearance.BackColor = Color.Black
                Me.tipFTaste.SetToolTip(Me.B_AUFZU, "Hauptauswahl: Programmfavoriten.")

            End If

        Catch ex As Exception
            ' An error in this stage exits before the closing animation, so GB_LOG stays visible
            ' and B_AUFZU is not moved.
            Dim objFehlermeldung As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Exit Sub
        Finally
            If cmdSource IsNot Nothing Then
                cmdSource.Dispose()
            End If
        End Try


        ' Hides the login group and shows B_AUFZU with the back image before it slides into place.
        GB_LOG.Hide()
        Me.LB_SRG.Hide()
        Me.Refresh()
        Me.B_AUFZU.Show()
        Me.B_AUFZU.Image = My.Resources.back_16
        Me.Refresh()
        '*****************************
        Dim intXAufZu As Integer = Me.B_AUFZU.Location.X
        Dim intYAufZu As Integer = Me.B_AUFZU.Location.Y

        ' Slides left in 2-pixel steps down to X 43 or 42. The login sound plays only when X lands
        ' exactly on 50, which needs an even start. For example, a start at 100 passes 50 and
        ' plays, then pauses 500 ms, while a start at 101 goes 51, 49 and stays silent.
        While intXAufZu > 43
            intXAufZu -= 2
            Me.B_AUFZU.Location = New System.Drawing.Point(intXAufZu, intYAufZu)
            Me.Refresh()
            Thread.Sleep(1)
            If intXAufZu = 50 Then
                KASOUT.SOUND(BAR_Global.TonLogin, 0)
                Thread.Sleep(500)
            End If
        End While
        ' Swaps the red indicator for the green one, changes the button image and shows the sound
        ' checkbox. Errors in this block are ignored.
        Try
            Me.B_ROT.Hide()
            Me.B_GRUEN.Show()
            Me.B_AUFZU.Image = My.Resources.down_16
            Me.CB_SOUND_ON.Visible = True
            Me.Refresh()
        Catch
        End Try

        '*****************************
        Me.LB_SRG.Show()
        ' Places the diamond 3 pixels right of and 1 pixel below B_AUFZU, on top of the button at
        ' its final position.
        Me.LB_SRG.Location = New System.Drawing.Point(Me.B_AUFZU.Location.X + 3, Me.B_AUFZU.Location.Y + 1)
        Me.Refresh()
        '*****************************
        LB_ANZ.Text = ""
        ' The last repaint shows the status line cleared once loading is finished.
        Me.Refresh()


    End Sub


#Region " SONSTIGES "

#End Region ' SONSTIGES

End Class
