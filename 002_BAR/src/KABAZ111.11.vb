' Holds helper routines of the KABAZ111 form: switching fonts between bold and regular, mapping
' function keys to buttons, moving values between data rows and combo or numeric editors, and
' looking up a project record over ODBC. Several routines share form state. ASKText is filled and
' DollarStatus is set from DollarWahl before each ASK() message, and dtKABPRO with daKABPRO is
' refilled on every project lookup. The DB2… routines read a DataRow column into an editor, and
' the …2DB routines write an editor value back, each mapping empty or zero to a fixed replacement.
' On Load, L_START runs before iBSTranslateControl.
Imports System.Data.Odbc
Imports combit.ListLabel27
Imports System.Drawing.Printing
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Documents.Report.Section
Imports Infragistics.Documents.Report.Text
Imports Infragistics.Win.UltraWinGrid.WordWriter
Imports Infragistics.Win.UltraWinGrid.Data
Imports Ionic.Zip
Imports GL

Partial Friend Class KABAZ111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Applies the font style from SCHRIST or from the tsm_SCHRIST menu item, always Microsoft Sans
    ''' Serif at 8 points. Branch order settles conflicts: SCHRIST = "Bold" is tested first, and a
    ''' checked tsm_SCHRIST comes next, ahead of SCHRIST = "Regular". So "Regular" together with a
    ''' checked item gives bold. Any other SCHRIST value with the item unchecked leaves all fonts
    ''' unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()


        If SCHRIST = "Bold" Then


            ' Me.Controls holds only the form's direct children, so this loop does not reach
            ' controls nested in containers. The sum fields, DD_BKR, SB_ARNR and MWST below are
            ' therefore also set by name. Each control gets its own new Font object.
            For Each ctlActiv As Control In Me.Controls
                ' ********************************************************************************
                ' Hier werden die Schriftarten gesetzt
                ' ********************************************************************************
                ctlActiv.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next ctlActiv

            ZSUM_E.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            ZSUM_1.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            ZSUM_2.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            ZSUM_3.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            ZSUM_4.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            ZSUM_5.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)


            SSUM_E.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            SSUM_1.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            SSUM_2.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            SSUM_3.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            SSUM_4.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            SSUM_5.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            DD_BKR.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            SB_ARNR.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

            MWST.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        ElseIf tsm_SCHRIST.Checked = True Then

            ' Same result as the "Bold" branch, reached only when SCHRIST is not "Bold" but the
            ' menu item is checked.
            For Each ctlActiv As Control In Me.Controls
                ' ********************************************************************************
                ' Hier werden die Schriftarten gesetzt
                ' ********************************************************************************
                ctlActiv.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next ctlActiv

            ZSUM_E.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            ZSUM_1.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            ZSUM_2.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            ZSUM_3.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            ZSUM_4.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            ZSUM_5.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)


            SSUM_E.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            SSUM_1.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            SSUM_2.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            SSUM_3.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            SSUM_4.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            SSUM_5.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            DD_BKR.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            SB_ARNR.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

            MWST.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        ElseIf SCHRIST = "Regular" Then

            ' Same loop with regular style, again followed by the named fields one by one.
            For Each ctlActiv As Control In Me.Controls
                ' ********************************************************************************
                ' Hier werden die Schriftarten gesetzt
                ' ********************************************************************************
                ctlActiv.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next ctlActiv

            ZSUM_E.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            ZSUM_1.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            ZSUM_2.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            ZSUM_3.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            ZSUM_4.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            ZSUM_5.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)


            SSUM_E.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            SSUM_1.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            SSUM_2.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            SSUM_3.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            SSUM_4.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            SSUM_5.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            DD_BKR.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            SB_ARNR.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            MWST.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)

        End If

    End Sub

    ''' <summary>
    ''' Shows the black-and-white notice only while tsm_SW is checked at the time Click is handled.
    ''' </summary>
    Private Sub tsm_SW_Click(sender As Object, e As EventArgs) Handles tsm_SW.Click
        If tsm_SW.Checked = True Then

            '************************************************************************************
            'ASKText
            '************************************************************************************

            ASKText = ""
            ' ASKText is rebuilt from empty. T0 carries the message and T1 to T5 stay blank, B0 is
            ' the only labelled button, and BI is set to "I".
            PutItemID(ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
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

            ' DollarStatus is set from DollarWahl before every ASK() call in this code.
            DollarStatus = DollarWahl

            ASK()
        End If

        ' Opens the options dropdown again after the click, whether or not the notice was shown.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

#Region "Allgemeine Funktionen für Formulare"

    ''' <summary>
    ''' Maps function keys to the matching F-buttons. keyData includes modifier bits, so only the
    ''' bare key matches: Shift+F5 differs from Keys.F5 and goes to the base class. Returning True
    ''' marks the key as handled, so the base form never sees it.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' Ctrl+F and End match branches with no body and fall through to MyBase.ProcessDialogKey,
        ' just like unmatched keys.
        If keyData = (Keys.Control Or Keys.F) Then

        ElseIf keyData = Keys.F5 Then

            'Standardfunktion
            F5.Focus()
            ' Focus moves to the button before the click, so the control being edited loses focus
            ' before the button's click code runs.
            F5.PerformClick()
            Return True

        ElseIf keyData = Keys.F6 Then

            'Standardfunktion
            F6.Focus()
            F6.PerformClick()
            Return True

        ElseIf keyData = Keys.F7 Or keyData = Keys.Escape Then

            'Standardfunktion
            F7.Focus()
            ' Escape is routed to the same F7 button as F7 itself. VB evaluates the comparisons
            ' before Or, so the test reads (keyData = F7) Or (keyData = Escape).
            F7.PerformClick()
            Return True

        ElseIf keyData = Keys.F8 Then

            'Standardfunktion
            F8.Focus()
            F8.PerformClick()
            Return True

        ElseIf keyData = Keys.F12 Then

            'Standardfunktion
            F12.Focus()
            F12.PerformClick()
            Return True

        ElseIf keyData = Keys.End Then


        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function
    ''' <summary>
    ''' Turns Enter into a Tab keystroke, moving focus on, but only when msg.LParam equals the fixed
    ''' value tested here. Any other Enter, and every other key, goes to the base handling.
    ''' Returning True keeps the original Enter from reaching the control, and SendKeys.Send queues
    ''' the Tab for the active window.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean

        If keyData = Keys.Enter Then
            If msg.LParam = 20080415 Then

                System.Windows.Forms.SendKeys.Send("{TAB}")

                Return True

            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function


    ''' <summary>
    ''' Always returns True, since the initialisation block holds no statements.
    ''' </summary>
    Private Function InitPGM() As Boolean

        '*********************************************************************
        'Grundlegende Variablen und Initialisierungen
        '*********************************************************************



        Return True

    End Function
    ''' <summary>
    ''' Reads an integer column into a combo. DBNull gives "" through ToString, so a null column
    ''' sets Value to Nothing. Any other value passes through CInt, so a stored 7 sets the combo to
    ''' 7.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        '*********************************************************************
        'DB 2 UCBO mit Integer
        '*********************************************************************

        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Empty and zero both give 0, so the editor shows 0 rather than blank: DBNull gives 0, and
    ''' 12.5 gives 12.5. AndAlso keeps CDbl from running on an empty value.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        '*********************************************************************
        'DB 2 UNE mit Double
        '*********************************************************************

        If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr.Item(ue_FeldName)) <> 0.0 Then
            ue_UNE.Value = CDbl(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If

    End Sub
    ''' <summary>
    ''' Unlike the Double variant, an empty or zero column leaves the editor at Nothing, so a stored
    ''' 0 shows as blank.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        '*********************************************************************
        'DB 2 UNE mit Integer
        '*********************************************************************

        If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr.Item(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Same rule as DB2UNEInteger, using Long so values beyond the Integer range are kept.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        '*********************************************************************
        'DB 2 UNE mit Long
        '*********************************************************************

        If ue_dr.Item(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr.Item(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr.Item(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Writes a combo value back, always through CInt when a value is selected. ue_DBNull decides
    ''' what an empty combo writes: DBNull.Value when True, otherwise ue_Wert. The ByRef combo is
    ''' only read.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ue_DBNull As Boolean, ue_Wert As Integer)

        '*********************************************************************
        'UCBO 2 DB mit Integer
        '*********************************************************************

        If ue_UCBO.Value IsNot Nothing Then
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
    ''' An editor holding Nothing, an empty string or 0 counts as empty. A typed 0 is therefore
    ''' stored as DBNull or ue_Wert, and never as 0 unless ue_Wert is 0.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Double)

        '*********************************************************************
        'UNE 2 DB mit Double
        '*********************************************************************

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0.0 Then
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
    ''' The zero test uses CDbl, but the stored value goes through CInt, which rounds halves to
    ''' even: 2.5 is written as 2 and 3.5 as 4.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Integer)

        '*********************************************************************
        'UNE 2 DB mit Integer
        '*********************************************************************

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0.0 Then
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
    ''' Here the zero test itself uses CLng, so an editor value of 0.3 rounds to 0 and is treated as
    ''' empty.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Long)

        '*********************************************************************
        'UNE 2 DB mit Long
        '*********************************************************************

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr.Item(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            If ue_DBNull Then
                ue_dr.Item(ue_FeldName) = System.DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub
#End Region

    ''' <summary>
    ''' L_START runs before iBSTranslateControl, so translation works on the controls as L_START
    ''' leaves them.
    ''' </summary>
    Private Sub KABAZ111_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        L_START()
        iBSTranslateControl(Me)
    End Sub

    ''' <summary>
    ''' Looks up project _pnr for firm PR_FIRMA in KABPRO and returns three fields through the ByRef
    ''' strings. All three are cleared first, so a missing project or an exception leaves them empty
    ''' instead of holding the caller's values.
    ''' </summary>
    Private Sub L_LESE_PR(ByVal _pnr As String, ByRef _abez As String, ByRef _bbez As String, ByRef _konr As String)

        Dim cmd As OdbcCommand = New OdbcCommand
        _bbez = ""
        _abez = ""
        _konr = ""


        Try

            cmd.Connection = cnnPGMKAIBS
            ' ODBC binds ? placeholders by position, not by name, so the parameters must be added
            ' in FIRMA, NUMMER order.
            cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"

            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = _pnr
            cmd.CommandType = CommandType.Text

            daKABPRO.SelectCommand = cmd

            ' dtKABPRO is a form-level table. It is cleared before Fill so rows from an earlier
            ' lookup do not remain, and only row 0 is read below.
            dtKABPRO.Clear()
            daKABPRO.Fill(dtKABPRO)

            ' When nothing matches, a one-button message with BI "F" is shown and the outputs stay
            ' empty. Exit Sub still passes through Finally, so the command is disposed.
            If dtKABPRO.Rows.Count = 0 Then
                '************************************************************************************
                'ASKText
                '************************************************************************************

                ASKText = ""
                PutItemID(ASKText, "T0", "Projekt " & _pnr & " nicht gefunden !")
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

                DollarStatus = DollarWahl

                ASK()
                Exit Sub
            End If

            ' _bbez comes from KUBEZ1 and _abez from BAUHERR, each converted by iBSStr and trimmed
            ' of surrounding spaces.
            _bbez = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            _abez = iBSStr(dtKABPRO.Rows(0).Item("BAUHERR")).Trim
            ' KOSTENSTELLE is read as an integer and formatted with no separators or padding,
            ' though one digit is always kept: 0 gives "0", and 4711 gives "4711".
            _konr = iBSInt(dtKABPRO.Rows(0).Item("KOSTENSTELLE")).ToString("#########0")


        Catch ex As Exception
            ' The exception is not rethrown. A Fehlermeldung is built from the current stack trace
            ' and the exception, and the caller gets whatever outputs were set before the failure.
            Dim st As New StackTrace
            Dim S As New Fehlermeldung(st, ex)
        Finally
            ' Runs on success, on the not-found exit and after an error.
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Sub

End Class
