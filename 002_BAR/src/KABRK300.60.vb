' Event handlers for the KABRK300 form's menu and toolbar items. Every message box is built the
' same way: ASKText is cleared, filled key by key through PutItemID with text (T0–T5), button
' captions (B0–B5) and a BI marker, then shown by ASK(). DollarStatus is set to 0 before each
' ASK() call, so any value read afterwards comes from that dialog. The remaining handlers open or
' create an ALF subfolder under BAUAKTE in Explorer, switch input-control backgrounds between
' WIFFarbe and FARBE_ANZ_H, flash the refresh button around L_HOLE_FI, and play the end-of-program
' sound.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.DocumentExport

Partial Public Class KABRK300
    Inherits iBSForm

    ''' <summary>
    ''' TextChanged fires on every change to the text, including each keystroke, so this message
    ''' appears for every edit of tsm_ALF_FNR.
    ''' </summary>
    Private Sub tsm_ALF_FNR_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ALF_FNR.TextChanged
        'Rufsub ASK()
        ASKText = ""
        ' Only T0 and B0 carry content, which gives a one-button notice with the localized
        ' BARLng.ASK115 text.
        PutItemID(ASKText, "T0", BARLng.ASK115)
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
        PutItemID(ASKText, "BI", "!")
        ' Reset before ASK() so that a value set by an earlier dialog cannot be mistaken for this
        ' dialog's answer.
        DollarStatus = 0
        ASK()
    End Sub

    Private Sub tsm_BAUAKTE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_BAUAKTE.Click

        ' Cleared up front, and again inside each branch before that branch fills in its keys.
        ASKText = ""

        ' With no BAUAKTE base path there is nothing to build on, so the user is told and the
        ' handler stops before any directory access.
        If BAUAKTE = "" Then
            'Rufsub ASK()
            ASKText = ""
            PutItemID(ASKText, "T0", BARLng.ASK116)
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
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
            Exit Sub
        End If

        ' Example: BAUAKTE "D:\Akte" gives "D:\Akte\ALF". The path is built by plain
        ' concatenation, so BAUAKTE is used exactly as stored.
        Dim VerzeichnisPfadBAUAKTE_ALF As String = BAUAKTE & "\ALF"

        If System.IO.Directory.Exists(VerzeichnisPfadBAUAKTE_ALF) Then
            Try
                Dim NeuerEXPLORER As New System.Diagnostics.Process()
                NeuerEXPLORER.StartInfo.FileName = "explorer"
                ' The Explorer switches /n and /e open a new window in explorer view, rooted at
                ' the ALF folder.
                NeuerEXPLORER.StartInfo.Arguments = "/n,/e," & VerzeichnisPfadBAUAKTE_ALF
                NeuerEXPLORER.Start()
            Catch EX As Exception
                Dim trace As New System.Diagnostics.StackTrace
                Dim F As New GL.Fehlermeldung(trace, EX, False)
            End Try

        Else
            'Rufsub ASK()
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Verzeichnis '" & VerzeichnisPfadBAUAKTE_ALF & "' ist noch nicht vorhanden!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Bauakte für Allgemeinfaktura jetzt anlegen")
            PutItemID(ASKText, "B1", "Nichts machen")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            ' Two buttons are offered here: create the folder or do nothing.
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()

            ' The code treats DollarStatus = 1 as the choice to create the folder. Any other
            ' answer leaves the folder missing and shows nothing more.
            If DollarStatus = 1 Then
                ' CreateDirectory also creates any missing parent folders. It is not inside the
                ' Try above, so a failure here propagates. Explorer is not opened after creation,
                ' so the user has to click again.
                System.IO.Directory.CreateDirectory(VerzeichnisPfadBAUAKTE_ALF)
                'Rufsub ASK()
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Verzeichnis '" & VerzeichnisPfadBAUAKTE_ALF & "' wurde neu angelegt!")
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
                PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                ASK()
            End If
        End If

    End Sub
    ''' <summary>
    ''' The field's background follows the menu item's Checked state as read in the click handler.
    ''' ShowDropDown is called on OPTIONEN first and then on its WIF submenu, which reopens the menu
    ''' so several fields can be toggled in a row.
    ''' </summary>
    Private Sub tsm_WIF_KUN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_WIF_KUN.Click
        If tsm_WIF_KUN.Checked Then
            KD.Appearance.BackColor = WIFFarbe
        Else
            KD.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern as the customer field, applied to TEXT_01.
    ''' </summary>
    Private Sub tsm_WIF_TX1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_WIF_TX1.Click
        If tsm_WIF_TX1.Checked Then
            TEXT_01.Appearance.BackColor = WIFFarbe
        Else
            TEXT_01.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub
    Private Sub tsm_WIF_TX3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_WIF_TX3.Click
        If tsm_WIF_TX3.Checked Then
            TEXT_03.Appearance.BackColor = WIFFarbe
        Else
            TEXT_03.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_TX8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_WIF_TX8.Click
        If tsm_WIF_TX8.Checked Then
            TEXT_08.Appearance.BackColor = WIFFarbe
        Else
            TEXT_08.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_ART_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_WIF_ART.Click
        If tsm_WIF_ART.Checked Then
            DD_ART.Appearance.BackColor = WIFFarbe
        Else
            DD_ART.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_UNR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_WIF_UNR.Click
        If tsm_WIF_UNR.Checked Then
            USTNR.Appearance.BackColor = WIFFarbe
        Else
            USTNR.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_ZNR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_WIF_ZNR.Click
        If tsm_WIF_ZNR.Checked Then
            ZB.Appearance.BackColor = WIFFarbe
        Else
            ZB.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The checkboxes take BackColor directly, while the other controls here set it through
    ''' Appearance.
    ''' </summary>
    Private Sub tsm_WIF_P13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_WIF_P13.Click
        If tsm_WIF_P13.Checked Then
            ' Checked gives WIFFarbe and unchecked gives FARBE_ANZ_H, as in every WIF handler in
            ' this file.
            CB_P13.BackColor = WIFFarbe
        Else
            CB_P13.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_P14_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_WIF_P14.Click
        If tsm_WIF_P14.Checked Then
            CB_P14.BackColor = WIFFarbe
        Else
            CB_P14.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_EKO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_WIF_EKO.Click
        If tsm_WIF_EKO.Checked Then
            ELKO.Appearance.BackColor = WIFFarbe
        Else
            ELKO.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_KST_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_WIF_KST.Click
        If tsm_WIF_KST.Checked Then
            KOST.Appearance.BackColor = WIFFarbe
        Else
            KOST.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsm_WIF_BBO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_WIF_BBO.Click
        If tsm_WIF_BBO.Checked Then
            BRIEFBOGEN.Appearance.BackColor = WIFFarbe
        Else
            BRIEFBOGEN.Appearance.BackColor = FARBE_ANZ_H
        End If
        tsm_OPTIONEN.ShowDropDown()
        tsm_WIF.ShowDropDown()
    End Sub

    Private Sub tsb_DEBNEU_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_DEBNEU.Click
        ' The button is tinted with F8Farbe, and Refresh repaints it immediately. The 100 ms sleep
        ' keeps the tint visible before L_HOLE_FI blocks the UI thread.
        tsb_DEBNEU.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        L_HOLE_FI()
        ' HeaderFarbe is restored only after L_HOLE_FI returns, and focus then goes back to the KD
        ' field.
        tsb_DEBNEU.BackColor = HeaderFarbe
        Me.Refresh()
        KD.Focus()
    End Sub

    Private Sub tsm_TON_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_TON.Click
        ' When sound is switched off, the user gets the ASK64 notice first.
        If SoundOnOff = False Then
            'Rufsub ASK()
            ASKText = ""
            PutItemID(ASKText, "T0", BARLng.ASK64)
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
            PutItemID(ASKText, "BI", "!")
            DollarStatus = 0
            ASK()
        End If
        ' SOUND is called whether SoundOnOff is on or off, and the options menu is reopened
        ' afterwards.
        SOUND(TonProgrammEnde, 1000)
        tsm_OPTIONEN.ShowDropDown()
    End Sub

End Class
