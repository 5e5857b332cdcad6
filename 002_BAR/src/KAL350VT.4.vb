' Handles keyboard navigation and focus highlighting for a vertical run of input controls. The
' controls are grouped into entries VT03 to VT09, and each entry has a name field, a printer name
' field (DRA) and two option controls (NDB, DRU). Up moves focus back one control, while Down or
' Enter move it forward, so the KeyDown handlers together form one linked chain that starts after
' VT02_DRU. Each Enter handler paints the active colors and writes a hint to the status text, and
' the paired Leave handler restores the display colors and clears the hint. Every neighbour is
' hard-coded, so adding or removing a control means editing the handlers on both sides of it.
Partial Class KAL350VT
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' This is the first link of the chain in this file. Up hands focus back to VT02_DRU, the last
    ''' control of the previous entry. Down or Enter move on to this entry's printer name field.
    ''' </summary>
    Private Sub VT03_KeyDown(sender As Object, e As KeyEventArgs) Handles VT03.KeyDown

        ' KeyValue holds the key code without modifier bits, so Shift+Down or Ctrl+Enter match the
        ' same cases as plain Down or Enter.
        Select Case e.KeyValue
            Case Keys.Up : VT02_DRU.Focus()
            Case Keys.Down : VT03_DRA.Focus()
            ' Left, Right, PageDown, Home, End and F16 have no statement, so these handlers do
            ' nothing for them. Because e.Handled is never set, the control still applies its own
            ' default behaviour for these keys.
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            ' Enter is treated the same as Down, so confirming a value moves straight on to the
            ' next field. The key is not suppressed, so the focused control also still receives
            ' it.
            Case Keys.Enter : VT03_DRA.Focus()
            Case Keys.F16
        End Select
    End Sub


    ''' <summary>
    ''' Undoes the highlight set when the field was entered, switching both colors back to the
    ''' display pair FARBE_ANZ_V and FARBE_ANZ_H.
    ''' </summary>
    Private Sub VT03_Leave(sender As Object, e As EventArgs) Handles VT03.Leave
        VT03.ForeColor = FARBE_ANZ_V
        VT03.BackColor = FARBE_ANZ_H
        ' Clearing the hint here relies on the next focused control's Enter handler to write its
        ' own. The old control's Leave runs before the new control's Enter, so the hint that
        ' remains belongs to the control that now has focus.
        iBS_SetStatusText("")
    End Sub

    ''' <summary>
    ''' On the printer name field of entry VT03, both foreground and background switch to the active
    ''' pair FARBE_AKT_V and FARBE_AKT_H, the same as on the name fields.
    ''' </summary>
    Private Sub VT03_DRA_Enter(sender As Object, e As EventArgs) Handles VT03_DRA.Enter
        VT03_DRA.ForeColor = FARBE_AKT_V
        VT03_DRA.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Druckername")
    End Sub


    ''' <summary>
    ''' This is the middle link of the entry. Up returns to the name field VT03, and Down or Enter
    ''' continue to the cover-sheet option VT03_NDB.
    ''' </summary>
    Private Sub VT03_DRA_KeyDown(sender As Object, e As KeyEventArgs) Handles VT03_DRA.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT03.Focus()
            Case Keys.Down : VT03_NDB.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT03_NDB.Focus()
            Case Keys.F16
        End Select
    End Sub

    ''' <summary>
    ''' Restores the display colors, so the highlight follows focus instead of piling up on every
    ''' field already visited.
    ''' </summary>
    Private Sub VT03_DRA_Leave(sender As Object, e As EventArgs) Handles VT03_DRA.Leave
        VT03_DRA.ForeColor = FARBE_ANZ_V
        VT03_DRA.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub

    ''' <summary>
    ''' The option controls change only their background, never their foreground. The hint explains
    ''' the activated state: with NDB on, only the cover sheet is output.
    ''' </summary>
    Private Sub VT03_NDB_Enter(sender As Object, e As EventArgs) Handles VT03_NDB.Enter
        iBS_SetStatusText("Aktiviert: Es wird nur das Deckblatt ausgegeben.")
        VT03_NDB.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up goes back to the printer name field VT03_DRA, and Down or Enter go on to the print option
    ''' VT03_DRU.
    ''' </summary>
    Private Sub VT03_NDB_KeyDown(sender As Object, e As KeyEventArgs) Handles VT03_NDB.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT03_DRA.Focus()
            Case Keys.Down : VT03_DRU.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT03_DRU.Focus()
            Case Keys.F16
        End Select
    End Sub

    ''' <summary>
    ''' The options reset to a fixed opaque gray, Color.FromArgb(255, 240, 240, 240): alpha 255,
    ''' with red, green and blue each 240. This differs from the FARBE_ANZ_H used by the text
    ''' fields, so changing that value does not recolour the options.
    ''' </summary>
    Private Sub VT03_NDB_Leave(sender As Object, e As EventArgs) Handles VT03_NDB.Leave
        iBS_SetStatusText("")
        VT03_NDB.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Hint for the print option: when DRU is activated, the entry is printed.
    ''' </summary>
    Private Sub VT03_DRU_Enter(sender As Object, e As EventArgs) Handles VT03_DRU.Enter
        iBS_SetStatusText("Aktiviert: Es wird gedruckt..")
        VT03_DRU.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' This is the last link of entry VT03. Up returns to VT03_NDB, and Down or Enter cross into
    ''' the next entry by focusing its name field VT04.
    ''' </summary>
    Private Sub VT03_DRU_KeyDown(sender As Object, e As KeyEventArgs) Handles VT03_DRU.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT03_NDB.Focus()
            Case Keys.Down : VT04.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT04.Focus()
            Case Keys.F16
        End Select
    End Sub

    ''' <summary>
    ''' Uses the same fixed gray as VT03_NDB_Leave, so both option controls of an entry look the
    ''' same when they are not focused.
    ''' </summary>
    Private Sub VT03_DRU_Leave(sender As Object, e As EventArgs) Handles VT03_DRU.Leave
        iBS_SetStatusText("")
        VT03_DRU.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' This is the name field of entry VT04. Its hint asks for the name of the distribution copy,
    ''' for example duplicate or original. The same Enter, KeyDown and Leave pattern repeats here
    ''' for every following entry.
    ''' </summary>
    Private Sub VT04_Enter(sender As Object, e As EventArgs) Handles VT04.Enter
        VT04.ForeColor = FARBE_AKT_V
        VT04.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Name des Verteilers, z.B. Duplikat, Original...")
    End Sub

    ''' <summary>
    ''' Up crosses back into the previous entry and lands on VT03_DRU, so Up exactly reverses the
    ''' Down step taken from that control.
    ''' </summary>
    Private Sub VT04_KeyDown(sender As Object, e As KeyEventArgs) Handles VT04.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT03_DRU.Focus()
            Case Keys.Down : VT04_DRA.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT04_DRA.Focus()
            Case Keys.F16
        End Select
    End Sub


    ''' <summary>
    ''' Mirrors VT04_Enter: both colors return to the display pair and the status hint is cleared.
    ''' </summary>
    Private Sub VT04_Leave(sender As Object, e As EventArgs) Handles VT04.Leave
        VT04.ForeColor = FARBE_ANZ_V
        VT04.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub

    ''' <summary>
    ''' Printer name field for entry VT04. It carries the same hint text as every other DRA field,
    ''' so the status line alone does not show which entry is being edited.
    ''' </summary>
    Private Sub VT04_DRA_Enter(sender As Object, e As EventArgs) Handles VT04_DRA.Enter
        VT04_DRA.ForeColor = FARBE_AKT_V
        VT04_DRA.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Druckername")
    End Sub


    ''' <summary>
    ''' Stays inside entry VT04: Up goes to the name field, and Down or Enter go to the cover-sheet
    ''' option VT04_NDB.
    ''' </summary>
    Private Sub VT04_DRA_KeyDown(sender As Object, e As KeyEventArgs) Handles VT04_DRA.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT04.Focus()
            Case Keys.Down : VT04_NDB.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT04_NDB.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub VT04_DRA_Leave(sender As Object, e As EventArgs) Handles VT04_DRA.Leave
        VT04_DRA.ForeColor = FARBE_ANZ_V
        VT04_DRA.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub

    ''' <summary>
    ''' The cover-sheet option for VT04 shows the same activated-state hint as its VT03 counterpart
    ''' and highlights only the background.
    ''' </summary>
    Private Sub VT04_NDB_Enter(sender As Object, e As EventArgs) Handles VT04_NDB.Enter
        iBS_SetStatusText("Aktiviert: Es wird nur das Deckblatt ausgegeben.")
        VT04_NDB.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' From VT04_NDB, Up returns to VT04_DRA, and Down or Enter move to the print option VT04_DRU.
    ''' </summary>
    Private Sub VT04_NDB_KeyDown(sender As Object, e As KeyEventArgs) Handles VT04_NDB.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT04_DRA.Focus()
            Case Keys.Down : VT04_DRU.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT04_DRU.Focus()
            Case Keys.F16
        End Select
    End Sub

    ''' <summary>
    ''' Resets to the fixed gray rather than a named color constant, like every other option Leave
    ''' handler here.
    ''' </summary>
    Private Sub VT04_NDB_Leave(sender As Object, e As EventArgs) Handles VT04_NDB.Leave
        iBS_SetStatusText("")
        VT04_NDB.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub VT04_DRU_Enter(sender As Object, e As EventArgs) Handles VT04_DRU.Enter
        iBS_SetStatusText("Aktiviert: Es wird gedruckt..")
        VT04_DRU.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Down or Enter leave entry VT04 for the name field VT05. Among these handlers, each entry's
    ''' DRU KeyDown is the forward link between entries, and the next name field's Up case is the
    ''' way back.
    ''' </summary>
    Private Sub VT04_DRU_KeyDown(sender As Object, e As KeyEventArgs) Handles VT04_DRU.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT04_NDB.Focus()
            Case Keys.Down : VT05.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT05.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub VT04_DRU_Leave(sender As Object, e As EventArgs) Handles VT04_DRU.Leave
        iBS_SetStatusText("")
        VT04_DRU.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Name field of entry VT05. It is highlighted with the same active pair and distribution-name
    ''' hint as VT04.
    ''' </summary>
    Private Sub VT05_Enter(sender As Object, e As EventArgs) Handles VT05.Enter
        VT05.ForeColor = FARBE_AKT_V
        VT05.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Name des Verteilers, z.B. Duplikat, Original...")
    End Sub

    ''' <summary>
    ''' Worked trace: starting at VT05, Down visits VT05_DRA, then VT05_NDB, then VT05_DRU, and a
    ''' fourth Down lands on VT06. Four Up presses from VT06 retrace the same controls in reverse.
    ''' </summary>
    Private Sub VT05_KeyDown(sender As Object, e As KeyEventArgs) Handles VT05.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT04_DRU.Focus()
            Case Keys.Down : VT05_DRA.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT05_DRA.Focus()
            Case Keys.F16
        End Select
    End Sub


    Private Sub VT05_Leave(sender As Object, e As EventArgs) Handles VT05.Leave
        VT05.ForeColor = FARBE_ANZ_V
        VT05.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub

    ''' <summary>
    ''' Printer name field of entry VT05. Entering it repaints both colors and shows the
    ''' printer-name hint.
    ''' </summary>
    Private Sub VT05_DRA_Enter(sender As Object, e As EventArgs) Handles VT05_DRA.Enter
        VT05_DRA.ForeColor = FARBE_AKT_V
        VT05_DRA.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Druckername")
    End Sub


    ''' <summary>
    ''' Up returns to VT05, and Down or Enter advance to VT05_NDB.
    ''' </summary>
    Private Sub VT05_DRA_KeyDown(sender As Object, e As KeyEventArgs) Handles VT05_DRA.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT05.Focus()
            Case Keys.Down : VT05_NDB.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT05_NDB.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub VT05_DRA_Leave(sender As Object, e As EventArgs) Handles VT05_DRA.Leave
        VT05_DRA.ForeColor = FARBE_ANZ_V
        VT05_DRA.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub

    ''' <summary>
    ''' Cover-sheet option of entry VT05. Only the background is highlighted while it has focus.
    ''' </summary>
    Private Sub VT05_NDB_Enter(sender As Object, e As EventArgs) Handles VT05_NDB.Enter
        iBS_SetStatusText("Aktiviert: Es wird nur das Deckblatt ausgegeben.")
        VT05_NDB.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up returns to VT05_DRA, and Down or Enter move to VT05_DRU.
    ''' </summary>
    Private Sub VT05_NDB_KeyDown(sender As Object, e As KeyEventArgs) Handles VT05_NDB.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT05_DRA.Focus()
            Case Keys.Down : VT05_DRU.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT05_DRU.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub VT05_NDB_Leave(sender As Object, e As EventArgs) Handles VT05_NDB.Leave
        iBS_SetStatusText("")
        VT05_NDB.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Print option of entry VT05. The hint states that activating it causes printing.
    ''' </summary>
    Private Sub VT05_DRU_Enter(sender As Object, e As EventArgs) Handles VT05_DRU.Enter
        iBS_SetStatusText("Aktiviert: Es wird gedruckt..")
        VT05_DRU.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Forward link into entry VT06: Down or Enter focus VT06, and Up steps back to VT05_NDB.
    ''' </summary>
    Private Sub VT05_DRU_KeyDown(sender As Object, e As KeyEventArgs) Handles VT05_DRU.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT05_NDB.Focus()
            Case Keys.Down : VT06.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT06.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub VT05_DRU_Leave(sender As Object, e As EventArgs) Handles VT05_DRU.Leave
        iBS_SetStatusText("")
        VT05_DRU.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Name field of entry VT06, handled exactly like the earlier name fields.
    ''' </summary>
    Private Sub VT06_Enter(sender As Object, e As EventArgs) Handles VT06.Enter
        VT06.ForeColor = FARBE_AKT_V
        VT06.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Name des Verteilers, z.B. Duplikat, Original...")
    End Sub

    ''' <summary>
    ''' Up crosses back to VT05_DRU, and Down or Enter move into this entry's printer field
    ''' VT06_DRA.
    ''' </summary>
    Private Sub VT06_KeyDown(sender As Object, e As KeyEventArgs) Handles VT06.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT05_DRU.Focus()
            Case Keys.Down : VT06_DRA.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT06_DRA.Focus()
            Case Keys.F16
        End Select
    End Sub


    Private Sub VT06_Leave(sender As Object, e As EventArgs) Handles VT06.Leave
        VT06.ForeColor = FARBE_ANZ_V
        VT06.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub

    Private Sub VT06_DRA_Enter(sender As Object, e As EventArgs) Handles VT06_DRA.Enter
        VT06_DRA.ForeColor = FARBE_AKT_V
        VT06_DRA.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Druckername")
    End Sub


    ''' <summary>
    ''' Up returns to VT06, and Down or Enter go to VT06_NDB.
    ''' </summary>
    Private Sub VT06_DRA_KeyDown(sender As Object, e As KeyEventArgs) Handles VT06_DRA.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT06.Focus()
            Case Keys.Down : VT06_NDB.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT06_NDB.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub VT06_DRA_Leave(sender As Object, e As EventArgs) Handles VT06_DRA.Leave
        VT06_DRA.ForeColor = FARBE_ANZ_V
        VT06_DRA.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub

    Private Sub VT06_NDB_Enter(sender As Object, e As EventArgs) Handles VT06_NDB.Enter
        iBS_SetStatusText("Aktiviert: Es wird nur das Deckblatt ausgegeben.")
        VT06_NDB.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up returns to VT06_DRA, and Down or Enter go to VT06_DRU.
    ''' </summary>
    Private Sub VT06_NDB_KeyDown(sender As Object, e As KeyEventArgs) Handles VT06_NDB.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT06_DRA.Focus()
            Case Keys.Down : VT06_DRU.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT06_DRU.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub VT06_NDB_Leave(sender As Object, e As EventArgs) Handles VT06_NDB.Leave
        iBS_SetStatusText("")
        VT06_NDB.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub VT06_DRU_Enter(sender As Object, e As EventArgs) Handles VT06_DRU.Enter
        iBS_SetStatusText("Aktiviert: Es wird gedruckt..")
        VT06_DRU.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Forward link into entry VT07: Down or Enter focus its name field, and Up returns to
    ''' VT06_NDB.
    ''' </summary>
    Private Sub VT06_DRU_KeyDown(sender As Object, e As KeyEventArgs) Handles VT06_DRU.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT06_NDB.Focus()
            Case Keys.Down : VT07.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT07.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub VT06_DRU_Leave(sender As Object, e As EventArgs) Handles VT06_DRU.Leave
        iBS_SetStatusText("")
        VT06_DRU.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Name field of entry VT07. Entering it paints the active colors and shows the
    ''' distribution-name hint.
    ''' </summary>
    Private Sub VT07_Enter(sender As Object, e As EventArgs) Handles VT07.Enter
        VT07.ForeColor = FARBE_AKT_V
        VT07.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Name des Verteilers, z.B. Duplikat, Original...")
    End Sub

    ''' <summary>
    ''' Up crosses back to VT06_DRU, and Down or Enter move to VT07_DRA.
    ''' </summary>
    Private Sub VT07_KeyDown(sender As Object, e As KeyEventArgs) Handles VT07.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT06_DRU.Focus()
            Case Keys.Down : VT07_DRA.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT07_DRA.Focus()
            Case Keys.F16
        End Select
    End Sub


    Private Sub VT07_Leave(sender As Object, e As EventArgs) Handles VT07.Leave
        VT07.ForeColor = FARBE_ANZ_V
        VT07.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub

    Private Sub VT07_DRA_Enter(sender As Object, e As EventArgs) Handles VT07_DRA.Enter
        VT07_DRA.ForeColor = FARBE_AKT_V
        VT07_DRA.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Druckername")
    End Sub


    ''' <summary>
    ''' Up returns to VT07, and Down or Enter advance to the cover-sheet option VT07_NDB.
    ''' </summary>
    Private Sub VT07_DRA_KeyDown(sender As Object, e As KeyEventArgs) Handles VT07_DRA.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT07.Focus()
            Case Keys.Down : VT07_NDB.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT07_NDB.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub VT07_DRA_Leave(sender As Object, e As EventArgs) Handles VT07_DRA.Leave
        VT07_DRA.ForeColor = FARBE_ANZ_V
        VT07_DRA.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub

    Private Sub VT07_NDB_Enter(sender As Object, e As EventArgs) Handles VT07_NDB.Enter
        iBS_SetStatusText("Aktiviert: Es wird nur das Deckblatt ausgegeben.")
        VT07_NDB.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up returns to VT07_DRA, and Down or Enter move to VT07_DRU.
    ''' </summary>
    Private Sub VT07_NDB_KeyDown(sender As Object, e As KeyEventArgs) Handles VT07_NDB.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT07_DRA.Focus()
            Case Keys.Down : VT07_DRU.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT07_DRU.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub VT07_NDB_Leave(sender As Object, e As EventArgs) Handles VT07_NDB.Leave
        iBS_SetStatusText("")
        VT07_NDB.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub VT07_DRU_Enter(sender As Object, e As EventArgs) Handles VT07_DRU.Enter
        iBS_SetStatusText("Aktiviert: Es wird gedruckt..")
        VT07_DRU.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Forward link into entry VT08: Down or Enter focus VT08, and Up returns to VT07_NDB.
    ''' </summary>
    Private Sub VT07_DRU_KeyDown(sender As Object, e As KeyEventArgs) Handles VT07_DRU.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT07_NDB.Focus()
            Case Keys.Down : VT08.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT08.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub VT07_DRU_Leave(sender As Object, e As EventArgs) Handles VT07_DRU.Leave
        iBS_SetStatusText("")
        VT07_DRU.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Name field of entry VT08, following the same color and hint pattern as the earlier name
    ''' fields.
    ''' </summary>
    Private Sub VT08_Enter(sender As Object, e As EventArgs) Handles VT08.Enter
        VT08.ForeColor = FARBE_AKT_V
        VT08.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Name des Verteilers, z.B. Duplikat, Original...")
    End Sub

    ''' <summary>
    ''' Up crosses back to VT07_DRU, and Down or Enter go to VT08_DRA.
    ''' </summary>
    Private Sub VT08_KeyDown(sender As Object, e As KeyEventArgs) Handles VT08.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT07_DRU.Focus()
            Case Keys.Down : VT08_DRA.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT08_DRA.Focus()
            Case Keys.F16
        End Select
    End Sub


    Private Sub VT08_Leave(sender As Object, e As EventArgs) Handles VT08.Leave
        VT08.ForeColor = FARBE_ANZ_V
        VT08.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub

    Private Sub VT08_DRA_Enter(sender As Object, e As EventArgs) Handles VT08_DRA.Enter
        VT08_DRA.ForeColor = FARBE_AKT_V
        VT08_DRA.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Druckername")
    End Sub


    ''' <summary>
    ''' Up returns to VT08, and Down or Enter go to VT08_NDB.
    ''' </summary>
    Private Sub VT08_DRA_KeyDown(sender As Object, e As KeyEventArgs) Handles VT08_DRA.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT08.Focus()
            Case Keys.Down : VT08_NDB.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT08_NDB.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub VT08_DRA_Leave(sender As Object, e As EventArgs) Handles VT08_DRA.Leave
        VT08_DRA.ForeColor = FARBE_ANZ_V
        VT08_DRA.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub

    Private Sub VT08_NDB_Enter(sender As Object, e As EventArgs) Handles VT08_NDB.Enter
        iBS_SetStatusText("Aktiviert: Es wird nur das Deckblatt ausgegeben.")
        VT08_NDB.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up returns to VT08_DRA, and Down or Enter go to VT08_DRU.
    ''' </summary>
    Private Sub VT08_NDB_KeyDown(sender As Object, e As KeyEventArgs) Handles VT08_NDB.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT08_DRA.Focus()
            Case Keys.Down : VT08_DRU.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT08_DRU.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub VT08_NDB_Leave(sender As Object, e As EventArgs) Handles VT08_NDB.Leave
        iBS_SetStatusText("")
        VT08_NDB.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    Private Sub VT08_DRU_Enter(sender As Object, e As EventArgs) Handles VT08_DRU.Enter
        iBS_SetStatusText("Aktiviert: Es wird gedruckt..")
        VT08_DRU.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Forward link into entry VT09: Down or Enter focus VT09, and Up returns to VT08_NDB.
    ''' </summary>
    Private Sub VT08_DRU_KeyDown(sender As Object, e As KeyEventArgs) Handles VT08_DRU.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT08_NDB.Focus()
            Case Keys.Down : VT09.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT09.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub VT08_DRU_Leave(sender As Object, e As EventArgs) Handles VT08_DRU.Leave
        iBS_SetStatusText("")
        VT08_DRU.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

    ''' <summary>
    ''' Name field of entry VT09, the last entry handled by these methods.
    ''' </summary>
    Private Sub VT09_Enter(sender As Object, e As EventArgs) Handles VT09.Enter
        VT09.ForeColor = FARBE_AKT_V
        VT09.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Name des Verteilers, z.B. Duplikat, Original...")
    End Sub

    ''' <summary>
    ''' Up crosses back to VT08_DRU, and Down or Enter move to VT09_DRA.
    ''' </summary>
    Private Sub VT09_KeyDown(sender As Object, e As KeyEventArgs) Handles VT09.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT08_DRU.Focus()
            Case Keys.Down : VT09_DRA.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT09_DRA.Focus()
            Case Keys.F16
        End Select
    End Sub


    Private Sub VT09_Leave(sender As Object, e As EventArgs) Handles VT09.Leave
        VT09.ForeColor = FARBE_ANZ_V
        VT09.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub

    Private Sub VT09_DRA_Enter(sender As Object, e As EventArgs) Handles VT09_DRA.Enter
        VT09_DRA.ForeColor = FARBE_AKT_V
        VT09_DRA.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Druckername")
    End Sub


    ''' <summary>
    ''' Up returns to VT09, and Down or Enter go to the cover-sheet option VT09_NDB.
    ''' </summary>
    Private Sub VT09_DRA_KeyDown(sender As Object, e As KeyEventArgs) Handles VT09_DRA.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT09.Focus()
            Case Keys.Down : VT09_NDB.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT09_NDB.Focus()
            Case Keys.F16
        End Select
    End Sub

    Private Sub VT09_DRA_Leave(sender As Object, e As EventArgs) Handles VT09_DRA.Leave
        VT09_DRA.ForeColor = FARBE_ANZ_V
        VT09_DRA.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
    End Sub

    ''' <summary>
    ''' Cover-sheet option of entry VT09. It is highlighted and described the same way as the
    ''' earlier NDB controls.
    ''' </summary>
    Private Sub VT09_NDB_Enter(sender As Object, e As EventArgs) Handles VT09_NDB.Enter
        iBS_SetStatusText("Aktiviert: Es wird nur das Deckblatt ausgegeben.")
        VT09_NDB.BackColor = FARBE_AKT_H
    End Sub

    ''' <summary>
    ''' Up returns to VT09_DRA, and Down or Enter pass focus to VT09_DRU, the furthest control this
    ''' chain reaches.
    ''' </summary>
    Private Sub VT09_NDB_KeyDown(sender As Object, e As KeyEventArgs) Handles VT09_NDB.KeyDown
        Select Case e.KeyValue
            Case Keys.Up : VT09_DRA.Focus()
            Case Keys.Down : VT09_DRU.Focus()
            Case Keys.Left
            Case Keys.Right
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End
            Case Keys.Enter : VT09_DRU.Focus()
            Case Keys.F16
        End Select
    End Sub

End Class
