' Loads the settings of several document-management systems into this settings form and handles
' its keyboard shortcuts. Each Anzeigen routine calls LeseGLPARAM with a section name and then
' reads the shared dtGLPARAM table, so that table must be read right after its own call. Each
' routine first sets its controls to defaults. It overwrites them with values that GetItemID takes
' from the DATEN column only when exactly one row came back. AufZuTabs locks or unlocks every tab
' except the one being worked on.
Imports GL.telleRio
Imports telleRioDataGrid.telleRioDataGrid
Imports System.Data
Imports System.Data.SQLClient
Imports System.Web
Imports Newtonsoft.Json
Imports System.Security.Cryptography
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports WinSCP
Imports CYLARIA.ENTW.iBS



Partial Public Class GLEinstellungen
    Inherits iBSForm
    ''' <summary>
    ''' F1 is swallowed: it returns True with an empty Try, so nothing happens and the base class
    ''' never sees it. F7 and Escape both act as the end button, and F8 acts as the save button.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then
            '=============> F1
            Try
            Catch ex As Exception
            End Try
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            '=============> F7
            Me.btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            '=============> F8
            Me.btnSpeichern.Focus()
            Me.btnSpeichern.PerformClick()
            Return True
        Else
            ' All other keys go to the base handling unchanged.
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = System.Windows.Forms.Keys.Enter Then
            ' Only an Enter whose message LParam equals this fixed value is turned into a Tab and
            ' consumed. Any other Enter falls through to the base handler.
            If CInt(msg.LParam) = 18612225 Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    ''' <summary>
    ''' Sets Enabled to ue_Enabled on every tab of utcPGM except the active one, which keeps its
    ''' current state. For example, passing False leaves only the current tab usable.
    ''' </summary>
    Private Sub AufZuTabs(ByVal ue_Enabled As Boolean)

        Dim oTabEnum As UltraTabsCollection.TabEnumerator = Me.utcPGM.Tabs.GetEnumerator()
        While (oTabEnum.MoveNext())
            Dim oTab As UltraTab = oTabEnum.Current()
            ' Parsed as (oTab Is ActiveTab) = False, so this is true for every tab except the
            ' active one.
            If oTab Is Me.utcPGM.ActiveTab = False Then
                oTab.Enabled = ue_Enabled
            End If
        End While

    End Sub
    Private Sub AnzeigenAMAGNO()
        Dim ID As String = ""
        Dim ssql As String
        ' Reads the AMAGNO section. The checkbox and call text are reset right after, so they show
        ' defaults when no single record exists.
        Call LeseGLPARAM(0, "AMAGNO", "#", True)
        Me.uchkAMAGNO.Checked = False
        Me.uteAMAGNO_Aufruf.Text = ""
        If Not dtGLPARAM Is Nothing Then
            ' Zero rows or several rows leave the defaults in place. The checkbox is ticked only
            ' for the exact value "JA".
            If dtGLPARAM.Rows.Count = 1 Then
                If GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString(), "AMAGNO_DMS") = "JA" Then
                    Me.uchkAMAGNO.Checked = True
                End If
                Me.uteAMAGNO_Aufruf.Text = GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString(), "AMAGNO_AUFRUF")
            End If
        End If

    End Sub
    Private Sub AnzeigenDOCUWARE()
        Dim ID As String = ""
        Dim ssql As String
        ' Same pattern as AnzeigenAMAGNO for the DOCUWARE section, with an executable path and one
        ' parameter.
        Call LeseGLPARAM(0, "DOCUWARE", "#", True)
        Me.uchkDocuWare.Checked = False
        Me.uteDocuWare_AufrufEXE.Text = ""
        Me.uteDocuWare_Parameter1.Text = ""
        If Not dtGLPARAM Is Nothing Then
            If dtGLPARAM.Rows.Count = 1 Then
                If GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString(), "DOCUWARE_DMS") = "JA" Then
                    Me.uchkDocuWare.Checked = True
                End If
                Me.uteDocuWare_AufrufEXE.Text = GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString(), "DOCUWARE_AUFRUFEXE")
                Me.uteDocuWare_Parameter1.Text = GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString(), "DOCUWARE_PARAMETER1")
            End If
        End If

    End Sub
    Private Sub AnzeigenDOKUBIT()
        Dim ID As String = ""
        Dim ssql As String
        ' Reads the DOKUBIT section. The DMS flag is ticked only for "JA", and the call, ER/AR
        ' parameters and directory are filled from DATEN.
        Call LeseGLPARAM(0, "DOKUBIT", "#", True)
        Me.uchkDOKUBIT.Checked = False
        Me.uteDokuBit_Aufruf.Text = ""
        Me.uteDOKUBIT_Verzeichnis.Text = ""
        If Not dtGLPARAM Is Nothing Then
            If dtGLPARAM.Rows.Count = 1 Then
                If GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString(), "DOKUBIT_DMS") = "JA" Then
                    Me.uchkDOKUBIT.Checked = True
                End If
                Me.uteDokuBit_Aufruf.Text = GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString(), "DOKUBIT_AUFRUF")
                Me.uteDokuBit_ParameterER.Text = GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString(), "DOKUBIT_PARAMETERER")
                Me.uteDokuBit_ParameterAR.Text = GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString(), "DOKUBIT_PARAMETERAR")
                Me.uteDOKUBIT_Verzeichnis.Text = GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString(), "DOKUBIT_VERZEICHNIS")
            End If
        End If

    End Sub
    Private Sub AnzeigenELO()
        Dim ID As String = ""
        Dim ssql As String
        Call LeseGLPARAM(0, "ELO", "#", True)
        Me.uosELO.Value = "NEIN"
        Me.uchkELO_NWBC.Checked = False
        ' The NWBC checkbox is shown only when the customer abbreviation is exactly "TORTATIX".
        ' Its checked state is still loaded below either way.
        If iBSVariable.GLDLLVar.KundenKuerzel = "TORTATIX" Then
            Me.uchkELO_NWBC.Visible = True
        Else
            Me.uchkELO_NWBC.Visible = False
        End If
        ' Default Java client. It is restored further down if the stored value comes back empty.
        Me.uosELO_JavaClient.Value = "jniwrapper.elocomserver"
        Me.uteELO_IndexserverURL.Text = ""
        Me.uteELO_Benutzer.Text = ""
        Me.uteELO_Passwort.Text = ""
        Me.uchkELO_IndexserverRunAs.Checked = False
        Me.uteELO_HTTPrequest.Text = ""
        Me.uteELO_RESTlang.Text = ""
        Me.uneELO_RESTtimeout.Value = 0
        Me.uchkELO_ProtokollErweitert.Checked = False
        Me.uteELO_DokumentenVerzeichnis.Text = ""
        Me.uteElo_Regu_Ordner_Id.Text = ""
        Me.uteElo_Regu_Mask_Id.Text = ""
        If Not dtGLPARAM Is Nothing Then
            If dtGLPARAM.Rows.Count = 1 Then
                ' "PROFESSIONAL" and "OFFICE" select their option. Any other stored value,
                ' including none, leaves the default "NEIN".
                If GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString(), "ELO_DMS") = "PROFESSIONAL" Then
                    Me.uosELO.Value = "PROFESSIONAL"
                ElseIf GetItemID(dtGLPARAM.Rows(0).Item("DATEN").ToString(), "ELO_DMS") = "OFFICE" Then
                    Me.uosELO.Value = "OFFICE"
                End If
                ' Ticked only when ELO_NWBC is "NEU", not "JA" like the other flags.
                If GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "ELO_NWBC") = "NEU" Then
                    Me.uchkELO_NWBC.Checked = True
                End If
                Me.uosELO_JavaClient.Value = iBSStr(GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "ELO_JAVACLIENT"))
                ' An empty ELO_JAVACLIENT would leave no option chosen, so it falls back to
                ' "jniwrapper.elocomserver".
                If iBSStr(Me.uosELO_JavaClient.Value) = Nothing Then
                    Me.uosELO_JavaClient.Value = "jniwrapper.elocomserver"
                End If
                Me.uteELO_IndexserverURL.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "ELO_INDEXSERVERURL")
                Me.uteELO_Benutzer.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "ELO_BENUTZER")
                Me.uteELO_Passwort.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "ELO_PASSWORT")
                If GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "ELO_RUNAS") = "JA" Then
                    Me.uchkELO_IndexserverRunAs.Checked = True
                End If
                Me.uteELO_HTTPrequest.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "ELO_HTTPREQUEST")
                Me.uteELO_RESTlang.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "ELO_RESTLANG")
                ' The timeout is stored as text and converted with iBSInt before it goes into the
                ' numeric editor.
                Me.uneELO_RESTtimeout.Value = iBSInt(GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "ELO_RESTTIMEOUT"))

                If GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "ELO_PROTOKOLLERWEITERT") = "JA" Then
                    Me.uchkELO_ProtokollErweitert.Checked = True
                End If
                Me.uteELO_DokumentenVerzeichnis.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "ELO_DOKUMENTENVERZEICHNIS")
                ' The REGU keys have no ELO_ prefix, unlike the other keys in this section.
                Me.uteElo_Regu_Ordner_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "REGU_ORDNER_ID")
                Me.uteElo_Regu_Mask_Id.Text = GetItemID(iBSStr(dtGLPARAM.Rows(0).Item("DATEN")), "REGU_MASK_ID")
            End If
        End If

    End Sub


#Region " Vom Windows Form Designer generierter Code "

#End Region

End Class
