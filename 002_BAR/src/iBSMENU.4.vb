' Runs the menu form's startup sequence and lowers a stored licence counter. L_START clears
' PROZUF_NR, calls the loaders in a fixed order (global data, then user data, then L_ANMELDEN and
' the PF, PR and ST loaders), styles the search box, and shows extra menu entries for two user
' names. L_LIZ_AB reads the KAVOR row for program MENUE and user firma, decreases the LizenzAkt
' value inside its DRVOR text, and writes the row back.
Imports iBSPLNPFL.GL
Imports CYLARIA.ENTW.iBS
Imports iBSPLNPFL.GL.UFModule
Imports System.Security
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports BAR.AppVar
Imports System.Drawing.Drawing2D
Imports System.Net.Mail
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports System.IO.IsolatedStorage

Partial Public Class iBSMENU
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Windows Form Designer generated code "

#End Region
#Region "Code zur Klasse"

    Private Sub L_START()


        PROZUF_NR = ""

        ' Infotext
        PRANZ.Hide()
        Call L_SCHRIST()
        Call L_HOLE_VG()
        ' The status text and Refresh give visible progress before each slow loading step.
        iBS_SetStatusText("Einlesen der Globaldaten aktiv...")
        Me.Refresh()

        Call LADE_GLOBAL()

        iBS_SetStatusText("Einlesen der Benutzerdaten aktiv...")
        Me.Refresh()

        Call LADE_USER()


        Call L_ANMELDEN()
        Call L_HOLE_PF()
        Call L_HOLE_PR()
        Call L_HOLE_ST()
        Call L_PR_LIST()


        SUEIN.Appearance.ForeColor = Color.Black
        SUEIN.Appearance.BackColor = HeaderFarbe
        SUEIN.CharacterCasing = CharacterCasing.Lower
        ' Width follows PRANZ, so the search field lines up with it even though PRANZ was hidden
        ' above.
        SUEIN.Width() = PRANZ.Width

        Dim Dummy As String() = System.Environment.GetCommandLineArgs() ' Nimmt die aktuellen Parameter
        Dim Dev As String = "▲"

        If Dummy(0).ToLower().IndexOf("dotnet\ibsbar") >= 0 Then

        ElseIf Dummy(0).ToLower().IndexOf("bau\dotnet") >= 0 Then
            Dev = ""
        End If
        Call L_LESE_PR()


        ' The customer-code, settings and licence menu entries are shown only for these two user
        ' names; for all other users they keep their designer visibility.
        If (BENUTZER = "devuser" Or BENUTZER = "ibs") Then
            tsm_GLKUNDENKUERZEL.Visible = True
            tsm_GLEINSTELLUNGEN.Visible = True
            tsm_GLLIZENZ.Visible = True
        End If


        ' Cleared last, so StartMerker becomes False only after every loading call above has
        ' returned.
        StartMerker = False

    End Sub
    Private Sub L_LIZ_AB()
        Dim dbCommand As New Odbc.OdbcCommand
        dbCommand.Parameters.Clear()
        Try
            dbCommand.Connection = cnnPGMKAIBS
            dbCommand.CommandText = "SELECT * FROM KAVOR " _
                                & "WHERE PROGRAMM = ? and BENUTZER = ?"
            dbCommand.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "MENUE"
            dbCommand.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "firma"
            dbCommand.CommandType = CommandType.Text
            daKAVOR.SelectCommand = dbCommand
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder derives its commands from the select command just assigned, and Update
            ' below uses them to write the changed row back.
            Dim cbKAVOR As Odbc.OdbcCommandBuilder = New Odbc.OdbcCommandBuilder(daKAVOR)
            daKAVOR.InsertCommand = cbKAVOR.GetInsertCommand(True)
            daKAVOR.UpdateCommand = cbKAVOR.GetUpdateCommand(True)
            daKAVOR.DeleteCommand = cbKAVOR.GetDeleteCommand(True)
            ' If no KAVOR row matches, Rows(0) throws, and the Catch passes the exception to
            ' GL.Fehlermeldung before anything is written.
            Dim MyValue As String = dtKAVOR.Rows(0).Item("DRVOR")
            Dim MyRow As DataRow = dtKAVOR.Rows(0)
            Dim AktNr As Integer = iBSInt(GetItemID(MyValue, "LizenzAkt"))
            ' The counter only goes down while positive, so a LizenzAkt of 3 is written back as 2,
            ' while 0 stays 0.
            If AktNr > 0 Then PutItemID(MyValue, "LizenzAkt", (AktNr - 1).ToString("###0"))
            MyRow.Item("DRVOR") = MyValue
            MyRow.Item("PROGRAMM") = "MENUE"
            MyRow.Item("BENUTZER") = "firma"
            daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim ErrBox As New GL.Fehlermeldung(st, ex)
        Finally
            If Not dbCommand Is Nothing Then
                dbCommand.Dispose()
            End If
        End Try
    End Sub
    '**************************************************************************

#End Region

End Class
