' Runs an input form: it switches controls and function-key buttons between entry and change mode,
' sets fonts, reads rows from GLADRES, GLADAP and GLADBEM, and copies values between data rows and
' editor controls. The read methods share one pattern: reset DollarStatus, run a parameterized
' query on cnnPGMDBIBS through a shared data adapter into a new DataTable field, and mark an empty
' result with a negative DollarStatus. Callers must check DollarStatus and read that table field
' before the next read replaces it. F2 to F11 and Escape on the keyboard are routed to the buttons
' F3 to F11, whose Enabled state L_SCHALTEN sets. The DB2 and 2DB helpers treat zero and empty as
' the same value in both directions.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports combit.ListLabel27.DataProviders
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Aloaha_ZUGFeRD

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Entry mode is chosen when ebene is 1 and change mode for any other value. The common steps
    ''' run first so that the change-mode branch can override them, for example by disabling
    ''' H_NUMMER and A_PROJEKT again.
    ''' </summary>
    Private Sub L_SCHALTEN()
        'Datum: 27.03.2013
        'Beschreibung: Schaltet die Oberfläche je nach Erfassungs-/Änderungsmodus

        ADANZ.Hide()
        SAANZ.Show()
        If tsm_PVANZ_alt.Checked = True Then
            PVANZ_alt.Show()
        End If

        H_NUMMER.Enabled = True
        A_PROJEKT.Enabled = True

        ' Exactly one of PRANZ and STANZ is enabled, depending on whether the list or grid display
        ' option is checked. The same test in change mode disables that same control again.
        If tsm_ANZ_LI.Checked = True Or tsm_ANZ_GR.Checked = True Then
            PRANZ.Enabled = True
        Else
            STANZ.Enabled = True
        End If

        If ebene = 1 Then
            'Erfassungsmodus
            F7.Text = "F7: Ende"

            ' F7 is not set in this branch, so it keeps the enabled state it already had.
            F3.Enabled = True
            F4.Enabled = True
            F5.Enabled = True
            F6.Enabled = True
            F8.Enabled = False
            F9.Enabled = True
            F11.Enabled = True
            GB_ALG.Text = "Allgemein"
        Else
            'Änderungsmodus
            GB_ALG.Text = "Allgemein [Änderungsmodus]"
            ' L_ANZ_PRO is called with the current H_NUMMER before H_NUMMER is locked, while the
            ' number is still the one the user entered.
            L_ANZ_PRO(H_NUMMER.Value)
            If tsm_ANZ_LI.Checked = True Or tsm_ANZ_GR.Checked = True Then
                PRANZ.Enabled = False
            Else
                STANZ.Enabled = False
            End If

            F7.Text = "F7: Abbruch"

            H_NUMMER.Enabled = False
            A_PROJEKT.Enabled = False

            ' Keyboard shortcuts follow these flags, because ProcessDialogKey only clicks buttons
            ' and PerformClick does nothing on a disabled button.
            F3.Enabled = False
            F4.Enabled = False
            F5.Enabled = False
            F6.Enabled = False
            F7.Enabled = True
            F8.Enabled = True
            F9.Enabled = False
            F11.Enabled = False

        End If

    End Sub
    ''' <summary>
    ''' SAANZ and, if the option is on, PVANZ_alt are shown first. ADANZ then replaces PVANZ_alt
    ''' only when the current field is an address field and an address is loaded.
    ''' </summary>
    Private Sub L_GRID_EA()

        SAANZ.Show()
        If tsm_PVANZ_alt.Checked = True Then
            PVANZ_alt.Show()
        End If

        If AKT_FELD = "BAUHERR" Or AKT_FELD = "PLANUNG" Or AKT_FELD = "BIETER" Then

            ' With no address loaded (ADNR is 0), the method leaves before ADANZ is shown, so
            ' PVANZ_alt stays visible even on an address field.
            If ADNR = 0 Then Exit Sub
            ADANZ.Show()
            If tsm_PVANZ_alt.Checked = True Then
                PVANZ_alt.Hide()
            End If
        Else
            ADANZ.Hide()
            If tsm_PVANZ_alt.Checked = True Then
                PVANZ_alt.Show()
            End If

        End If

    End Sub
    ''' <summary>
    ''' Three cases apply in order: the global setting "Bold", then the local bold menu option, then
    ''' the global setting "Regular". If none matches, no font is changed.
    ''' </summary>
    Private Sub L_SCHRIST()
        'Datum: 27.03.2013
        'Beschreibung: Setzt die Schriften je nach Globaler Sucheinstellung

        If BAR_Global.SCHRIST = "Bold" Then
            ' Me.Controls holds only the form's direct children. The explicit assignments that
            ' follow must come after this loop, because the loop would otherwise overwrite them.
            For Each rowctrl As Control In Me.Controls
                rowctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Next rowctrl
            ' H_NUMMER is the only control set to 9 pt, so it stands out against the 8 pt bold
            ' used everywhere else.
            H_NUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
            A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            LB_UPROVON.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            LB_Zusatztext_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            LB_Zusatztext_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            LB_Zusatztext_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            LB_Zusatztext_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            LB_Zusatztext_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            LB_BRIEFBOGEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
        Else
            ' The local option gives the same bold result as the global "Bold" setting. It is
            ' checked only when the global setting is not "Bold".
            If tsm_SCHRIST1.Checked = True Then
                For Each rowctrl As Control In Me.Controls
                    rowctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
                Next rowctrl
                H_NUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
                A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
                LB_UPROVON.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
                LB_Zusatztext_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
                LB_Zusatztext_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
                LB_Zusatztext_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
                LB_Zusatztext_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
                LB_Zusatztext_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
                LB_BRIEFBOGEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
            Else
                If BAR_Global.SCHRIST = "Regular" Then
                    For Each rowctrl As Control In Me.Controls
                        rowctrl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    Next rowctrl
                    ' In regular mode H_NUMMER, A_PROJEKT and the search box tstb_SUEIN stay bold,
                    ' while every other control and the named labels become regular.
                    H_NUMMER.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
                    A_PROJEKT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
                    tstb_SUEIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold)
                    LB_UPROVON.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    LB_Zusatztext_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    LB_Zusatztext_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    LB_Zusatztext_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    LB_Zusatztext_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    LB_Zusatztext_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    LB_BRIEFBOGEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                End If
            End If
        End If

    End Sub
    Private Sub L_LESE_MA(_ident As Integer)

        ' DollarStatus is reset first, so -1 afterwards always means no GLADAP row was read for this IDENT.
        ' dtGLADAP is replaced on each call, so rows from an earlier call are dropped.
        DollarStatus = 0

        ' The command is disposed in Finally, which also runs when Catch leaves with Exit Sub.
        Dim odbcCommand As New System.Data.Odbc.OdbcCommand
        Try
            With odbcCommand

                .Parameters.Clear()
                .Connection = cnnPGMDBIBS
                .CommandText = "SELECT * FROM GLADAP WHERE IDENT = ? ORDER BY NAME"
                .Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = _ident
                .CommandType = System.Data.CommandType.Text

                daGLADAP.SelectCommand = odbcCommand
                dtGLADAP = New DataTable
                daGLADAP.Fill(dtGLADAP)
                If dtGLADAP.Rows.Count = 0 Then DollarStatus = -1
            End With
        Catch ex As Exception
            ' On a query error the exception goes to Fehlermeldung with the current stack trace,
            ' and dtGLADAP keeps whatever Fill managed to load before the error.
            DollarStatus = -1
            Dim objStackTrace As New StackTrace
            Dim objFehlermeldung As New Fehlermeldung(objStackTrace, ex, False, "")
            Exit Sub
        Finally
            odbcCommand.Dispose()
        End Try
    End Sub
    Private Sub L_LESE_BM(_ident As Integer)

        ' DollarStatus is reset first, so -1 afterwards always means no GLADBEM row was read for this
        ' IDENT. dtGLADBEM is replaced on each call.
        DollarStatus = 0

        ' Same pattern as L_LESE_MA, but for GLADBEM and without a sort order.
        Dim odbcCommand As New System.Data.Odbc.OdbcCommand
        Try
            With odbcCommand

                .Parameters.Clear()
                .Connection = cnnPGMDBIBS
                .CommandText = "SELECT * FROM GLADBEM WHERE IDENT = ?"
                .Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = _ident
                .CommandType = System.Data.CommandType.Text

                daGLADBEM.SelectCommand = odbcCommand
                dtGLADBEM = New DataTable
                daGLADBEM.Fill(dtGLADBEM)

                If dtGLADBEM.Rows.Count = 0 Then DollarStatus = -1
            End With
        Catch ex As Exception
            ' A query error also gives -1, so callers cannot tell a failure from an IDENT with no
            ' rows.
            DollarStatus = -1
            Dim objStackTrace As New StackTrace
            Dim objFehlermeldung As New Fehlermeldung(objStackTrace, ex, False, "")
            Exit Sub
        Finally
            odbcCommand.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Looks up an address by name. On success it writes the IDENT back through ident and replaces
    ''' name with a formatted display text. An empty name returns at once and leaves ident, name and
    ''' ADNR unchanged.
    ''' </summary>
    Private Sub L_LESE_ADN(ByRef name As String, ByRef ident As Integer, _typ As String)

        If name = "" Then Exit Sub

        Dim odbcCommand As New System.Data.Odbc.OdbcCommand
        ' Only the text before the first "·" is searched, so a display text produced by this
        ' method can be passed in again. "Meier · Hauptstr. 1 · 12345 Stadt" is searched as the
        ' text before the first dot.
        Dim str_array() As String = name.Split("·")

        name = str_array(0)
        ' The lowercase name is compared with LOWER(NAME1), so the search ignores case.
        name = name.ToLower
        ' With the prefix option checked, "Meier" becomes the pattern "meier%"; without it the
        ' pattern is "%meier%" and matches anywhere in NAME1.
        If tsm_ADR_SUANF.Checked = True Then
            name = name + "%"
        Else
            name = "%" + name + "%"
        End If


        Try
            With odbcCommand

                .Parameters.Clear()
                .Connection = cnnPGMDBIBS
                .CommandText = "SELECT * FROM GLADRES WHERE LOWER(NAME1) LIKE ?"
                .Parameters.Add("NAME1", Odbc.OdbcType.Char).Value = name

                .CommandType = System.Data.CommandType.Text


                daGLADRES.SelectCommand = odbcCommand
                dtGLADRES = New DataTable
                daGLADRES.Fill(dtGLADRES)

                ' Exactly one match is taken directly. Zero or several matches fall through to
                ' L_HOLE_AD, which receives the pattern including its % wildcards.
                If dtGLADRES.Rows.Count = 1 Then
                    ident = iBSInt(dtGLADRES.Rows(0)("IDENT"))
                    ' _typ selects the target field: "BH" fills BAUHERR1, "PL" fills BAUHERR2 and
                    ' "BI" fills BIETER. Any other value fills no field, but ident and name are
                    ' still set.
                    If _typ = "BH" Then
                        BAUHERR1.Value = ident
                    ElseIf _typ = "PL" Then
                        BAUHERR2.Value = ident
                    ElseIf _typ = "BI" Then
                        BIETER.Value = ident
                    End If
                    ' Display format is NAME1 · NAME2 · STR · PLZ_STR ORT, and NAME2 with its
                    ' separator is left out when blank. For example, Meier, blank, Hauptstr. 1,
                    ' 12345 and Stadt give "Meier · Hauptstr. 1 · 12345 Stadt".
                    If iBSStr(dtGLADRES.Rows(0)("NAME2")).Trim = "" Then
                        name = iBSStr(dtGLADRES.Rows(0)("NAME1")).Trim + " · " + iBSStr(dtGLADRES.Rows(0)("STR")).Trim _
                          + " · " + iBSStr(dtGLADRES.Rows(0)("PLZ_STR")).Trim + " " + iBSStr(dtGLADRES.Rows(0)("ORT")).Trim
                    Else
                        name = iBSStr(dtGLADRES.Rows(0)("NAME1")).Trim + " · " + iBSStr(dtGLADRES.Rows(0)("NAME2")).Trim + " · " + iBSStr(dtGLADRES.Rows(0)("STR")).Trim _
                           + " · " + iBSStr(dtGLADRES.Rows(0)("PLZ_STR")).Trim + " " + iBSStr(dtGLADRES.Rows(0)("ORT")).Trim
                    End If
                    ADNR = 1
                Else
                    L_HOLE_AD(name)
                    ' If L_HOLE_AD sets -1, the method stops before the lookup by IDENT. Any other
                    ' status is reset to 0.
                    If DollarStatus = -1 Then
                        Exit Sub
                    Else
                        DollarStatus = 0
                    End If
                End If

            End With
        Catch ex As Exception

            ' An error in the name search leaves DollarStatus unchanged and skips the lookup by
            ' IDENT below.
            Dim objStackTrace As New StackTrace
            Dim objFehlermeldung As New Fehlermeldung(objStackTrace, ex, False, "")
            Exit Sub
        Finally
            odbcCommand.Dispose()
        End Try


        ' This runs with whatever ident holds after the search, which is the single match or the
        ' value the caller passed in. It reloads that row and rebuilds name in the same format.
        If ident > 0 Then

            odbcCommand = New System.Data.Odbc.OdbcCommand
            Try
                With odbcCommand

                    .Parameters.Clear()
                    .Connection = cnnPGMDBIBS
                    .CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
                    .Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = ident

                    .CommandType = System.Data.CommandType.Text


                    daGLADRES.SelectCommand = odbcCommand
                    dtGLADRES = New DataTable
                    daGLADRES.Fill(dtGLADRES)

                    If dtGLADRES.Rows.Count = 1 Then
                        ident = iBSInt(dtGLADRES.Rows(0)("IDENT"))
                        If iBSStr(dtGLADRES.Rows(0)("NAME2")).Trim = "" Then
                            name = iBSStr(dtGLADRES.Rows(0)("NAME1")).Trim + " · " + iBSStr(dtGLADRES.Rows(0)("STR")).Trim _
                              + " · " + iBSStr(dtGLADRES.Rows(0)("PLZ_STR")).Trim + " " + iBSStr(dtGLADRES.Rows(0)("ORT")).Trim
                        Else
                            name = iBSStr(dtGLADRES.Rows(0)("NAME1")).Trim + " · " + iBSStr(dtGLADRES.Rows(0)("NAME2")).Trim + " · " + iBSStr(dtGLADRES.Rows(0)("STR")).Trim _
                               + " · " + iBSStr(dtGLADRES.Rows(0)("PLZ_STR")).Trim + " " + iBSStr(dtGLADRES.Rows(0)("ORT")).Trim
                        End If
                        ' ADNR = 1 marks an address as loaded, which is what lets L_GRID_EA show
                        ' ADANZ.
                        ADNR = 1
                    End If

                End With
            Catch ex As Exception

                Dim objStackTrace As New StackTrace
                Dim objFehlermeldung As New Fehlermeldung(objStackTrace, ex, False, "")
                Exit Sub
            Finally
                odbcCommand.Dispose()
            End Try

        End If

    End Sub
    ''' <summary>
    ''' Status values: -2 means IDENT 0, with no query run. -1 means no GLADRES row was found. 0
    ''' means the row is in dtGLADRES.
    ''' </summary>
    Private Sub L_LESE_ADI(_ident As Integer)

        DollarStatus = 0

        If _ident = 0 Then
            DollarStatus = -2
            Exit Sub
        End If

        Dim odbcCommand As New System.Data.Odbc.OdbcCommand

        Try
            With odbcCommand

                .Parameters.Clear()
                .Connection = cnnPGMDBIBS
                .CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
                .Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = _ident

                .CommandType = System.Data.CommandType.Text


                daGLADRES.SelectCommand = odbcCommand
                dtGLADRES = New DataTable
                daGLADRES.Fill(dtGLADRES)

                If dtGLADRES.Rows.Count = 0 Then
                    DollarStatus = -1
                    Exit Sub
                End If

            End With
        Catch ex As Exception

            Dim objStackTrace As New StackTrace
            Dim objFehlermeldung As New Fehlermeldung(objStackTrace, ex, False, "")
            Exit Sub
        Finally
            odbcCommand.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The key is marked as handled by returning True, so the focused control never receives it.
    ''' Keys not listed here, such as F10, go to the base class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' F2 is swallowed and does nothing.
        If keyData = Keys.F2 Then
            Return True
        End If

        If keyData = Keys.F3 Then
            ' Focusing the button first moves focus off the current editor, so its Leave and
            ' Validating events run before the click handler.
            F3.Focus()
            F3.PerformClick()
            Return True
        End If

        If keyData = Keys.F4 Then
            F4.Focus()
            F4.PerformClick()
            Return True
        End If

        If keyData = Keys.F5 Then
            F5.Focus()
            F5.PerformClick()
            Return True
        End If

        If keyData = Keys.F6 Then
            F6.Focus()
            F6.PerformClick()
            Return True
        End If

        ' Escape triggers the same button as F7, which is labelled "Ende" or "Abbruch" depending
        ' on the mode.
        If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        End If

        If keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        End If

        If keyData = Keys.F9 Then
            F9.Focus()
            F9.PerformClick()
            Return True
        End If

        If keyData = Keys.F11 Then
            F11.Focus()
            F11.PerformClick()
            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Enter is turned into a Tab only when the message's LParam equals this fixed value. Every
        ' other Enter is processed normally.
        If keyData = Keys.Enter Then
            If msg.LParam = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If

        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Always returns True and does nothing else.
    ''' </summary>
    Private Function InitPGM() As Boolean
        '#################################################################
        '# Procedure : InitPGM
        '# Parameter : keine
        '# Returnwert: True oder False
        '#*****************************************************************

        Return True

    End Function

    ''' <summary>
    ''' A DBNull or empty field gives ToString "", which clears the combo. Any other value must
    ''' convert with CInt.
    ''' </summary>
    Private Sub DB2UCBOInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As iBSuCombo)
        'Datum: 15.10.2008
        'Beschreibung: Befüllt einen Combo aus einem Feld das aus der Datenbank kommt

        If ue_dr(ue_FeldName).ToString = "" Then
            ue_UCBO.Value = Nothing
        Else
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        End If

    End Sub
    ''' <summary>
    ''' Unlike the Integer and Long versions, an empty field shows 0 here rather than a blank
    ''' editor.
    ''' </summary>
    Private Sub DB2UNEDouble(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        'Datum: 15.10.2008
        'Beschreibung: Befüllt einen Numeric aus einem Feld das aus der Datenbank kommt

        If ue_dr(ue_FeldName).ToString = "" Then
            ue_UNE.Value = 0
        Else
            If CDbl(ue_dr(ue_FeldName)) = 0 Then
                ue_UNE.Value = 0
            Else
                ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
            End If

        End If

    End Sub
    ''' <summary>
    ''' Both an empty field and a stored 0 leave the editor blank. For example, 0 shows as blank and
    ''' 5 shows as 5.
    ''' </summary>
    Private Sub DB2UNEInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        'Datum: 15.10.2008
        'Beschreibung: Befüllt einen Numeric aus einem Feld das aus der Datenbank kommt

        If ue_dr(ue_FeldName).ToString = "" Then
            ue_UNE.Value = Nothing
        Else
            If CInt(ue_dr(ue_FeldName)) = 0 Then
                ue_UNE.Value = Nothing
            Else
                ue_UNE.Value = CInt(ue_dr(ue_FeldName))
            End If

        End If

    End Sub
    ''' <summary>
    ''' Same rule as DB2UNEInteger, but the value is read as Long.
    ''' </summary>
    Private Sub DB2UNELong(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        'Datum: 15.10.2008
        'Beschreibung: Befüllt einen Numeric aus einem Feld das aus der Datenbank kommt

        If ue_dr(ue_FeldName).ToString = "" Then
            ue_UNE.Value = Nothing
        Else
            If CLng(ue_dr(ue_FeldName)) = 0 Then
                ue_UNE.Value = Nothing
            Else
                ue_UNE.Value = CLng(ue_dr(ue_FeldName))
            End If

        End If

    End Sub
    ''' <summary>
    ''' ue_DBNull chooses what an empty combo writes: DBNull when True, and ue_Wert when False.
    ''' </summary>
    Private Sub UCBO2DBInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As iBSuCombo, ue_DBNull As Boolean, ue_Wert As Integer)
        'Datum: 15.10.2008
        'Beschreibung: Schreibt einen Feldinhalt aus einem Combo in die Datenbank incl. Null-/Fixwert-Option

        If ue_UCBO.Value IsNot Nothing Then
            'Wert aus Combo eintragen
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull = True Then
                '#Feldinhalt löschen
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub
    ''' <summary>
    ''' A value of 0 counts as empty. With the editor at 0, ue_DBNull False and ue_Wert 7, the field
    ''' receives 7.
    ''' </summary>
    Private Sub UNE2DBDouble(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Double)
        'Datum: 15.10.2008
        'Beschreibung: Schreibt einen Feldinhalt aus einem Numeric in die Datenbank incl. Null-/Fixwert-Option

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            'Wert aus Numeric eintragen
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                '#Feldinhalt löschen
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub
    ''' <summary>
    ''' The zero test uses CDbl, but the stored value goes through CInt. An entry of 0.4 passes the
    ''' test and is stored as 0, and 2.5 is stored as 2 because CInt rounds half to even.
    ''' </summary>
    Private Sub UNE2DBInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ue_DBNull As Boolean, ue_Wert As Integer)
        'Datum: 15.10.2008
        'Beschreibung: Schreibt einen Feldinhalt aus einem Numeric in die Datenbank incl. Null-/Fixwert-Option

        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            'Wert aus Numeric eintragen
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                '#Feldinhalt löschen
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If

    End Sub

End Class
