' Handles keyboard entry on a form with numeric range fields and output check boxes, whose hints
' describe what gets printed or produced. Each field and check box has an Enter handler that
' highlights it and puts a hint in the status bar, a KeyDown handler that moves focus, and a Leave
' handler that restores the resting colors. Down and Return walk a fixed chain: ST3_BIS, ST2_BIS,
' ST1_BIS, POS_BIS, IND_BIS, then the check boxes from CB_KT to CB_BA, and finally the F8 button.
' Up walks the same chain backwards. The shared G_OZ* lengths set each numeric field's MaxLength
' on entry and its zero-padded width on leaving. A zero length makes an ST field hand focus on at
' once.
Partial Public Class KAL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs on every arrival of focus, including focus handed over by a neighbour's KeyDown. A zero
    ''' G_OZST3 means this segment is unused, so focus moves on to ST2_BIS without any highlight. If
    ''' G_OZST2 and G_OZST1 are also zero, the Enter handlers cascade straight through to POS_BIS.
    ''' </summary>
    Private Sub ST3_BIS_Enter(sender As Object, e As EventArgs) Handles ST3_BIS.Enter
        If G_OZST3 = 0 Then
            ST2_BIS.Focus()
        Else
            ' The active colors FARBE_AKT_V/H set here are undone by ST3_BIS_Leave, which switches
            ' to the display colors FARBE_ANZ_V/H.
            iBS_SetStatusText("Positionsnummer")
            ST3_BIS.Appearance.ForeColor = FARBE_AKT_V
            ST3_BIS.Appearance.BackColor = FARBE_AKT_H
            ' Caps typed input at G_OZST3 characters, the same width ST3_BIS_Leave pads up to, so
            ' a typed entry never exceeds the segment width.
            ST3_BIS.MaxLength = G_OZST3
        End If
    End Sub

    ''' <summary>
    ''' Up goes to ST4_BIS, which lies outside this file's chain; Down and Return go to ST2_BIS. If
    ''' G_OZST3 is zero, an Up from ST2_BIS lands here and ST3_BIS_Enter sends focus straight back,
    ''' so Up appears to do nothing.
    ''' </summary>
    Private Sub ST3_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles ST3_BIS.KeyDown

        Select Case e.KeyValue
            Case vbKeyUp
                ST4_BIS.Focus()
            Case vbKeyDown
                ST2_BIS.Focus()
            ' Right, Left, PageDown, Home and End have empty cases, so this handler takes no
            ' action for them. e.Handled is never set, so the control still processes these keys
            ' itself.
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyEnd
            Case vbKeyReturn
                ST2_BIS.Focus()
            ' Key value 127 raises the F7 button's Click handler through PerformClick, exactly as
            ' a mouse click would.
            Case 127
                F7.PerformClick()
        End Select
    End Sub

    Private Sub ST3_BIS_Leave(sender As Object, e As EventArgs) Handles ST3_BIS.Leave
        iBS_SetStatusText("")
        ST3_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST3_BIS.Appearance.BackColor = FARBE_ANZ_H
        If ST3_BIS.Value <> "" Then
            ' Each pass prepends one "0", because the integer 0 concatenates as text. With G_OZST3
            ' = 3, an entry of 7 becomes 07, then 007, and the loop stops. An empty field stays
            ' empty, and text already G_OZST3 characters or longer is left unchanged.
            While ST3_BIS.TextLength < G_OZST3
                ST3_BIS.Value = 0 & ST3_BIS.Value
            End While
        End If
    End Sub

    ''' <summary>
    ''' Same pattern one level down: a zero G_OZST2 passes focus on to ST1_BIS.
    ''' </summary>
    Private Sub ST2_BIS_Enter(sender As Object, e As EventArgs) Handles ST2_BIS.Enter
        If G_OZST2 = 0 Then
            ST1_BIS.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
            ST2_BIS.Appearance.ForeColor = FARBE_AKT_V
            ST2_BIS.Appearance.BackColor = FARBE_AKT_H
            ST2_BIS.MaxLength = G_OZST2
        End If
    End Sub

    ''' <summary>
    ''' Up goes to ST3_BIS, which bounces focus back here when G_OZST3 is zero. Down and Return go
    ''' to ST1_BIS.
    ''' </summary>
    Private Sub ST2_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles ST2_BIS.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                ST3_BIS.Focus()
            Case vbKeyDown
                ST1_BIS.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyEnd
            Case vbKeyReturn
                ST1_BIS.Focus()
            Case 127
                F7.PerformClick()
        End Select
    End Sub

    Private Sub ST2_BIS_Leave(sender As Object, e As EventArgs) Handles ST2_BIS.Leave
        iBS_SetStatusText("")
        ST2_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST2_BIS.Appearance.BackColor = FARBE_ANZ_H
        If ST2_BIS.Value <> "" Then
            ' Pads to G_OZST2. For example, G_OZST2 = 2 turns 5 into 05.
            While ST2_BIS.TextLength < G_OZST2
                ST2_BIS.Value = 0 & ST2_BIS.Value
            End While
        End If
    End Sub

    ''' <summary>
    ''' A zero G_OZST1 passes focus to POS_BIS. POS_BIS_Enter has no such length check, so POS_BIS
    ''' is where the skipping cascade always stops.
    ''' </summary>
    Private Sub ST1_BIS_Enter(sender As Object, e As EventArgs) Handles ST1_BIS.Enter
        If G_OZST1 = 0 Then
            POS_BIS.Focus()
        Else
            iBS_SetStatusText("Positionsnummer")
            ST1_BIS.Appearance.ForeColor = FARBE_AKT_V
            ST1_BIS.Appearance.BackColor = FARBE_AKT_H
            ST1_BIS.MaxLength = G_OZST1
        End If
    End Sub

    ''' <summary>
    ''' Up to ST2_BIS, Down and Return to POS_BIS. If G_OZST2 is zero, Up ends up back here through
    ''' ST2_BIS_Enter.
    ''' </summary>
    Private Sub ST1_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles ST1_BIS.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                ST2_BIS.Focus()
            Case vbKeyDown
                POS_BIS.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyEnd
            Case vbKeyReturn
                POS_BIS.Focus()
            Case 127
                F7.PerformClick()
        End Select
    End Sub

    Private Sub ST1_BIS_Leave(sender As Object, e As EventArgs) Handles ST1_BIS.Leave
        iBS_SetStatusText("")
        ST1_BIS.Appearance.ForeColor = FARBE_ANZ_V
        ST1_BIS.Appearance.BackColor = FARBE_ANZ_H
        If ST1_BIS.Value <> "" Then
            ' Same zero padding as the other ST fields, here to G_OZST1 characters; an empty entry
            ' is not padded.
            While ST1_BIS.TextLength < G_OZST1
                ST1_BIS.Value = 0 & ST1_BIS.Value
            End While
        End If
    End Sub

    ''' <summary>
    ''' Unlike the ST fields, this field has no zero-length test, so it always keeps focus and its
    ''' MaxLength becomes G_OZPOS.
    ''' </summary>
    Private Sub POS_BIS_Enter(sender As Object, e As EventArgs) Handles POS_BIS.Enter
        iBS_SetStatusText("Positionsnummer")
        POS_BIS.Appearance.ForeColor = FARBE_AKT_V
        POS_BIS.Appearance.BackColor = FARBE_AKT_H
        POS_BIS.MaxLength = G_OZPOS
    End Sub

    ''' <summary>
    ''' There is no case for key value 127 here, so unlike the ST fields and IND_BIS this field
    ''' never clicks F7. Down and Return leave for IND_BIS.
    ''' </summary>
    Private Sub POS_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles POS_BIS.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                ST1_BIS.Focus()
            Case vbKeyDown
                IND_BIS.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyEnd
            Case vbKeyReturn
                IND_BIS.Focus()
        End Select
    End Sub

    Private Sub POS_BIS_Leave(sender As Object, e As EventArgs) Handles POS_BIS.Leave
        iBS_SetStatusText("")
        POS_BIS.Appearance.ForeColor = FARBE_ANZ_V
        POS_BIS.Appearance.BackColor = FARBE_ANZ_H
        If POS_BIS.Value <> "" Then
            ' Pads to G_OZPOS. For example, G_OZPOS = 4 turns 12 into 0012, one "0" per pass.
            While POS_BIS.TextLength < G_OZPOS
                POS_BIS.Value = 0 & POS_BIS.Value
            End While
        End If
    End Sub

    ''' <summary>
    ''' The status hint changes from the position text to the index text. Input is limited to
    ''' G_OZIND characters.
    ''' </summary>
    Private Sub IND_BIS_Enter(sender As Object, e As EventArgs) Handles IND_BIS.Enter
        iBS_SetStatusText("Index")
        IND_BIS.Appearance.ForeColor = FARBE_AKT_V
        IND_BIS.Appearance.BackColor = FARBE_AKT_H
        IND_BIS.MaxLength = G_OZIND
    End Sub

    ''' <summary>
    ''' The last numeric field. Down and Return move on to the first check box, CB_KT, and key value
    ''' 127 clicks F7 as in the ST fields.
    ''' </summary>
    Private Sub IND_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles IND_BIS.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                POS_BIS.Focus()
            Case vbKeyDown
                CB_KT.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyEnd
            Case vbKeyReturn
                CB_KT.Focus()
            Case 127
                F7.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Unlike the other numeric fields, no zero padding happens on leaving, so the index keeps
    ''' exactly the text that was typed.
    ''' </summary>
    Private Sub IND_BIS_Leave(sender As Object, e As EventArgs) Handles IND_BIS.Leave
        iBS_SetStatusText("")
        IND_BIS.Appearance.ForeColor = FARBE_ANZ_V
        IND_BIS.Appearance.BackColor = FARBE_ANZ_H
    End Sub

    ''' <summary>
    ''' Check boxes are highlighted through BackColor alone, using FARBE_AKT_H. Their ForeColor is
    ''' never changed by these handlers.
    ''' </summary>
    Private Sub CB_KT_Enter(sender As Object, e As EventArgs) Handles CB_KT.Enter
        iBS_SetStatusText("Aktiviert: Die Kurztexte der Positionen werden gedruckt.")
        CB_KT.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' In every check box handler the 127 case is empty, so that key does nothing on a check box,
    ''' unlike in the numeric fields. Up goes to IND_BIS; Down and Return go to CB_NOTIZ.
    ''' </summary>
    Private Sub CB_KT_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_KT.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                IND_BIS.Focus()
            Case vbKeyDown
                CB_NOTIZ.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyEnd
            Case vbKeyReturn
                CB_NOTIZ.Focus()
            Case 127
        End Select
    End Sub

    Private Sub CB_KT_Leave(sender As Object, e As EventArgs) Handles CB_KT.Leave
        iBS_SetStatusText("")
        ' Restores a fixed RGB(240, 240, 240) BackColor rather than FARBE_ANZ_H. Every check box
        ' Leave handler repeats this literal, so changing the resting color means editing all of
        ' them.
        CB_KT.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' The hint wording follows the same "Aktiviert:" pattern as every check box.
    ''' </summary>
    Private Sub CB_NOTIZ_Enter(sender As Object, e As EventArgs) Handles CB_NOTIZ.Enter
        iBS_SetStatusText("Aktiviert: Die Notizen der Positionen werden gedruckt.")
        CB_NOTIZ.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up to CB_KT; Down and Return to CB_LT.
    ''' </summary>
    Private Sub CB_NOTIZ_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_NOTIZ.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                CB_KT.Focus()
            Case vbKeyDown
                CB_LT.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyEnd
            Case vbKeyReturn
                CB_LT.Focus()
            Case 127
        End Select
    End Sub

    Private Sub CB_NOTIZ_Leave(sender As Object, e As EventArgs) Handles CB_NOTIZ.Leave
        iBS_SetStatusText("")
        CB_NOTIZ.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    Private Sub CB_LT_Enter(sender As Object, e As EventArgs) Handles CB_LT.Enter
        iBS_SetStatusText("Aktiviert: Die Langtexte der Positionen werden gedruckt.")
        CB_LT.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up to CB_NOTIZ; Down and Return to CB_STD.
    ''' </summary>
    Private Sub CB_LT_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_LT.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                CB_NOTIZ.Focus()
            Case vbKeyDown
                CB_STD.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyEnd
            Case vbKeyReturn
                CB_STD.Focus()
            Case 127
        End Select
    End Sub

    Private Sub CB_LT_Leave(sender As Object, e As EventArgs) Handles CB_LT.Leave
        iBS_SetStatusText("")
        CB_LT.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    Private Sub CB_STD_Enter(sender As Object, e As EventArgs) Handles CB_STD.Enter
        iBS_SetStatusText("Aktiviert: Die Stundenansätze der Positionen werden gedruckt.")
        CB_STD.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up to CB_LT; Down and Return to CB_EP.
    ''' </summary>
    Private Sub CB_STD_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_STD.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                CB_LT.Focus()
            Case vbKeyDown
                CB_EP.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyEnd
            Case vbKeyReturn
                CB_EP.Focus()
            Case 127
        End Select
    End Sub

    Private Sub CB_STD_Leave(sender As Object, e As EventArgs) Handles CB_STD.Leave
        iBS_SetStatusText("")
        CB_STD.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    Private Sub CB_EP_Enter(sender As Object, e As EventArgs) Handles CB_EP.Enter
        iBS_SetStatusText("Aktiviert: EP und GP der Positionen werden ausgegeben.")
        CB_EP.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up to CB_STD; Down and Return to CB_KAL.
    ''' </summary>
    Private Sub CB_EP_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_EP.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                CB_STD.Focus()
            Case vbKeyDown
                CB_KAL.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyEnd
            Case vbKeyReturn
                CB_KAL.Focus()
            Case 127
        End Select
    End Sub

    Private Sub CB_EP_Leave(sender As Object, e As EventArgs) Handles CB_EP.Leave
        iBS_SetStatusText("")
        CB_EP.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' This hint and the one for CB_FAK describe alternative unit price sources. Nothing in these
    ''' handlers links the two boxes, so both can be checked at once.
    ''' </summary>
    Private Sub CB_KAL_Enter(sender As Object, e As EventArgs) Handles CB_KAL.Enter
        iBS_SetStatusText("Aktiviert: Es wird der Angebot's EP ausgegeben.")
        CB_KAL.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up to CB_EP; Down and Return to CB_FAK.
    ''' </summary>
    Private Sub CB_KAL_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_KAL.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                CB_EP.Focus()
            Case vbKeyDown
                CB_FAK.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyEnd
            Case vbKeyReturn
                CB_FAK.Focus()
            Case 127
        End Select
    End Sub

    Private Sub CB_KAL_Leave(sender As Object, e As EventArgs) Handles CB_KAL.Leave
        iBS_SetStatusText("")
        CB_KAL.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    Private Sub CB_FAK_Enter(sender As Object, e As EventArgs) Handles CB_FAK.Enter
        iBS_SetStatusText("Aktiviert: Es wird der EP Faktura [-->Rechnungen] ausgegeben.")
        CB_FAK.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up to CB_KAL; Down and Return to CB_SUM.
    ''' </summary>
    Private Sub CB_FAK_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_FAK.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                CB_KAL.Focus()
            Case vbKeyDown
                CB_SUM.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyEnd
            Case vbKeyReturn
                CB_SUM.Focus()
            Case 127
        End Select
    End Sub

    Private Sub CB_FAK_Leave(sender As Object, e As EventArgs) Handles CB_FAK.Leave
        iBS_SetStatusText("")
        CB_FAK.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    Private Sub CB_SUM_Enter(sender As Object, e As EventArgs) Handles CB_SUM.Enter
        iBS_SetStatusText("Aktiviert: Die Gesamtsummen [Titelsummen....] werden ausgegeben.")
        CB_SUM.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up to CB_FAK; Down and Return to CB_VB.
    ''' </summary>
    Private Sub CB_SUM_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_SUM.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                CB_FAK.Focus()
            Case vbKeyDown
                CB_VB.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyEnd
            Case vbKeyReturn
                CB_VB.Focus()
            Case 127
        End Select
    End Sub

    Private Sub CB_SUM_Leave(sender As Object, e As EventArgs) Handles CB_SUM.Leave
        iBS_SetStatusText("")
        CB_SUM.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    Private Sub CB_VB_Enter(sender As Object, e As EventArgs) Handles CB_VB.Enter
        iBS_SetStatusText("Aktiviert: Die Vorbemerkungen werden ausgegeben.")
        CB_VB.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up to CB_SUM; Down and Return to CB_UM.
    ''' </summary>
    Private Sub CB_VB_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_VB.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                CB_SUM.Focus()
            Case vbKeyDown
                CB_UM.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyEnd
            Case vbKeyReturn
                CB_UM.Focus()
            Case 127
        End Select
    End Sub

    Private Sub CB_VB_Leave(sender As Object, e As EventArgs) Handles CB_VB.Leave
        iBS_SetStatusText("")
        CB_VB.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    Private Sub CB_UM_Enter(sender As Object, e As EventArgs) Handles CB_UM.Enter
        iBS_SetStatusText("Aktiviert: Die Sortierung der Positionen erfolgt nach Umsatzstärke abwärts.")
        CB_UM.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up to CB_VB; Down and Return to the output check boxes, starting with CB_PDF.
    ''' </summary>
    Private Sub CB_UM_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_UM.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                CB_VB.Focus()
            Case vbKeyDown
                CB_PDF.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyEnd
            Case vbKeyReturn
                CB_PDF.Focus()
            Case 127
        End Select
    End Sub

    Private Sub CB_UM_Leave(sender As Object, e As EventArgs) Handles CB_UM.Leave
        iBS_SetStatusText("")
        CB_UM.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    ''' <summary>
    ''' This and the following two boxes, CB_DRD and CB_VOR, set the output channel. Here too the
    ''' handlers do not uncheck each other.
    ''' </summary>
    Private Sub CB_PDF_Enter(sender As Object, e As EventArgs) Handles CB_PDF.Enter
        iBS_SetStatusText("Aktiviert: Es wird eine PDF Datei erzeugt.")
        CB_PDF.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up to CB_UM; Down and Return to CB_DRD.
    ''' </summary>
    Private Sub CB_PDF_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_PDF.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                CB_UM.Focus()
            Case vbKeyDown
                CB_DRD.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyEnd
            Case vbKeyReturn
                CB_DRD.Focus()
            Case 127
        End Select
    End Sub

    Private Sub CB_PDF_Leave(sender As Object, e As EventArgs) Handles CB_PDF.Leave
        iBS_SetStatusText("")
        CB_PDF.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    Private Sub CB_DRD_Enter(sender As Object, e As EventArgs) Handles CB_DRD.Enter
        iBS_SetStatusText("Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben.")
        CB_DRD.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up to CB_PDF; Down and Return to CB_VOR.
    ''' </summary>
    Private Sub CB_DRD_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_DRD.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                CB_PDF.Focus()
            Case vbKeyDown
                CB_VOR.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyEnd
            Case vbKeyReturn
                CB_VOR.Focus()
            Case 127
        End Select
    End Sub

    Private Sub CB_DRD_Leave(sender As Object, e As EventArgs) Handles CB_DRD.Leave
        iBS_SetStatusText("")
        CB_DRD.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    Private Sub CB_VOR_Enter(sender As Object, e As EventArgs) Handles CB_VOR.Enter
        iBS_SetStatusText("Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben.")
        CB_VOR.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Down always goes to CB_BA, whatever BAUAKTE holds.
    ''' </summary>
    Private Sub CB_VOR_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_VOR.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                CB_DRD.Focus()
            Case vbKeyDown
                CB_BA.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyEnd
            Case vbKeyReturn
                ' Return skips CB_BA when BAUAKTE is empty and goes straight to F8; otherwise it
                ' goes to CB_BA as Down does.
                If BAUAKTE = "" Then
                    F8.Focus()
                Else
                    CB_BA.Focus()
                End If
            Case 127
        End Select
    End Sub

    Private Sub CB_VOR_Leave(sender As Object, e As EventArgs) Handles CB_VOR.Leave
        iBS_SetStatusText("")
        CB_VOR.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub

    Private Sub CB_BA_Enter(sender As Object, e As EventArgs) Handles CB_BA.Enter
        ' The hint embeds BAUAKTE as read at the moment focus arrives. If BAUAKTE is empty, the
        ' text reads with nothing between the colon and the final words.
        iBS_SetStatusText("Aktiviert: Die PDF Datei wird in der Bauakte: " & BAUAKTE & " gespeichert.")
        CB_BA.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' The last check box in the chain. Down and Return both go to the F8 button, and Up returns to
    ''' CB_VOR.
    ''' </summary>
    Private Sub CB_BA_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_BA.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                CB_VOR.Focus()
            Case vbKeyDown
                F8.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyEnd
            Case vbKeyReturn
                F8.Focus()
            Case 127
        End Select
    End Sub

    Private Sub CB_BA_Leave(sender As Object, e As EventArgs) Handles CB_BA.Leave
        iBS_SetStatusText("")
        ' Same fixed RGB(240, 240, 240) resting color as the other check boxes, and the status bar
        ' is cleared before focus moves on.
        CB_BA.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
End Class
