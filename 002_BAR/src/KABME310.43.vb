' Decides where formula input for this form goes and, for the built-in geometry formulas, prepares
' the entry mask. L_FO_ANZ turns the formula number into an integer with GL.GLModule.iBSInt and
' then does one of three things: it hands the input to L_KAB21310, passes it to L_FO_EFO, or, when
' CB_FH is checked, labels and clears the matching B_V, E and R controls and shows the formula
' text in LB_Formel. The menu item tsm_F00, the check box CB_FH and the address decide the path.
' DollarStatus carries the outcome: -1 after a hand-over to L_KAB21310, or the ASK answer for an
' unknown number.
Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Deklarationen"

#End Region

#Region "Eingabefunktionen"

    ''' <summary>
    ''' Routes formula _fnr, a number held as text, to its handler. _adr is only passed on to
    ''' L_KAB21310, and for formula 0 it decides whether that hand-over happens. The order of the
    ''' tests matters: formula 0 is checked first, then the fixed numbers that go to L_KAB21310,
    ''' then CB_FH.
    ''' </summary>
    Private Sub L_FO_ANZ(ByVal _fnr As String, ByVal _adr As String)
        ' Formula 0 goes to L_KAB21310 when tsm_F00 is unchecked, or when it is checked and an
        ' address is given. Only formula 0 with tsm_F00 checked and an empty _adr falls through.
        ' It then reaches the W1–W5 mask if CB_FH is checked. Example: "0" with tsm_F00 checked
        ' and _adr "" skips both calls below.
        If GL.GLModule.iBSInt(_fnr) = 0 Then
            '******** EFO Mitchrechnen Formeln direkt aufrufen   KAB21310


            If tsm_F00.Checked = False Then
                L_KAB21310(GL.GLModule.iBSInt(_fnr), _adr)
                ' -1 is the status left for the caller after a hand-over to L_KAB21310. Exit Sub
                ' keeps the later branches from also running for formula 0.
                DollarStatus = -1
                Exit Sub
            Else
                If _adr <> "" Then
                    L_KAB21310(GL.GLModule.iBSInt(_fnr), _adr)
                    DollarStatus = -1
                    Exit Sub
                End If
            End If
        End If
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        'KAB 22 und Handhabung  
        If GL.GLModule.iBSInt(_fnr) = 21 Or GL.GLModule.iBSInt(_fnr) = 22 Or GL.GLModule.iBSInt(_fnr) = 23 Or
            GL.GLModule.iBSInt(_fnr) = 25 Or GL.GLModule.iBSInt(_fnr) = 50 Or GL.GLModule.iBSInt(_fnr) = 52 Or
            GL.GLModule.iBSInt(_fnr) = 54 Or GL.GLModule.iBSInt(_fnr) = 56 Then
            '******** Masken direkt aufrufen    KAB21310
            If _fnr = 50 Then _fnr = 22

            ' These numbers go to L_KAB21310 whatever the state of CB_FH. The text 50 is rewritten
            ' to 22 just above and iBSInt is taken again here, so "50" arrives as 22, the same as
            ' "22".
            L_KAB21310(GL.GLModule.iBSInt(_fnr), _adr)
            DollarStatus = -1
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ElseIf CB_FH.Checked = False Then
            ' With CB_FH unchecked, every remaining number is passed on unchanged as text to
            ' L_FO_EFO, including numbers that have no mask below.
            L_FO_EFO(_fnr)
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

            '** Werden die eigenen Formeln und also die Fachhandelsformeln aufgerufen
        Else
            ' From here the mask is built. FOR_AUF and TERM are emptied before any fields are
            ' shown, so no text from the previous formula remains.
            L_EIN_INI()

            FOR_AUF.Text = "" : TERM.Value = ""

            '** Standard Formeln
            If GL.GLModule.iBSInt(_fnr) = 0 Or GL.GLModule.iBSInt(_fnr) = 30 Then

                ' Formulas 0 and 30 share the generic mask: five values W1–W5, each with a cleared
                ' E entry and R field. Apart from this mask, only formula 20 shows an R field.
                B_V01.Visible = True : B_V01.Text = "W1" : E01.Visible = True : E01.Value = "" : R01.Visible = True : R01.Value = ""
                B_V02.Visible = True : B_V02.Text = "W2" : E02.Visible = True : E02.Value = "" : R02.Visible = True : R02.Value = ""
                B_V03.Visible = True : B_V03.Text = "W3" : E03.Visible = True : E03.Value = "" : R03.Visible = True : R03.Value = ""
                B_V04.Visible = True : B_V04.Text = "W4" : E04.Visible = True : E04.Value = "" : R04.Visible = True : R04.Value = ""
                B_V05.Visible = True : B_V05.Text = "W5" : E05.Visible = True : E05.Value = "" : R05.Visible = True : R05.Value = ""

            ElseIf GL.GLModule.iBSInt(_fnr) = 1 Then                                '** a * h / 2 oder a * h * H / 2    Dreieck oder Prisma
                ' Each branch below only sets visibility, caption and an empty value for the
                ' fields its formula uses; nothing here hides fields that the formula does not
                ' need. LB_Formel shows the formula text, placed 100 pixels right of an entry
                ' field near the end of the list.
                B_V01.Visible = True : B_V01.Text = "a" : E01.Visible = True : E01.Value = ""
                B_V02.Visible = True : B_V02.Text = "h" : E02.Visible = True : E02.Value = ""
                B_V03.Visible = True : B_V03.Text = "H" : E03.Visible = True : E03.Value = ""

                ' Each label gives the flat figure and, with height H, the matching solid.
                ' Example: a = 4, h = 3 gives 6 for the triangle, and with H = 2 it gives 6 for
                ' the prism.
                LB_Formel.Visible = True : LB_Formel.Text = "Dreieck: a * h / 2 · Prisma: a * h * H / 2"
                LB_Formel.Width = 400 : LB_Formel.Location = New Drawing.Point(E03.Location.X + 100, E03.Location.Y)

            ElseIf GL.GLModule.iBSInt(_fnr) = 2 Then                                '** 2 = a * b * sin α / 2 = a * b * sin α * H / 2    
                B_V01.Visible = True : B_V01.Text = "a" : E01.Visible = True : E01.Value = ""
                B_V02.Visible = True : B_V02.Text = "b" : E02.Visible = True : E02.Value = ""
                B_V03.Visible = True : B_V03.Text = "α" : E03.Visible = True : E03.Value = ""
                B_V04.Visible = True : B_V04.Text = "H" : E04.Visible = True : E04.Value = ""

                LB_Formel.Visible = True : LB_Formel.Text = "Dreieck: a * b * sin α / 2 · Prisma: a * b * sin α * H / 2"
                LB_Formel.Width = 400 : LB_Formel.Location = New Drawing.Point(E04.Location.X + 100, E04.Location.Y)

            ElseIf GL.GLModule.iBSInt(_fnr) = 3 Then                                '** 3 = Dreieck : Prisma * über die drei Seiten   a b c * H 
                B_V01.Visible = True : B_V01.Text = "a" : E01.Visible = True : E01.Value = ""
                B_V02.Visible = True : B_V02.Text = "b" : E02.Visible = True : E02.Value = ""
                B_V03.Visible = True : B_V03.Text = "c" : E03.Visible = True : E03.Value = ""
                B_V04.Visible = True : B_V04.Text = "H" : E04.Visible = True : E04.Value = ""
                LB_Formel.Visible = True : LB_Formel.Text = "Dreieck · Prisma über die drei Seiten: a b c * H"
                LB_Formel.Width = 400 : LB_Formel.Location = New Drawing.Point(E04.Location.X + 100, E03.Location.Y)

            ElseIf GL.GLModule.iBSInt(_fnr) = 4 Then
                B_V01.Visible = True : B_V01.Text = "a" : E01.Visible = True : E01.Value = ""                '**  4 = Rechteck a * b                                      Quader a * b * H 
                B_V02.Visible = True : B_V02.Text = "b" : E02.Visible = True : E02.Value = ""
                B_V03.Visible = True : B_V03.Text = "H" : E03.Visible = True : E03.Value = ""
                LB_Formel.Visible = True : LB_Formel.Text = "Rechteck: a * b · Quader: a * b * H"
                LB_Formel.Width = 400 : LB_Formel.Location = New Drawing.Point(E03.Location.X + 100, E03.Location.Y)

            ElseIf GL.GLModule.iBSInt(_fnr) = 5 Then                                '** Trapez (a + b)/2 * h oder (a + b)/2 * h * H        a = [Feld 1]    b = [Feld 2]
                ' The captions [F1] and [F2] tie a and b to the first and second entry fields, E01
                ' and E02.
                B_V01.Visible = True : B_V01.Text = "a [F1]" : E01.Visible = True : E01.Value = ""
                B_V02.Visible = True : B_V02.Text = "b [F2]" : E02.Visible = True : E02.Value = ""
                B_V03.Visible = True : B_V03.Text = "h" : E03.Visible = True : E03.Value = ""
                B_V04.Visible = True : B_V04.Text = "H" : E04.Visible = True : E04.Value = ""

                LB_Formel.Visible = True : LB_Formel.Text = "Trapez: (a + b)/2 * h · Trapezprisma: (a + b)/2 * h * H"
                LB_Formel.Width = 400
                LB_Formel.Location = New System.Drawing.Point(E04.Location.X + 100, E04.Location.Y)

            ElseIf GL.GLModule.iBSInt(_fnr) = 6 Then                                '** Kreisbogen (r * α * π)/200        Zylindermantel (r * α * H * π)/200 
                B_V01.Visible = True : B_V01.Text = "r" : E01.Visible = True : E01.Value = ""
                B_V02.Visible = True : B_V02.Text = "α" : E02.Visible = True : E02.Value = ""
                B_V03.Visible = True : B_V03.Text = "H" : E03.Visible = True : E03.Value = ""

                ' The divisors 200 and 400 in formulas 6 to 8 fit angles in gon, where a full
                ' circle is 400. With α = 400 the arc formula gives (r * 400 * π)/200 = 2πr, and
                ' the sector formula gives πr².
                LB_Formel.Visible = True : LB_Formel.Text = "Kreisbogen: (r * α * π)/200 · Zylindermantel: (r * α * H * π)/200"
                LB_Formel.Width = 400 : LB_Formel.Location = New Drawing.Point(E03.Location.X + 100, E03.Location.Y)

            ElseIf GL.GLModule.iBSInt(_fnr) = 7 Then                                '** Kreissektor (r² * α * π)/400       Zylindersektor (r² * α * H * π)/400     
                B_V01.Visible = True : B_V01.Text = "r" : E01.Visible = True : E01.Value = ""
                B_V02.Visible = True : B_V02.Text = "α" : E02.Visible = True : E02.Value = ""
                B_V03.Visible = True : B_V03.Text = "H" : E03.Visible = True : E03.Value = ""

                LB_Formel.Visible = True : LB_Formel.Text = "Kreissektor: (r² * α * π)/400 · Zylindersektor: (r² * α * H * π)/400"
                LB_Formel.Width = 400 : LB_Formel.Location = New Drawing.Point(E03.Location.X + 100, E03.Location.Y)

            ElseIf GL.GLModule.iBSInt(_fnr) = 8 Then                                '** Kreisringsektor Zentriwinkel((R² - r²) * α * π)/400         Hohlzylindersektor ((R² - r²) * α * H * π)/400 
                B_V01.Visible = True : B_V01.Text = "R" : E01.Visible = True : E01.Value = ""
                B_V02.Visible = True : B_V02.Text = "r" : E02.Visible = True : E02.Value = ""
                B_V03.Visible = True : B_V03.Text = "α" : E03.Visible = True : E03.Value = ""
                B_V04.Visible = True : B_V04.Text = "H" : E04.Visible = True : E04.Value = ""

                ' Formulas 8, 9, 15 and 20 get a 600-pixel label instead of 400 for their longer
                ' texts.
                LB_Formel.Visible = True : LB_Formel.Text = "Kreisringsektor: ((R² - r²) * α * π)/400 · Hohlzylindersektor: ((R² - r²) * α * H * π)/400"
                LB_Formel.Width = 600 : LB_Formel.Location = New Drawing.Point(E04.Location.X + 100, E04.Location.Y)

            ElseIf GL.GLModule.iBSInt(_fnr) = 9 Then                                '** 9 = Parabelsegment (s * h * 2)/3 
                B_V01.Visible = True : B_V01.Text = "s" : E01.Visible = True : E01.Value = ""
                B_V02.Visible = True : B_V02.Text = "h" : E02.Visible = True : E02.Value = ""
                B_V03.Visible = True : B_V03.Text = "H" : E03.Visible = True : E03.Value = ""

                LB_Formel.Visible = True : LB_Formel.Text = "Parabelsegment: (s * h * 2)/3 · Parabelsegmentkörper: (s * h * H * 2)/3"
                LB_Formel.Width = 600 : LB_Formel.Location = New Drawing.Point(E03.Location.X + 100, E03.Location.Y)

                '++++++++++++++++++++++++++++++++++++++++++  Formel Ex 15

            ElseIf GL.GLModule.iBSInt(_fnr) = 15 Then                                '** Reckeckpyramidenstumpf    
                ' Formula 15 is the only formula besides the generic mask that uses all five
                ' fields: bottom sides A and B, height H, top sides a and b. Worked from the
                ' label: A = B = 2, a = b = 1 and H = 3 give (8 + 2 + 2 + 2) * 3 / 6 = 7.
                B_V01.Visible = True : B_V01.Text = "A" : E01.Visible = True : E01.Value = ""
                B_V02.Visible = True : B_V02.Text = "B" : E02.Visible = True : E02.Value = ""
                B_V03.Visible = True : B_V03.Text = "H" : E03.Visible = True : E03.Value = ""
                B_V04.Visible = True : B_V04.Text = "a" : E04.Visible = True : E04.Value = ""
                B_V05.Visible = True : B_V05.Text = "b" : E05.Visible = True : E05.Value = ""

                LB_Formel.Visible = True : LB_Formel.Text = "Reckeckpyramidenstumpf: (2AB+2ab+Ab+aB)H/6"
                LB_Formel.Width = 600 : LB_Formel.Location = New Drawing.Point(E05.Location.X + 100, E05.Location.Y)

                '++++++++++++++++++++++++++++++++++++++++++  Formel Ex 20

            ElseIf GL.GLModule.iBSInt(_fnr) = 20 Then                                '** Phytagoras
                ' Formula 20 takes two side lengths and shows R01 for the result. Its captions
                ' name two possible pairs of sides for the two inputs.
                B_V01.Visible = True : B_V01.Text = "c oder a" : E01.Visible = True : E01.Value = ""
                B_V02.Visible = True : B_V02.Text = "a oder b" : E02.Visible = True : E02.Value = ""
                R01.Visible = True : R01.Value = ""
                LB_Formel.Visible = True : LB_Formel.Text = "Phytagoras"
                LB_Formel.Width = 600 : LB_Formel.Location = New Drawing.Point(E02.Location.X + 100, E02.Location.Y)


            Else
                ' Any other number has no mask here, for example "12" with CB_FH checked. ASKText
                ' is cleared and then filled with keyed items: T0–T5 for text lines and B0–B5 for
                ' buttons, with unused slots set empty, so no entries from an earlier dialog
                ' remain.
                ASKText = ""
                GL.UFModule.PutItemID(ASKText, "T0", "Die Formel '" & _fnr & "' (REB Formel) ist nicht vorhanden!")
                GL.UFModule.PutItemID(ASKText, "T1", "") : GL.UFModule.PutItemID(ASKText, "T2", "Eventuell müssen Sie die Option 'REB Formeln' deaktivieren (unten links in der Maske),")
                GL.UFModule.PutItemID(ASKText, "T3", "um auf die eigenen Formeln zugreifen zu können!") : GL.UFModule.PutItemID(ASKText, "T4", "") : GL.UFModule.PutItemID(ASKText, "T5", "")
                GL.UFModule.PutItemID(ASKText, "B0", "OK") : GL.UFModule.PutItemID(ASKText, "B1", "REB Formeln deaktivieren") : GL.UFModule.PutItemID(ASKText, "B2", "") : GL.UFModule.PutItemID(ASKText, "B3", "") : GL.UFModule.PutItemID(ASKText, "B4", "") : GL.UFModule.PutItemID(ASKText, "B5", "")
                GL.UFModule.PutItemID(ASKText, "BI", "I")
                ' DollarStatus is set to 0 before ASK so that the value read afterwards comes from
                ' this dialog. If it comes back as 2, both statements after Then run: CB_FH is
                ' unchecked and the same number goes to L_FO_EFO.
                DollarStatus = 0 : ASK()
                '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                '**  Show Info OK / Cancel

                If DollarStatus = 2 Then CB_FH.Checked = False : L_FO_EFO(_fnr)
                ' Leaving here skips disabling F8 and setting the focus, which apply only after a
                ' mask has been laid out.
                Exit Sub
            End If
            ' Reached only when a mask has been built. F8 is disabled and the cursor starts in
            ' E01, which every mask above shows as its first field.
            F8.Enabled = False
            E01.Focus()
        End If
    End Sub


#End Region

End Class
