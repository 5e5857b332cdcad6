' Lays out the entry area of the KABME310 form around its grid MEANZ, driven by the form-level
' values MEANZ_ME and MEANZ_ZH, with StartMerker raised only while grid rows are resized.
' L_MEANZ_ZH first sizes the grid rows, then gives the BLATT line (BLATT, KOM_9, FAKTOR, FNR, KZ,
' TERM, ADRESSE) its height and font. It then stacks B_V01 to B_V05 on BLATT's bottom edge, places
' E01 to E05 below them, and puts R01 to R05, LB_Formel and BLATT_T01 on those lines. Each Y comes
' from BLATT or from a control placed earlier, so the order of the steps fixes the layout, and the
' chosen height is written back to MEANZ_ZH for the next call.
Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Brings the grid MEANZ and the input area below it to one preset size chosen by MEANZ_ME.
    ''' Mode "I" always uses 25 px rows and an 8 pt font. Mode "E" snaps MEANZ_ZH up to the next
    ''' preset of 25, 35, 45, 55, 65 or 75 px, with fonts of 8, 10, 12, 14, 16 or 18 pt. Any other
    ''' MEANZ_ME leaves every control and MEANZ_ZH unchanged. After either mode MEANZ_ZH holds one
    ''' of the presets, so calling again in the same mode gives the same layout.
    ''' </summary>
    Private Sub L_MEANZ_ZH()
        ' L_X_ holds the X of the control being moved and is read again before each group, so
        ' every control keeps its own X and only its Y changes.
        Dim L_X_ As Integer = 0
        Dim L_Y_ As Integer = 0
        ' Only "I" and "E" are handled. Mode "I" ignores the stored height and always lays out at
        ' the smallest preset. Unlike "E", it sizes the grid rows from MEANZ_ZH itself and has no
        ' Try around the control steps. An exception from any control step after the row loop
        ' therefore stops the routine and reaches the caller, and the steps before it stay
        ' applied.
        If MEANZ_ME = "I" Then
            ' This mode ignores the incoming MEANZ_ZH and always overwrites it with 25, so a later
            ' "E" call starts from the smallest preset.
            MEANZ_ZH = 25
            ' StartMerker is True only while the row heights are being set here. It is lowered
            ' right after the loop.
            StartMerker = True
            ' The empty Catch swallows an error from any row so that StartMerker is always lowered
            ' again afterwards. A failing row ends the loop and leaves later rows at their old
            ' height, while the rest of the layout still runs. With no rows the loop body never
            ' runs.
            Try
                For i1 = 0 To MEANZ.Rows.Count - 1
                    ' Each row takes the value just stored in MEANZ_ZH, which is 25 here, so the
                    ' grid rows end up the same height as the BLATT line set below.
                    MEANZ.Rows(i1).Height = MEANZ_ZH
                Next
            Catch ex As Exception
            End Try
            StartMerker = False
            ' Here the grid font is set after its rows, which is the reverse of mode "E"; both
            ' modes end with an 8 pt grid. Every font assignment in this routine creates its own
            ' new Font object, so no two controls share one instance.
            MEANZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            ' BLATT and the fields in its row take the row height and font of the grid, so the
            ' entry line matches one grid row.
            BLATT.Height = MEANZ_ZH
            BLATT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            ' KOM_9, FAKTOR, FNR, KZ, TERM and ADRESSE only change height and font. Their Location
            ' is never set in this routine, so they keep their designer position and only their
            ' size and text follow the preset.
            KOM_9.Height = MEANZ_ZH
            KOM_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            FAKTOR.Height = MEANZ_ZH
            FAKTOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            FNR.Height = MEANZ_ZH
            FNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            KZ.Height = MEANZ_ZH
            KZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            TERM.Height = MEANZ_ZH
            TERM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            ' Nothing later in the routine reads the size of ADRESSE or of the five fields before
            ' it, so their order here does not matter. BLATT is different: its new height feeds
            ' the Y of every label below.
            ADRESSE.Height = MEANZ_ZH
            ADRESSE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            ' Read E01's X before anything moves; B_V01 and E01 both use it, so the label and its
            ' field stay in one column.
            L_X_ = E01.Location.X
            L_Y_ = BLATT.Location.Y + MEANZ_ZH
            ' B_V01 is placed directly under BLATT using BLATT's new height, so BLATT.Height must
            ' be set before this line. With BLATT at Y 100 and height 25, B_V01 goes to Y 125.
            B_V01.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
            ' E01 takes the row height before it moves. Its Y depends only on B_V01, not on its
            ' own height, so with B_V01 at Y 125 the field ends up spanning Y 150 to 175 at this
            ' preset.
            E01.Height = MEANZ_ZH
            E01.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            ' The field sits a fixed 25 px below the top of its label, whatever the preset. With
            ' B_V01 at Y 125, E01 goes to Y 150.
            E01.Location = New System.Drawing.Point(L_X_, B_V01.Location.Y + 25)
            ' L_X_ now switches to E02's X. E01 is already fully placed, so its X is no longer
            ' needed. From here on, each column repeats the same sequence: read the field's X, put
            ' the label on BLATT's bottom edge, size the field, then drop it 25 px below the
            ' label.
            L_X_ = E02.Location.X
            ' Each label B_V0n takes the X of the field E0n with the same number. Its Y is the
            ' bottom of BLATT, so all five labels share one line.
            B_V02.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
            E02.Height = MEANZ_ZH
            E02.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            ' With B_V02 at Y 125, this puts E02 at Y 150, the same line as E01. All five fields
            ' share one row because all five labels share BLATT's bottom edge.
            E02.Location = New System.Drawing.Point(L_X_, B_V02.Location.Y + 25)
            ' Columns 3 to 5 repeat the column 2 steps with their own field's X. No column reads
            ' another column's position, so the five columns do not depend on each other's order.
            ' Only the R0n steps further down need all fields placed first.
            L_X_ = E03.Location.X
            B_V03.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
            E03.Height = MEANZ_ZH
            E03.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            E03.Location = New System.Drawing.Point(L_X_, B_V03.Location.Y + 25)
            L_X_ = E04.Location.X
            B_V04.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
            E04.Height = MEANZ_ZH
            E04.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            E04.Location = New System.Drawing.Point(L_X_, B_V04.Location.Y + 25)
            L_X_ = E05.Location.X
            B_V05.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
            E05.Height = MEANZ_ZH
            E05.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            ' E05 is the last field to move. LB_Formel below takes E05's Y, so E05 must be placed
            ' before LB_Formel. In the running example E05 lands at Y 150.
            E05.Location = New System.Drawing.Point(L_X_, B_V05.Location.Y + 25)
            ' R01 to R05 must be placed after E01 to E05 have moved, because each takes its Y from
            ' the field with the same number and shares that line.
            L_X_ = R01.Location.X
            ' R01 is sized first and then moved to E01's final Y, 150 in the running example. R01
            ' and E01 therefore share the same top and the same 25 px height, Y 150 to 175.
            R01.Height = MEANZ_ZH
            R01.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            R01.Location = New System.Drawing.Point(L_X_, E01.Location.Y)
            L_X_ = R02.Location.X
            R02.Height = MEANZ_ZH
            R02.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            ' R02 lines up with E02 in the same way, at Y 150 in the running example, keeping its
            ' own designer X.
            R02.Location = New System.Drawing.Point(L_X_, E02.Location.Y)
            L_X_ = R03.Location.X
            R03.Height = MEANZ_ZH
            R03.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            R03.Location = New System.Drawing.Point(L_X_, E03.Location.Y)
            L_X_ = R04.Location.X
            R04.Height = MEANZ_ZH
            R04.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            R04.Location = New System.Drawing.Point(L_X_, E04.Location.Y)
            L_X_ = R05.Location.X
            R05.Height = MEANZ_ZH
            R05.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            ' R05 is the last of the five. After this step every pair E0n and R0n shares one Y and
            ' one height.
            R05.Location = New System.Drawing.Point(L_X_, E05.Location.Y)
            ' LB_Formel keeps its X and is put on the line of E05.
            L_X_ = LB_Formel.Location.X
            ' LB_Formel gets the row height and 8 pt like the fields. Its X, read just above,
            ' stays in L_X_ and is used again for BLATT_T01 at the end.
            LB_Formel.Height = MEANZ_ZH
            LB_Formel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            ' In the running example LB_Formel goes to Y 150, level with E05 and R05.
            LB_Formel.Location = New System.Drawing.Point(L_X_, E05.Location.Y)
            ' BLATT_T01 is sized before it moves. Its Y uses MEANZ_ZH rather than BLATT.Height.
            ' The two give the same number as long as BLATT keeps the 25 px just assigned to it.
            ' With BLATT at Y 100, BLATT_T01 lands at Y 125, on the same line as the labels B_V01
            ' to B_V05.
            BLATT_T01.Height = MEANZ_ZH
            BLATT_T01.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
            ' L_X_ still holds LB_Formel's X here, so BLATT_T01 shares that column. Its Y is one
            ' row height below the top of BLATT.
            BLATT_T01.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + MEANZ_ZH)
        ElseIf MEANZ_ME = "E" Then
            ' This Try covers every preset branch. The Catch below lays everything out again at
            ' the smallest preset.
            Try
                If MEANZ_ME = "E" Then
                    ' In this mode the grid itself always goes back to 25 px rows and an 8 pt
                    ' font, whatever preset follows. Only the fields, labels and buttons below
                    ' take the larger heights and fonts.
                    MEANZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    StartMerker = True
                    ' Same guard as in mode "I": StartMerker is raised only around the row loop,
                    ' and an error in a row cannot skip the line that lowers it.
                    Try
                        ' This inner Catch takes any error from a row. A failing row therefore
                        ' never reaches the outer Catch and cannot by itself force the 25 px
                        ' fallback, and the preset chosen next still applies to the other
                        ' controls.
                        For i1 = 0 To MEANZ.Rows.Count - 1
                            ' The literal 25 is used because MEANZ_ZH has not been snapped to a
                            ' preset yet at this point, so it may still hold any value.
                            MEANZ.Rows(i1).Height = 25
                        Next
                    Catch ex As Exception
                    End Try
                    StartMerker = False
                End If
                ' Each bound is one above its preset, so a stored preset maps to itself and
                ' anything in between is rounded up. For example 25 stays 25, 30 becomes 35, 36
                ' becomes 45 and 75 stays 75. Zero and negative values also take this first branch
                ' and become 25.
                If MEANZ_ZH < 26 Then
                    ' Up to 25, including zero and negative values, gives 25 px with an 8 pt font.
                    MEANZ_ZH = 25
                    If MEANZ_ME = "B" Then
                        MEANZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                        StartMerker = True
                        Try
                            For i1 = 0 To MEANZ.Rows.Count - 1
                                MEANZ.Rows(i1).Height = MEANZ_ZH
                            Next
                        Catch ex As Exception
                        End Try
                        StartMerker = False
                    End If
                    ' BLATT gets its new height before B_V01 to B_V05 read BLATT.Height below.
                    ' Changing this order would leave the labels at the old bottom edge.
                    BLATT.Height = MEANZ_ZH
                    ' The font in each branch follows the height. Each preset step adds 10 px and
                    ' 2 pt, so preset k, counting 0 to 5, is 25 + 10k px with 8 + 2k pt. This
                    ' branch is k = 0.
                    BLATT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    ' As in mode "I", the six fields after BLATT are only resized in place. Of the
                    ' BLATT line, only BLATT's height feeds into later positions.
                    KOM_9.Height = MEANZ_ZH
                    KOM_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    FAKTOR.Height = MEANZ_ZH
                    FAKTOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    FNR.Height = MEANZ_ZH
                    FNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    KZ.Height = MEANZ_ZH
                    KZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    TERM.Height = MEANZ_ZH
                    TERM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    ADRESSE.Height = MEANZ_ZH
                    ADRESSE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    L_X_ = E01.Location.X
                    L_Y_ = BLATT.Location.Y + MEANZ_ZH
                    ' At 25 px, with BLATT at Y 100, B_V01 goes to Y 125 and E01 to Y 150.
                    B_V01.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    ' E01 is sized before it moves. Its new height does not change its own Y,
                    ' which comes only from B_V01. At this preset the field spans Y 150 to 175 in
                    ' the running example.
                    E01.Height = MEANZ_ZH
                    E01.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    E01.Location = New System.Drawing.Point(L_X_, B_V01.Location.Y + 25)
                    ' R01 takes E01's Y, so it can only be placed once E01 has moved.
                    L_X_ = R01.Location.X
                    R01.Height = MEANZ_ZH
                    R01.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    R01.Location = New System.Drawing.Point(L_X_, E01.Location.Y)
                    ' From column 2 on, the steps follow the mode "I" pattern: the field's X, the
                    ' label on BLATT's bottom edge, then the field 25 px below the label. At this
                    ' preset, with BLATT at Y 100, E02 to E05 all land at Y 150.
                    L_X_ = E02.Location.X
                    L_Y_ = BLATT.Location.Y + MEANZ_ZH
                    B_V02.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E02.Height = MEANZ_ZH
                    E02.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    E02.Location = New System.Drawing.Point(L_X_, B_V02.Location.Y + 25)
                    L_X_ = E03.Location.X
                    B_V03.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E03.Height = MEANZ_ZH
                    E03.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    E03.Location = New System.Drawing.Point(L_X_, B_V03.Location.Y + 25)
                    L_X_ = E04.Location.X
                    B_V04.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E04.Height = MEANZ_ZH
                    E04.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    E04.Location = New System.Drawing.Point(L_X_, B_V04.Location.Y + 25)
                    L_X_ = E05.Location.X
                    B_V05.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E05.Height = MEANZ_ZH
                    E05.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    E05.Location = New System.Drawing.Point(L_X_, B_V05.Location.Y + 25)
                    L_X_ = R01.Location.X
                    R01.Height = MEANZ_ZH
                    R01.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    R01.Location = New System.Drawing.Point(L_X_, E01.Location.Y)
                    ' R02 to R05 take the Y of their own field once all five fields have moved.
                    ' That is Y 150 in the running example, with each R0n 25 px tall.
                    L_X_ = R02.Location.X
                    R02.Height = MEANZ_ZH
                    R02.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    R02.Location = New System.Drawing.Point(L_X_, E02.Location.Y)
                    L_X_ = R03.Location.X
                    R03.Height = MEANZ_ZH
                    R03.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    R03.Location = New System.Drawing.Point(L_X_, E03.Location.Y)
                    L_X_ = R04.Location.X
                    R04.Height = MEANZ_ZH
                    R04.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    R04.Location = New System.Drawing.Point(L_X_, E04.Location.Y)
                    L_X_ = R05.Location.X
                    R05.Height = MEANZ_ZH
                    R05.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    R05.Location = New System.Drawing.Point(L_X_, E05.Location.Y)
                    ' LB_Formel lines up with E05, at Y 150 here, and leaves its X in L_X_ for
                    ' BLATT_T01.
                    L_X_ = LB_Formel.Location.X
                    LB_Formel.Height = MEANZ_ZH
                    LB_Formel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    LB_Formel.Location = New System.Drawing.Point(L_X_, E05.Location.Y)
                    BLATT_T01.Height = MEANZ_ZH
                    BLATT_T01.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    ' BLATT_T01 goes to BLATT's Y plus 25, which is Y 125 in the running example.
                    ' That puts it on the labels' line, in LB_Formel's column.
                    BLATT_T01.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + MEANZ_ZH)
                ElseIf MEANZ_ZH < 36 Then
                    ' 26 to 35 gives 35 px with a 10 pt font.
                    MEANZ_ZH = 35
                    If MEANZ_ME = "B" Then
                        MEANZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular)
                        StartMerker = True
                        Try
                            For i1 = 0 To MEANZ.Rows.Count - 1
                                MEANZ.Rows(i1).Height = MEANZ_ZH
                            Next
                        Catch ex As Exception
                        End Try
                        StartMerker = False
                    End If
                    ' From here on the row fields use 10 pt to match the 35 px height. The grid
                    ' was already set to 25 px and 8 pt above.
                    BLATT.Height = MEANZ_ZH
                    ' 10 pt for a 35 px row is preset k = 1 of the 25 + 10k px and 8 + 2k pt
                    ' series. An input of 26, the first value above the smallest preset, already
                    ' lands in this branch and becomes 35.
                    BLATT.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular)
                    KOM_9.Height = MEANZ_ZH
                    KOM_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular)
                    FAKTOR.Height = MEANZ_ZH
                    FAKTOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular)
                    FNR.Height = MEANZ_ZH
                    FNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular)
                    KZ.Height = MEANZ_ZH
                    KZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular)
                    TERM.Height = MEANZ_ZH
                    TERM.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular)
                    ADRESSE.Height = MEANZ_ZH
                    ADRESSE.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular)
                    ' BLATT is now 35 px tall, so every label and field below it sits 10 px lower
                    ' than in the 25 px layout.
                    L_X_ = E01.Location.X
                    L_Y_ = BLATT.Location.Y + MEANZ_ZH
                    ' At 35 px, with BLATT at Y 100, B_V01 goes to Y 135 and E01 to Y 160.
                    B_V01.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E01.Height = MEANZ_ZH
                    E01.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular)
                    ' The gap from label top to field top stays 25 px while the field itself grows
                    ' to 35 px.
                    E01.Location = New System.Drawing.Point(L_X_, B_V01.Location.Y + 25)
                    ' With BLATT at Y 100, E01 is at Y 160, so R01 also goes to Y 160 and spans to
                    ' Y 195 like its field.
                    L_X_ = R01.Location.X
                    R01.Height = MEANZ_ZH
                    R01.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular)
                    R01.Location = New System.Drawing.Point(L_X_, E01.Location.Y)
                    L_X_ = E02.Location.X
                    L_Y_ = BLATT.Location.Y + MEANZ_ZH
                    ' The labels B_V0n are only moved. Their height and font are never changed
                    ' here, so they keep their designer size at every preset.
                    B_V02.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E02.Height = MEANZ_ZH
                    E02.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular)
                    ' At this preset E02 lands at Y 160 and, being 35 px tall, spans to Y 195.
                    E02.Location = New System.Drawing.Point(L_X_, B_V02.Location.Y + 25)
                    L_X_ = E03.Location.X
                    B_V03.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E03.Height = MEANZ_ZH
                    E03.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular)
                    E03.Location = New System.Drawing.Point(L_X_, B_V03.Location.Y + 25)
                    L_X_ = E04.Location.X
                    B_V04.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E04.Height = MEANZ_ZH
                    E04.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular)
                    E04.Location = New System.Drawing.Point(L_X_, B_V04.Location.Y + 25)
                    L_X_ = E05.Location.X
                    B_V05.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E05.Height = MEANZ_ZH
                    E05.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular)
                    ' E05 lands at Y 160 here. R05 and LB_Formel below take this Y.
                    E05.Location = New System.Drawing.Point(L_X_, B_V05.Location.Y + 25)
                    L_X_ = R01.Location.X
                    R01.Height = MEANZ_ZH
                    R01.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular)
                    R01.Location = New System.Drawing.Point(L_X_, E01.Location.Y)
                    L_X_ = R02.Location.X
                    R02.Height = MEANZ_ZH
                    R02.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular)
                    R02.Location = New System.Drawing.Point(L_X_, E02.Location.Y)
                    L_X_ = R03.Location.X
                    R03.Height = MEANZ_ZH
                    R03.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular)
                    ' R01 to R05 all end at Y 160 in the running example, each 35 px tall like the
                    ' field beside it.
                    R03.Location = New System.Drawing.Point(L_X_, E03.Location.Y)
                    L_X_ = R04.Location.X
                    R04.Height = MEANZ_ZH
                    R04.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular)
                    R04.Location = New System.Drawing.Point(L_X_, E04.Location.Y)
                    L_X_ = R05.Location.X
                    R05.Height = MEANZ_ZH
                    R05.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular)
                    R05.Location = New System.Drawing.Point(L_X_, E05.Location.Y)
                    ' LB_Formel's X stays in L_X_ for BLATT_T01 below, so no other X may be read
                    ' between these two steps.
                    L_X_ = LB_Formel.Location.X
                    LB_Formel.Height = MEANZ_ZH
                    LB_Formel.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular)
                    ' LB_Formel goes to Y 160, level with E05.
                    LB_Formel.Location = New System.Drawing.Point(L_X_, E05.Location.Y)
                    BLATT_T01.Height = MEANZ_ZH
                    BLATT_T01.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular)
                    ' BLATT_T01 lands at BLATT's Y plus 35, which is Y 135 with BLATT at Y 100.
                    ' That is the same line the labels moved to in this branch.
                    BLATT_T01.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + MEANZ_ZH)
                ElseIf MEANZ_ZH < 46 Then
                    ' 36 to 45 gives 45 px with a 12 pt font.
                    MEANZ_ZH = 45
                    If MEANZ_ME = "B" Then
                        MEANZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
                        StartMerker = True
                        Try
                            For i1 = 0 To MEANZ.Rows.Count - 1
                                MEANZ.Rows(i1).Height = MEANZ_ZH
                            Next
                        Catch ex As Exception
                        End Try
                        StartMerker = False
                    End If
                    ' BLATT's height must be set before the labels are placed, because their Y is
                    ' BLATT's bottom edge.
                    BLATT.Height = MEANZ_ZH
                    ' 12 pt for 45 px is preset k = 2 of the series. For example, an input of 40
                    ' lands in this branch and becomes 45.
                    BLATT.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
                    KOM_9.Height = MEANZ_ZH
                    KOM_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
                    FAKTOR.Height = MEANZ_ZH
                    FAKTOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
                    FNR.Height = MEANZ_ZH
                    FNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
                    KZ.Height = MEANZ_ZH
                    KZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
                    TERM.Height = MEANZ_ZH
                    TERM.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
                    ADRESSE.Height = MEANZ_ZH
                    ADRESSE.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
                    ' BLATT is now 45 px tall, so the whole block of labels and fields below sits
                    ' 20 px lower than in the 25 px layout.
                    L_X_ = E01.Location.X
                    L_Y_ = BLATT.Location.Y + MEANZ_ZH
                    ' At 45 px, with BLATT at Y 100, B_V01 goes to Y 145 and E01 to Y 170.
                    B_V01.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E01.Height = MEANZ_ZH
                    E01.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
                    E01.Location = New System.Drawing.Point(L_X_, B_V01.Location.Y + 25)
                    L_X_ = R01.Location.X
                    R01.Height = MEANZ_ZH
                    R01.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
                    ' R01 follows E01 to Y 170 in the running example, with the same 45 px height.
                    R01.Location = New System.Drawing.Point(L_X_, E01.Location.Y)
                    L_X_ = E02.Location.X
                    L_Y_ = BLATT.Location.Y + MEANZ_ZH
                    B_V02.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E02.Height = MEANZ_ZH
                    E02.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
                    ' E02 lands at Y 170 and spans to Y 215 at this preset.
                    E02.Location = New System.Drawing.Point(L_X_, B_V02.Location.Y + 25)
                    L_X_ = E03.Location.X
                    B_V03.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E03.Height = MEANZ_ZH
                    E03.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
                    E03.Location = New System.Drawing.Point(L_X_, B_V03.Location.Y + 25)
                    L_X_ = E04.Location.X
                    B_V04.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E04.Height = MEANZ_ZH
                    E04.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
                    E04.Location = New System.Drawing.Point(L_X_, B_V04.Location.Y + 25)
                    L_X_ = E05.Location.X
                    B_V05.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E05.Height = MEANZ_ZH
                    E05.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
                    ' E05 lands at Y 170. LB_Formel and R05 line up with it below.
                    E05.Location = New System.Drawing.Point(L_X_, B_V05.Location.Y + 25)
                    L_X_ = R01.Location.X
                    R01.Height = MEANZ_ZH
                    R01.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
                    R01.Location = New System.Drawing.Point(L_X_, E01.Location.Y)
                    L_X_ = R02.Location.X
                    R02.Height = MEANZ_ZH
                    R02.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
                    R02.Location = New System.Drawing.Point(L_X_, E02.Location.Y)
                    L_X_ = R03.Location.X
                    R03.Height = MEANZ_ZH
                    R03.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
                    R03.Location = New System.Drawing.Point(L_X_, E03.Location.Y)
                    L_X_ = R04.Location.X
                    R04.Height = MEANZ_ZH
                    R04.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
                    R04.Location = New System.Drawing.Point(L_X_, E04.Location.Y)
                    L_X_ = R05.Location.X
                    R05.Height = MEANZ_ZH
                    R05.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
                    ' R05 ends at Y 170, like R01 to R04, each beside the field with the same
                    ' number.
                    R05.Location = New System.Drawing.Point(L_X_, E05.Location.Y)
                    L_X_ = LB_Formel.Location.X
                    LB_Formel.Height = MEANZ_ZH
                    LB_Formel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
                    ' LB_Formel goes to Y 170, level with E05.
                    LB_Formel.Location = New System.Drawing.Point(L_X_, E05.Location.Y)
                    BLATT_T01.Height = MEANZ_ZH
                    BLATT_T01.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular)
                    ' BLATT_T01 lands at BLATT's Y plus 45, which is Y 145 with BLATT at Y 100,
                    ' the labels' line for this preset.
                    BLATT_T01.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + MEANZ_ZH)
                ElseIf MEANZ_ZH < 56 Then
                    ' 46 to 55 gives 55 px with a 14 pt font.
                    MEANZ_ZH = 55
                    If MEANZ_ME = "B" Then
                        MEANZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular)
                        StartMerker = True
                        Try
                            For i1 = 0 To MEANZ.Rows.Count - 1
                                MEANZ.Rows(i1).Height = MEANZ_ZH
                            Next
                        Catch ex As Exception
                        End Try
                        StartMerker = False
                    End If
                    ' The row fields take 14 pt to match the 55 px height.
                    BLATT.Height = MEANZ_ZH
                    ' 14 pt for 55 px is preset k = 3: 25 + 30 px and 8 + 6 pt. An input of 50
                    ' lands in this branch and becomes 55.
                    BLATT.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular)
                    KOM_9.Height = MEANZ_ZH
                    KOM_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular)
                    FAKTOR.Height = MEANZ_ZH
                    FAKTOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular)
                    FNR.Height = MEANZ_ZH
                    FNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular)
                    KZ.Height = MEANZ_ZH
                    KZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular)
                    TERM.Height = MEANZ_ZH
                    TERM.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular)
                    ADRESSE.Height = MEANZ_ZH
                    ADRESSE.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular)
                    ' BLATT is now 55 px tall, so the block below sits 30 px lower than in the 25
                    ' px layout.
                    L_X_ = E01.Location.X
                    L_Y_ = BLATT.Location.Y + MEANZ_ZH
                    ' At 55 px, with BLATT at Y 100, B_V01 goes to Y 155 and E01 to Y 180.
                    B_V01.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E01.Height = MEANZ_ZH
                    E01.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular)
                    E01.Location = New System.Drawing.Point(L_X_, B_V01.Location.Y + 25)
                    L_X_ = R01.Location.X
                    R01.Height = MEANZ_ZH
                    R01.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular)
                    ' R01 follows E01 to Y 180 in the running example, 55 px tall.
                    R01.Location = New System.Drawing.Point(L_X_, E01.Location.Y)
                    L_X_ = E02.Location.X
                    L_Y_ = BLATT.Location.Y + MEANZ_ZH
                    B_V02.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E02.Height = MEANZ_ZH
                    E02.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular)
                    ' E02 lands at Y 180 and spans to Y 235 at this preset.
                    E02.Location = New System.Drawing.Point(L_X_, B_V02.Location.Y + 25)
                    L_X_ = E03.Location.X
                    B_V03.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E03.Height = MEANZ_ZH
                    E03.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular)
                    E03.Location = New System.Drawing.Point(L_X_, B_V03.Location.Y + 25)
                    L_X_ = E04.Location.X
                    B_V04.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E04.Height = MEANZ_ZH
                    E04.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular)
                    E04.Location = New System.Drawing.Point(L_X_, B_V04.Location.Y + 25)
                    L_X_ = E05.Location.X
                    B_V05.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E05.Height = MEANZ_ZH
                    E05.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular)
                    ' E05 lands at Y 180. LB_Formel and R05 take this Y below.
                    E05.Location = New System.Drawing.Point(L_X_, B_V05.Location.Y + 25)
                    L_X_ = R01.Location.X
                    R01.Height = MEANZ_ZH
                    R01.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular)
                    R01.Location = New System.Drawing.Point(L_X_, E01.Location.Y)
                    L_X_ = R02.Location.X
                    R02.Height = MEANZ_ZH
                    R02.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular)
                    R02.Location = New System.Drawing.Point(L_X_, E02.Location.Y)
                    L_X_ = R03.Location.X
                    R03.Height = MEANZ_ZH
                    R03.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular)
                    R03.Location = New System.Drawing.Point(L_X_, E03.Location.Y)
                    L_X_ = R04.Location.X
                    R04.Height = MEANZ_ZH
                    R04.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular)
                    R04.Location = New System.Drawing.Point(L_X_, E04.Location.Y)
                    L_X_ = R05.Location.X
                    R05.Height = MEANZ_ZH
                    R05.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular)
                    ' R05 ends at Y 180, completing the row of E0n and R0n pairs on one line.
                    R05.Location = New System.Drawing.Point(L_X_, E05.Location.Y)
                    L_X_ = LB_Formel.Location.X
                    LB_Formel.Height = MEANZ_ZH
                    LB_Formel.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular)
                    ' LB_Formel goes to Y 180, level with E05.
                    LB_Formel.Location = New System.Drawing.Point(L_X_, E05.Location.Y)
                    BLATT_T01.Height = MEANZ_ZH
                    BLATT_T01.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular)
                    ' BLATT_T01 lands at BLATT's Y plus 55, which is Y 155 with BLATT at Y 100.
                    BLATT_T01.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + MEANZ_ZH)
                ElseIf MEANZ_ZH < 66 Then
                    ' 56 to 65 gives 65 px with a 16 pt font.
                    MEANZ_ZH = 65
                    If MEANZ_ME = "B" Then
                        MEANZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular)
                        StartMerker = True
                        Try
                            For i1 = 0 To MEANZ.Rows.Count - 1
                                MEANZ.Rows(i1).Height = MEANZ_ZH
                            Next
                        Catch ex As Exception
                        End Try
                        StartMerker = False
                    End If
                    ' The row fields take 16 pt to match the 65 px height.
                    BLATT.Height = MEANZ_ZH
                    ' 16 pt for 65 px is preset k = 4: 25 + 40 px and 8 + 8 pt. An input of 60
                    ' lands in this branch and becomes 65.
                    BLATT.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular)
                    KOM_9.Height = MEANZ_ZH
                    KOM_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular)
                    FAKTOR.Height = MEANZ_ZH
                    FAKTOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular)
                    FNR.Height = MEANZ_ZH
                    FNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular)
                    KZ.Height = MEANZ_ZH
                    KZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular)
                    TERM.Height = MEANZ_ZH
                    TERM.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular)
                    ADRESSE.Height = MEANZ_ZH
                    ADRESSE.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular)
                    ' BLATT is now 65 px tall, so the block below sits 40 px lower than in the 25
                    ' px layout.
                    L_X_ = E01.Location.X
                    L_Y_ = BLATT.Location.Y + MEANZ_ZH
                    ' At 65 px, with BLATT at Y 100, B_V01 goes to Y 165 and E01 to Y 190.
                    B_V01.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E01.Height = MEANZ_ZH
                    E01.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular)
                    E01.Location = New System.Drawing.Point(L_X_, B_V01.Location.Y + 25)
                    L_X_ = R01.Location.X
                    R01.Height = MEANZ_ZH
                    R01.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular)
                    ' R01 follows E01 to Y 190 in the running example, 65 px tall.
                    R01.Location = New System.Drawing.Point(L_X_, E01.Location.Y)
                    L_X_ = E02.Location.X
                    L_Y_ = BLATT.Location.Y + MEANZ_ZH
                    B_V02.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E02.Height = MEANZ_ZH
                    E02.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular)
                    ' E02 lands at Y 190 and spans to Y 255 at this preset.
                    E02.Location = New System.Drawing.Point(L_X_, B_V02.Location.Y + 25)
                    L_X_ = E03.Location.X
                    B_V03.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E03.Height = MEANZ_ZH
                    E03.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular)
                    E03.Location = New System.Drawing.Point(L_X_, B_V03.Location.Y + 25)
                    L_X_ = E04.Location.X
                    B_V04.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E04.Height = MEANZ_ZH
                    E04.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular)
                    E04.Location = New System.Drawing.Point(L_X_, B_V04.Location.Y + 25)
                    L_X_ = E05.Location.X
                    B_V05.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E05.Height = MEANZ_ZH
                    E05.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular)
                    ' E05 lands at Y 190. LB_Formel and R05 take this Y below.
                    E05.Location = New System.Drawing.Point(L_X_, B_V05.Location.Y + 25)
                    L_X_ = R01.Location.X
                    R01.Height = MEANZ_ZH
                    R01.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular)
                    R01.Location = New System.Drawing.Point(L_X_, E01.Location.Y)
                    L_X_ = R02.Location.X
                    R02.Height = MEANZ_ZH
                    R02.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular)
                    R02.Location = New System.Drawing.Point(L_X_, E02.Location.Y)
                    L_X_ = R03.Location.X
                    R03.Height = MEANZ_ZH
                    R03.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular)
                    R03.Location = New System.Drawing.Point(L_X_, E03.Location.Y)
                    L_X_ = R04.Location.X
                    R04.Height = MEANZ_ZH
                    R04.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular)
                    R04.Location = New System.Drawing.Point(L_X_, E04.Location.Y)
                    L_X_ = R05.Location.X
                    R05.Height = MEANZ_ZH
                    R05.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular)
                    ' R05 ends at Y 190, like the other four R0n controls.
                    R05.Location = New System.Drawing.Point(L_X_, E05.Location.Y)
                    L_X_ = LB_Formel.Location.X
                    LB_Formel.Height = MEANZ_ZH
                    LB_Formel.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular)
                    ' LB_Formel goes to Y 190, level with E05.
                    LB_Formel.Location = New System.Drawing.Point(L_X_, E05.Location.Y)
                    BLATT_T01.Height = MEANZ_ZH
                    BLATT_T01.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular)
                    ' BLATT_T01 lands at BLATT's Y plus 65, which is Y 165 with BLATT at Y 100.
                    BLATT_T01.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + MEANZ_ZH)
                ElseIf MEANZ_ZH < 76 Then
                    ' 66 to 75 gives 75 px with an 18 pt font. This is the largest preset;
                    ' anything higher falls to the Else below.
                    MEANZ_ZH = 75
                    If MEANZ_ME = "B" Then
                        MEANZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular)
                        StartMerker = True
                        Try
                            For i1 = 0 To MEANZ.Rows.Count - 1
                                MEANZ.Rows(i1).Height = MEANZ_ZH
                            Next
                        Catch ex As Exception
                        End Try
                        StartMerker = False
                    End If
                    ' The row fields take 18 pt to match the 75 px height.
                    BLATT.Height = MEANZ_ZH
                    ' 18 pt for 75 px is preset k = 5, the top of the series: 25 + 50 px and 8 +
                    ' 10 pt. An input of 70 becomes 75, and a stored 75 stays 75 on the next call.
                    BLATT.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular)
                    KOM_9.Height = MEANZ_ZH
                    KOM_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular)
                    FAKTOR.Height = MEANZ_ZH
                    FAKTOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular)
                    FNR.Height = MEANZ_ZH
                    FNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular)
                    KZ.Height = MEANZ_ZH
                    KZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular)
                    TERM.Height = MEANZ_ZH
                    TERM.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular)
                    ADRESSE.Height = MEANZ_ZH
                    ADRESSE.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular)
                    ' BLATT is now 75 px tall, so the block below sits 50 px lower than in the 25
                    ' px layout.
                    L_X_ = E01.Location.X
                    L_Y_ = BLATT.Location.Y + MEANZ_ZH
                    ' At 75 px, with BLATT at Y 100, B_V01 goes to Y 175 and E01 to Y 200.
                    B_V01.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E01.Height = MEANZ_ZH
                    E01.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular)
                    E01.Location = New System.Drawing.Point(L_X_, B_V01.Location.Y + 25)
                    L_X_ = R01.Location.X
                    R01.Height = MEANZ_ZH
                    R01.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular)
                    ' R01 follows E01 to Y 200 in the running example, 75 px tall.
                    R01.Location = New System.Drawing.Point(L_X_, E01.Location.Y)
                    L_X_ = E02.Location.X
                    L_Y_ = BLATT.Location.Y + MEANZ_ZH
                    B_V02.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E02.Height = MEANZ_ZH
                    E02.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular)
                    ' E02 lands at Y 200 and spans to Y 275 at this preset.
                    E02.Location = New System.Drawing.Point(L_X_, B_V02.Location.Y + 25)
                    L_X_ = E03.Location.X
                    B_V03.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E03.Height = MEANZ_ZH
                    E03.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular)
                    E03.Location = New System.Drawing.Point(L_X_, B_V03.Location.Y + 25)
                    L_X_ = E04.Location.X
                    B_V04.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E04.Height = MEANZ_ZH
                    E04.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular)
                    E04.Location = New System.Drawing.Point(L_X_, B_V04.Location.Y + 25)
                    L_X_ = E05.Location.X
                    B_V05.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E05.Height = MEANZ_ZH
                    E05.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular)
                    ' E05 lands at Y 200. LB_Formel and R05 take this Y below.
                    E05.Location = New System.Drawing.Point(L_X_, B_V05.Location.Y + 25)
                    L_X_ = R01.Location.X
                    R01.Height = MEANZ_ZH
                    R01.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular)
                    R01.Location = New System.Drawing.Point(L_X_, E01.Location.Y)
                    L_X_ = R02.Location.X
                    R02.Height = MEANZ_ZH
                    R02.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular)
                    R02.Location = New System.Drawing.Point(L_X_, E02.Location.Y)
                    L_X_ = R03.Location.X
                    R03.Height = MEANZ_ZH
                    R03.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular)
                    R03.Location = New System.Drawing.Point(L_X_, E03.Location.Y)
                    L_X_ = R04.Location.X
                    R04.Height = MEANZ_ZH
                    R04.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular)
                    R04.Location = New System.Drawing.Point(L_X_, E04.Location.Y)
                    L_X_ = R05.Location.X
                    R05.Height = MEANZ_ZH
                    R05.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular)
                    ' R05 ends at Y 200, beside E05.
                    R05.Location = New System.Drawing.Point(L_X_, E05.Location.Y)
                    L_X_ = LB_Formel.Location.X
                    LB_Formel.Height = MEANZ_ZH
                    LB_Formel.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular)
                    ' LB_Formel goes to Y 200, level with E05.
                    LB_Formel.Location = New System.Drawing.Point(L_X_, E05.Location.Y)
                    BLATT_T01.Height = MEANZ_ZH
                    BLATT_T01.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular)
                    ' BLATT_T01 lands at BLATT's Y plus 75, which is Y 175 with BLATT at Y 100.
                    BLATT_T01.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + MEANZ_ZH)
                Else
                    ' The same layout as the 25 px branch, reached from values of 76 and above.
                    MEANZ_ZH = 25
                    If MEANZ_ME = "B" Then
                        MEANZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                        StartMerker = True
                        Try
                            For i1 = 0 To MEANZ.Rows.Count - 1
                                MEANZ.Rows(i1).Height = MEANZ_ZH
                            Next
                        Catch ex As Exception
                        End Try
                        StartMerker = False
                    End If
                    ' Values above the largest preset wrap around to the smallest one instead of
                    ' stopping at 75. An input of 80 or 100 therefore gives a 25 px line with 8
                    ' pt, not 75 px.
                    BLATT.Height = MEANZ_ZH
                    ' From here on the steps match the first branch exactly, so a wrapped value
                    ' and a value of 25 or less give identical positions.
                    BLATT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    KOM_9.Height = MEANZ_ZH
                    KOM_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    FAKTOR.Height = MEANZ_ZH
                    FAKTOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    FNR.Height = MEANZ_ZH
                    FNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    KZ.Height = MEANZ_ZH
                    KZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    TERM.Height = MEANZ_ZH
                    TERM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    ADRESSE.Height = MEANZ_ZH
                    ADRESSE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    L_X_ = E01.Location.X
                    L_Y_ = BLATT.Location.Y + MEANZ_ZH
                    ' B_V01 again follows BLATT's bottom edge, here at the 25 px height set just
                    ' above.
                    B_V01.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E01.Height = MEANZ_ZH
                    E01.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    ' With BLATT at Y 100 and 25 px tall, E01 again lands at Y 150.
                    E01.Location = New System.Drawing.Point(L_X_, B_V01.Location.Y + 25)
                    L_X_ = R01.Location.X
                    R01.Height = MEANZ_ZH
                    R01.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    R01.Location = New System.Drawing.Point(L_X_, E01.Location.Y)
                    L_X_ = E02.Location.X
                    L_Y_ = BLATT.Location.Y + MEANZ_ZH
                    B_V02.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E02.Height = MEANZ_ZH
                    E02.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    E02.Location = New System.Drawing.Point(L_X_, B_V02.Location.Y + 25)
                    L_X_ = E03.Location.X
                    B_V03.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E03.Height = MEANZ_ZH
                    E03.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    E03.Location = New System.Drawing.Point(L_X_, B_V03.Location.Y + 25)
                    L_X_ = E04.Location.X
                    B_V04.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E04.Height = MEANZ_ZH
                    E04.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    E04.Location = New System.Drawing.Point(L_X_, B_V04.Location.Y + 25)
                    L_X_ = E05.Location.X
                    B_V05.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                    E05.Height = MEANZ_ZH
                    E05.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    E05.Location = New System.Drawing.Point(L_X_, B_V05.Location.Y + 25)
                    L_X_ = R01.Location.X
                    R01.Height = MEANZ_ZH
                    R01.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    ' R01 goes back to E01's Y, 150 in the running example.
                    R01.Location = New System.Drawing.Point(L_X_, E01.Location.Y)
                    L_X_ = R02.Location.X
                    R02.Height = MEANZ_ZH
                    R02.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    R02.Location = New System.Drawing.Point(L_X_, E02.Location.Y)
                    L_X_ = R03.Location.X
                    R03.Height = MEANZ_ZH
                    R03.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    R03.Location = New System.Drawing.Point(L_X_, E03.Location.Y)
                    L_X_ = R04.Location.X
                    R04.Height = MEANZ_ZH
                    R04.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    R04.Location = New System.Drawing.Point(L_X_, E04.Location.Y)
                    L_X_ = R05.Location.X
                    R05.Height = MEANZ_ZH
                    R05.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    ' R05 ends at Y 150, beside E05.
                    R05.Location = New System.Drawing.Point(L_X_, E05.Location.Y)
                    L_X_ = LB_Formel.Location.X
                    LB_Formel.Height = MEANZ_ZH
                    LB_Formel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    ' LB_Formel goes to Y 150, level with E05.
                    LB_Formel.Location = New System.Drawing.Point(L_X_, E05.Location.Y)
                    BLATT_T01.Height = MEANZ_ZH
                    BLATT_T01.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    ' BLATT_T01 lands at Y 125 with BLATT at Y 100, on the labels' line.
                    BLATT_T01.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + MEANZ_ZH)
                End If
            Catch ex As Exception
                ' Any exception thrown in the preset branches lands here. Every control is laid
                ' out again at 25 px and 8 pt, and MEANZ_ZH is reset to 25 so the stored value
                ' stays a preset. An exception thrown inside this block is not caught and reaches
                ' the caller.
                MEANZ_ZH = 25
                If MEANZ_ME = "B" Then
                    MEANZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                    StartMerker = True
                    Try
                        For i1 = 0 To MEANZ.Rows.Count - 1
                            MEANZ.Rows(i1).Height = MEANZ_ZH
                        Next
                    Catch ex1 As Exception
                    End Try
                    StartMerker = False
                End If
                ' The fallback repeats the 25 px layout in full, so every control ends at the same
                ' size even if the branch above stopped partway.
                BLATT.Height = MEANZ_ZH
                BLATT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                KOM_9.Height = MEANZ_ZH
                KOM_9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                FAKTOR.Height = MEANZ_ZH
                FAKTOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                FNR.Height = MEANZ_ZH
                FNR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                KZ.Height = MEANZ_ZH
                KZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                TERM.Height = MEANZ_ZH
                TERM.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                ADRESSE.Height = MEANZ_ZH
                ADRESSE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                ' The fallback reads each X afresh from the controls. No branch ever changes an X,
                ' so a control the failed branch already moved keeps its column, and only its Y,
                ' height and font are reset.
                L_X_ = E01.Location.X
                L_Y_ = BLATT.Location.Y + MEANZ_ZH
                ' BLATT.Height was reset just above, so the labels move back to the 25 px line.
                ' With BLATT at Y 100, B_V01 goes to Y 125.
                B_V01.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                E01.Height = MEANZ_ZH
                E01.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                ' The field again sits 25 px below its label, at Y 150 in the example above.
                E01.Location = New System.Drawing.Point(L_X_, B_V01.Location.Y + 25)
                ' R01 returns to E01's Y, 150 in the running example, with the 25 px height.
                L_X_ = R01.Location.X
                R01.Height = MEANZ_ZH
                R01.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                R01.Location = New System.Drawing.Point(L_X_, E01.Location.Y)
                ' Columns 2 to 5 go back to the 25 px layout: labels at Y 125 and fields at Y 150
                ' with BLATT at Y 100.
                L_X_ = E02.Location.X
                L_Y_ = BLATT.Location.Y + MEANZ_ZH
                B_V02.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                E02.Height = MEANZ_ZH
                E02.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                E02.Location = New System.Drawing.Point(L_X_, B_V02.Location.Y + 25)
                L_X_ = E03.Location.X
                B_V03.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                E03.Height = MEANZ_ZH
                E03.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                E03.Location = New System.Drawing.Point(L_X_, B_V03.Location.Y + 25)
                L_X_ = E04.Location.X
                B_V04.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                E04.Height = MEANZ_ZH
                E04.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                E04.Location = New System.Drawing.Point(L_X_, B_V04.Location.Y + 25)
                L_X_ = E05.Location.X
                B_V05.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + BLATT.Height)
                E05.Height = MEANZ_ZH
                E05.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                E05.Location = New System.Drawing.Point(L_X_, B_V05.Location.Y + 25)
                L_X_ = R01.Location.X
                R01.Height = MEANZ_ZH
                R01.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                R01.Location = New System.Drawing.Point(L_X_, E01.Location.Y)
                L_X_ = R02.Location.X
                R02.Height = MEANZ_ZH
                R02.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                ' R02 to R05 return to Y 150, each beside the field with the same number.
                R02.Location = New System.Drawing.Point(L_X_, E02.Location.Y)
                L_X_ = R03.Location.X
                R03.Height = MEANZ_ZH
                R03.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                R03.Location = New System.Drawing.Point(L_X_, E03.Location.Y)
                L_X_ = R04.Location.X
                R04.Height = MEANZ_ZH
                R04.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                R04.Location = New System.Drawing.Point(L_X_, E04.Location.Y)
                L_X_ = R05.Location.X
                R05.Height = MEANZ_ZH
                R05.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                R05.Location = New System.Drawing.Point(L_X_, E05.Location.Y)
                L_X_ = LB_Formel.Location.X
                LB_Formel.Height = MEANZ_ZH
                LB_Formel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                ' LB_Formel returns to Y 150, level with E05.
                LB_Formel.Location = New System.Drawing.Point(L_X_, E05.Location.Y)
                BLATT_T01.Height = MEANZ_ZH
                BLATT_T01.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular)
                ' BLATT_T01 returns to Y 125 with BLATT at Y 100. When the fallback completes,
                ' every control has the positions of the 25 px branch and MEANZ_ZH holds 25, so
                ' the next "E" call starts from the smallest preset.
                BLATT_T01.Location = New System.Drawing.Point(L_X_, BLATT.Location.Y + MEANZ_ZH)
            End Try
        End If
    End Sub
End Class
