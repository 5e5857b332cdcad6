' Event handlers for one part of a form: they open helper dialogs modally, pick mail template and
' attachment paths, build a bidder list for one marked trade, add stage rows to a print dataset,
' read a stored RTF text and restyle the F5, F7 and F8 buttons on hover. The handlers share
' form-level state rather than passing values: PfadnameMail and PfadnameAnhang hold the chosen
' paths, and dtBI feeds the BIANZ grid. LLDRUCK collects the print rows, and the G_ fields are
' read after KAS113_LSHIFT calls. Messages are built into ASKText with PutItemID, DollarStatus is
' set to 0, and then ASK is called.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports Aloaha_ZUGFeRD
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolBars
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolTip
Imports System.Data.OleDb
Imports Infragistics.Documents.Excel
Imports VB = Microsoft.VisualBasic
Imports iTextSharp.text.pdf.parser
Imports GL

Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Window
Imports System.Drawing.Point
Imports System.Drawing.Text
Imports System.Drawing.Text.TextRenderingHint
Imports System.Data.Odbc
Imports iTextSharp.text.xml

Partial Public Class KAL280
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Opens the QUICKY dialog with this form's name and a caption, and keeps this form disabled
    ''' while the dialog is up. The Finally block enables the form again even when the Catch exits
    ''' early, but that early exit skips the follow-up focus step below.
    ''' </summary>
    Private Sub tsm_QUICKY_Click(sender As Object, e As EventArgs) Handles tsm_QUICKY.Click

        Dim quickx As New QUICKY

        quickx.QUICKY_NAM = Me.Name
        quickx.QUICKY_BEZ = "280" & vbNewLine & "D r u c k  A u s s c h r e i b u n g"
        quickx.ShowInTaskbar = False

        Try
            Me.Enabled = False
            quickx.AutoScroll = True
            quickx.ShowInTaskbar = False
            quickx.ShowDialog()
            quickx.Dispose()

        Catch ex As Exception
            Dim StackTrace As New Diagnostics.StackTrace
            Dim ErrX As New Fehlermeldung(StackTrace, ex, False)
            Exit Sub

        Finally
            Me.Enabled = True

        End Try

        ' After the dialog closes, FolgeProgramm picks the next step: when it is empty, F8 gets
        ' focus; otherwise F7 is clicked in code.
        If FolgeProgramm = "" Then
            F8.Focus()
        Else
            F7.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Same modal pattern as the QUICKY handler, but the Catch has no Exit Sub; nothing follows the
    ''' Try, so the result is the same.
    ''' </summary>
    Private Sub tsm_KASTX009_Click(sender As Object, e As EventArgs) Handles tsm_KASTX009.Click

        Dim KASTX009x As New KASTX009
        KASTX009x.ShowInTaskbar = False

        Try
            Me.Enabled = False
            KASTX009x.ShowDialog()
            KASTX009x.Dispose()

        Catch ex As Exception
            Dim StackTrace As New Diagnostics.StackTrace
            Dim ErrX As New Fehlermeldung(StackTrace, ex, False)

        Finally
            Me.Enabled = True

        End Try

    End Sub

    ''' <summary>
    ''' Modal call of KASGW006; Finally enables this form again whether the dialog ends normally or
    ''' throws.
    ''' </summary>
    Private Sub tsm_KASGW006_Click(sender As Object, e As EventArgs) Handles tsm_KASGW006.Click

        Dim KASGW006x As New KASGW006

        KASGW006x.ShowInTaskbar = False

        Try
            Me.Enabled = False
            KASGW006x.ShowDialog()
            KASGW006x.Dispose()

        Catch ex As Exception
            Dim StackTrace As New Diagnostics.StackTrace
            Dim ErrX As New Fehlermeldung(StackTrace, ex, False)
            Exit Sub

        Finally
            Me.Enabled = True

        End Try


    End Sub

    ''' <summary>
    ''' Modal call of KABSP111, built the same way as the other dialog handlers.
    ''' </summary>
    Private Sub tsm_KABSP111_Click(sender As Object, e As EventArgs) Handles tsm_KABSP111.Click

        Dim KABSP111x As New KABSP111
        KABSP111x.ShowInTaskbar = False

        Try
            Me.Enabled = False
            KABSP111x.ShowDialog()
            KABSP111x.Dispose()

        Catch ex As Exception
            Dim StackTrace As New Diagnostics.StackTrace
            Dim ErrX As New Fehlermeldung(StackTrace, ex, False)
            Exit Sub

        Finally
            Me.Enabled = True

        End Try

    End Sub

    ''' <summary>
    ''' Empties the bidder list and the BIETER field; BIANZ is unbound first and is bound to dtBI
    ''' again only by CB_AUFTRAG_CheckedChanged.
    ''' </summary>
    Private Sub B_LOE_Click(sender As Object, e As EventArgs) Handles B_LOE.Click

        BIANZ.DataSource = Nothing
        dtBI.Clear()
        BIETER.Value = ""

    End Sub

    ''' <summary>
    ''' Clears the two start fields, H_ASTICH and H_ATXNR.
    ''' </summary>
    Private Sub B_ALOE_Click(sender As Object, e As EventArgs) Handles B_ALOE.Click

        H_ASTICH.Value = ""
        H_ATXNR.Value = ""

    End Sub

    ''' <summary>
    ''' Clears the two end fields, H_ESTICH and H_ETXNR.
    ''' </summary>
    Private Sub B_ELOE_Click(sender As Object, e As EventArgs) Handles B_ELOE.Click

        H_ESTICH.Value = ""
        H_ETXNR.Value = ""

    End Sub

    Private Sub B_EM_MouseEnter(sender As Object, e As EventArgs) Handles B_EM.MouseEnter

        ' The status text shows the mail template path as it stands when the pointer enters the
        ' button.
        Me.iBS_SetStatusText("Anschreiben eMail aus:" & PfadnameMail)

    End Sub

    Private Sub B_EM_MouseLeave(sender As Object, e As EventArgs) Handles B_EM.MouseLeave

        Me.iBS_SetStatusText("")

    End Sub

    Private Sub B_EM_Click(sender As Object, e As EventArgs) Handles B_EM.Click

        OFD.Filter = "Alle(*.*)|*.*"
        OFD.FileName = PfadnameMail
        OFD.RestoreDirectory = True

        Try
            ' Derives the start folder by scanning backwards to the last backslash: "C:\A\B.txt"
            ' has its last backslash at index 4, which gives "C:\A". An empty path runs no loop,
            ' and a missing path throws on Length, which the empty Catch swallows; in both cases
            ' InitialDirectory keeps its earlier value.
            For i = PfadnameMail.Length - 1 To 1 Step -1
                If PfadnameMail.Substring(i, 1) = "\" Then
                    Dim strPath As String
                    strPath = PfadnameMail.Substring(0, i)
                    OFD.InitialDirectory = strPath
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try

        OFD.CheckFileExists = True

        ' Only on OK is the chosen file kept as the new template path and opened in WordPad; on
        ' Cancel, PfadnameMail stays as it was.
        If OFD.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            PfadnameMail = OFD.FileName

            Process.Start("wordpad.exe", PfadnameMail)

        End If


    End Sub

    Private Sub B_AM_Click(sender As Object, e As EventArgs) Handles B_AM.Click

        OFD.Filter = "Alle(*.*)|*.*"
        OFD.FileName = PfadnameAnhang
        OFD.RestoreDirectory = True
        OFD.CheckFileExists = True

        If OFD.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            Dim sFN As String()
            sFN = OFD.FileNames

            Try
                ' Joins the chosen names with ";", so two files give "a;b". The loop stops when
                ' sFN(i) passes the array end and throws, and that exception is swallowed; at most
                ' 1001 names are joined.
                For i = 0 To 1000
                    If i = 0 Then
                        PfadnameAnhang = sFN(i)
                    Else
                        PfadnameAnhang = PfadnameAnhang & ";" & sFN(i)
                    End If
                Next
            Catch ex As Exception

            End Try

        End If

        ' The button that clears the attachment path is shown only while a path is set; this check
        ' runs even when the dialog was cancelled.
        If PfadnameAnhang = "" Then
            B_LMA.Visible = False
        Else
            B_LMA.Visible = True
        End If


    End Sub

    ''' <summary>
    ''' When the box is unchecked, H_ART goes back to H_ART_Org. Setting Checked to False further
    ''' down raises this event again, so those rejections also restore H_ART.
    ''' </summary>
    Private Sub CB_AUFTRAG_CheckedChanged(sender As Object, e As EventArgs) Handles CB_AUFTRAG.CheckedChanged

        If CB_AUFTRAG.Checked = False Then
            H_ART.Value = H_ART_Org
            Exit Sub
        End If

        Dim MARK As Integer = 0

        ' Counts the marked trades in GWANZ; the steps below go on only when exactly one row has
        ' DRU set.
        For Each Zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In GWANZ.Rows
            If Zeile.Cells("DRU").Value = True Then
                MARK = MARK + 1
            End If
        Next

        If MARK = 0 Then
            ASKText = ""
            ' The message takes its text from T0, its only button from B0 ("OK"), and BI is "I";
            ' the other keys are set empty.
            PutItemID(ASKText, "T0", "Sie haben kein Gewerk markiert.")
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
            DollarStatus = 0
            ASK()
            CB_AUFTRAG.Checked = False
            GWANZ.Focus()
            Exit Sub
        Else

            If MARK > 1 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Markieren Sie bitte nur genau ein Gewerk!")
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
                DollarStatus = 0
                ASK()
                CB_AUFTRAG.Checked = False
                GWANZ.Focus()
                Exit Sub
            End If
        End If


        'Bieter Holen

        BIANZ.DataSource = Nothing
        dtBI.Clear()

        Dim SUB_NAM1 As String = ""
        Dim SUB_NAM2 As String = ""

        ' Only marked rows are queried, and the checks above allow just one. The query takes
        ' subcontractors with SUB > 0 for this company, project and trade, cheapest first.
        For Each Zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In GWANZ.Rows
            If Zeile.Cells("DRU").Value = True Then

                Dim cmdDB As New System.Data.Odbc.OdbcCommand()

                Try
                    cmdDB.Connection = cnnPGMKAIBS

                    cmdDB.CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND SUB > ? ORDER BY SUMME ASC"

                    cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    cmdDB.Parameters.Add("GEWERK", OdbcType.Char).Value = Zeile.Cells("GNR").Value
                    cmdDB.Parameters.Add("SUB", OdbcType.Int).Value = 0

                    cmdDB.CommandType = CommandType.Text
                    daKABGOZ.SelectCommand = cmdDB
                    dtKABGOZ = New DataTable
                    daKABGOZ.Fill(dtKABGOZ)

                    ' When no bidders are found, the handler leaves with BIANZ unbound, the box
                    ' still checked and H_ART not switched.
                    If dtKABGOZ.Rows.Count = 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Keine Bieter gefunden.")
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
                        DollarStatus = 0
                        ASK()
                        Exit Sub
                    End If


                    ' Each subcontractor is taken once, at its lowest bid, because rows are
                    ' sorted by SUMME: 12,7,12 gives 12,7.
                    Dim SUB_ALT = 0
                    Dim SUB_GES As New System.Collections.Generic.HashSet(Of Integer)

                    For t = 0 To dtKABGOZ.Rows.Count - 1

                        ' HashSet.Add returns False for a SUB already seen, so later, dearer rows
                        ' of the same subcontractor are skipped.
                        If Not SUB_GES.Add(iBSInt(dtKABGOZ.Rows(t).Item("SUB"))) Then
                            Continue For
                        End If

                        SUB_ALT = iBSInt(dtKABGOZ.Rows(t).Item("SUB"))

                        ' L_HOLE_AD is handed SUB_ALT with SUB_NAM1 and SUB_NAM2. The new dtBI row
                        ' holds DRU False, the SUB number, SUB_NAM1, an empty fourth column and
                        ' SUB_NAM2.
                        L_HOLE_AD(SUB_ALT, SUB_NAM1, SUB_NAM2)

                        dtBI.Rows.Add(False, SUB_ALT, SUB_NAM1, "", SUB_NAM2)
                    Next t

                Catch ex As Exception
                    Dim StackTrace As New Diagnostics.StackTrace
                    Dim ErrX As New Fehlermeldung(StackTrace, ex, False)

                Finally

                End Try

            End If
        Next

        ' Rebinds the grid and then clears DRU on every bidder row, so the list starts with no
        ' bidder marked. H_ART then takes H_AUF_Org, and unchecking the box undoes this.
        BIANZ.DataSource = dtBI
        BIANZ.Show()

        For Each Zeile2 As Infragistics.Win.UltraWinGrid.UltraGridRow In BIANZ.Rows
            Zeile2.Cells("DRU").Value = False
        Next

        H_ART.Value = H_AUF_Org


    End Sub

    Private Sub tsm_OUTLOOK_Click(sender As Object, e As EventArgs) Handles tsm_OUTLOOK.Click

        ' Reopens the options drop-down after this item is clicked.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub tsm_BIEBA_Click(sender As Object, e As EventArgs) Handles tsm_BIEBA.Click

        ' Same as the handler above: the options drop-down opens again.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub B_LMA_Click(sender As Object, e As EventArgs) Handles B_LMA.Click

        ' Clears the attachment path and confirms with a message; the check below then hides this
        ' button, because the path is now empty.
        PfadnameAnhang = ""

        ASKText = ""
        PutItemID(ASKText, "T0", "Der Pfadname für den zusätzlichen Mailanhang wurde gelöscht.")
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
        DollarStatus = 0
        ASK()

        If PfadnameAnhang = "" Then
            B_LMA.Visible = False
        Else
            B_LMA.Visible = True
        End If

    End Sub

    Private Sub B_AM_MouseHover(sender As Object, e As EventArgs) Handles B_AM.MouseHover


        ' The tooltip is rebuilt on every hover, so it always shows the current attachment path.
        Dim PFAD As New UltraToolTipInfo("Pfadname für den zusätzlichen Mailanhang: " & PfadnameAnhang, ToolTipImage.Default, "eMail", DefaultableBoolean.Default)

        UTOOLTIP.SetUltraToolTip(B_AM, PFAD)

    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()

    End Sub

    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click

        ' Puts the form back to normal state at the screen origin with a fixed size of 1010 by
        ' 857; x_pos and y_pos are shared form fields and are reset as well.
        x_pos = 0
        y_pos = 0

        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, 1010, 857)

    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.Click
        ' Handles Click despite its name; StartMerker makes it do nothing while that flag is set,
        ' and afterwards the drop-down is reopened.
        If StartMerker Then Exit Sub

        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Runs only when CB_VB is checked. It reads every KABPOS row of the project whose OZ lies
    ''' between the two blank patterns OZA and OZE and whose KZ_STUFE is true, in OZ order.
    ''' </summary>
    Private Sub L_DEF_VB()

        If CB_VB.Checked = False Then Exit Sub

        Dim OZA As String
        Dim OZE As String

        OZA = "   :   :   :   :   :        :   "
        OZE = "   :   :   :   :   :        :zzz"

        Dim cmdDB As New System.Data.Odbc.OdbcCommand()

        Try

            cmdDB.Parameters.Clear()

            cmdDB.Connection = cnnPGMKAIBS

            cmdDB.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ? AND OZ <= ? AND KZ_STUFE = ? ORDER BY OZ"

            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdDB.Parameters.Add("OZ", OdbcType.Char).Value = OZA
            cmdDB.Parameters.Add("OZ", OdbcType.Char).Value = OZE
            MacheCmdParameterBool(cmdDB, "KZ_STUFE", True)
            cmdDB.CommandType = CommandType.Text
            daKABPOS.SelectCommand = cmdDB
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

            ' With no rows, the method returns here; the Finally block still disposes the command.
            If dtKABPOS.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception

            ' On a query error, a message with BI "F" is shown, and control then reaches the
            ' second Try with whatever dtKABPOS holds at that point.
            ASKText = ""
            PutItemID(ASKText, "T0", "Execption im SQL Script!")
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
            DollarStatus = 0
            ASK()

        Finally
            If (Not cmdDB Is Nothing) Then
                cmdDB.Dispose()
            End If
        End Try

        Try

            Dim Zeile As Integer
            Dim DRo_UP As System.Data.DataRow

            For Zeile = 0 To dtKABPOS.Rows.Count - 1

                KAS113.KAS113_LSHIFT(dtKABPOS.Rows(Zeile).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                ' Each stage row becomes a POSITION row with GRUPPE "100" and the shared
                ' Verbindung value. Its OZ is G_DROZ as it stands after the second KAS113_LSHIFT
                ' call.
                DRo_UP = LLDRUCK.Tables("POSITION").NewRow
                DRo_UP.Item("Verbindung") = Verbindung
                DRo_UP.Item("GRUPPE") = "100"
                KAS113.KAS113_LSHIFT(dtKABPOS.Rows(Zeile).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                DRo_UP.Item("OZ") = G_DROZ
                DRo_UP.Item("KURZTEXT") = iBSStr(dtKABPOS.Rows(Zeile).Item("TEXT")).Trim

                ' With RTF_AKTIV set, the stored RTF_LANG is used. An empty value compares equal
                ' to Nothing in VB, so the plain LANG text is loaded into RTB and its Rtf output
                ' is used instead; without RTF_AKTIV, only that conversion runs.
                If RTF_AKTIV Then
                    DRo_UP.Item("LANGTEXT") = iBSStr(dtKABPOS.Rows(Zeile).Item("RTF_LANG")).Trim
                    If DRo_UP.Item("LANGTEXT") = Nothing Then
                        RTB.Text = iBSStr(dtKABPOS.Rows(Zeile).Item("LANG")).Trim
                        DRo_UP.Item("LANGTEXT") = RTB.Rtf
                    End If
                Else
                    RTB.Text = iBSStr(dtKABPOS.Rows(Zeile).Item("LANG")).Trim
                    DRo_UP.Item("LANGTEXT") = RTB.Rtf
                End If


                ' Unchecked text options blank the texts after they are built, so the row is still
                ' added, just without those texts.
                If CB_LT.Checked = False Then DRo_UP.Item("LANGTEXT") = ""
                If CB_KT.Checked = False Then DRo_UP.Item("KURZTEXT") = ""

                LLDRUCK.Tables("POSITION").Rows.Add(DRo_UP)
                ' L_GR999 runs once for every row added.
                L_GR999()

            Next

        Catch ex As Exception
            Dim StackTrace As New Diagnostics.StackTrace
            Dim ErrX As New Fehlermeldung(StackTrace, ex, False)
        End Try


    End Sub

    Private Sub L_LESE_PX(_art As String, ByRef _tex As String)


        ' _tex is reset first, so the caller gets an empty string when no row matches or any error
        ' is swallowed, including a DBNull RTF_TEXT that fails to convert.
        _tex = ""

        Dim cmdDB As New System.Data.Odbc.OdbcCommand

        cmdDB.Parameters.Clear()

        Try

            cmdDB.Connection = cnnPGMKAIBS

            cmdDB.CommandText = "SELECT * FROM KABPRN WHERE FIRMA = ? AND PROJEKT = ? AND NUMMER = ?"
            cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            ' _art "A" reads NUMMER "250A"; any other value reads "250E". Only the first row found
            ' is used.
            If _art = "A" Then
                cmdDB.Parameters.Add("NUMMER", OdbcType.Char).Value = "250A"
            Else
                cmdDB.Parameters.Add("NUMMER", OdbcType.Char).Value = "250E"
            End If
            cmdDB.CommandType = CommandType.Text
            daKABPRN.SelectCommand = cmdDB
            dtKABPRN = New DataTable
            daKABPRN.Fill(dtKABPRN)

            If dtKABPRN.Rows.Count > 0 Then
                _tex = dtKABPRN.Rows(0).Item("RTF_TEXT")
            End If

        Catch ex As Exception

        Finally

        End Try

    End Sub

    Private Sub tsm_CENTER_Click(sender As Object, e As EventArgs) Handles tsm_CENTER.Click

        If tsm_CENTER.Checked = True Then

            ' Centres the form in the working area only while the menu item is checked. The /
            ' gives a Double that VB rounds to an Integer: (1040 - 857) / 2 = 91.5 becomes 92.
            Me.Top = (My.Computer.Screen.WorkingArea.Height - Me.Height) / 2
            Me.Left = (My.Computer.Screen.WorkingArea.Width - Me.Width) / 2

        End If
    End Sub

    ''' <summary>
    ''' Cached bold 8-point font built from FTAfx; F5, F7 and F8 share it, so hovering does not make
    ''' a new Font each time.
    ''' </summary>
    Private _FTAfett As Font

    Private Function FettFont() As Font
        If _FTAfett Is Nothing Then _FTAfett = New Font(FTAfx, 8, FontStyle.Bold)
        Return _FTAfett
    End Function

    ''' <summary>
    ''' Hover shows FTAbs with the bold font and moves focus to the button; MouseLeave restores
    ''' FTAbi and FTAf0.
    ''' </summary>
    Private Sub F5_MouseEnter(sender As Object, e As EventArgs) Handles F5.MouseEnter

        F5.ForeColor = FTAbs
        F5.Font = FettFont()

        F5.Focus()

    End Sub

    Private Sub F5_MouseLeave(sender As Object, e As EventArgs) Handles F5.MouseLeave

        F5.ForeColor = FTAbi
        F5.Font = FTAf0

    End Sub

    ''' <summary>
    ''' Same hover styling and focus move as F5, applied to F7.
    ''' </summary>
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter

        F7.ForeColor = FTAbs
        F7.Font = FettFont()

        F7.Focus()

    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave

        F7.ForeColor = FTAbi
        F7.Font = FTAf0

    End Sub

    ''' <summary>
    ''' Same hover styling and focus move as F5, applied to F8.
    ''' </summary>
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter

        F8.ForeColor = FTAbs
        F8.Font = FettFont()

        F8.Focus()

    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave

        F8.ForeColor = FTAbi
        F8.Font = FTAf0

    End Sub

End Class
