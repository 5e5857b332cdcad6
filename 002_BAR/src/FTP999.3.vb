Imports System.Data.Odbc
Imports GL
Partial Public Class FTP999
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '' Variablen der Instanz
    ''        - MDI-Child-Fenster
    ''--------------------------------------------------------------------------------------------------
    ''       Version-Vermerk
    ''--------------------------------------------------------------------------------------------------
    Private Me_Text As String = "Datensicherungen... [01.11.2023]"

    '' Application - Variablen
    ''-------------------------
    Private AppVar As New AppVariable
    Private AppFarbe As New AppFarben
    ''------------------------------------------------------------------------------
    Private cnnPGMDBIBS As New System.Data.Odbc.OdbcConnection
    Private cnnPGMKAIBS As New System.Data.Odbc.OdbcConnection
    '' Datapiloten für das programmeigene Datenhandling (Ini etc.)
    Private daKAVOR As New OdbcDataAdapter          ' table KAVOR
    Private dtKAVOR As DataTable = New DataTable
    Private x_pos As Integer = 0
    Private y_pos As Integer = 0

    Private dtPROTO As DataTable = New DataTable
    Private drPROTO As DataRow = dtPROTO.NewRow

    Private InternetExplorer As String = "c:\program files\Internet Explorer\iexplore.exe"

    Private dtRUN As DataTable = New DataTable
    Private drRUN As DataRow = dtRUN.NewRow

    Private HITS As Integer = 0
    Private Kopieren_Aktiv As Boolean = False

    ''--------------------------------------------------------------------------------------------------
    ''       Vorgaben des Programms einlesen
    ''
    ''--------------------------------------------------------------------------------------------------
    Private Sub L_HOLE_VG()
        Dim objCMD As New OdbcCommand                   ' COMMAND-object für OdbcConnection generieren
        '' parameter bereinigen
        objCMD.Parameters.Clear()
        '' create and fill the data table from the table KAVOR
        Try
            '' create a command for the KAVOR table
            objCMD.Connection = cnnPGMKAIBS
            ' ODBC parameters are positional, so the two Parameters.Add calls below must stay in
            ' the same order as the question marks.
            objCMD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            '' parameter bestimmen
            objCMD.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            objCMD.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            '' !do not forget to specify the commandtypr !!
            objCMD.CommandType = CommandType.Text
            '' define the KAVOR table
            daKAVOR.SelectCommand = objCMD
            ' Clearing first stops rows from an earlier read staying in the table.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' The builder takes its table and columns from SelectCommand, so that must be set
            ' first. Update and delete commands can only be generated if the SELECT returns a
            ' primary key or unique column; otherwise this throws and the outer Catch leaves the
            ' sub.
            Dim cb As New OdbcCommandBuilder(daKAVOR)
            ' Die Insert, Update und Delete-Befehle werden durch den OdbcCommandBuilder erzeugt
            '' Insert Anweisung 
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            '' Update Anweisung 
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            '' Delete Anweisung 
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim DRVOR As String = ""
            ' Fill returns the number of rows the query delivered, so zero means there is no
            ' settings row yet for this form and user, and a default row is created.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Dim drKAVOR As DataRow
                '' create a new KAVOR DataRow
                drKAVOR = dtKAVOR.NewRow
                ' The seeded position 0,0 is below the limit of 10 further down, so a fresh row
                ' opens at 177,129. The seeded height of 744 is kept, because it lies between 200
                ' and 800.
                PutItemID(DRVOR, "X_POS", "0")
                PutItemID(DRVOR, "Y_POS", "0")
                PutItemID(DRVOR, "ME_X", "685")
                PutItemID(DRVOR, "ME_Y", "744")

                drKAVOR("DRVOR") = DRVOR
                drKAVOR("PROGRAMM") = Me.Name
                drKAVOR("BENUTZER") = AppVar.BENUTZER
                '' add the new DRKAVOR into the KAVOR-datatable
                dtKAVOR.Rows.Add(drKAVOR)
                ' Update sends the new row through the generated insert command, and Fill then
                ' reads it back.
                daKAVOR.Update(dtKAVOR)
                daKAVOR.Fill(dtKAVOR)
            Else
                DRVOR = CStr(dtKAVOR.Rows(0)("DRVOR"))
            End If

            Dim Me_BREIT As Integer = 685
            Dim Me_HOCH As Integer = 800

            ' Missing or non-numeric size items land in the Catch and fall back to 685 by 800.
            Try
                Me_BREIT = iBSInt(GetItemID(DRVOR, "ME_X"))
                Me_HOCH = iBSInt(GetItemID(DRVOR, "ME_Y"))

                '=======================================
                ' MIN-Masse
                If Me_BREIT < 200 Then
                    Me_BREIT = 685
                End If
                ' Sizes below 200 count as invalid. For example, a stored width of 150 becomes
                ' 685.
                If Me_HOCH < 200 Then
                    Me_HOCH = 800
                End If
            Catch ex As Exception
                Me_BREIT = 685
                Me_HOCH = 800
            End Try

            x_pos = iBSInt(GetItemID(DRVOR, "X_POS"))
            y_pos = iBSInt(GetItemID(DRVOR, "Y_POS"))
            '=================================================
            ' die Position nur übernehmen, wenn sie vernünftig ist...
            If x_pos < 10 Then
                x_pos = 177
            End If
            If y_pos < 10 Then
                y_pos = 129
            End If
            '' falls das Bild zu Breit ODER zu hoch ist - begrenzen !!!
            If Me_BREIT > 685 Then Me_BREIT = 685
            ' Together with the minimum check, the width ends between 200 and 685 and the height
            ' between 200 and 800. For example, a stored width of 900 becomes 685.
            If Me_HOCH > 800 Then Me_HOCH = 800
            Me.SetDesktopBounds(x_pos, y_pos, Me_BREIT, Me_HOCH)
            '============================================================================
            'Multiscreens abgreifen...
            Dim ess As System.Windows.Forms.Screen() = System.Windows.Forms.Screen.AllScreens()
            Dim PositionOK As Boolean = False
            Dim s As System.Windows.Forms.Screen
            Dim s1 As String = ""
            Dim maxWidth As Integer
            Dim maxHeight As Integer

            ' The position counts as valid as soon as it lies within the bounds of any screen.
            ' With screens 1920 and 1280 wide, an x_pos of 1500 is accepted on the first one.
            For Each s In ess
                Dim ss As System.Windows.Forms.Screen = s
                s1 = s1 & ss.DeviceName
                maxWidth = s.Bounds.Width
                maxHeight = s.Bounds.Height

                If s.Bounds.Contains(x_pos, y_pos) Then
                    PositionOK = True
                    Exit For
                End If
            Next

            If Not PositionOK Then
                '' falls die xpos grösser als der sichtbare screen ist
                '' nehme die form-ausgangs position als NORMAL - position
                Me.tsm_NORM.PerformClick()
            End If
        Catch ex As Exception
            ' Any error is reported here; the button colours below are still set.
            MessageBox.Show("Fehler beim Lesen der Vorgaben", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not objCMD Is Nothing Then
                objCMD.Dispose()
            End If
        End Try
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H

        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H

    End Sub

    ''--------------------------------------------------------------------------------------------------
    ''       Vorgaben des Programms schreiben
    ''
    ''--------------------------------------------------------------------------------------------------
    Private Sub L_SETZE_VG()
        Dim objCMD As New OdbcCommand                   ' COMMAND-object für OdbcConnection generieren
        '' parameter bereinigen
        objCMD.Parameters.Clear()
        '' create and fill the data table from the table  KAVOR, welche die Grund-Funktionen (Ini etc.) haelt
        Try
            '' create a command for the KAVOR table
            objCMD.Connection = cnnPGMKAIBS
            objCMD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            '' parameter bestimmen
            objCMD.Parameters.Add("PROGRAMM", OdbcType.Char).Value = Me.Name
            objCMD.Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
            '' !do not forget to specify the commandtypr !!
            objCMD.CommandType = CommandType.Text
            '' define the KAVOR table
            daKAVOR.SelectCommand = objCMD
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim cb As New OdbcCommandBuilder(daKAVOR)
            ' Die Insert, Update und Delete-Befehle werden durch den OdbcCommandBuilder erzeugt
            '' Insert Anweisung 
            daKAVOR.InsertCommand = cb.GetInsertCommand(True)
            '' Update Anweisung 
            daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
            '' Delete Anweisung 
            daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)

            Dim DRVOR As String = ""
            ' This needs the row that L_HOLE_VG creates. If none exists, Rows(0) throws and the
            ' error message is shown.
            DRVOR = CStr(dtKAVOR.Rows(0)("DRVOR"))
            Dim drKAVOR As DataRow
            drKAVOR = dtKAVOR.Rows(0)

            ' The saved height is therefore never below 800, and the next load caps it at 800. A
            ' 600-high window is stored as 800.
            If Me.Height < 800 Then Me.Height = 800

            ' These four items are the ones L_HOLE_VG reads back with GetItemID.
            PutItemID(DRVOR, "X_POS", CStr(Me.Location.X))
            PutItemID(DRVOR, "Y_POS", CStr(Me.Location.Y))
            PutItemID(DRVOR, "ME_X", CStr(Me.Width))
            PutItemID(DRVOR, "ME_Y", CStr(Me.Height))

            drKAVOR("DRVOR") = DRVOR
            drKAVOR("PROGRAMM") = Me.Name
            drKAVOR("BENUTZER") = AppVar.BENUTZER
            daKAVOR.Update(dtKAVOR)

        Catch ex As Exception
            MessageBox.Show("Fehler beim Schreiben der Vorgaben", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not objCMD Is Nothing Then
                objCMD.Dispose()
            End If
        End Try
    End Sub


    ''--------------------------------------------------------------------------------------------------
    '' die Schriftart gemäß den globalen Festlegungen SCHRIST = "REGULAR" oder SCHRIFT="BOLD"
    ''hier via Me.CONTROLS als Auflistung sofort alle Controls des Formulars ansprechen
    '' Changes: 27.04.2014 NEU
    ''--------------------------------------------------------------------------------------------------
    Private Sub L_SCHRIST()
        ' The comparison is case-sensitive, so any other value leaves the fonts unchanged.
        ' Me.Controls holds only direct children, so controls inside containers keep their font.
        If SCHRIST = "Bold" Then
            For Each Me_ctl As Control In Me.Controls
                Me_ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then
            For Each Me_ctl As Control In Me.Controls
                Me_ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
        End If
    End Sub

    ''--------------------------------------------------------------------------------------------------
    ''   Formular Laden
    ''
    ''--------------------------------------------------------------------------------------------------
    Private Sub FTP999_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '' programmabhängig L_Start() hier mit unterprogramm
        L_START()
        '' Aufruf der Tanslation
        iBSTranslate.iBSTranslateControl(Me)
    End Sub

    ''--------------------------------------------------------------------------------------------------
    ''  Formular schliessen 
    ''
    ''--------------------------------------------------------------------------------------------------
    Private Sub FTP999_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' F7-CLOSE-FARBEN
        F7.BackColor = BAR_Global.F7Farbe
        ' Refresh paints the colour change before Sleep blocks the UI thread; without it the flash
        ' would not be visible.
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        ' Saving happens after the form has closed, when Location, Width and Height still hold the
        ' last window bounds.
        L_SETZE_VG()
    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub


#Region "vervollstaendigter Code und automatische Kommando-ketten.doc"

    ''--------------------------------------------------------------------------------------------------
    ''       Abfangen der Funktions-Tasten
    ''
    ''       mit F7 oder Escape das Formular beenden
    ''       mit F8 die F8-Taste auslösen
    ''
    ''  ACHTUNG!!!!! PROCESDIALOGKEY greift vor-vor-vor !!!
    ''--------------------------------------------------------------------------------------------------
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Returning True marks the key as handled, so neither the focused control nor the base
        ' class sees it.
        If keyData = Keys.F7 Or keyData = Keys.Escape Then           '' Escape-Taste
            Me.F7.Focus()                                               ' Focus auf die betreffende Funktionstaste
            Me.F7.PerformClick()                                        ' KLICK AUFRUFEN !
            Return True
        End If

        If keyData = Keys.F8 Then
            Me.F8.Focus()                                               ' Focus auf die betreffende Funktionstaste
            Me.F8.PerformClick()                                        ' KLICK AUFRUFEN !
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''--------------------------------------------------------------------------------------------------
    ''  Windows Steuerung !!
    ''  Abfangen der Enter-Taste 
    ''--------------------------------------------------------------------------------------------------
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        '' Abfragen der ENTER-Taste
        If keyData = Keys.Enter Then
            '' ENTERTASTE gefunden !
            If CInt(msg.LParam) = 20080415 Then
                ' Daraufhin Senden von TAB (Code = "{TAB}")
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function


    ''--------------------------------------------------------------------------------------------------
    ''       F7-Taste oder ESC-Taste - Formular beenden
    ''--------------------------------------------------------------------------------------------------

    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = BAR_Global.F7Farbe
        Me.Refresh()
        ' This blocks the UI thread for 200 ms so the pressed colour stays visible before the form
        ' closes.
        System.Threading.Thread.Sleep(200)
        F7.BackColor = F7_FARBE_H
        Me.Refresh()

        Me.Close()
    End Sub

    ''--------------------------------------------------------------------------------------------------
    ''       Evt. Anpassungen des Forms
    ''
    ''----------------------------------------
    Private Sub FTP999_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.iBS_SetStatusText("Datensicherung...")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The toolbar button reuses the menu item, so both share one reset routine.
    ''' </summary>
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        Me.tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        x_pos = 0
        y_pos = 0
        Me.Width = 685
        Me.Height = 800
        ' The state is switched to Normal first, so the bounds apply to a window that is not
        ' maximized.
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)

    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

#End Region


End Class
