' Saves the address settings edited on the form's tabs, and handles the form's tab and level
' switching. Each Speichern function turns its grid table into one DATEN string of ID/value items
' via PutItemID. It places that string in a dtGLPARAM row keyed by FIRMA 0, IDENT and SO_NR,
' stamps the creating and changing user and time, and then calls SchreibeGLPARAM, which writes all
' staged rows through daGLPARAM. The Sonstiges settings go through m_EinstAdressenSonstiges
' instead. The load handler opens cnnPGMDBIBS, which stays open until FormClosing, and tab changes
' and the end button reload the active tab and return the form to level 1.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports telleRioWindowsControls2
Imports Infragistics.Win

Partial Public Class GLADRESSENEINSTELL
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '* ADRESSPROGRAMM

#Region "Anrede"
    ''' <summary>
    ''' Checks that every grid row has a letter salutation, then writes one GLPARAM row per
    ''' salutation with SO_NR set to the salutation text and DATEN holding the ANREDE and BRIEF
    ''' items. If the check fails it returns False and leaves dtGLPARAM unchanged; otherwise it
    ''' returns the result of SchreibeGLPARAM.
    ''' </summary>
    Private Function SpeichernANREDE() As Boolean

        Dim drGLPARAM As DataRow = Nothing
        Dim strDATEN As String = ""
        ' One timestamp is used for the whole save, so every row touched here gets the same
        ' DAT_ANL/DAT_AEND value.
        Dim datZeitMarke As DateTime = ZeitMarke()

        Try
            ' The check runs over the grid rows before any data row is touched, so a single empty
            ' letter salutation blocks the whole save.
            Dim rwEnum As RowEnumerator = ugAnrede.Rows.GetEnumerator
            Dim rwRow As UltraGridRow
            Do While rwEnum.MoveNext
                rwRow = rwEnum.Current
                If iBSStr(rwRow.Cells("BRIEFANREDE").Value).Trim = "" Then
                    MessageBox.Show("Bitte geben Sie eine Briefanrede ein.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Activating and selecting the offending row leaves the user on it to correct
                    ' the entry.
                    rwRow.Activated = True
                    rwRow.Selected = True
                    Return False
                End If
            Loop

            For i As Integer = 0 To dtAnrede.Rows.Count - 1
                Dim drANREDE As DataRow = dtAnrede.Rows(i)

                ' Rows without a salutation are skipped, so they produce no GLPARAM row and are
                ' not saved.
                If iBSStr(drANREDE("ANREDE")).Trim = "" Then Continue For

                ' DATAROW holds the GLPARAM row this salutation was loaded from. DBNull marks a
                ' salutation with no stored row yet, so a new row is added with the salutation as
                ' SO_NR.
                If drANREDE("DATAROW") Is DBNull.Value Then
                    drGLPARAM = dtGLPARAM.NewRow
                    drGLPARAM.Item("FIRMA") = 0
                    drGLPARAM.Item("IDENT") = "ANREDE"
                    drGLPARAM.Item("SO_NR") = iBSStr(drANREDE("ANREDE"))
                    drGLPARAM.Item("U_VERSION") = "!"
                    drGLPARAM.Item("USER_ANL") = GLDLLVar.Benutzer
                    drGLPARAM.Item("DAT_ANL") = datZeitMarke
                    dtGLPARAM.Rows.Add(drGLPARAM)
                Else
                    drGLPARAM = CType(drANREDE("DATAROW"), DataRow)
                End If

                ' DATEN is rebuilt from empty for each row; without this reset, the items of
                ' earlier salutations would pile up in later rows.
                strDATEN = ""
                PutItemID(strDATEN, "ANREDE", iBSStr(drANREDE("ANREDE")))
                PutItemID(strDATEN, "BRIEF", iBSStr(drANREDE("BRIEFANREDE")))
                drGLPARAM.Item("DATEN") = strDATEN
                drGLPARAM.Item("DAT_AEND") = datZeitMarke
                drGLPARAM.Item("USER_AEND") = GLDLLVar.Benutzer
            Next

            Return SchreibeGLPARAM()

        Catch ex As Exception
            ' Errors are reported through Fehlermeldung and become a False result instead of
            ' reaching the caller.
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
            Return False
        End Try

    End Function
#End Region

#Region "Branche"
    ''' <summary>
    ''' Stores all industries in a single GLPARAM row (IDENT BRANCHE, SO_NR "#") whose DATEN lists
    ''' each BRANCHE_NR with its description. It expects dtGLPARAM to hold only that row when
    ''' called. An empty table means the row does not exist yet; otherwise Rows(0) is taken as that
    ''' row without checking IDENT.
    ''' </summary>
    Private Function SpeichernBRANCHE() As Boolean

        Dim drGLPARAM As DataRow = Nothing
        Dim strDATEN As String
        Dim datZeitMarke As DateTime = ZeitMarke()

        Try
            If dtGLPARAM.Rows.Count = 0 Then
                drGLPARAM = dtGLPARAM.NewRow
                drGLPARAM.Item("FIRMA") = 0
                drGLPARAM.Item("IDENT") = "BRANCHE"
                drGLPARAM.Item("SO_NR") = "#"
                drGLPARAM.Item("U_VERSION") = "!"
                drGLPARAM.Item("USER_ANL") = GLDLLVar.Benutzer
                drGLPARAM.Item("DAT_ANL") = datZeitMarke
                dtGLPARAM.Rows.Add(drGLPARAM)
            Else
                drGLPARAM = dtGLPARAM.Rows(0)
            End If
            strDATEN = ""
            For Each drBRANCHE As DataRow In dtBranche.Rows
                ' Deleted rows are skipped because their current values can no longer be read. The
                ' remaining rows are written in table order, so numbers 1 and 2 give two items in
                ' that order.
                If drBRANCHE.RowState = DataRowState.Deleted Then
                    Continue For
                End If
                ' The key is the number as text, so an empty or non-numeric BRANCHE_NR is stored
                ' under whatever telleRioInt returns for it.
                PutItemID(strDATEN, iBSInt(drBRANCHE("BRANCHE_NR")).ToString, iBSStr(drBRANCHE("BRANCHE_BEZ")).TrimEnd)
            Next
            drGLPARAM.Item("DATEN") = strDATEN
            drGLPARAM.Item("DAT_AEND") = datZeitMarke
            drGLPARAM.Item("USER_AEND") = GLDLLVar.Benutzer

            Return SchreibeGLPARAM()

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
            Return False
        End Try

    End Function
#End Region

#Region "Land"

    ''' <summary>
    ''' Saves the countries as four GLPARAM rows of IDENT LAND, all keyed by the trimmed country
    ''' code LKZ: SO_NR "#" holds the name, "#1" KZ_LAND, "#2" the language and "#3" FW_CODE. For a
    ''' country DE named Deutschland, each of the four strings gets one item with ID DE carrying its
    ''' field.
    ''' </summary>
    Private Function SpeichernLAND() As Boolean

        Dim drGLPARAM As DataRow = Nothing
        Dim l_DATEN As String = ""
        Dim l_DATENLKZ As String = ""
        Dim l_DATENSPR As String = ""
        Dim l_DATENFW As String = ""

        Try
            For Each drLAND As DataRow In dtLand.Rows
                If drLAND.RowState = DataRowState.Deleted Then
                    Continue For
                End If
                PutItemID(l_DATEN, iBSStr(drLAND("LKZ")).TrimEnd, iBSStr(drLAND("BEZ")).TrimEnd)
                PutItemID(l_DATENLKZ, iBSStr(drLAND("LKZ")).TrimEnd, iBSInt(drLAND("KZ_LAND")).ToString)
                PutItemID(l_DATENSPR, iBSStr(drLAND("LKZ")).TrimEnd, iBSStr(drLAND("SPR")).TrimEnd)
                PutItemID(l_DATENFW, iBSStr(drLAND("LKZ")).TrimEnd, iBSInt(drLAND("FW_CODE")).ToString)
            Next

            ' Each call only updates or adds a row in dtGLPARAM. Nothing reaches the database
            ' until SchreibeGLPARAM below, so all four rows are written by one Update call.
            SpeichernLAND_Laden("#", l_DATEN)
            SpeichernLAND_Laden("#1", l_DATENLKZ)
            SpeichernLAND_Laden("#2", l_DATENSPR)
            SpeichernLAND_Laden("#3", l_DATENFW)

            Return SchreibeGLPARAM()

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Finds the GLPARAM row for FIRMA 0, IDENT LAND and the given SO_NR, or adds it if absent, and
    ''' replaces its DATEN. Exceptions are reported and swallowed here, so SpeichernLAND carries on
    ''' and still calls SchreibeGLPARAM; the caller ignores the return value.
    ''' </summary>
    Private Function SpeichernLAND_Laden(ByVal ue_SO_NR As String, ByVal ue_Daten As String) As Boolean

        Dim drGLPARAM As DataRow = Nothing
        Dim l_Vorhanden As Boolean = False
        Dim datZeitMarke As DateTime = ZeitMarke()

        Try
            ' The loop reuses drGLPARAM as its variable so that, after Exit For, it still refers
            ' to the matching row that the assignments below update.
            For Each drGLPARAM In dtGLPARAM.Rows
                If iBSInt(drGLPARAM("FIRMA")) = 0 AndAlso
                   iBSStr(drGLPARAM("IDENT")).TrimEnd = "LAND" AndAlso
                   iBSStr(drGLPARAM("SO_NR")).TrimEnd = ue_SO_NR Then

                    l_Vorhanden = True
                    Exit For

                End If
            Next

            If l_Vorhanden = False Then
                drGLPARAM = dtGLPARAM.NewRow
                drGLPARAM.Item("FIRMA") = 0
                drGLPARAM.Item("IDENT") = "LAND"
                drGLPARAM.Item("SO_NR") = ue_SO_NR
                drGLPARAM.Item("U_VERSION") = "!"
                drGLPARAM.Item("USER_ANL") = GLDLLVar.Benutzer
                drGLPARAM.Item("DAT_ANL") = datZeitMarke
                dtGLPARAM.Rows.Add(drGLPARAM)
            End If

            drGLPARAM.Item("DATEN") = ue_Daten
            drGLPARAM.Item("DAT_AEND") = datZeitMarke
            drGLPARAM.Item("USER_AEND") = GLDLLVar.Benutzer

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
        End Try

    End Function

#End Region

#Region "Sonstiges"

    ''' <summary>
    ''' Saves the Sonstiges tab through m_EinstAdressenSonstiges rather than dtGLPARAM, so
    ''' SchreibeGLPARAM is not involved.
    ''' </summary>
    Private Function SpeichernSONST() As Boolean

        Try

            ' An option set with no value falls back to "N", so MC_DUPLIKAT is never stored empty.
            If iBSStr(uosSO_MC_DUPLIKAT.Value) <> "" Then
                m_EinstAdressenSonstiges.MC_DUPLIKAT = iBSStr(uosSO_MC_DUPLIKAT.Value)
            Else
                m_EinstAdressenSonstiges.MC_DUPLIKAT = "N"
            End If
            m_EinstAdressenSonstiges.Speichern()

            Return True

        Catch ex As Exception

            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
            Return False

        End Try

    End Function

#End Region

#Region "Sprache"
    ''' <summary>
    ''' Follows the same single-row pattern as SpeichernBRANCHE with IDENT SPRACHE, but the key is
    ''' the trimmed language code text rather than a number.
    ''' </summary>
    Private Function SpeichernSPRACHE() As Boolean

        Dim drGLPARAM As DataRow = Nothing
        Dim strDATEN As String
        Dim datZeitMarke As DateTime = ZeitMarke()

        Try
            If dtGLPARAM.Rows.Count = 0 Then
                drGLPARAM = dtGLPARAM.NewRow
                drGLPARAM.Item("FIRMA") = 0
                drGLPARAM.Item("IDENT") = "SPRACHE"
                drGLPARAM.Item("SO_NR") = "#"
                drGLPARAM.Item("U_VERSION") = "!"
                drGLPARAM.Item("USER_ANL") = GLDLLVar.Benutzer
                drGLPARAM.Item("DAT_ANL") = datZeitMarke
                dtGLPARAM.Rows.Add(drGLPARAM)
            Else
                drGLPARAM = dtGLPARAM.Rows(0)
            End If
            strDATEN = ""
            For Each drSPRACHE As DataRow In dtSprache.Rows
                If drSPRACHE.RowState = DataRowState.Deleted Then
                    Continue For
                End If
                PutItemID(strDATEN, iBSStr(drSPRACHE("SPRACHE")).TrimEnd, iBSStr(drSPRACHE("BEZEICHNUNG")).TrimEnd)
            Next
            drGLPARAM.Item("DATEN") = strDATEN
            drGLPARAM.Item("DAT_AEND") = datZeitMarke
            drGLPARAM.Item("USER_AEND") = GLDLLVar.Benutzer

            Return SchreibeGLPARAM()

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
            Return False
        End Try

    End Function
#End Region

#Region "Taetigkeit"
    ''' <summary>
    ''' Follows the same single-row pattern as SpeichernBRANCHE with IDENT TAETIG, keyed by
    ''' TAETIG_NR converted through iBSInt.
    ''' </summary>
    Private Function SpeichernTAETIG() As Boolean

        Dim drGLPARAM As DataRow = Nothing
        Dim strDATEN As String
        Dim datZeitMarke As DateTime = ZeitMarke()

        Try
            If dtGLPARAM.Rows.Count = 0 Then
                drGLPARAM = dtGLPARAM.NewRow
                drGLPARAM.Item("FIRMA") = 0
                drGLPARAM.Item("IDENT") = "TAETIG"
                drGLPARAM.Item("SO_NR") = "#"
                drGLPARAM.Item("U_VERSION") = "!"
                drGLPARAM.Item("USER_ANL") = GLDLLVar.Benutzer
                drGLPARAM.Item("DAT_ANL") = datZeitMarke
                dtGLPARAM.Rows.Add(drGLPARAM)
            Else
                drGLPARAM = dtGLPARAM.Rows(0)
            End If
            strDATEN = ""
            For Each drTaetig As DataRow In dtTaetig.Rows
                If drTaetig.RowState = DataRowState.Deleted Then
                    Continue For
                End If
                PutItemID(strDATEN, iBSInt(drTaetig("TAETIG_NR")).ToString, iBSStr(drTaetig("TAETIG_BEZ")).TrimEnd)
            Next
            drGLPARAM.Item("DATEN") = strDATEN
            drGLPARAM.Item("DAT_AEND") = datZeitMarke
            drGLPARAM.Item("USER_AEND") = GLDLLVar.Benutzer

            Return SchreibeGLPARAM()

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
            Return False
        End Try

    End Function
#End Region

#Region "XI"
    ''' <summary>
    ''' Follows the same single-row pattern for IDENT XI, keyed by XI_NR. The XI tab it belongs to
    ''' is only shown when the licence check in the load handler passes.
    ''' </summary>
    Private Function SpeichernXI() As Boolean

        Dim drGLPARAM As DataRow = Nothing
        Dim strDATEN As String
        Dim datZeitMarke As DateTime = ZeitMarke()

        Try
            If dtGLPARAM.Rows.Count = 0 Then
                drGLPARAM = dtGLPARAM.NewRow
                drGLPARAM.Item("FIRMA") = 0
                drGLPARAM.Item("IDENT") = "XI"
                drGLPARAM.Item("SO_NR") = "#"
                drGLPARAM.Item("U_VERSION") = "!"
                drGLPARAM.Item("USER_ANL") = GLDLLVar.Benutzer
                drGLPARAM.Item("DAT_ANL") = datZeitMarke
                dtGLPARAM.Rows.Add(drGLPARAM)
            Else
                drGLPARAM = dtGLPARAM.Rows(0)
            End If
            strDATEN = ""
            For Each drXI As DataRow In dtXI.Rows
                If drXI.RowState = DataRowState.Deleted Then
                    Continue For
                End If
                PutItemID(strDATEN, iBSInt(drXI("XI_NR")).ToString, iBSStr(drXI("XI_BEZ")).TrimEnd)
            Next
            drGLPARAM.Item("DATEN") = strDATEN
            drGLPARAM.Item("DAT_AEND") = datZeitMarke
            drGLPARAM.Item("USER_AEND") = GLDLLVar.Benutzer

            Return SchreibeGLPARAM()

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New StackTrace, ex, False)
            Return False
        End Try

    End Function
#End Region

    ''' <summary>
    ''' Pushes every added or modified row of dtGLPARAM to the database in one daGLPARAM.Update
    ''' call, which is why the Speichern functions only stage rows and call this last. A failure
    ''' shows a generic message instead of going through Fehlermeldung, and returns False.
    ''' </summary>
    Private Function SchreibeGLPARAM() As Boolean

        Try
            daGLPARAM.Update(dtGLPARAM)

            Return True

        Catch ex As Exception
            MessageBox.Show("Einstellungen können nicht erfasst/geändert werden", Me.Text,
                             MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    '* FORM

#Region "Allgemein"
    ''' <summary>
    ''' Sets up the form: it positions the form when shown non-modally from the menu program,
    ''' assigns the F7/F8 tooltips, opens cnnPGMDBIBS, shows the XI tab only with a valid licence,
    ''' and loads the first tab.
    ''' </summary>
    Private Sub EINSTGEEIN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Modal Then
        Else
            ' Startposition der Form setzen
            If GLDLLVar.MitMenueProgramm Then Me.SetDesktopLocation(StartPosX, StartPosY)
        End If

        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnSpeichern, "F8")

        cnnPGMDBIBS.ConnectionString = GLDLLVar.cnnStrgDBIBS
        ' The connection stays open for the form's lifetime and is closed in
        ' EINSTGEEIN_FormClosing.
        cnnPGMDBIBS.Open()

        utcPGM.Appearance.ThemedElementAlpha = Alpha.Transparent
        utcPGM.ClientAreaAppearance.ThemedElementAlpha = Alpha.Opaque
        ' Xi
        If LizenzOK("PRIVITO", "XI", True) Then
            utcPGM.Tabs("XI").Visible = True
        Else
            utcPGM.Tabs("XI").Visible = False
        End If

        InitPGM()

        AnzeigenADR_STATUS()

        ' KeineEvents is cleared only after InitPGM and the first display, so tab changes made
        ' during setup do not trigger the reloads in utcPGM_ActiveTabChanging.
        KeineEvents = False
        iBSEbene = 1
        Ebene()

    End Sub
    Private Sub EINSTGEEIN_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        cnnPGMDBIBS.Close()

    End Sub
#End Region

#Region "Programmsteuerung"
    ''' <summary>
    ''' Reloads the content of the tab about to become active, taken from the event args, and drops
    ''' back to level 1. Keys are compared in upper case; a tab with an unknown key loads nothing
    ''' but still resets the level.
    ''' </summary>
    Private Sub utcPGM_ActiveTabChanging(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.ActiveTabChangingEventArgs) Handles utcPGM.ActiveTabChanging

        If KeineEvents Then Exit Sub

        Select Case DirectCast(e, Infragistics.Win.UltraWinTabControl.CancelableTabEventArgs).Tab.Key.ToUpper
            Case "ADR_STATUS" : AnzeigenADR_STATUS()
            Case "ADR_GRUPPEN" : AnzeigenADR_GRUPPEN_GRUPPE()
            Case "LAND" : AnzeigenLAND()
            Case "SPRACHE" : AnzeigenSPRACHE()
            Case "ANREDE" : AnzeigenANREDE()
            Case "BRANCHE" : AnzeigenBRANCHE()
            Case "TAETIG" : AnzeigenTAETIG()
            Case "SONST" : AnzeigenSONST()
            Case "ADR_VL" : AnzeigenADR_VL()
            Case "XI" : AnzeigenXI()
        End Select
        iBSEbene = 1
        Ebene()

    End Sub
    ''' <summary>
    ''' At level 1 the button closes the form. At level 2 it redisplays the active tab and returns
    ''' to level 1, so it acts as leaving the edit level. Any other level does nothing.
    ''' </summary>
    Private Sub btnEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnde.Click

        If iBSEbene = 1 Then
            Me.Close()
        ElseIf iBSEbene = 2 Then
            Select Case utcPGM.ActiveTab.Key.ToUpper
                Case "ADR_STATUS" : AnzeigenADR_STATUS()
                Case "ADR_GRUPPEN" : AnzeigenADR_GRUPPEN_GRUPPE()
                Case "LAND" : AnzeigenLAND()
                Case "SPRACHE" : AnzeigenSPRACHE()
                Case "ANREDE" : AnzeigenANREDE()
                Case "BRANCHE" : AnzeigenBRANCHE()
                Case "TAETIG" : AnzeigenTAETIG()
                Case "SONST" : AnzeigenSONST()
                Case "ADR_VL" : AnzeigenADR_VL()
                Case "XI" : AnzeigenXI()
            End Select
            iBSEbene = 1
            Ebene()
        End If

    End Sub

#End Region

End Class
