' Runs one maintenance form: it sets fonts on the form's controls, prepares ODBC data adapters and
' DataTables for several tables, routes function keys to the form's buttons, closes the program,
' and copies values between DataRow fields and editor controls. L_KABINI works on the shared
' connection cnnPGMKAIBS and on fields of the class: one adapter (da…), one table (dt…) and one
' command builder (cb…) per table. It needs that connection open before it runs. L_ENDE closes
' that connection and cnnPGMDBIBS, so no data access should follow it.
Imports GL.UFModule

Partial Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Only the form's direct Controls are changed, not controls nested inside containers. The
    ''' branches are tested in order, so SCHRIST = "Bold" wins over the menu check, and "Regular" is
    ''' only reached when tsm_SCHRIST is unchecked. If none matches, the fonts are left as they are.
    ''' </summary>
    Private Sub L_SCHRIST()
        If SCHRIST = "Bold" Then
            For Each uc As Control In Controls
                uc.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next uc
            ' Set after the loop so it overrides whatever the loop gave A_PROJEKT: size 9 bold
            ' here, against size 8 bold in the Regular branch.
            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        ElseIf tsm_SCHRIST.Checked = True Then
            For Each uc As Control In Controls
                uc.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next uc
        ElseIf SCHRIST = "Regular" Then
            For Each uc As Control In Controls
                uc.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next uc
            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        End If

    End Sub

    ''' <summary>
    ''' For each table it runs a SELECT that fetches only rows with FIRMA = -1, which gives the
    ''' DataTable its columns, and then builds insert, update and delete commands from that SELECT.
    ''' Every table has its own Try blocks, so a failure on one table is reported and the remaining
    ''' tables are still prepared.
    ''' </summary>
    Public Sub L_KABINI()

        Dim sqlCOM As New Odbc.OdbcCommand

        sqlCOM.Parameters.Clear()

        'Einlesen Tabelle KABPOS
        Try
            ' A fresh DataTable is made before each Fill, so any rows and columns from an earlier
            ' call are dropped instead of merged.
            sqlCOM.Connection = cnnPGMKAIBS
            sqlCOM.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
            sqlCOM.CommandType = CommandType.Text
            daKABPOS.SelectCommand = sqlCOM
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
        Catch ex As Exception
            ' Errors here are passed with the current stack trace to GL.Fehlermeldung rather than
            ' rethrown, so the method carries on with the next step.
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st, ex)
        Finally
        End Try

        Try
            ' The builder derives its commands from daKABPOS.SelectCommand, so it must come after
            ' that command is set. Passing True uses the column names as parameter names. Building
            ' the update and delete commands needs key information from the SELECT; if the table
            ' has none, or the Fill above failed, the error lands in this Catch.
            cbKABPOS = New Odbc.OdbcCommandBuilder(daKABPOS)
            daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
            daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
            daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st, ex)
        End Try

        '==========================================================================================

        'Einlesen Tabelle KABPO1
        sqlCOM = New Odbc.OdbcCommand
        sqlCOM.Parameters.Clear()

        Try
            sqlCOM.Connection = cnnPGMKAIBS
            ' Reads the same KABPOS table again, into a second adapter and table (daKABPO1,
            ' dtKABPO1), so the two can be filled and saved independently.
            sqlCOM.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
            sqlCOM.CommandType = CommandType.Text
            daKABPO1.SelectCommand = sqlCOM
            dtKABPO1 = New DataTable
            daKABPO1.Fill(dtKABPO1)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st, ex)
        Finally
        End Try

        Try
            cbKABPO1 = New Odbc.OdbcCommandBuilder(daKABPO1)
            daKABPO1.InsertCommand = cbKABPO1.GetInsertCommand(True)
            daKABPO1.UpdateCommand = cbKABPO1.GetUpdateCommand(True)
            daKABPO1.DeleteCommand = cbKABPO1.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st, ex)
        End Try


        '==========================================================================================

        'Einlesen Tabelle KABPON
        sqlCOM = New Odbc.OdbcCommand
        sqlCOM.Parameters.Clear()

        Try
            sqlCOM.Connection = cnnPGMKAIBS
            sqlCOM.CommandText = "SELECT * FROM KABPON WHERE FIRMA = -1"
            sqlCOM.CommandType = CommandType.Text
            daKABPON.SelectCommand = sqlCOM
            dtKABPON = New DataTable
            daKABPON.Fill(dtKABPON)
        Catch ex As Exception
            ' Unlike KABPOS, KABPO1, KABTL and KABEKT, a failed read here shows a dialog instead
            ' of the error report. ASKText is cleared and then filled slot by slot: the message in
            ' T0, one OK button in B0, empty texts and buttons for the rest, and "W" in BI.
            ' DollarStatus is set to 0 just before ASK() shows the dialog.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Tabelle 'KABPON' ist nicht vorhanden!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
        Finally
        End Try

        Try
            ' Still attempted after a failed Fill; the adapter then has no usable select, and the
            ' builder's error goes to GL.Fehlermeldung rather than a second dialog.
            cbKABPON = New Odbc.OdbcCommandBuilder(daKABPON)
            daKABPON.InsertCommand = cbKABPON.GetInsertCommand(True)
            daKABPON.UpdateCommand = cbKABPON.GetUpdateCommand(True)
            daKABPON.DeleteCommand = cbKABPON.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st, ex)
        End Try


        '=========================================================================================================

        'Einlesen Tabelle KABPOV
        sqlCOM = New Odbc.OdbcCommand
        sqlCOM.Parameters.Clear()


        Try
            sqlCOM.Connection = cnnPGMKAIBS
            sqlCOM.CommandText = "SELECT * FROM KABPOV WHERE FIRMA = -1"
            sqlCOM.CommandType = CommandType.Text
            daKABPOV.SelectCommand = sqlCOM
            dtKABPOV = New DataTable
            daKABPOV.Fill(dtKABPOV)
        Catch ex As Exception
            ' Same missing-table dialog as for KABPON, with only the table name in T0 changed.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Tabelle 'KABPOV' ist nicht vorhanden!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
        Finally
        End Try

        Try
            cbKABPOV = New Odbc.OdbcCommandBuilder(daKABPOV)
            daKABPOV.InsertCommand = cbKABPOV.GetInsertCommand(True)
            daKABPOV.UpdateCommand = cbKABPOV.GetUpdateCommand(True)
            daKABPOV.DeleteCommand = cbKABPOV.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st, ex)
        End Try

        '=========================================================================================================

        'Einlesen Tabelle KABTL
        sqlCOM = New Odbc.OdbcCommand
        sqlCOM.Parameters.Clear()


        Try
            sqlCOM.Connection = cnnPGMKAIBS
            sqlCOM.CommandText = "SELECT * FROM KABTL WHERE FIRMA = -1"
            sqlCOM.CommandType = CommandType.Text
            ' Same two-step pattern as KABPOS: any failure is only reported through
            ' GL.Fehlermeldung.
            daKABTL.SelectCommand = sqlCOM
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st, ex)
        Finally
        End Try

        Try
            cbKABTL = New Odbc.OdbcCommandBuilder(daKABTL)
            daKABTL.InsertCommand = cbKABTL.GetInsertCommand(True)
            daKABTL.UpdateCommand = cbKABTL.GetUpdateCommand(True)
            daKABTL.DeleteCommand = cbKABTL.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st, ex)
        End Try

        '=========================================================================================================

        'Einlesen Tabelle KABEKT

        sqlCOM = New Odbc.OdbcCommand
        sqlCOM.Parameters.Clear()

        Try
            sqlCOM.Connection = cnnPGMKAIBS
            sqlCOM.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = -1"
            sqlCOM.CommandType = CommandType.Text
            daKABEKT.SelectCommand = sqlCOM
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st, ex)
        Finally
        End Try

        Try
            cbKABEKT = New Odbc.OdbcCommandBuilder(daKABEKT)
            daKABEKT.InsertCommand = cbKABEKT.GetInsertCommand(True)
            daKABEKT.UpdateCommand = cbKABEKT.GetUpdateCommand(True)
            daKABEKT.DeleteCommand = cbKABEKT.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st, ex)
        End Try

        '=========================================================================================================
        'Einlesen Tabelle KASTL

        sqlCOM = New Odbc.OdbcCommand
        sqlCOM.Parameters.Clear()

        Try
            sqlCOM.Connection = cnnPGMKAIBS
            sqlCOM.CommandText = "SELECT * FROM KASTL WHERE FIRMA = -1"
            sqlCOM.CommandType = CommandType.Text
            daKASTL.SelectCommand = sqlCOM
            dtKASTL = New DataTable
            daKASTL.Fill(dtKASTL)
        Catch ex As Exception
            ' KASTL, KASEKT and KABPRZ, like KABPON and KABPOV, report a failed read with the
            ' dialog; the builder failures that follow still go to GL.Fehlermeldung.
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Tabelle 'KASTL' ist nicht vorhanden!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
        Finally
        End Try

        Try
            cbKASTL = New Odbc.OdbcCommandBuilder(daKASTL)
            daKASTL.InsertCommand = cbKASTL.GetInsertCommand(True)
            daKASTL.UpdateCommand = cbKASTL.GetUpdateCommand(True)
            daKASTL.DeleteCommand = cbKASTL.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st, ex)
        End Try

        '=========================================================================================================

        'Einlesen Tabelle KASEKT

        sqlCOM = New Odbc.OdbcCommand
        sqlCOM.Parameters.Clear()

        Try
            sqlCOM.Connection = cnnPGMKAIBS
            sqlCOM.CommandText = "SELECT * FROM KASEKT WHERE FIRMA = -1"
            sqlCOM.CommandType = CommandType.Text
            daKASEKT.SelectCommand = sqlCOM
            dtKASEKT = New DataTable
            daKASEKT.Fill(dtKASEKT)
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Tabelle 'KASEKT' ist nicht vorhanden!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
        Finally
        End Try

        Try
            cbKASEKT = New Odbc.OdbcCommandBuilder(daKASEKT)
            daKASEKT.InsertCommand = cbKASEKT.GetInsertCommand(True)
            daKASEKT.UpdateCommand = cbKASEKT.GetUpdateCommand(True)
            daKASEKT.DeleteCommand = cbKASEKT.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st, ex)
        End Try

        '=========================================================================================================
        'Einlesen Tabelle KABPRZ

        sqlCOM = New Odbc.OdbcCommand
        sqlCOM.Parameters.Clear()

        Try
            sqlCOM.Connection = cnnPGMKAIBS
            sqlCOM.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = -1"
            sqlCOM.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = sqlCOM
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Tabelle 'KABPRZ' ist nicht vorhanden!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
        Finally
        End Try

        Try
            cbKABPRZ = New Odbc.OdbcCommandBuilder(daKABPRZ)
            daKABPRZ.InsertCommand = cbKABPRZ.GetInsertCommand(True)
            daKABPRZ.UpdateCommand = cbKABPRZ.GetUpdateCommand(True)
            daKABPRZ.DeleteCommand = cbKABPRZ.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim fm As New GL.Fehlermeldung(st, ex)
        End Try

    End Sub

    ''' <summary>
    ''' A form that is not shown modally is first removed from the menu's list of active programs,
    ''' if a menu exists. Name is read here, before Dispose runs.
    ''' </summary>
    Public Sub L_ENDE()

        'Form aus dem Array der aktiven Programme entfernen
        If Modal = False Then
            If Not (AppVar.MENU Is Nothing) Then
                AppVar.MENU.PGMEnde(Name)
            End If
        End If
        ' Disposing comes before the two connections are closed and before Close, so nothing after
        ' this line may rely on the form's controls.
        Me.Dispose()

        'Datenbanken schließen
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

        Me.Close()

    End Sub

    ''' <summary>
    ''' Each mapped function key moves focus to its button first, so the leave and validation events
    ''' of the current input control run before the button's click handler. Returning True marks the
    ''' key as handled, so the base class does not process it again. Only exact key values match:
    ''' Shift+F1, for example, is not Keys.F1 and falls through to the base.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean

        ' Keys.Control, and Keys.End further down, have empty branches, so they just fall through
        ' to the base handler.
        If keyData = Keys.Control Then

        ElseIf keyData = Keys.F1 Then
            F1.Focus()
            F1.PerformClick()
            Return True

        ElseIf keyData = Keys.F2 Then
            F2.Focus()
            F2.PerformClick()
            Return True

        ElseIf keyData = Keys.F5 Then
            F5.Focus()
            F5.PerformClick()
            Return True

        ElseIf keyData = Keys.F6 Then
            F6.Focus()
            F6.PerformClick()
            Return True

        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True

        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True

        ElseIf keyData = Keys.F10 Then
            ' F10 calls L_F10_CLICK directly instead of PerformClick, after moving focus to the
            ' F10 button.
            F10.Focus()
            L_F10_CLICK()
            Return True

        ElseIf keyData = Keys.F11 Then
            F11.Focus()
            F11.PerformClick()
            Return True

        ElseIf keyData = Keys.F12 Then
            F12.Focus()
            F12.PerformClick()
            Return True

        ElseIf keyData = Keys.[End] Then

        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' Runs before the controls see the key. Only an Enter whose LParam matches the value marked as
    ''' the keypad Return key is changed into a Tab, moving focus to the next control. The main
    ''' Enter key and all other keys go unchanged to the base.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Enter Then
            If CInt(msg.LParam) = 20080415 Then 'Return-Taste vom Ziffernblock
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    ''' <summary>
    ''' Always returns True; no checks are made here.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' A field whose text is empty, which includes DBNull, clears the combo to Nothing; otherwise
    ''' the value is converted with CInt. Example: 7 gives Value 7, DBNull gives Nothing. The
    ''' control is passed ByRef, but only its Value is set.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)

        If Not ue_dr(ue_FeldName).ToString = "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Both an empty field and a stored zero show 0, so the editor is never left blank. Example:
    ''' 2.5 gives 2.5, DBNull gives 0.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If Not ue_dr(ue_FeldName).ToString = "" Then
            If Not CDbl(ue_dr(ue_FeldName)) = 0 Then
                ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If
        Else
            ue_UNE.Value = 0
        End If

    End Sub

    ''' <summary>
    ''' Unlike the Double version, a zero and an empty field both leave the editor blank (Nothing),
    ''' so a stored 0 cannot be told apart from a missing value. CInt rounds fractions to the
    ''' nearest even number: 2.5 becomes 2, and 3.5 becomes 4.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If Not ue_dr(ue_FeldName).ToString = "" Then
            If Not CInt(ue_dr(ue_FeldName)) = 0 Then
                ue_UNE.Value = CInt(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Same rules as DB2UNEInteger, but converts with CLng for values beyond the Integer range.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor)

        If Not ue_dr(ue_FeldName).ToString = "" Then
            If Not CLng(ue_dr(ue_FeldName)) = 0 Then
                ue_UNE.Value = CLng(ue_dr(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Writes the combo's value back to the row. When the combo is empty, the field gets DBNull if
    ''' ue_DBNull is True, or else the fallback ue_Wert. Example: empty combo, ue_DBNull False and
    ''' ue_Wert 0 write 0; the same with ue_DBNull True writes DBNull.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If Not ue_UCBO.Value Is Nothing Then
            ' CInt fails if the combo holds a value that cannot be converted to an Integer, and
            ' the exception is not caught here.
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

End Class
