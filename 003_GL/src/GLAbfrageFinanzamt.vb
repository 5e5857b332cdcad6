' Shows the master data of the tax office whose number is put into EinBUFA_NR before the form
' loads. On load, InitPGM reads the library directory from the ELSTER parameter row and stops with
' a message if that directory is empty or missing. Otherwise LeseFinanzamtsdaten switches the
' current directory there and calls EricFinanzamtsdatenLesen. It cuts the fixed-width text that
' comes back into the Finanzamtsdaten structure and copies some of its fields into the text boxes.
' A failed setup closes the form at once; otherwise btnEnde, F7 or Escape closes it with Cancel.
Imports CYLARIA.ENTW

Partial Public Class GLABFRAGEFINANZAMT

    '-- Variable
    Private KeineEvents As Boolean = True

    ''' <summary>
    ''' Filled only by LeseFinanzamtsdaten after a call that returns zero; of its fields, only F02
    ''' to F08 and F24 to F27 are copied to text boxes here.
    ''' </summary>
    Private Finanzamtsdaten As structFinanzamtsdaten


    ' <summary>
    '  Finanzamtsdaten, wie sie aus der ericapi.dll gelesen werden
    ' </summary>
    Structure structFinanzamtsdaten
        ''' <summary>
        ''' Fields are numbered in the order they appear in the returned text, but
        ''' LeseFinanzamtsdaten cuts each one from its own fixed start position, so reordering or
        ''' adding members here does not change how the text is split.
        ''' </summary>
        Dim F01_BUFA_NR As String
        Dim F02_Finanzamtsname As String
        Dim F03_Ergaenzung_FAName As String
        Dim F04_Strasse As String
        Dim F05_PLZ As String
        Dim F06_Ort As String
        Dim F07_Telefon As String
        Dim F08_FAX As String
        Dim F09_PLZ_Grosskunden As String
        Dim F10_PLZ_Postfach As String
        Dim F11_Postfach_Nr As String
        Dim F12_BLZ_1 As String
        Dim F13_Kontonummer_1 As String
        Dim F14_Bankbezeichnung_1 As String
        Dim F15_IBAN_1 As String
        Dim F16_BIC_1 As String
        Dim F17_Kontoinhaber_1_BUFA_NR As String
        Dim F18_BLZ_oertlich As String
        Dim F19_Kontonummer_oertlich As String
        Dim F20_Bankbezeichnung_oertlich As String
        Dim F21_IBAN_oertlich As String
        Dim F22_BIC_oertlich As String
        Dim F23_Kontoinhaber_oertlich_BUFA_NR As String
        Dim F24_Oeffnungszeiten As String
        Dim F25_EMail_Adresse As String
        Dim F26_URL As String
        Dim F27_Bemerkung As String
        Dim F28_Hauptstelle_BUFA_NR As String
        Dim F29_Hauptstelle_Aussenstellen As String
    End Structure

    ' <remarks>
    ' ULONG EricFinanzamtsdatenLesen 
    '           (
    '              [in]  const Char* const pBuFa ,
    '              [out] Finanzamtsdaten* pFaBuff 
    '            )
    '
    '</remarks>
    Public Declare Function EricFinanzamtsdatenLesen Lib "ericapi.dll" (ByRef BuFa_Nr As String, ByRef Finazamtsdaten As String) As Integer

    ''' <summary>
    ''' Must be set by the caller before the form loads, because Load reads the data at once; it
    ''' goes to the library as given and is also what the number box shows.
    ''' </summary>
    Public EinBUFA_NR As String = ""
    ''' <summary>
    ''' Stays empty when GLPARAM has no ELSTER row, which makes the directory check in InitPGM fail.
    ''' </summary>
    Private PRM_PFADDLL As String = ""

    '-----------------------------------------------------------------------------------------------------------------------------------
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        '-----------------------------------------------------------------------------------------------------------------------------------
        Select Case keyData
            ' Returning True after each handled key stops the key from being processed any
            ' further.
            Case Keys.F1
                Dim objGlobal As New telleRioGlobal
                objGlobal.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
                Return True
            ' F7 and Escape take the same path as the button, so the form closes with DialogResult
            ' Cancel.
            Case Keys.F7, Keys.Escape
                btnEnde.PerformClick()
                Return True
            Case Else
                Return MyBase.ProcessDialogKey(keyData)
        End Select
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            ' Only this exact LParam is turned into a Tab that moves focus to the next control; an
            ' Enter with any other LParam falls through to the default handling.
            If CInt(msg.LParam) = 18612225 Then 'LParam-Wert der Enter-Taste
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function


    '----------------------------------------------------------------------------------------------------------------
    Private Function InitPGM() As Boolean
        Try
            utcPGM.Appearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
            utcPGM.ClientAreaAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.UseAlphaLevel
            Me.Cursor = Cursors.WaitCursor

            ' berücksichtigen, ob schon ein Jahr angegeben ist.
            ' Wenn ja, dessen PM lesen
            ' Wenn nein, dann hat GLPARAM keinen Datensatz.
            Dim drELSTPM As DataRow = DBZugriff.GetGLPARAM_1ROW(0, "ELSTER", "*")
            ' Without an ELSTER row, PRM_PFADDLL keeps its empty default.
            If Not (drELSTPM Is Nothing) Then
                PRM_PFADDLL = UFModule.GetItemID(GLModule.iBSStr(drELSTPM.Item("DATEN")), "PFADDLL")
            End If

            ' The directory must be given and must exist, since LeseFinanzamtsdaten makes it the
            ' current directory; returning False makes the Load handler close the form.
            If PRM_PFADDLL.Trim = "" OrElse
               My.Computer.FileSystem.DirectoryExists(PRM_PFADDLL) = False Then
                MessageBox.Show("Die Elster-Grunddaten fehlen oder sind fehlerhaft", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            ' A failed library call is reported inside this Sub and does not change the True
            ' returned below, so the form stays open with empty fields.
            LeseFinanzamtsdaten()

            Return True
        Catch Except As Exception
            ' Any exception is handed to Fehlermeldung and counts as failed setup.
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, Except, False, "")
            Return False
        Finally
            ' Resets the cursor on every exit, including the early Return False.
            Me.Cursor = Cursors.Default
        End Try
    End Function

    Private Sub LeseFinanzamtsdaten()
        ' ericapi.dll wird im Elster-Pfad gesucht

        ' merken, was da los ist 
        Dim curDirectory As String = System.Environment.CurrentDirectory


        ' The result is read back from this preset 1000-character string; the last field read
        ' below ends at position 875, inside the buffer.
        Dim Strtemp As String = New String(" "c, 1000)
        Try
            ' zum Lesen nach ericapi.dll wechseln
            System.Environment.CurrentDirectory = PRM_PFADDLL
            ' Finally restores the saved directory even when the call returns an error or throws.
            Dim t As Integer

            t = EricFinanzamtsdatenLesen(EinBUFA_NR, Strtemp)
            ' Any nonzero result is shown with its code and leaves Finanzamtsdaten and the text
            ' boxes unchanged.
            If t <> 0 Then
                MessageBox.Show("Die Finanzamtsdaten konnten nicht gelesen werden (Fehlercode " & t.ToString & ")", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Mid is 1-based, and each field is followed by one skipped position: F01 covers 1 to
            ' 4, 5 is skipped, F02 covers 6 to 35 and F03 starts at 37. F01 trims trailing blanks,
            ' while every other field trims only trailing NUL characters, so any trailing spaces
            ' in those fields are kept.
            Finanzamtsdaten.F01_BUFA_NR = Mid(Strtemp, 1, 4).TrimEnd
            Finanzamtsdaten.F02_Finanzamtsname = Mid(Strtemp, 6, 30).TrimEnd(Chr(0))
            Finanzamtsdaten.F03_Ergaenzung_FAName = Mid(Strtemp, 37, 30).TrimEnd(Chr(0))
            Finanzamtsdaten.F04_Strasse = Mid(Strtemp, 68, 30).TrimEnd(Chr(0))
            Finanzamtsdaten.F05_PLZ = Mid(Strtemp, 99, 5).TrimEnd(Chr(0))
            Finanzamtsdaten.F06_Ort = Mid(Strtemp, 105, 24).TrimEnd(Chr(0))
            Finanzamtsdaten.F07_Telefon = Mid(Strtemp, 130, 20).TrimEnd(Chr(0))
            Finanzamtsdaten.F08_FAX = Mid(Strtemp, 151, 20).TrimEnd(Chr(0))
            Finanzamtsdaten.F09_PLZ_Grosskunden = Mid(Strtemp, 172, 5).TrimEnd(Chr(0))
            Finanzamtsdaten.F10_PLZ_Postfach = Mid(Strtemp, 178, 5).TrimEnd(Chr(0))
            Finanzamtsdaten.F11_Postfach_Nr = Mid(Strtemp, 184, 10).TrimEnd(Chr(0))
            Finanzamtsdaten.F12_BLZ_1 = Mid(Strtemp, 195, 8).TrimEnd(Chr(0))
            Finanzamtsdaten.F13_Kontonummer_1 = Mid(Strtemp, 204, 15).TrimEnd(Chr(0))
            Finanzamtsdaten.F14_Bankbezeichnung_1 = Mid(Strtemp, 220, 30).TrimEnd(Chr(0))
            Finanzamtsdaten.F15_IBAN_1 = Mid(Strtemp, 251, 22).TrimEnd(Chr(0))
            Finanzamtsdaten.F16_BIC_1 = Mid(Strtemp, 274, 11).TrimEnd(Chr(0))
            Finanzamtsdaten.F17_Kontoinhaber_1_BUFA_NR = Mid(Strtemp, 286, 4).TrimEnd(Chr(0))
            Finanzamtsdaten.F18_BLZ_oertlich = Mid(Strtemp, 291, 8).TrimEnd(Chr(0))
            Finanzamtsdaten.F19_Kontonummer_oertlich = Mid(Strtemp, 300, 15).TrimEnd(Chr(0))
            Finanzamtsdaten.F20_Bankbezeichnung_oertlich = Mid(Strtemp, 316, 30).TrimEnd(Chr(0))
            Finanzamtsdaten.F21_IBAN_oertlich = Mid(Strtemp, 347, 22).TrimEnd(Chr(0))
            Finanzamtsdaten.F22_BIC_oertlich = Mid(Strtemp, 370, 11).TrimEnd(Chr(0))
            Finanzamtsdaten.F23_Kontoinhaber_oertlich_BUFA_NR = Mid(Strtemp, 382, 4).TrimEnd(Chr(0))
            Finanzamtsdaten.F24_Oeffnungszeiten = Mid(Strtemp, 387, 100).TrimEnd(Chr(0))
            Finanzamtsdaten.F25_EMail_Adresse = Mid(Strtemp, 488, 70).TrimEnd(Chr(0))
            Finanzamtsdaten.F26_URL = Mid(Strtemp, 559, 70).TrimEnd(Chr(0))
            Finanzamtsdaten.F27_Bemerkung = Mid(Strtemp, 630, 180).TrimEnd(Chr(0))
            Finanzamtsdaten.F28_Hauptstelle_BUFA_NR = Mid(Strtemp, 811, 4).TrimEnd(Chr(0))
            Finanzamtsdaten.F29_Hauptstelle_Aussenstellen = Mid(Strtemp, 816, 60).TrimEnd(Chr(0))

            ' Shows the requested number, not the returned F01.
            uteBUFA_NR.Text = EinBUFA_NR
            uteFinanzamtsname.Text = Finanzamtsdaten.F02_Finanzamtsname
            uteErgaenzung_FAName.Text = Finanzamtsdaten.F03_Ergaenzung_FAName
            uteStrasse.Text = Finanzamtsdaten.F04_Strasse
            utePLZ.Text = Finanzamtsdaten.F05_PLZ
            uteOrt.Text = Finanzamtsdaten.F06_Ort
            uteTelefon.Text = Finanzamtsdaten.F07_Telefon
            uteFAX.Text = Finanzamtsdaten.F08_FAX
            uteEMail_Adresse.Text = Finanzamtsdaten.F25_EMail_Adresse
            uteURL.Text = Finanzamtsdaten.F26_URL
            uteOeffnungszeiten.Text = Finanzamtsdaten.F24_Oeffnungszeiten
            uteBemerkung.Text = Finanzamtsdaten.F27_Bemerkung

        Catch Exc As System.Exception
            ' The exception is not rethrown, so InitPGM cannot tell that reading failed.
            Dim ErrorClass As New Fehlermeldung(New StackTrace, Exc, False, "")
        Finally
            ' Application wieder auf den Anfangspfad zurückstellen
            System.Environment.CurrentDirectory = curDirectory
        End Try
    End Sub

    Private Sub GLAbfrageFinanzamt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Cursor = Cursors.WaitCursor

            ' The tooltip points to F7, which ProcessDialogKey maps to this button.
            tipFTaste.SetToolTip(Me.btnEnde, "F7")

            ' On failed setup the form closes with DialogResult OK, unlike btnEnde, which sets
            ' Cancel; a modeless form is also disposed, while a modal one is left to its caller.
            If Me.InitPGM() = False Then
                '---- Programmausstieg
                Me.DialogResult = DialogResult.OK
                Me.Close()
                If Not Me.Modal Then Me.Dispose()
                Exit Sub
            End If
        Catch Exc As System.Exception
            Dim ErrorClass As New Fehlermeldung(New StackTrace, Exc, False, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    '----------------------------------------------------------------------------------------------------------------
    Private Sub GLAbfrageFinanzamt_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    ''' <summary>
    ''' Every close through the button, F7 or Escape sets Cancel before calling Close.
    ''' </summary>
    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
