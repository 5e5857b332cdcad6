' Loads the VAT keys into the drop-down DD_UST on the KABPR111 form and handles several of the
' form's menu and hover events. L_HOLE_MW first reads the FIGLOBAL parameter row from FISTAMM to
' decide which company and key group supply the keys. It then queries GLSL_UST for that pair and
' binds a two-column KEY/TEX table to DD_UST, whose InitializeLayout handler shows only the text
' column. The font menu handlers store a family name in BAR_Global.FTAfx, which the F3 to F11
' hover handlers read each time they build their bold font.
Imports System.Data
Imports System.Data.Odbc
Imports System.Drawing.Drawing2D
Imports VB = Microsoft.VisualBasic
Imports GL
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Upselling"

    ''' <summary>
    ''' Picks a company and key group, then fills DD_UST from GLSL_UST. When no GLSL_UST rows match,
    ''' the user gets a one-button message, DD_UST is hidden and the method returns without binding
    ''' anything.
    ''' </summary>
    Public Sub L_HOLE_MW()
        '        Kategorie Schlüssel     Schlüsselname       Status	Bezeichnung
        'FISTAMM    FIRMA	        PARA	    Global	        L	Status: L => [US]-Firma aus Firmenstammdaten holen (aktuelle Firma)
        '                                                           T => [US]-Firma aus globaler Firma holen (GLOBAL)

        Dim HoleUS As Boolean = False
        Dim APARA As String = ""
        ' These defaults apply when FISTAMM has no parameter row: the current [US] company and the
        ' group "GLOBAL".
        Dim US_Firma_Akt As Integer = BAR_Global.US_FIRMA
        Dim SL_UST_Tabelle As String = "GLOBAL"

        '--- Festlegen der [US]-Firma entweder aus Firmenstammdaten {LOKAL} oder aus [GLOBAL]-Firma 
        Using cmdFISTAMM As New OdbcCommand
            ' Any error in this block is swallowed, so the key query below runs with whatever
            ' company and group were set before the failure, the defaults included.
            Try
                cmdFISTAMM.Parameters.Clear()

                cmdFISTAMM.Connection = cnnPGMDBIBS
                cmdFISTAMM.CommandText = "SELECT * FROM FISTAMM WHERE FIRMA = ? AND IDENT = ? AND SO_NR = ? AND BENUTZER = ?"
                cmdFISTAMM.Parameters.Add("FIRMA", OdbcType.Int).Value = US_Firma_Akt
                cmdFISTAMM.Parameters.Add("IDENT", OdbcType.Char).Value = "PARA"
                cmdFISTAMM.Parameters.Add("SO_NR", OdbcType.Char).Value = "FIGLOBAL"
                cmdFISTAMM.Parameters.Add("BENUTZER", OdbcType.Char).Value = "*"
                cmdFISTAMM.CommandType = CommandType.Text
                daFISTAMM.SelectCommand = cmdFISTAMM

                dtFISTAMM = New DataTable
                daFISTAMM.Fill(dtFISTAMM)

                If dtFISTAMM.Rows.Count > 0 Then
                    ' DATEN holds a keyed parameter string, and the GLOBAL, SL_UST and SL_UST_GRP
                    ' items are read from it through GetItemID.
                    APARA = dtFISTAMM.Rows(0)("DATEN")
                    '--- Sind wir global? 
                    If iBSStr(GetItemID(APARA, "GLOBAL")).Trim.ToUpper = "T" Then
                        HoleUS = True
                    Else
                        HoleUS = False
                    End If
                    ' Once a parameter row exists, the group comes from its SL_UST item whatever
                    ' the GLOBAL flag says. The "GLOBAL" default therefore survives only when no
                    ' row is found or the read fails before this line.
                    SL_UST_Tabelle = iBSStr(GetItemID(APARA, "SL_UST")).Trim
                    ' Only the pair GLOBAL = "T" and SL_UST = "G" switches to the group in
                    ' SL_UST_GRP and to company 0. For example, GLOBAL "T", SL_UST "G" and
                    ' SL_UST_GRP "EU" query FIRMA 0 with GRP "EU". GLOBAL "F" with SL_UST "G"
                    ' keeps the current company and uses the group "G".
                    If HoleUS And SL_UST_Tabelle = "G" Then
                        SL_UST_Tabelle = iBSStr(GetItemID(APARA, "SL_UST_GRP")).Trim
                        US_Firma_Akt = 0
                    End If
                End If
            Catch ex As Exception
            Finally

            End Try
        End Using

        '--- Füllen Umsatzsteuerschlüssel in Combo
        Using cmdGLSL_UST As New OdbcCommand
            Try
                cmdGLSL_UST.Parameters.Clear()
                cmdGLSL_UST.Connection = cnnPGMDBIBS
                ' ORDER BY SL_UST sets the order in which the keys appear in the drop-down,
                ' because the loop below copies the rows in query order.
                cmdGLSL_UST.CommandText = "SELECT * FROM GLSL_UST WHERE FIRMA = ? AND GRP = ? ORDER BY SL_UST"
                cmdGLSL_UST.Parameters.Add("FIRMA", OdbcType.Int).Value = US_Firma_Akt
                cmdGLSL_UST.Parameters.Add("GRP", OdbcType.Char).Value = SL_UST_Tabelle
                cmdGLSL_UST.CommandType = CommandType.Text
                daGLSL_UST.SelectCommand = cmdGLSL_UST

                dtGLSL_UST = New DataTable
                daGLSL_UST.Fill(dtGLSL_UST)

                ' ASKText is filled slot by slot before ASK is called. T0 carries the only text
                ' line, naming the company that was searched, and B0 "OK" is the only button
                ' label.
                If dtGLSL_UST.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Umsatzsteuerdaten in der [US]-Firma: '" & US_Firma_Akt & "'gefunden!")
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
                    Call ASK()
                    ' No data source is bound on this path, and Exit Sub still disposes the
                    ' command through the Using block.
                    DD_UST.Hide()
                    Exit Sub
                End If
            Catch ex As Exception
                ' The error is reported but the method does not stop here. The display table below
                ' is still built from whatever dtGLSL_UST holds at that point.
                Dim st As New StackTrace(True)
                Dim Fehler As New GL.Fehlermeldung(st, ex, False, "")
            Finally

            End Try

            '--- Anlegen zusätzliche Table für UST-Schlüsselanzeige mit Werten
            Dim tblTAGKA As DataTable
            tblTAGKA = New DataTable
            With tblTAGKA
                .Clear()
                .Columns.Clear()
                .Columns.Add("KEY", GetType(String))
                .Columns.Add("TEX", GetType(String))
                ' The leading blank row gives the list an entry with an empty KEY and empty text,
                ' so no key can be chosen.
                .Rows.Add("", "")
                Dim I_akt As Integer
                For I_akt = 0 To dtGLSL_UST.Rows.Count - 1
                    ' Each KEY is the trimmed SL_UST, and TEX joins key, description and rate. For
                    ' example, SL_UST "A1", BEZ "Voll" and SATZ 19 give the TEX "A1 · Voll · (19
                    ' %)".
                    .Rows.Add(iBSStr(dtGLSL_UST.Rows(I_akt)("SL_UST")).Trim, iBSStr(dtGLSL_UST.Rows(I_akt)("SL_UST")).Trim & " · " _
                               & iBSStr(dtGLSL_UST.Rows(I_akt)("BEZ")).Trim & " · (" & iBSInt(dtGLSL_UST.Rows(I_akt)("SATZ")) & " %)")
                Next
                ' The list shows TEX, while the value taken from a chosen row is its KEY.
                DD_UST.DataSource = tblTAGKA
                DD_UST.DisplayMember = "TEX"
                DD_UST.ValueMember = "KEY"
            End With
        End Using


    End Sub

    ''' <summary>
    ''' Formats DD_UST's band 0 as a single-level, header-less, read-only list with hot-tracking.
    ''' Only the TEX column is visible. Errors are reported through GL.Fehlermeldung.
    ''' </summary>
    Private Sub DD_UST_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DD_UST.InitializeLayout
        Try
            Dim Band As UltraGridBand = e.Layout.Bands(0)

            ' Group setup sits in its own empty Try so that a failure here does not skip the rest
            ' of the layout.
            Try
                Band.LevelCount = 1
                Band.GroupHeadersVisible = False
                Band.Groups.Add("T1")

            Catch ex As Exception

            End Try

            e.Layout.GroupByBox.Hidden = True
            Band.ColHeadersVisible = False

            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            DD_UST.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            DD_UST.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue


            ' Every column becomes read-only and is placed in group T1. Keys are compared in lower
            ' case, so "TEX" matches "tex", and every other column, KEY included, is hidden.
            For Each oCol As UltraGridColumn In Band.Columns
                oCol.CellActivation = Activation.NoEdit
                oCol.Group = Band.Groups("T1")

                Select Case oCol.Key.ToLower

                    Case "tex"

                        oCol.Header.Caption = "Wählen Sie den Umsatzsteuerschlüssel."
                        oCol.Header.ToolTipText = ""
                        oCol.Width = 250

                        oCol.Header.Appearance.TextHAlign = HAlign.Left
                        oCol.Header.Appearance.BackColor = BAR_Global.HeaderFarbe

                        oCol.CellAppearance.TextHAlign = HAlign.Left

                        oCol.CellAppearance.ForeColor = OZANZ_FARBE_V
                        oCol.CellAppearance.BackColor = OZANZ_FARBE_H

                        oCol.AllowRowFiltering = DefaultableBoolean.False
                        oCol.Level = 0

                    Case Else
                        oCol.Hidden = True

                End Select

            Next
            Dim I_Pos As Integer = 0
            ' With KEY hidden, this puts TEX first in the visible column order.
            e.Layout.Bands(0).Columns("TEX").Header.VisiblePosition = I_Pos
            I_Pos += 1

            Dim SetFontRed As Boolean = False
            Dim SetFontRed_Color As Color = Color.Red


            For Each row As UltraGridRow In DD_UST.Rows
                If SetFontRed = True Then
                    row.Cells("TYP").Appearance.ForeColor = SetFontRed_Color
                End If
            Next

        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim Fehler As New GL.Fehlermeldung(st, ex, False, "")

        End Try

    End Sub

#End Region

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The title is rebuilt on every tick so the clock part stays current. Substring(0, 5)
        ' keeps the first five characters of the long time. "14:05:33" becomes "14:05", but a
        ' format with a one-digit hour such as "9:05:33" gives "9:05:".
        Me.Text = AlteStruktur & "[" & PR_FIRMA & "] · " & Me_Text & " · " & AppVar.BENUTZER & " · " & AppVar.FIRMA & " - " & AppVar.BEZ_FIRMA & _
            " · " & H_NUMMER.Value & " - " & A_PROJEKT.Value & " [" & DateTime.Now.ToLongDateString & " / " & DateTime.Now.ToLongTimeString.Substring(0, 5) & "]"
    End Sub

    Private Sub tsm_QUI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_QUI.Click
        ' Forwards to tsm_QUICKY so both menu entries run the same action.
        Me.tsm_QUICKY.PerformClick()
    End Sub

    Private Sub tsm_DT111_Click(sender As Object, e As EventArgs) Handles tsm_DT111.Click
        ' Hands the program name to L_AUFRUF, which opens that program.
        L_AUFRUF("KABDT111")
    End Sub
    ''' <summary>
    ''' Same pattern as tsm_DT111, with the program name KABEU111.
    ''' </summary>
    Private Sub tsm_EU111_Click(sender As Object, e As EventArgs) Handles tsm_EU111.Click
        L_AUFRUF("KABEU111")
    End Sub

    ''' <summary>
    ''' The font menu handlers all follow one pattern. The font family is stored in both branches,
    ''' so the next F-key hover uses it whichever branch runs.
    ''' </summary>
    Private Sub tsm_FTA_00_Click(sender As Object, e As EventArgs) Handles tsm_FTA_00.Click
        '-Variablen
        BAR_Global.FTAfx = "Microsoft Sans Serif"

        '----- Haken-Schleife
        If Me.tsm_FTA_00.Checked = True Then
        Else
            ' If the item is unchecked at this point, it is checked again and the menu path is
            ' reopened. The handler then returns before clearing the other items.
            Me.tsm_FTA_00.Checked = True
            Me.tsm_PROGRAMME.ShowDropDown()
            Me.tsm_EIN.ShowDropDown()
            Me.tsm_KADFA900.ShowDropDown()
            Me.tsm_FTA.ShowDropDown()

            Exit Sub
        End If

        ' When the item is already checked, all seven other font items are unchecked, so only this
        ' one stays marked.
        Me.tsm_FTA_01.Checked = False : Me.tsm_FTA_02.Checked = False : Me.tsm_FTA_03.Checked = False : Me.tsm_FTA_04.Checked = False
        Me.tsm_FTA_05.Checked = False : Me.tsm_FTA_05.Checked = False : Me.tsm_FTA_06.Checked = False : Me.tsm_FTA_07.Checked = False

        ' The menu chain is reopened from the top menu down to tsm_FTA, which leaves the font list
        ' open after a choice.
        Me.tsm_PROGRAMME.ShowDropDown()
        Me.tsm_EIN.ShowDropDown()
        Me.tsm_KADFA900.ShowDropDown()
        Me.tsm_FTA.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same pattern as tsm_FTA_00, storing "Broadway".
    ''' </summary>
    Private Sub tsm_FTA_01_Click(sender As Object, e As EventArgs) Handles tsm_FTA_01.Click
        '-Variablen
        BAR_Global.FTAfx = "Broadway"

        '----- Haken-Schleife
        If Me.tsm_FTA_01.Checked = True Then
        Else
            Me.tsm_FTA_01.Checked = True
            Me.tsm_PROGRAMME.ShowDropDown()
            Me.tsm_EIN.ShowDropDown()
            Me.tsm_KADFA900.ShowDropDown()
            Me.tsm_FTA.ShowDropDown()

            Exit Sub
        End If

        Me.tsm_FTA_00.Checked = False : Me.tsm_FTA_02.Checked = False : Me.tsm_FTA_03.Checked = False : Me.tsm_FTA_04.Checked = False
        Me.tsm_FTA_05.Checked = False : Me.tsm_FTA_05.Checked = False : Me.tsm_FTA_06.Checked = False : Me.tsm_FTA_07.Checked = False

        Me.tsm_PROGRAMME.ShowDropDown()
        Me.tsm_EIN.ShowDropDown()
        Me.tsm_KADFA900.ShowDropDown()
        Me.tsm_FTA.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same pattern, storing "Comic Sans MS".
    ''' </summary>
    Private Sub tsm_FTA_02_Click(sender As Object, e As EventArgs) Handles tsm_FTA_02.Click
        '-Variablen
        BAR_Global.FTAfx = "Comic Sans MS"

        '----- Haken-Schleife
        If Me.tsm_FTA_02.Checked = True Then
        Else
            Me.tsm_FTA_02.Checked = True
            Me.tsm_PROGRAMME.ShowDropDown()
            Me.tsm_EIN.ShowDropDown()
            Me.tsm_KADFA900.ShowDropDown()
            Me.tsm_FTA.ShowDropDown()

            Exit Sub
        End If

        Me.tsm_FTA_00.Checked = False : Me.tsm_FTA_01.Checked = False : Me.tsm_FTA_03.Checked = False : Me.tsm_FTA_04.Checked = False
        Me.tsm_FTA_05.Checked = False : Me.tsm_FTA_06.Checked = False : Me.tsm_FTA_07.Checked = False

        Me.tsm_PROGRAMME.ShowDropDown()
        Me.tsm_EIN.ShowDropDown()
        Me.tsm_KADFA900.ShowDropDown()
        Me.tsm_FTA.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same pattern, storing "Old English Text MT".
    ''' </summary>
    Private Sub tsm_FTA_03_Click(sender As Object, e As EventArgs) Handles tsm_FTA_03.Click
        '-Variablen
        BAR_Global.FTAfx = "Old English Text MT"

        '----- Haken-Schleife
        If Me.tsm_FTA_03.Checked = True Then
        Else
            Me.tsm_FTA_03.Checked = True
            Me.tsm_PROGRAMME.ShowDropDown()
            Me.tsm_EIN.ShowDropDown()
            Me.tsm_KADFA900.ShowDropDown()
            Me.tsm_FTA.ShowDropDown()

            Exit Sub
        End If

        Me.tsm_FTA_00.Checked = False : Me.tsm_FTA_01.Checked = False : Me.tsm_FTA_02.Checked = False : Me.tsm_FTA_04.Checked = False
        Me.tsm_FTA_05.Checked = False : Me.tsm_FTA_06.Checked = False : Me.tsm_FTA_07.Checked = False

        Me.tsm_PROGRAMME.ShowDropDown()
        Me.tsm_EIN.ShowDropDown()
        Me.tsm_KADFA900.ShowDropDown()
        Me.tsm_FTA.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same pattern, storing "Forte".
    ''' </summary>
    Private Sub tsm_FTA_04_Click(sender As Object, e As EventArgs) Handles tsm_FTA_04.Click
        '-Variablen
        BAR_Global.FTAfx = "Forte"

        '----- Haken-Schleife
        If Me.tsm_FTA_04.Checked = True Then
        Else
            Me.tsm_FTA_04.Checked = True
            Me.tsm_PROGRAMME.ShowDropDown()
            Me.tsm_EIN.ShowDropDown()
            Me.tsm_KADFA900.ShowDropDown()
            Me.tsm_FTA.ShowDropDown()

            Exit Sub
        End If

        Me.tsm_FTA_00.Checked = False : Me.tsm_FTA_01.Checked = False : Me.tsm_FTA_02.Checked = False : Me.tsm_FTA_03.Checked = False
        Me.tsm_FTA_05.Checked = False : Me.tsm_FTA_06.Checked = False : Me.tsm_FTA_07.Checked = False

        Me.tsm_PROGRAMME.ShowDropDown()
        Me.tsm_EIN.ShowDropDown()
        Me.tsm_KADFA900.ShowDropDown()
        Me.tsm_FTA.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same pattern, storing "Segoe Script".
    ''' </summary>
    Private Sub tsm_FTA_05_Click(sender As Object, e As EventArgs) Handles tsm_FTA_05.Click
        '-Variablen
        BAR_Global.FTAfx = "Segoe Script"

        '----- Haken-Schleife
        If Me.tsm_FTA_05.Checked = True Then
        Else
            Me.tsm_FTA_05.Checked = True
            Me.tsm_PROGRAMME.ShowDropDown()
            Me.tsm_EIN.ShowDropDown()
            Me.tsm_KADFA900.ShowDropDown()
            Me.tsm_FTA.ShowDropDown()

            Exit Sub
        End If

        Me.tsm_FTA_00.Checked = False : Me.tsm_FTA_01.Checked = False : Me.tsm_FTA_02.Checked = False : Me.tsm_FTA_03.Checked = False
        Me.tsm_FTA_04.Checked = False : Me.tsm_FTA_06.Checked = False : Me.tsm_FTA_07.Checked = False

        Me.tsm_PROGRAMME.ShowDropDown()
        Me.tsm_EIN.ShowDropDown()
        Me.tsm_KADFA900.ShowDropDown()
        Me.tsm_FTA.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same pattern, storing "Baskerville Old Face".
    ''' </summary>
    Private Sub tsm_FTA_06_Click(sender As Object, e As EventArgs) Handles tsm_FTA_06.Click
        '-Variablen
        BAR_Global.FTAfx = "Baskerville Old Face"

        '----- Haken-Schleife
        If Me.tsm_FTA_06.Checked = True Then
        Else
            Me.tsm_FTA_06.Checked = True
            Me.tsm_PROGRAMME.ShowDropDown()
            Me.tsm_EIN.ShowDropDown()
            Me.tsm_KADFA900.ShowDropDown()
            Me.tsm_FTA.ShowDropDown()

            Exit Sub
        End If

        Me.tsm_FTA_00.Checked = False : Me.tsm_FTA_01.Checked = False : Me.tsm_FTA_02.Checked = False : Me.tsm_FTA_03.Checked = False
        Me.tsm_FTA_04.Checked = False : Me.tsm_FTA_05.Checked = False : Me.tsm_FTA_07.Checked = False

        Me.tsm_PROGRAMME.ShowDropDown()
        Me.tsm_EIN.ShowDropDown()
        Me.tsm_KADFA900.ShowDropDown()
        Me.tsm_FTA.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same pattern, storing "Jokerman".
    ''' </summary>
    Private Sub tsm_FTA_07_Click(sender As Object, e As EventArgs) Handles tsm_FTA_07.Click
        '-Variablen
        BAR_Global.FTAfx = "Jokerman"

        '----- Haken-Schleife
        If Me.tsm_FTA_07.Checked = True Then
        Else
            Me.tsm_FTA_07.Checked = True
            Me.tsm_PROGRAMME.ShowDropDown()
            Me.tsm_EIN.ShowDropDown()
            Me.tsm_KADFA900.ShowDropDown()
            Me.tsm_FTA.ShowDropDown()

            Exit Sub
        End If

        Me.tsm_FTA_00.Checked = False : Me.tsm_FTA_01.Checked = False : Me.tsm_FTA_02.Checked = False : Me.tsm_FTA_03.Checked = False
        Me.tsm_FTA_04.Checked = False : Me.tsm_FTA_05.Checked = False : Me.tsm_FTA_06.Checked = False

        Me.tsm_PROGRAMME.ShowDropDown()
        Me.tsm_EIN.ShowDropDown()
        Me.tsm_KADFA900.ShowDropDown()
        Me.tsm_FTA.ShowDropDown()
    End Sub

    'F3
    Private Sub F3_MouseEnter(sender As Object, e As EventArgs) Handles F3.MouseEnter
        ' Each hover creates a new 8-point bold Font in the family chosen through the font menu,
        ' takes focus, and switches to the highlight colour FTAbs. The matching MouseLeave handler
        ' releases this Font.
        F3.ForeColor = BAR_Global.FTAbs : F3.Font = New Font(BAR_Global.FTAfx, 8, FontStyle.Bold) : F3.Focus()
    End Sub
    Private Sub F3_MouseLeave(sender As Object, e As EventArgs) Handles F3.MouseLeave
        ' The shared font FTAf0 is assigned before the previous Font is disposed, so the control
        ' never holds a disposed font. FTAf0 itself is never disposed, because it is shared by all
        ' these controls.
        Dim altFont As Font = F3.Font : F3.ForeColor = BAR_Global.FTAbi : F3.Font = BAR_Global.FTAf0 : If altFont IsNot BAR_Global.FTAf0 Then altFont.Dispose()
    End Sub

    'F4
    Private Sub F4_MouseEnter(sender As Object, e As EventArgs) Handles F4.MouseEnter
        ' Same hover pattern as F3, applied to F4.
        F4.ForeColor = BAR_Global.FTAbs : F4.Font = New Font(BAR_Global.FTAfx, 8, FontStyle.Bold) : F4.Focus()
    End Sub
    Private Sub F4_MouseLeave(sender As Object, e As EventArgs) Handles F4.MouseLeave
        ' Same release pattern as F3: it restores FTAf0 and FTAbi, then disposes only a font
        ' created by MouseEnter.
        Dim altFont As Font = F4.Font : F4.ForeColor = BAR_Global.FTAbi : F4.Font = BAR_Global.FTAf0 : If altFont IsNot BAR_Global.FTAf0 Then altFont.Dispose()
    End Sub

    'F5
    Private Sub F5_MouseEnter(sender As Object, e As EventArgs) Handles F5.MouseEnter
        ' Same hover pattern as F3, applied to F5.
        F5.ForeColor = BAR_Global.FTAbs : F5.Font = New Font(BAR_Global.FTAfx, 8, FontStyle.Bold) : F5.Focus()
    End Sub
    Private Sub F5_MouseLeave(sender As Object, e As EventArgs) Handles F5.MouseLeave
        Dim altFont As Font = F5.Font : F5.ForeColor = BAR_Global.FTAbi : F5.Font = BAR_Global.FTAf0 : If altFont IsNot BAR_Global.FTAf0 Then altFont.Dispose()
    End Sub

    'F6
    Private Sub F6_MouseEnter(sender As Object, e As EventArgs) Handles F6.MouseEnter
        ' Same hover pattern as F3, applied to F6.
        F6.ForeColor = BAR_Global.FTAbs : F6.Font = New Font(BAR_Global.FTAfx, 8, FontStyle.Bold) : F6.Focus()
    End Sub
    Private Sub F6_MouseLeave(sender As Object, e As EventArgs) Handles F6.MouseLeave
        Dim altFont As Font = F6.Font : F6.ForeColor = BAR_Global.FTAbi : F6.Font = BAR_Global.FTAf0 : If altFont IsNot BAR_Global.FTAf0 Then altFont.Dispose()
    End Sub

    'F7
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        ' Same hover pattern as F3, applied to F7.
        F7.ForeColor = BAR_Global.FTAbs : F7.Font = New Font(BAR_Global.FTAfx, 8, FontStyle.Bold) : F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        Dim altFont As Font = F7.Font : F7.ForeColor = BAR_Global.FTAbi : F7.Font = BAR_Global.FTAf0 : If altFont IsNot BAR_Global.FTAf0 Then altFont.Dispose()
    End Sub

    'F8
    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        ' Same hover pattern as F3, applied to F8.
        F8.ForeColor = BAR_Global.FTAbs : F8.Font = New Font(BAR_Global.FTAfx, 8, FontStyle.Bold) : F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        Dim altFont As Font = F8.Font : F8.ForeColor = BAR_Global.FTAbi : F8.Font = BAR_Global.FTAf0 : If altFont IsNot BAR_Global.FTAf0 Then altFont.Dispose()
    End Sub

    'F9
    Private Sub F9_MouseEnter(sender As Object, e As EventArgs) Handles F9.MouseEnter
        ' Same hover pattern as F3, applied to F9.
        F9.ForeColor = BAR_Global.FTAbs : F9.Font = New Font(BAR_Global.FTAfx, 8, FontStyle.Bold) : F9.Focus()
    End Sub
    Private Sub F9_MouseLeave(sender As Object, e As EventArgs) Handles F9.MouseLeave
        Dim altFont As Font = F9.Font : F9.ForeColor = BAR_Global.FTAbi : F9.Font = BAR_Global.FTAf0 : If altFont IsNot BAR_Global.FTAf0 Then altFont.Dispose()
    End Sub

    'F11
    Private Sub F11_MouseEnter(sender As Object, e As EventArgs) Handles F11.MouseEnter
        ' Same hover pattern as F3, applied to F11.
        F11.ForeColor = BAR_Global.FTAbs : F11.Font = New Font(BAR_Global.FTAfx, 8, FontStyle.Bold) : F11.Focus()
    End Sub
    Private Sub F11_MouseLeave(sender As Object, e As EventArgs) Handles F11.MouseLeave
        Dim altFont As Font = F11.Font : F11.ForeColor = BAR_Global.FTAbi : F11.Font = BAR_Global.FTAf0 : If altFont IsNot BAR_Global.FTAf0 Then altFont.Dispose()
    End Sub

    Private Sub tsm_PF_Click(sender As Object, e As EventArgs) Handles tsm_PF.Click
        ' The check state of tsm_PVANZ_alt decides which field gets focus: PVANZ_alt when checked,
        ' otherwise PVANZ.
        If Me.tsm_PVANZ_alt.Checked = True Then
            Me.PVANZ_alt.Focus()
        Else
            Me.PVANZ.Focus()
        End If
    End Sub
End Class
