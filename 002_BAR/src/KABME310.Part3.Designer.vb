' Part 3 of the designer code, absent from the tree: names the controls and places those
' that no other part names or places.
Partial Class KABME310

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        ' The entry line under B_TERM, left to right in the tab order (BLATT, KOM_9, FAKTOR, KZ,
        ' TERM, ADRESSE), each field under its caption button. With the REB order (tsm_RF_REB)
        ' KZ takes KOM_9's place and FNR TERM's, both 40 wide (KABME310.26/55).
        Me.B_BLATT.Location = New System.Drawing.Point(8, 99)
        Me.B_BLATT.Size = New System.Drawing.Size(80, 25)
        Me.B_BLATT.Text = "Blatt"
        Me.B_KOM_9.Location = New System.Drawing.Point(88, 99)
        Me.B_KOM_9.Size = New System.Drawing.Size(120, 25)
        Me.KOM_9.Location = New System.Drawing.Point(88, 127)
        Me.KOM_9.Size = New System.Drawing.Size(120, 25)
        Me.B_FAKTOR.Location = New System.Drawing.Point(208, 99)
        Me.B_FAKTOR.Size = New System.Drawing.Size(80, 25)
        Me.B_FAKTOR.Text = "Faktor"
        Me.B_KZ.Location = New System.Drawing.Point(288, 99)
        Me.B_KZ.Size = New System.Drawing.Size(40, 25)
        Me.B_KZ.Text = "Kz."
        Me.KZ.AutoSize = False
        Me.KZ.Location = New System.Drawing.Point(288, 127)
        Me.KZ.Size = New System.Drawing.Size(40, 25)
        Me.TERM.AutoSize = False
        Me.TERM.Location = New System.Drawing.Point(328, 127)
        Me.TERM.Size = New System.Drawing.Size(328, 25)
        Me.FNR.AutoSize = False
        Me.FNR.Location = New System.Drawing.Point(328, 127)
        Me.FNR.Size = New System.Drawing.Size(40, 25)
        Me.FNR.Visible = False
        Me.B_ADRESSE.Location = New System.Drawing.Point(656, 99)
        Me.B_ADRESSE.Size = New System.Drawing.Size(80, 25)
    End Sub

End Class
