' Prepares this form for renaming positions: it opens two ODBC connections and loads seven tables
' from the second one. Each table gets command-builder insert, update and delete commands, and the
' form then applies fonts, colours and tooltip settings and starts a protocol table. L_START has
' to run before any of the adapters or tables are used, because it creates the tables and assigns
' all their commands. The rest of the class maps function keys to buttons, turns a particular
' Enter message into Tab, and searches the grid tree for the row whose OZ cell equals LEPO. Small
' helpers copy values between DataRow fields and combo or numeric editor controls, treating empty
' and zero values alike.
Imports System.Runtime.InteropServices
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.Odbc
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Friend Class KABUP113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Depth-first search below udr for a row whose OZ cell equals LEPO. A match among the
    ''' descendants is activated and True is passed up through every recursion level, which ends all
    ''' the outer loops at once. The OZ cell of a row that has children is never compared itself.
    ''' When udr has no children, a match is activated but the function still returns False, so a
    ''' caller keeps on scanning.
    ''' </summary>
    Private Function L_HOLE_OZ(ByRef udr As UltraGridRow) As Boolean
        Dim uc As UltraGridChildBand
        Dim chrow As UltraGridRow

        If udr.HasChild = True Then
            For Each uc In udr.ChildBands
                For Each chrow In uc.Rows
                    Dim DL_OZ As String = iBSStr(chrow.Cells("OZ").Value)
                    ' A direct child is compared before the search descends into it, so a matching
                    ' child wins over any matching grandchild under an earlier sibling.
                    If iBSStr(chrow.Cells("OZ").Value) = LEPO Then
                        chrow.Activated = True
                        Return True
                    End If

                    ' Descends into this child's own bands. A leaf child reaches the Else branch
                    ' there, which only repeats the comparison that just failed and returns False.
                    If L_HOLE_OZ(chrow) = True Then
                        Return True
                    End If

                Next
            Next
        Else
            ' Leaf case: the row is activated but execution falls through to Return False.
            If iBSStr(udr.Cells("OZ").Value) = LEPO Then
                udr.Activated = True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Startup sequence. The connection, adapter and command setup must finish before the tooltip,
    ''' colour and protocol steps, because any Exit Sub below skips everything after it.
    ''' </summary>
    Public Sub L_START()

        KASOUT.START_INI()
        L_SCHRIST()
        BAR_Subs.PALAB(Me)
        StartMerker = True
        tsm_TEXT.BackColor = BAR_Global.HeaderFarbe

        ' An open failure is only recorded by setting DollarStatus to -999, and startup carries on
        ' to the table loads with that connection.
        Try
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            BAR_Global.DollarStatus = -999
        End Try

        OZANZ.Hide()
        Me.Text = Me_Text
        iBS_SetStatusTextWidth(9999)
        iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
        iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H

        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        ' On a screen below 991 pixels the form height becomes SCREEN_VER minus 50 (900 gives
        ' 850). Panel1 loses its bottom anchor, so it keeps its height instead of shrinking with
        ' the form.
        If BAR_Global.SCREEN_VER < 991 Then
            Me.Panel1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            Me.Height = BAR_Global.SCREEN_VER - 50
        End If

        L_PB_ANZ("AUS", 0)
        L_HOLE_VG()
        BAR_Global.PROJEKT_REF = BAR_Global.PROJEKT_NR

        Dim odbcCMD As New OdbcCommand
        odbcCMD.Parameters.Clear()
        Try
            odbcCMD.Connection = cnnPGMKAIBS
            ' FIRMA = -1 mainly loads the column layout of KABPOS. Rows come back only if some
            ' record has FIRMA equal to -1. The adapter's SelectCommand must be set here before
            ' the command builder below can derive anything from it.
            odbcCMD.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
            odbcCMD.CommandType = CommandType.Text
            daKABPOS.SelectCommand = odbcCMD
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim MyFehlermeldung As New Fehlermeldung(st, ex, False, "")
            ' A load error is reported through Fehlermeldung and ends L_START, leaving later
            ' tables, tooltips, colours and dtPROTO uninitialised.
            Exit Sub
        Finally

        End Try

        Try
            ' OdbcCommandBuilder derives the insert, update and delete SQL from
            ' daKABPOS.SelectCommand. Passing True names the parameters after the columns. Update
            ' and delete generation throws if the select returns no key column, and that exception
            ' is caught here.
            cbKABPOS = New OdbcCommandBuilder(daKABPOS)
            daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
            daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
            daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim MyFehlermeldung As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

        Dim odbcCMD1 As New OdbcCommand
        odbcCMD1.Parameters.Clear()
        Try
            odbcCMD1.Connection = cnnPGMKAIBS
            ' Same schema load and command setup as KABPOS, for OKABPOS. The blocks that follow
            ' repeat it for KABPON, KABPOT, KABPOV, KABTL and KABEKT.
            odbcCMD1.CommandText = "SELECT * FROM OKABPOS WHERE FIRMA = -1"
            odbcCMD1.CommandType = CommandType.Text
            daOKABPOS.SelectCommand = odbcCMD1
            dtOKABPOS = New DataTable
            daOKABPOS.Fill(dtOKABPOS)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim MyFehlermeldung As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

        Try
            cbOKABPOS = New OdbcCommandBuilder(daOKABPOS)
            daOKABPOS.InsertCommand = cbOKABPOS.GetInsertCommand(True)
            daOKABPOS.UpdateCommand = cbOKABPOS.GetUpdateCommand(True)
            daOKABPOS.DeleteCommand = cbOKABPOS.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim MyFehlermeldung As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try


        Dim odbcCMD2 As New OdbcCommand
        odbcCMD2.Parameters.Clear()
        Try
            odbcCMD2.Connection = cnnPGMKAIBS
            odbcCMD2.CommandText = "SELECT * FROM KABPON WHERE FIRMA = -1"
            odbcCMD2.CommandType = CommandType.Text
            daKABPON.SelectCommand = odbcCMD2
            dtKABPON = New DataTable
            daKABPON.Fill(dtKABPON)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim MyFehlermeldung As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

        Try
            cbKABPON = New OdbcCommandBuilder(daKABPON)
            daKABPON.InsertCommand = cbKABPON.GetInsertCommand(True)
            daKABPON.UpdateCommand = cbKABPON.GetUpdateCommand(True)
            daKABPON.DeleteCommand = cbKABPON.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim MyFehlermeldung As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

        Dim odbcCMD3 As New OdbcCommand
        odbcCMD3.Parameters.Clear()
        Try
            odbcCMD3.Connection = cnnPGMKAIBS
            odbcCMD3.CommandText = "SELECT * FROM KABPOT WHERE FIRMA = -1"
            odbcCMD3.CommandType = CommandType.Text
            daKABPOT.SelectCommand = odbcCMD3
            dtKABPOT = New DataTable
            ' Unlike the other tables, errors while loading KABPOT or building its commands, and
            ' the same for KABPOV below, are swallowed and startup continues.
            daKABPOT.Fill(dtKABPOT)
        Catch ex As Exception
        Finally

        End Try

        Try
            cbKABPOT = New OdbcCommandBuilder(daKABPOT)
            daKABPOT.InsertCommand = cbKABPOT.GetInsertCommand(True)
            daKABPOT.UpdateCommand = cbKABPOT.GetUpdateCommand(True)
            daKABPOT.DeleteCommand = cbKABPOT.GetDeleteCommand(True)
        Catch ex As Exception
        Finally

        End Try

        Dim odbcCMD4 As New OdbcCommand
        odbcCMD4.Parameters.Clear()
        Try
            odbcCMD4.Connection = cnnPGMKAIBS
            odbcCMD4.CommandText = "SELECT * FROM KABPOV WHERE FIRMA = -1"
            odbcCMD4.CommandType = CommandType.Text
            daKABPOV.SelectCommand = odbcCMD4
            dtKABPOV = New DataTable
            daKABPOV.Fill(dtKABPOV)
        Catch ex As Exception
        Finally

        End Try

        Try
            cbKABPOV = New OdbcCommandBuilder(daKABPOV)
            daKABPOV.InsertCommand = cbKABPOV.GetInsertCommand(True)
            daKABPOV.UpdateCommand = cbKABPOV.GetUpdateCommand(True)
            daKABPOV.DeleteCommand = cbKABPOV.GetDeleteCommand(True)
        Catch ex As Exception
        Finally

        End Try

        Dim odbcCMD5 As New OdbcCommand
        odbcCMD5.Parameters.Clear()
        Try
            odbcCMD5.Connection = cnnPGMKAIBS
            odbcCMD5.CommandText = "SELECT * FROM KABTL WHERE FIRMA = -1"
            odbcCMD5.CommandType = CommandType.Text
            daKABTL.SelectCommand = odbcCMD5
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim MyFehlermeldung As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

        Try
            cbKABTL = New OdbcCommandBuilder(daKABTL)
            daKABTL.InsertCommand = cbKABTL.GetInsertCommand(True)
            daKABTL.UpdateCommand = cbKABTL.GetUpdateCommand(True)
            daKABTL.DeleteCommand = cbKABTL.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim MyFehlermeldung As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

        Dim odbcCMD6 As New OdbcCommand
        odbcCMD6.Parameters.Clear()
        Try
            odbcCMD6.Connection = cnnPGMKAIBS
            odbcCMD6.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = -1"
            odbcCMD6.CommandType = CommandType.Text
            daKABEKT.SelectCommand = odbcCMD6
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim MyFehlermeldung As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

        Try
            cbKABEKT = New OdbcCommandBuilder(daKABEKT)
            daKABEKT.InsertCommand = cbKABEKT.GetInsertCommand(True)
            daKABEKT.UpdateCommand = cbKABEKT.GetUpdateCommand(True)
            daKABEKT.DeleteCommand = cbKABEKT.GetDeleteCommand(True)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim MyFehlermeldung As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try


        UTOOLTIP.Enabled = BAR_Global.TOOLTIP_EIN
        UTOOLTIP.InitialDelay = BAR_Global.TT_DELAY

        ' Tooltips stay on only when both the global TOOLTIP_EIN switch and the tsm_TT menu item
        ' are on. A global off also unchecks the menu item.
        If BAR_Global.TOOLTIP_EIN = False Then
            Me.tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If Me.tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If

        ' bei 'Positionszahlen' wird die Suchbox nicht benötigt
        If tsm_POLI.Checked Then
            ' P_TREE has to be cleared before L_OZ_TREE runs so the tree is built without the
            ' search box.
            P_TREE = False
        End If
        L_OZ_TREE()
        ' Both the old (ALT) and the new (NEU) display fields, five levels plus position and
        ' index, get the same display colours.
        ST5_ALT.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        ST5_ALT.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        ST4_ALT.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        ST4_ALT.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        ST3_ALT.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        ST3_ALT.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        ST2_ALT.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        ST2_ALT.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        ST1_ALT.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        ST1_ALT.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        POS_ALT.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        POS_ALT.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        IND_ALT.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        IND_ALT.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        ST5_NEU.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        ST5_NEU.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        ST4_NEU.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        ST4_NEU.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        ST3_NEU.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        ST3_NEU.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        ST2_NEU.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        ST2_NEU.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        ST1_NEU.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        ST1_NEU.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        POS_NEU.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        POS_NEU.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        IND_NEU.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        IND_NEU.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        ' dtPROTO holds the run log as single-column text rows. Its first row records the start
        ' time.
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", GetType(String))
        drPROTO = dtPROTO.NewRow
        drPROTO("TEXT") = "Start 'Umbenennen von Positionen' am " & Date.Now & vbNewLine
        dtPROTO.Rows.Add(drPROTO)
    End Sub

    ''' <summary>
    ''' Bold wins over the tsm_SCHRIST menu item, which in turn wins over Regular. Any other SCHRIST
    ''' value with the item unchecked leaves the fonts unchanged. Only the form's top-level Controls
    ''' collection is changed, not nested children. A_PROJEKT ends up bold in both of the
    ''' SCHRIST-driven branches.
    ''' </summary>
    Private Sub L_SCHRIST()

        If BAR_Global.SCHRIST = "Bold" Then
            For Each C As Control In Controls

                C.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

            Next

            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)

        ElseIf tsm_SCHRIST.Checked = True Then

            ' This branch leaves A_PROJEKT at whatever size the loop gave it, 8 point bold.
            For Each C As Control In Controls

                C.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

            Next

        ElseIf BAR_Global.SCHRIST = "Regular" Then

            For Each C As Control In Controls

                C.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)

            Next

            A_PROJEKT.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        End If

    End Sub

    ''' <summary>
    ''' F2, F7 and F8 focus their button and click it, and Escape acts like F7. Returning True
    ''' consumes the key. Control, End and every other key go on to the base form.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        If keyData = Keys.Control Then

        ElseIf keyData = Keys.F2 Then

            F2.Focus()
            F2.PerformClick()
            Return True

        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then

            F7.Focus()
            F7.PerformClick()
            Return True

        ElseIf keyData = Keys.F8 Then

            F8.Focus()
            F8.PerformClick()
            Return True

        ElseIf keyData = Keys.End Then

        End If

        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' Only an Enter message whose LParam equals 20080415 is turned into a Tab keystroke. Every
    ''' other Enter is handled normally by the base class.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean

        If keyData = Keys.Enter Then
            If CType(msg.LParam, Int32) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function


    ''' <summary>
    ''' Returns True without any checks.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' DBNull gives an empty string from ToString, so a missing value clears the combo. "12" sets
    ''' it to 12, and a non-numeric string makes CInt throw.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo)

        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Empty and zero both show as 0. The integer and long variants below clear the editor instead.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If

    End Sub

    ''' <summary>
    ''' A stored 0 leaves the editor empty, just like DBNull.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Same as the integer version but converts with CLng, so values beyond the Integer range
    ''' survive.
    ''' </summary>
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)

        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If

    End Sub

    ''' <summary>
    ''' An empty combo writes DBNull when ue_DBNull is True, otherwise the fallback ue_Wert. Any
    ''' selected value, including 0, is written as an integer.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If ue_UCBO.Value IsNot Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    ''' <summary>
    ''' Zero counts as no value. With an editor value of 0, ue_DBNull False and ue_Wert 5, the field
    ''' receives 5 and not 0.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

    ''' <summary>
    ''' The zero test uses CDbl but the write uses CInt. An editor value of 0.4 passes the test and
    ''' is stored as 0 because CInt rounds, while 2.5 is stored as 2 through banker's rounding.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If

    End Sub

End Class
