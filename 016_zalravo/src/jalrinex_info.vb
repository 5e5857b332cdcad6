' Fills a read-only info dialog from values held on frm_jalrinex when it loads: the firm, the
' project number and description, the program system with a colour cue, an optional address, the
' award number, the preamble text, the path, various counts and whether the file was zipped. Load
' copies these values once and then calls ep_anteile_anzeigen to fill the EP-share combo box, so
' the dialog shows a snapshot and does not follow later changes. The buttons quit the whole
' application, close this dialog, or open the release dialog modally.
Imports System.XML.XPath
Public Class jalrinex_info

    Private Sub jalrinex_info_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Me.Text & "      Version:" & My.Application.Info.Version.ToString

        tb_firma.Text = frm_jalrinex.firma
        tb_projekt_nummer.Text = frm_jalrinex.nummer

        ' Siegel anzeigen

        If frm_jalrinex.ProgSystem <> "" Then
            tb_programmsystem.Text = frm_jalrinex.ProgSystem
            If frm_jalrinex.Zertifikat = True Then
                tb_programmsystem.BackColor = Color.Green
                ToolTip1.SetToolTip(tb_programmsystem, "Programmsystem: grün mit Zertifikat")
            Else
                tb_programmsystem.BackColor = Color.Yellow
                ToolTip1.SetToolTip(tb_programmsystem, "Programmsystem: gelb ohne Zertifikat")
            End If
        End If

        tb_proj_bez.Text = frm_jalrinex.tb_proj_bez.Text

        ' Adresse
        If frm_jalrinex.mit_own_adresse = True Then
            tb_name1.Text = frm_jalrinex.ADR_NAME1
            tb_name2.Text = frm_jalrinex.ADR_NAME2
            tb_name3.Text = frm_jalrinex.ADR_NAME3
            tb_name4.Text = frm_jalrinex.ADR_NAME4
            tb_strasse.Text = frm_jalrinex.ADR_Street
            tb_plz.Text = frm_jalrinex.ADR_PCode
            tb_ort.Text = frm_jalrinex.ADR_City
        End If

    
        tb_Vergabenummer.Text = frm_jalrinex.Vergabenummer

        ' The preamble text is copied only when vt_anz is positive, so an empty preamble leaves
        ' the box as designed.
        If frm_jalrinex.vt_anz > 0 Then
            tb_vortext.Text = frm_jalrinex.sb_vortext_texte.ToString
        End If

        ' Pfad
        tb_pfad.Text = frm_jalrinex.jalrinex_Pfad
        tb_pfad.Visible = True

        anz_positionen.Text = frm_jalrinex.positionen_anz
        anz_stufen.Text = frm_jalrinex.Stufen_anz

        anz_langtexte.Text = frm_jalrinex.Langtexte_anz
        T_LAENGE_LTX.Text = frm_jalrinex.len_lt

        If frm_jalrinex.gezippt = True Then
            tb_zip.Text = "ja"
        Else
            tb_zip.Text = "Nein"
        End If

        ep_anteile_anzeigen()
        ' Keeps this dialog above other windows, including frm_jalrinex, until it is closed.
        TopMost = True

    End Sub


    Function ep_anteile_anzeigen() As Boolean

        ' combobox mit EP anteilen füllen
        ' zur Auswahl des einzulesnden EP-Anteils ----------------------------- 

        lb_ep_anteile.Visible = True
        cb_ep_anteile.Visible = True
        lb_ep_anteile.Text = frm_jalrinex.anz_ep_anteile & " EP-Anteile:"

        ' Slot n is listed only when anz_ep_anteile is at least n and that slot is set, and only
        ' slot 1 becomes the preselected text. With anz_ep_anteile = 2, slots 1 and 2 are listed
        ' and slots 3 to 6 are ignored.
        If frm_jalrinex.anz_ep_anteile > 0 And frm_jalrinex.ep_anteil1 <> Nothing Then
            cb_ep_anteile.Items.Add(frm_jalrinex.ep_anteil1)
            cb_ep_anteile.Text = frm_jalrinex.ep_anteil1
        End If
        If frm_jalrinex.anz_ep_anteile > 1 And frm_jalrinex.ep_anteil2 <> Nothing Then
            cb_ep_anteile.Items.Add(frm_jalrinex.ep_anteil2)
        End If
        If frm_jalrinex.anz_ep_anteile > 2 And frm_jalrinex.ep_anteil3 <> Nothing Then
            cb_ep_anteile.Items.Add(frm_jalrinex.ep_anteil3)
        End If
        If frm_jalrinex.anz_ep_anteile > 3 And frm_jalrinex.ep_anteil4 <> Nothing Then
            cb_ep_anteile.Items.Add(frm_jalrinex.ep_anteil4)
        End If
        If frm_jalrinex.anz_ep_anteile > 4 And frm_jalrinex.ep_anteil5 <> Nothing Then
            cb_ep_anteile.Items.Add(frm_jalrinex.ep_anteil5)
        End If
        If frm_jalrinex.anz_ep_anteile > 5 And frm_jalrinex.ep_anteil6 <> Nothing Then
            cb_ep_anteile.Items.Add(frm_jalrinex.ep_anteil6)
        End If

    End Function

    Private Sub bt_ende_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_ende.Click

        ' Ends the whole program, not just this dialog.
        Application.Exit()

    End Sub

    Private Sub bt_zurück_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_zurück.Click
        ' Dispose after Close releases this instance rather than keeping it for reuse.
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub BT_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_INFO.Click

        frm_release.ShowDialog()
    End Sub
End Class
