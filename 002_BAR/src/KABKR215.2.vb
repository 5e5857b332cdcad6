' Prepares the KABKR215 form for use. L_START applies the font setting, opens the two database
' connections, calls L_HOLE_VG, binds an adapter and table for KABPOS, then colours the display
' fields, fills the position texts from the ref_ values and sets up tooltips. L_KABINI redoes the
' KABPOS binding and adds the same binding for KABTL and KABEKT, replacing the form-level tables
' and command builders each time. Both methods run their queries on cnnPGMKAIBS, which L_START
' opens.
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.Diagnostics

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors

Imports GL

Partial Public Class KABKR215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Startup sequence for the form. The font setting is applied first, before PALAB receives the
    ''' form, and before any database work.
    ''' </summary>
    Public Sub L_START()
        KASOUT.START_INI()

        Call L_SCHRIST()

        Call PALAB(Me)

        ' A failure to open either connection sets DollarStatus to -999 and is reported. The
        ' method still continues.
        Try
            ' The DBIBS connection is opened first. Its failure does not stop the attempt on the
            ' KAIBS connection below.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
            Dim strMsg As String = ""
            Dim objFehler As Fehlermeldung
            objFehler = New Fehlermeldung(New StackTrace, ex, False, strMsg)
        End Try

        Try
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
            Dim strMsg As String = ""
            Dim objFehler As Fehlermeldung
            objFehler = New Fehlermeldung(New StackTrace, ex, False, strMsg)
        End Try

        OZANZ.Hide()
        REANZ.Hide()

        Call L_HOLE_VG()


        ' The KABPOS query runs on cnnPGMKAIBS. If that connection failed to open above, Fill
        ' throws here and the method exits through the catch.
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
            cmd.CommandType = CommandType.Text

            daKABPOS.SelectCommand = cmd

            ' The filter FIRMA = -1 loads the column layout of KABPOS plus only the rows carrying
            ' that value. A fresh DataTable replaces any earlier one, so rows held in the old
            ' table are dropped.
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
        Catch ex As Exception
            Dim strMsg As String = ""
            Dim objFehler As Fehlermeldung
            objFehler = New Fehlermeldung(New StackTrace, ex, False, strMsg)
            ' Exiting here also skips the colouring, the text fill, the StartMerker reset and the
            ' tooltip setup further down.
            Exit Sub
        Finally
        End Try

        Try
            ' The builder takes its table and key columns from daKABPOS.SelectCommand, so it must
            ' be created after the SELECT is set. Passing True makes the generated parameters use
            ' the column names. If the commands cannot be generated, the error is reported and the
            ' rest of L_START is skipped.
            cbKABPOS = New OdbcCommandBuilder(daKABPOS)
            daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
            daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
            daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)
        Catch ex As Exception
            Dim strMsg As String = ""
            Dim objFehler As Fehlermeldung
            objFehler = New Fehlermeldung(New StackTrace, ex, False, strMsg)
            Exit Sub
        Finally
        End Try

        ' The number, text and new-entry fields share one foreground and background colour pair,
        ' FARBE_ANZ_V and FARBE_ANZ_H.
        Me.ST5_NR.Appearance.ForeColor = FARBE_ANZ_V
        Me.ST5_NR.Appearance.BackColor = FARBE_ANZ_H
        Me.ST4_NR.Appearance.ForeColor = FARBE_ANZ_V
        Me.ST4_NR.Appearance.BackColor = FARBE_ANZ_H
        Me.ST3_NR.Appearance.ForeColor = FARBE_ANZ_V
        Me.ST3_NR.Appearance.BackColor = FARBE_ANZ_H
        Me.ST2_NR.Appearance.ForeColor = FARBE_ANZ_V
        Me.ST2_NR.Appearance.BackColor = FARBE_ANZ_H
        Me.ST1_NR.Appearance.ForeColor = FARBE_ANZ_V
        Me.ST1_NR.Appearance.BackColor = FARBE_ANZ_H

        Me.ST5_TX.Appearance.ForeColor = FARBE_ANZ_V
        Me.ST5_TX.Appearance.BackColor = FARBE_ANZ_H
        Me.ST4_TX.Appearance.ForeColor = FARBE_ANZ_V
        Me.ST4_TX.Appearance.BackColor = FARBE_ANZ_H
        Me.ST3_TX.Appearance.ForeColor = FARBE_ANZ_V
        Me.ST3_TX.Appearance.BackColor = FARBE_ANZ_H
        Me.ST2_TX.Appearance.ForeColor = FARBE_ANZ_V
        Me.ST2_TX.Appearance.BackColor = FARBE_ANZ_H
        Me.ST1_TX.Appearance.ForeColor = FARBE_ANZ_V
        Me.ST1_TX.Appearance.BackColor = FARBE_ANZ_H

        Me.NEU_ST5.Appearance.ForeColor = FARBE_ANZ_V
        Me.NEU_ST5.Appearance.BackColor = FARBE_ANZ_H
        Me.NEU_ST4.Appearance.ForeColor = FARBE_ANZ_V
        Me.NEU_ST4.Appearance.BackColor = FARBE_ANZ_H
        Me.NEU_ST3.Appearance.ForeColor = FARBE_ANZ_V
        Me.NEU_ST3.Appearance.BackColor = FARBE_ANZ_H
        Me.NEU_ST2.Appearance.ForeColor = FARBE_ANZ_V
        Me.NEU_ST2.Appearance.BackColor = FARBE_ANZ_H
        Me.NEU_ST1.Appearance.ForeColor = FARBE_ANZ_V
        Me.NEU_ST1.Appearance.BackColor = FARBE_ANZ_H
        Me.NEU_POS.Appearance.ForeColor = FARBE_ANZ_V
        Me.NEU_POS.Appearance.BackColor = FARBE_ANZ_H
        Me.NEU_IND.Appearance.ForeColor = FARBE_ANZ_V
        Me.NEU_IND.Appearance.BackColor = FARBE_ANZ_H

        Me.PO_TEXT.Appearance.ForeColor = FARBE_ANZ_V
        Me.PO_TEXT.Appearance.BackColor = FARBE_ANZ_H
        Me.PO_LANG.Appearance.ForeColor = FARBE_ANZ_V
        Me.PO_LANG.Appearance.BackColor = FARBE_ANZ_H
        Me.PO_LVME.Appearance.ForeColor = FARBE_ANZ_V
        Me.PO_LVME.Appearance.BackColor = FARBE_ANZ_H
        Me.PO_DIM_.Appearance.ForeColor = FARBE_ANZ_V
        Me.PO_DIM_.Appearance.BackColor = FARBE_ANZ_H

        Me.PO_TEXT.Text = ref_ktx
        Me.PO_LANG.Text = ref_ltx
        ' ref_lvm is converted with CStr because the field takes text.
        Me.PO_LVME.Text = CStr(ref_lvm)
        Me.PO_DIM_.Text = ref_dim

        StartMerker = False

        ' Tooltips end up enabled only when TOOLTIP_EIN is True and the tsm_TT menu item is
        ' checked. When TOOLTIP_EIN is not True, the menu item is also unchecked so it matches.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY

        If Not TOOLTIP_EIN = True Then
            Me.tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If Me.tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets the font of the form's direct child controls only. Controls nested inside containers
    ''' are not visited by this loop. The result is bold when SCHRIST is "Bold" or when tsm_SCHRIST
    ''' is checked. It is regular only when SCHRIST is "Regular" and the menu item is unchecked. Any
    ''' other value leaves the fonts unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()

        If SCHRIST = "Bold" Then
            For Each ctlFORM As Control In Me.Controls
                ctlFORM.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
        Else
            If Me.tsm_SCHRIST.Checked = True Then
                For Each ctlFORM As Control In Me.Controls
                    ctlFORM.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                Next
            Else
                If SCHRIST = "Regular" Then
                    For Each ctlFORM As Control In Me.Controls
                        ctlFORM.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                    Next
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebinds KABPOS, KABTL and KABEKT in that order, each with a FIRMA = -1 query followed by a
    ''' command builder. Any failure is reported and ends the method, so the tables after the
    ''' failing one keep their previous adapter commands and DataTables.
    ''' </summary>
    Public Sub L_KABINI()
        'KAB-Werte einlesen
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
            cmd.CommandType = CommandType.Text

            daKABPOS.SelectCommand = cmd

            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
        Catch ex As Exception
            Dim strMsg As String = ""
            Dim objFehler As Fehlermeldung
            objFehler = New Fehlermeldung(New StackTrace, ex, False, strMsg)
            Exit Sub
        Finally
        End Try

        Try
            cbKABPOS = New OdbcCommandBuilder(daKABPOS)
            daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
            daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
            daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)
        Catch ex As Exception
            Dim strMsg As String = ""
            Dim objFehler As Fehlermeldung
            objFehler = New Fehlermeldung(New StackTrace, ex, False, strMsg)
            Exit Sub
        Finally
        End Try


        ' The KABTL binding follows the same pattern as KABPOS: a new DataTable filled through
        ' daKABTL, then generated insert, update and delete commands.
        Dim cmd_KABTL As New OdbcCommand
        cmd_KABTL.Parameters.Clear()

        Try
            cmd_KABTL.Connection = cnnPGMKAIBS
            cmd_KABTL.CommandText = "SELECT * FROM KABTL WHERE FIRMA = -1"
            cmd_KABTL.CommandType = CommandType.Text

            daKABTL.SelectCommand = cmd_KABTL

            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)
        Catch ex As Exception
            Dim strMsg As String = ""
            Dim objFehler As Fehlermeldung
            objFehler = New Fehlermeldung(New StackTrace, ex, False, strMsg)
            Exit Sub
        Finally
        End Try

        Try
            cbKABTL = New OdbcCommandBuilder(daKABTL)
            daKABTL.InsertCommand = cbKABTL.GetInsertCommand(True)
            daKABTL.UpdateCommand = cbKABTL.GetUpdateCommand(True)
            daKABTL.DeleteCommand = cbKABTL.GetDeleteCommand(True)
        Catch ex As Exception
            Dim strMsg As String = ""
            Dim objFehler As Fehlermeldung
            objFehler = New Fehlermeldung(New StackTrace, ex, False, strMsg)
            Exit Sub
        Finally
        End Try

        ' KABEKT is bound last, so it is the one skipped by an early exit from either of the
        ' earlier tables.
        Dim cmd_KABEKT As New OdbcCommand
        cmd_KABEKT.Parameters.Clear()

        Try
            cmd_KABEKT.Connection = cnnPGMKAIBS
            cmd_KABEKT.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = -1"
            cmd_KABEKT.CommandType = CommandType.Text

            daKABEKT.SelectCommand = cmd_KABEKT

            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)
        Catch ex As Exception
            Dim strMsg As String = ""
            Dim objFehler As Fehlermeldung
            objFehler = New Fehlermeldung(New StackTrace, ex, False, strMsg)
            Exit Sub
        Finally
        End Try

        ' A failure here leaves daKABEKT with its new SELECT but without newly generated insert,
        ' update and delete commands.
        Try
            cbKABEKT = New OdbcCommandBuilder(daKABEKT)
            daKABEKT.InsertCommand = cbKABEKT.GetInsertCommand(True)
            daKABEKT.UpdateCommand = cbKABEKT.GetUpdateCommand(True)
            daKABEKT.DeleteCommand = cbKABEKT.GetDeleteCommand(True)
        Catch ex As Exception
            Dim strMsg As String = ""
            Dim objFehler As Fehlermeldung
            objFehler = New Fehlermeldung(New StackTrace, ex, False, strMsg)
            Exit Sub
        Finally
        End Try


    End Sub

End Class
