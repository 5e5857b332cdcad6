' Form code for project-number generation, colour picking, help links, an update download and menu
' behaviour. B_NEU_Click first calls L_HOLE_PM, which loads the per-firm pattern from table KAVOR
' into tst_NEU and shows or hides the new-project controls. It then increments the trailing digits
' of that pattern and hands the result, through the shared field ProjektNeu, to L_ANZ_PRO. User
' prompts are built in the shared string ASKText with PutItemID and shown by ASK, which reports
' back through the shared DollarStatus. Many menu handlers reopen their parent drop-downs so a
' menu stays open after an item is clicked.
Imports System.Data.Odbc
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Data
Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Lets the user pick a colour, seeded with the passed RGB values, and writes the choice back
    ''' through the ByRef arguments; DollarStatus is 0 on success and -1 on cancel, and on cancel
    ''' the arguments stay unchanged.
    ''' </summary>
    Public Sub L_FARBE(ByRef _r As Integer, _
                       ByRef _g As Integer, _
                       ByRef _b As Integer)

        DollarStatus = 0
        Dim _farbe As String = ""
        Dim _alpha As Integer = 255
        ' The dialog opens on the caller's current colour at full opacity, so confirming it
        ' unchanged returns the same values.
        ColorDialog.Color = System.Drawing.Color.FromArgb(255, _r, _g, _b)


        If ColorDialog.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
            DollarStatus = -1
            Return
        End If

        ' Color.ToString yields "Color [Red]" for a named colour and "Color [A=255, R=12, G=5,
        ' B=200]" for one built from numbers, so the presence of "A=" chooses between the name
        ' table and number parsing.
        Dim _s As String = ColorDialog.Color.ToString
        _alpha = _s.IndexOf("A=")
        If _alpha = -1 Then
            _alpha = 255 'vollständig sichtbar
            ' Named colours are mapped to RGB by this fixed table; a named colour not listed here
            ' leaves the passed-in values unchanged.
            If _s = "Color [Red]" Then _r = 255 : _g = 0 : _b = 0
            If _s = "Color [Yellow]" Then _r = 255 : _g = 255 : _b = 0
            If _s = "Color [Aqua]" Then _r = 0 : _g = 255 : _b = 255
            If _s = "Color [Fuchsia]" Then _r = 255 : _g = 0 : _b = 255
            If _s = "Color [Lime]" Then _r = 0 : _g = 255 : _b = 0
            If _s = "Color [Green]" Then _r = 0 : _g = 128 : _b = 0
            If _s = "Color [Teal]" Then _r = 0 : _g = 128 : _b = 128
            If _s = "Color [Maroon]" Then _r = 128 : _g = 0 : _b = 0
            If _s = "Color [Blue]" Then _r = 0 : _g = 0 : _b = 255
            If _s = "Color [Purple]" Then _r = 128 : _g = 0 : _b = 128
            If _s = "Color [Navy]" Then _r = 0 : _g = 0 : _b = 128
            If _s = "Color [Black]" Then _r = 0 : _g = 0 : _b = 0
            If _s = "Color [Olive]" Then _r = 128 : _g = 128 : _b = 0
            If _s = "Color [Gray]" Then _r = 128 : _g = 128 : _b = 128
            If _s = "Color [Silver]" Then _r = 192 : _g = 192 : _b = 192
            If _s = "Color [White]" Then _r = 255 : _g = 255 : _b = 255
        Else
            ' Three characters after each "X=" marker are taken as that component's digits and
            ' converted with CInt.
            _farbe = _s.Substring(_alpha + 2, 3)
            _alpha = CInt(_farbe)

            _r = _s.IndexOf("R=")
            _farbe = _s.Substring(_r + 2, 3)
            _r = CInt(_farbe)

            _g = _s.IndexOf("G=")
            _farbe = _s.Substring(_g + 2, 3)
            _g = CInt(_farbe)

            _b = _s.IndexOf("B=")
            ' B is last, so fewer than three characters may follow it: for "B=0]" only "0]"
            ' remains, Substring of length 3 throws, and the fallback takes two characters.
            Try
                _farbe = _s.Substring(_b + 2, 3)
            Catch ex As Exception
                _farbe = _s.Substring(_b + 2, 2)
            Finally
            End Try
            ' The closing bracket is stripped before conversion: "12]" becomes 12 and "0]" becomes
            ' 0.
            _b = CInt(_farbe.Trim(New Char() {"]"c}))
        End If

    End Sub

    ''' <summary>
    ''' Shows a fixed notice with a single OK button, telling the user where to open the change
    ''' notices instead.
    ''' </summary>
    Private Sub tsm_AM_Click(sender As System.Object, e As System.EventArgs) Handles tsm_AM.Click

        ASKText = ""
        PutItemID(ASKText, "T0", "Rufen Sie die Änderungsmitteilungen bitte über: -->?-->BauauftragsInformationsSystem (=Alt+B) auf")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        '**********************************************************************************************************
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        '**********************************************************************************************************
        PutItemID(ASKText, "BI", "!")

        DollarStatus = 0
        ASK()

    End Sub

    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        L_INFO("INFO")
    End Sub

    Private Sub tsm_AM_ALL_Click(sender As Object, e As EventArgs) Handles tsm_AM_ALL.Click
        L_INFO("ALL")
    End Sub

    Private Sub tsm_AM_KAL_Click(sender As Object, e As EventArgs) Handles tsm_AM_KAL.Click
        L_INFO("KAL")
    End Sub

    Private Sub tsm_AM_MAS_Click(sender As Object, e As EventArgs) Handles tsm_AM_MAS.Click
        L_INFO("MAS")
    End Sub

    Private Sub tsm_AM_AUS_Click(sender As Object, e As EventArgs) Handles tsm_AM_AUS.Click
        L_INFO("AUS")
    End Sub

    Private Sub tsm_AM_ALF_Click(sender As Object, e As EventArgs) Handles tsm_AM_ALF.Click
        L_INFO("ALF")
    End Sub

    ''' <summary>
    ''' Shows the same notice as tsm_AM_Click; the _art value passed by the menu handlers above does
    ''' not change the text.
    ''' </summary>
    Private Sub L_INFO(ByVal _art As String)

        ASKText = ""
        PutItemID(ASKText, "T0", "Rufen Sie die Änderungsmitteilungen bitte über: -->?-->BauauftragsInformationsSystem (=Alt+B) auf")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        '**********************************************************************************************************
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        '**********************************************************************************************************
        PutItemID(ASKText, "BI", "!")

        DollarStatus = 0
        ASK()

    End Sub

    Private Sub tsm_SUANF_Click(sender As System.Object, e As System.EventArgs)
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Reopening the parent drop-downs keeps the options menu visible after the item is clicked, so
    ''' several settings can be changed in a row.
    ''' </summary>
    Private Sub tsm_EXART_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_QUER_Click(sender As Object, e As EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_ENTER_Click(sender As Object, e As EventArgs) Handles tsm_ENTER.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_SUBSORT_Click(sender As Object, e As EventArgs) Handles tsm_SUBSORT.Click
        ' Besides keeping the options menu open, this triggers the F3 button as if it had been
        ' clicked.
        tsm_OPTIONEN.ShowDropDown()
        F3.PerformClick()
    End Sub

    Private Sub tsm_PRLIST_Click(sender As Object, e As EventArgs) Handles tsm_PRLIST.Click
        tsm_OPTIONEN.ShowDropDown()
        ' L_PR_LIST is reached only when the item's Checked state is False at this point.
        If tsm_PRLIST.Checked = True Then Return
        L_PR_LIST()
    End Sub

    ''' <summary>
    ''' Reopens the whole submenu chain, then keeps the IDENT and NAME items mutually exclusive:
    ''' after either is clicked, exactly one of the two is checked.
    ''' </summary>
    Private Sub tsm_AD_ALL_IDENT_Click(sender As Object, e As EventArgs) Handles tsm_AD_ALL_IDENT.Click
        tsm_FUNKTIONEN.ShowDropDown()
        tsm_EXCEL.ShowDropDown()
        tsm_EX_AD.ShowDropDown()
        tsm_AD_ALL.ShowDropDown()
        If tsm_AD_ALL_IDENT.Checked = True Then
            tsm_AD_ALL_NAME.Checked = False
        Else
            tsm_AD_ALL_NAME.Checked = True
        End If
    End Sub

    Private Sub tsm_AD_ALL_NAME_Click(sender As Object, e As EventArgs) Handles tsm_AD_ALL_NAME.Click
        tsm_FUNKTIONEN.ShowDropDown()
        tsm_EXCEL.ShowDropDown()
        tsm_EX_AD.ShowDropDown()
        tsm_AD_ALL.ShowDropDown()
        If tsm_AD_ALL_NAME.Checked = True Then
            tsm_AD_ALL_IDENT.Checked = False
        Else
            tsm_AD_ALL_IDENT.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Only reopens the submenu chain; the KDNR item takes no part in the IDENT/NAME exclusivity.
    ''' </summary>
    Private Sub tsm_AD_ALL_KDNR_Click(sender As Object, e As EventArgs) Handles tsm_AD_ALL_KDNR.Click
        tsm_FUNKTIONEN.ShowDropDown()
        tsm_EXCEL.ShowDropDown()
        tsm_EX_AD.ShowDropDown()
        tsm_AD_ALL.ShowDropDown()
    End Sub

    Private Sub tsm_SSL_Click(sender As Object, e As EventArgs) Handles tsm_SSL.Click
        ' Checking the item loads the buttons through L_HOLE_PF; unchecking hides all ten buttons
        ' tsb_P01–tsb_P10 and their separators tss_P01–tss_P10.
        If tsm_SSL.Checked = True Then
            L_HOLE_PF()
        Else
            tsb_P01.Visible = False
            tsb_P02.Visible = False
            tsb_P03.Visible = False
            tsb_P04.Visible = False
            tsb_P05.Visible = False
            tsb_P06.Visible = False
            tsb_P07.Visible = False
            tsb_P08.Visible = False
            tsb_P09.Visible = False
            tsb_P10.Visible = False
            tss_P01.Visible = False
            tss_P02.Visible = False
            tss_P03.Visible = False
            tss_P04.Visible = False
            tss_P05.Visible = False
            tss_P06.Visible = False
            tss_P07.Visible = False
            tss_P08.Visible = False
            tss_P09.Visible = False
            tss_P10.Visible = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_LEPRO_Click(sender As Object, e As EventArgs) Handles tsm_LEPRO.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_PROENDE_Click(sender As Object, e As EventArgs) Handles tsm_PROENDE.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Opens a web address with the machine's opener. Mono 6.8's shell-execute finds xdg-open but returns
    ''' before it runs it (strace shows no exec), so under Mono the address goes to xdg-open itself.
    ''' </summary>
    Private Sub L_LINK(ByVal adresse As String)
        ' The type Mono.Runtime exists only when running under Mono, so Nothing here means the
        ' ordinary .NET runtime.
        If Type.GetType("Mono.Runtime") Is Nothing Then
            System.Diagnostics.Process.Start(adresse)
        Else
            System.Diagnostics.Process.Start("xdg-open", adresse)
        End If
    End Sub

    Private Sub tsm_I_Valnolio_Click(sender As Object, e As EventArgs) Handles tsm_I_Valnolio.Click
        L_LINK("http://www.softwarehaus.example/")
    End Sub


    Private Sub tsm_I_Miberen_Click(sender As Object, e As EventArgs) Handles tsm_I_Miberen.Click
        L_LINK("http://www.softwarehaus.example/")
    End Sub


    Private Sub tsm_I_Fenrivia_Click(sender As Object, e As EventArgs) Handles tsm_I_Fenrivia.Click
        L_LINK("http://www.softwarehaus.example/")
    End Sub


    Private Sub tsm_I_Galdavel_Click(sender As Object, e As EventArgs) Handles tsm_I_Beck.Click
        L_LINK("http://www.softwarehaus.example/")
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then starts the program or document named in IBSBAR_LL27_EXE.Text and
    ''' closes this form.
    ''' </summary>
    Private Sub tsm_IBSBAR_EXE_Click(sender As Object, e As EventArgs) Handles tsm_IBSBAR_EXE.Click

        ASKText = ""
        PutItemID(ASKText, "T0", "Das Update für die Bauauftragsrechnung (Verzeichnis: 'I:\DOTNET\iBSBAR') wird")
        PutItemID(ASKText, "T1", "jetzt herunter geladen und das Programm an diesem PC beendet.")
        PutItemID(ASKText, "T2", "Beachten Sie bitte, daß auch alle anderen Anwender der Bauauftragsrechnung das Programm jetzt beenden!")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "Den Download anschließend ausführen und entpacken nach:")
        PutItemID(ASKText, "T5", "'X:\DOTNET\iBSBAR' [X=Laufwerk 'I' oder 'K'... .].")
        '**********************************************************************************************************
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        '**********************************************************************************************************
        PutItemID(ASKText, "BI", "I")

        DollarStatus = 0
        ASK()
        ' Execution continues only when ASK leaves DollarStatus at 0 or 1; any higher value
        ' abandons the download.
        If DollarStatus > 1 Then Return
        System.Diagnostics.Process.Start(IBSBAR_LL27_EXE.Text)
        ' DollarStatus is set to 999 just before the form is closed.
        DollarStatus = 999
        MyBase.Close()

    End Sub


    Private Sub tsm_ANLAGE_Click(sender As Object, e As EventArgs) Handles tsm_ANLAGE.Click
        B_NEU.PerformClick()
    End Sub

    Private Sub tst_NEU_LostFocus(sender As Object, e As EventArgs) Handles tst_NEU.LostFocus
        L_SETZE_PM()
    End Sub

    ''' <summary>
    ''' Enter and Tab both close the options menu and move focus to H_NUMMER; Handled stops the key
    ''' from being processed further by the text box.
    ''' </summary>
    Private Sub tst_NEU_KeyDown(sender As Object, e As KeyEventArgs) Handles tst_NEU.KeyDown
        Select Case e.KeyValue
            Case Keys.Enter
                tsm_OPTIONEN.HideDropDown()
                H_NUMMER.Focus()
                e.Handled = True
            Case Keys.Tab
                tsm_OPTIONEN.HideDropDown()
                H_NUMMER.Focus()
                e.Handled = True
        End Select
    End Sub


    '12345678901234567890123456789012345678901234567890123456789012345678901234567890
    '0         1         2         3         4         5         6         7         8
    Private Sub B_NEU_Click(sender As System.Object, e As System.EventArgs) Handles B_NEU.Click

        ' With no pattern there is nothing to increment, so the user is told and the options menu
        ' is reopened with focus on the pattern field.
        If tst_NEU.Text = "" Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Es ist kein Muster zur automatischen Projektnummernermittlung vorhanden." & vbCr & vbCr & "Siehe Optionen-->Muster")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            '*****************************************************************************************************************
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            '*****************************************************************************************************************
            PutItemID(ASKText, "BI", "I")

            DollarStatus = 0
            ASK()
            tsm_OPTIONEN.ShowDropDown()
            tst_NEU.Focus()
            Return
        End If

        ' The pattern is reloaded from the database first, so tst_NEU holds the stored pattern for
        ' the current firm before it is examined.
        L_HOLE_PM()
        Dim _x As Integer = tst_NEU.Text.Length
        ' At least three trailing digits are required; a pattern shorter than three characters
        ' cannot meet that, and the test also keeps the Substring calls below in range.
        If _x < 3 Then
            '12345678901234567890123456789012345678901234567890123456789012345678901234567890
            '0         1         2         3         4         5         6         7         8

            ASKText = ""
            PutItemID(ASKText, "T0", "Es kann keine Projektnummer erzeugt werden." & vbNewLine & vbNewLine & "Der nummerische Anteil muß mindesten 3 Stellen betragen!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            '**************************************************************************************************************
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            '**************************************************************************************************************
            PutItemID(ASKText, "BI", "I")

            DollarStatus = 0
            ASK()
            Return
        End If

        ' Each of the last three characters must lie between "0" and "9"; for "P24-017" they are
        ' "0", "1", "7" and the check passes.
        If (tst_NEU.Text.Substring(_x - 1, 1) < "0" Or tst_NEU.Text.Substring(_x - 1, 1) > "9" Or
            tst_NEU.Text.Substring(_x - 2, 1) < "0" Or tst_NEU.Text.Substring(_x - 2, 1) > "9" Or
            tst_NEU.Text.Substring(_x - 3, 1) < "0" Or tst_NEU.Text.Substring(_x - 3, 1) > "9") Then
            '12345678901234567890123456789012345678901234567890123456789012345678901234567890
            '0         1         2         3         4         5         6         7         8

            ASKText = ""
            PutItemID(ASKText, "T0", "Es kann keine Projektnummer erzeugt werden." & vbNewLine & vbNewLine & "Es fehlt der nummerische Anteil im rechten Teil des Musters [mindesten 3 Stellen]!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            '***************************************************************************************************************************
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            '***************************************************************************************************************************
            PutItemID(ASKText, "BI", "I")

            DollarStatus = 0
            ASK()
            Return

        End If

        '12345678901234567890123456789012345678901234567890123456789012345678901234567890
        '0         1         2         3         4         5         6         7         8
        'Suchen des nummerischen Anteils und umdrehen der Ziffern
        Dim _nummer As String = ""
        Dim _text As String = ""
        Dim _xx As String = ""
        ' Walks the pattern from right to left, collecting digits into _nummer until the first
        ' non-digit; that character and everything to its left go into _text. For "P24-017",
        ' _nummer becomes "710" and _text becomes "-42P", both reversed.
        For x = _x - 1 To 0 Step -1
            If _xx = "" Then
                If tst_NEU.Text.Substring(x, 1) >= "0" And tst_NEU.Text.Substring(x, 1) <= "9" Then
                    _nummer = _nummer & tst_NEU.Text.Substring(x, 1)
                Else
                    _text = _text & tst_NEU.Text.Substring(x, 1)
                    _xx = "x"
                End If
            Else
                _text = _text & tst_NEU.Text.Substring(x, 1)
            End If
        Next

        ' Reached only if no trailing digit was collected.
        If _nummer = "" Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Es kann keine Projektnummer erzeugt werden." & vbNewLine & vbNewLine & "Es fehlt der nummerische Anteil im rechten Teil des Musters!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            '************************************************************************************************************
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            '************************************************************************************************************
            PutItemID(ASKText, "BI", "I")

            DollarStatus = 0
            ASK()
            Return
        End If

        '_nummer = ? 3 Stellen
        'drehen des nummerischen Anteils und der Textanteile
        Dim _NUM As String = ""
        Dim _PRE As String = ""
        Try
            ' Reversing both parts restores reading order: "710" becomes "017" and "-42P" becomes
            ' the prefix "P24-".
            For x = _nummer.Length - 1 To 0 Step -1
                _NUM = _NUM & _nummer.Substring(x, 1)
            Next
            For x = _text.Length - 1 To 0 Step -1
                _PRE = _PRE & _text.Substring(x, 1)
            Next

        Catch ex As Exception
            '12345678901234567890123456789012345678901234567890123456789012345678901234567890
            '0         1         2         3         4         5         6         7         8

            ASKText = ""
            PutItemID(ASKText, "T0", "Es kann keine Projektnummer erzeugt werden." & vbNewLine & vbNewLine & "Unbekannter Fehler beim Erzeugen!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            '********************************************************************************************************************
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            '********************************************************************************************************************
            PutItemID(ASKText, "BI", "I")

            DollarStatus = 0
            ASK()
            Return
        End Try

        ' The digit string is converted by GL.GLModule.iBSInt; the result is only used when it is
        ' zero or greater.
        Dim _ZAHL As Integer = GL.GLModule.iBSInt(_NUM) '3 Stellen
        ' The number of digits in the pattern fixes the zero-padding width, so leading zeros are
        ' kept.
        Dim _Nummernkreise As Integer = _NUM.Length

        ' Worked example: if "017" converts to 17, it becomes 18, the three-digit format gives
        ' "018", and ProjektNeu is "P24-018".
        If _ZAHL >= 0 Then
            _ZAHL = _ZAHL + 1

            ' The format pads but never truncates: 999 plus one gives 1000, which formats as
            ' "1000" with "000".
            If _Nummernkreise = 2 Then ProjektNeu = _PRE & _ZAHL.ToString("00")
            If _Nummernkreise = 3 Then ProjektNeu = _PRE & _ZAHL.ToString("000")
            If _Nummernkreise = 4 Then ProjektNeu = _PRE & _ZAHL.ToString("0000")
            If _Nummernkreise = 5 Then ProjektNeu = _PRE & _ZAHL.ToString("00000")
            If _Nummernkreise = 6 Then ProjektNeu = _PRE & _ZAHL.ToString("000000")
            If _Nummernkreise = 7 Then ProjektNeu = _PRE & _ZAHL.ToString("0000000")
            If _Nummernkreise = 8 Then ProjektNeu = _PRE & _ZAHL.ToString("00000000")
            If _Nummernkreise = 9 Then ProjektNeu = _PRE & _ZAHL.ToString("000000000")
            ' For ten digits the number is formatted without _PRE.
            If _Nummernkreise = 10 Then ProjektNeu = _ZAHL.ToString("0000000000")
        End If

        ' For firm 78 the letter "F" is put in front of every generated number.
        If FIRMA = 78 Then ProjektNeu = "F" & ProjektNeu

        ' The generated number is handed on to L_ANZ_PRO; ProjektNeu keeps it afterwards.
        L_ANZ_PRO(ProjektNeu)

    End Sub

    ''' <summary>
    ''' Loads the project-number pattern for the current firm from KAVOR and switches the
    ''' new-project controls and layout to match.
    ''' </summary>
    Private Sub L_HOLE_PM()
        Dim _FIRMA As String = CStr(PR_FIRMA)

        ' PR_FIRMA is left-padded with zeros to three characters, for example 7 becomes "007" and
        ' 42 becomes "042", to match the key stored in the PROGRAMM column.
        If _FIRMA.Length = 3 Then
            'ok
        ElseIf _FIRMA.Length = 2 Then
            _FIRMA = "0" & _FIRMA
        ElseIf _FIRMA.Length = 1 Then
            _FIRMA = "00" & _FIRMA
        End If


        Dim MyCMD1 As New OdbcCommand
        '-------------------------
        MyCMD1.Parameters.Clear()
        Try
            MyCMD1.Connection = cnnPGMKAIBS
            '-------------------------
            MyCMD1.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            '-------------------------
            MyCMD1.Parameters.Add("PROGRAMM", OdbcType.Char).Value = _FIRMA
            ' The fixed value "PROJEKT" in column BENUTZER selects the row that holds the project
            ' pattern for this firm.
            MyCMD1.Parameters.Add("BENUTZER", OdbcType.Char).Value = "PROJEKT"
            '-------------------------
            MyCMD1.CommandType = CommandType.Text
            '-------------------------
            daKAVOR.SelectCommand = MyCMD1
            ' The table is cleared first so rows from an earlier load do not mix with this one.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' When no row is found, the new-project menu item and button are hidden and A_PROJEKT
            ' is moved to x=236.
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                ' The Left check makes the widening happen only when the field is not already at
                ' 236, so repeated calls do not grow it each time; the narrowing at 268 uses the
                ' same guard.
                If A_PROJEKT.Left <> 236 Then A_PROJEKT.Width = A_PROJEKT.Width + 36
                A_PROJEKT.Location = New Point(236, 7)
                tsm_ANLAGE.Visible = False
                B_NEU.Visible = False
                Exit Sub
            End If
            Dim _s As String = ""
            ' Only the first row's DRVOR value is read; the pattern is taken from it as the
            ' "Projektkennung" item through GetItemID.
            _s = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
            tst_NEU.Text = GL.GLModule.iBSStr(GetItemID(_s, "Projektkennung"))
            ' An empty pattern gets the same layout as a missing row, so B_NEU is only visible
            ' when there is a pattern it can work with.
            If tst_NEU.Text = "" Then
                If A_PROJEKT.Left <> 236 Then A_PROJEKT.Width = A_PROJEKT.Width + 36
                A_PROJEKT.Location = New Point(236, 7)
                tsm_ANLAGE.Visible = False
                B_NEU.Visible = False
            Else
                If A_PROJEKT.Left <> 268 Then A_PROJEKT.Width = A_PROJEKT.Width - 36
                A_PROJEKT.Location = New Point(268, 7)
                tsm_ANLAGE.Visible = True
                B_NEU.Visible = True
            End If

        Catch ex As Exception
        Finally
            ' Any exception during the query or the layout change is caught without a message, and
            ' the command is disposed on every path.
            If MyCMD1 IsNot Nothing Then MyCMD1.Dispose()
        End Try
    End Sub
End Class
