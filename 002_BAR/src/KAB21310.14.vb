' Checks and normalises a value in the FOEIN grid as soon as its cell leaves edit mode. The rules
' depend on the active column key and on the form code held in KABME310_FNR. ADR is passed through
' ADRESSE and L_ADR_NORM, and FAK is reformatted to three decimals under code "23". The columns
' WE1 to WE5 follow one pattern: empty input is left alone, a text with an uppercase letter
' between digits goes to L_ME_AW, and other input gets sign, range and decimal-place checks before
' it is rounded back into the cell. Each refusal fills the shared ASKText field with PutItemID,
' calls ASK, empties the cell and ends the handler; DollarStatus is set to 0 before every L_ME_AW
' and ASK call.
Imports iBSWindowsControls2
Imports System.Windows.Forms
Imports GL.GLModule
Imports GL.UFModule
Imports Infragistics.Win.UltraWinEditors
Imports iBSZUGFeRDModul
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports iBSGLModule

Partial Friend Class KAB21310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs once after each edit of a FOEIN cell. Every path ends with one of three results: the
    ''' cell keeps the text as typed, the cell gets a rewritten value, or the cell is set to an
    ''' empty string after a refused entry.
    ''' </summary>
    Private Sub FOEIN_AfterExitEditMode(sender As Object, e As EventArgs) Handles FOEIN.AfterExitEditMode

        ' While StartMerker or KeineTrigger is True, none of the rules below run and the edited
        ' value stays exactly as entered.
        If StartMerker Then Exit Sub
        If KeineTrigger Then Exit Sub

        ' Ergebnis holds a cell value after rounding to three decimals and is written back to the
        ' cell as a Decimal, not as text.
        Dim Ergebnis As Decimal = 0
        Dim rfdat As String = ""
        ' we1str is a trimmed working copy of whichever WE column is being edited. Changing it
        ' never changes the cell; only the explicit assignments to Cells(...).Value do that.
        Dim we1str As String = ""

        ' Reading ActiveCell.Column.Key throws when no cell is active, so the read is wrapped and
        ' any failure ends the handler without a message.
        Try

            ' In Visual Basic a string compared with = Nothing is also True when it is empty, so a
            ' column with an empty key ends the handler here as well.
            If FOEIN.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        Finally

        End Try

        ' Any column key other than ADR, FAK and WE1 to WE5 matches no Case, so its edits pass
        ' through without any action.
        Select Case FOEIN.ActiveCell.Column.Key
            Case "ADR"

                ' The trimmed text is routed through ADRESSE, so whatever ADRESSE.Value holds
                ' after L_ADR_NORM becomes the cell value. The three steps must stay in this
                ' order, or the cell would get the old or untrimmed text.
                ADRESSE.Value = iBSStr(FOEIN.ActiveRow.Cells("ADR").Value).Trim
                L_ADR_NORM()
                FOEIN.ActiveRow.Cells("ADR").Value = ADRESSE.Value

            Case "FAK"

                'Kabelmeterstunde
                If KABME310_FNR = "23" Then
                    ' Only form code "23" touches FAK; under every other code, and when the
                    ' trimmed text is empty, the entry stays as typed.
                    If iBSStr(FOEIN.ActiveRow.Cells("FAK").Value).Trim <> "" Then
                        ' The cell receives a formatted string, not a Decimal. For example, a
                        ' value of 1.5 becomes "1.500" and 2.34567 becomes "2.346", with the
                        ' decimal separator taken from the current culture.
                        FOEIN.ActiveRow.Cells("FAK").Value = iBSDec(FOEIN.ActiveRow.Cells("FAK").Value).ToString("##0.000")
                    End If
                End If

            Case "WE1"

                ' DollarStatus is cleared first, so a negative value seen after L_ME_AW below can
                ' only come from this edit's call.
                DollarStatus = 0
                we1str = iBSStr(FOEIN.ActiveRow.Cells("WE1").Value).Trim
                ' Empty input is accepted without any check, which is how a user blanks a WE
                ' column under every form code.
                If we1str = "" Then
                    Exit Sub
                End If
                ' A leading comma gets a zero in front, so ",5" is checked as "0,5". Only the
                ' local copy changes; the cell itself still holds ",5".
                If we1str.Substring(0, 1) = "," Then
                    we1str = "0" & we1str
                End If

                'Eingabe geht vom Plus-Minus-Rechner auf
                Do While we1str Like "*#[A-Z]#*" Or we1str Like "*##[A-Z]#*" Or we1str Like "*###[A-Z]#*" Or we1str Like "*####[A-Z]#*"
                    'Plus-Minus-Rechner aufrufen:
                    L_ME_AW(we1str)
                    ' This loop body is reached only when the text has an uppercase letter between
                    ' two digits, for example "12P3". A negative DollarStatus after L_ME_AW
                    ' empties the cell; any other result leaves the cell as L_ME_AW left it.
                    If DollarStatus < 0 Then
                        Me.FOEIN.ActiveRow.Cells("WE1").Value = ""
                    End If
                    ' The body always leaves the handler, so the loop runs at most once. An entry
                    ' handled by L_ME_AW never gets the sign, range, decimal-place or rounding
                    ' rules that follow.
                    Exit Sub
                Loop
                'Eingabe geht vom Plus-Minus-Rechner auf Ende

                'Bei Mengeneingabe 00 kann 0,000 eingegeben werden, in allen anderen bleibt eingabe = 0,000 nicht zulßssig    20.09.05, QC 1132
                If KABME310_FNR = "00" Then
                    ' Under form code "00", WE1 allows six characters before the comma and values
                    ' up to 999999, while WE2 to WE5 allow three and 999. An entry that passes
                    ' every "00" check stays in the cell exactly as typed, without rounding.
                    Dim iNKommastellen As Integer = 6
                    Dim dmaxwert As Decimal = 999999
                    If we1str <> "" Then
                        ' A minus sign anywhere in the text is refused before any conversion, so
                        ' "5-" fails here just like "-5".
                        If we1str.IndexOf("-") >= 0 Then
                            ' ASKText is a shared field, so it is emptied first and then filled
                            ' key by key. T0 carries the message line, B0 the text "OK", the other
                            ' T and B keys are written as empty strings, and BI is set to "W".
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Sie haben ein Minuszeichen eingegeben.")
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
                            PutItemID(ASKText, "BI", "W")
                            ' The same closing sequence follows every message: DollarStatus is
                            ' reset, ASK is called, the cell is emptied and the handler stops. A
                            ' refused entry therefore never reaches the checks after it.
                            DollarStatus = 0
                            ASK()
                            Me.FOEIN.ActiveRow.Cells("WE1").Value = ""
                            Exit Sub
                        End If
                        ' The converted number is compared with dmaxwert. "999999,5" is refused
                        ' here because 999999.5 > 999999, while "999999" passes on to the comma
                        ' test.
                        If iBSDec(we1str) > dmaxwert Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Sie haben einen zu großen Wert eingegeben [Maximalwert <100000].")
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
                            PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0
                            ASK()
                            Me.FOEIN.ActiveRow.Cells("WE1").Value = ""
                            Exit Sub
                        End If
                        'Kommastellen testen
                        If we1str.IndexOf(",") >= 0 Then
                            ' The text is split at the comma. For "12,3456", werte(0) is "12" and
                            ' werte(1) is "3456", so the first test passes and the second one
                            ' refuses the entry.
                            Dim werte() As String = we1str.Split(CChar(","))
                            ' werte(0) counts characters, not value, so leading zeros count too.
                            ' "0000001,5" has seven characters before the comma and is refused
                            ' here, although its value passes the range check above.
                            If werte(0).Length > iNKommastellen Then
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Sie haben einen zu großen Wert eingegeben [Maximalwert <100000].")
                                PutItemID(ASKText, "T1", "In diesem Feld sind nur '" & CStr(iNKommastellen) & "' Vorkommastellen erlaubt!")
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
                                PutItemID(ASKText, "BI", "W")
                                DollarStatus = 0
                                ASK()
                                Me.FOEIN.ActiveRow.Cells("WE1").Value = ""
                                Exit Sub
                            ElseIf werte(1).Length > 3 Then
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Sie haben zuviele Nachkommastellen eingegeben.")
                                PutItemID(ASKText, "T1", "In diesem Feld sind nur '3' Stellen erlaubt!")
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
                                PutItemID(ASKText, "BI", "W")
                                DollarStatus = 0
                                ASK()
                                Me.FOEIN.ActiveRow.Cells("WE1").Value = ""
                                Exit Sub
                            End If
                        End If
                    End If
                ElseIf KABME310_FNR = "56" Then
                    'nix überprüfen, da 2. spalte enthaltungen bei Trans-B.
                Else
                    ' Every code other than "00" and "56" lands here. The sign is judged on the
                    ' converted number through iBSDec, not on the text, and a negative value is
                    ' refused before rounding.
                    If iBSDec(FOEIN.ActiveRow.Cells("WE1").Value) < 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Negative Werte sind nicht vorgesehen!")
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
                        PutItemID(ASKText, "BI", "W")
                        DollarStatus = 0
                        ASK()
                        Me.FOEIN.ActiveRow.Cells("WE1").Value = ""
                        Exit Sub
                    End If
                    ' Rounding goes through the text format "##0.000" and back through CDec, both
                    ' under the current culture. For example, 12.34567 becomes 12.346 and 0.0004
                    ' becomes 0.
                    Ergebnis = CDec(iBSDec(FOEIN.ActiveRow.Cells("WE1").Value).ToString("##0.000"))
                    ' WE1 receives a Decimal here, unlike FAK, which receives a formatted string.
                    FOEIN.ActiveRow.Cells("WE1").Value = Ergebnis
                End If

            ' WE2 follows the steps of WE1 with tighter "00" limits. Under "56" it is the WE
            ' column that gets validated, rounded and copied into ERG.
            Case "WE2"

                DollarStatus = 0
                we1str = iBSStr(FOEIN.ActiveRow.Cells("WE2").Value).Trim
                If we1str = "" Then
                    Exit Sub
                End If
                ' As with WE1, the leading-comma fix affects only the local copy used by the
                ' calculator test that follows.
                If we1str.Substring(0, 1) = "," Then
                    we1str = "0" & we1str
                End If

                'Eingabe geht vom Plus-Minus-Rechner auf
                Do While we1str Like "*#[A-Z]#*" Or we1str Like "*##[A-Z]#*" Or we1str Like "*###[A-Z]#*" Or we1str Like "*####[A-Z]#*"
                    'Plus-Minus-Rechner aufrufen:
                    L_ME_AW(we1str)
                    ' This is the same calculator path as WE1: a negative DollarStatus after
                    ' L_ME_AW empties WE2, and ERG is not touched on this path.
                    If DollarStatus < 0 Then
                        Me.FOEIN.ActiveRow.Cells("WE2").Value = ""
                    End If
                    Exit Sub
                Loop
                'Eingabe geht vom Plus-Minus-Rechner auf Ende

                'Bei Mengeneingabe 00 kann 0,000 eingegeben werden, in allen anderen bleibt eingabe = 0,000 nicht zulßssig    20.09.05, QC 1132
                If KABME310_FNR = "00" Then
                    ' we1str is read again from the cell, so the zero added for a leading comma is
                    ' dropped. ",5" is checked as ",5", splits into an empty part before the comma
                    ' and "5", and passes.
                    we1str = iBSStr(FOEIN.ActiveRow.Cells("WE2").Value).Trim
                    If we1str = "" Then Exit Sub
                    ' WE2 under "00" allows at most three characters before the comma and values
                    ' up to 999.
                    Dim iNKommastellen As Integer = 3
                    Dim dmaxwert As Decimal = 999
                    If we1str <> "" Then
                        ' The sign is tested on the text, so any minus sign is refused here before
                        ' the number is converted.
                        If we1str.IndexOf("-") >= 0 Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Sie haben ein Minuszeichen eingegeben.")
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
                            PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0
                            ASK()
                            Me.FOEIN.ActiveRow.Cells("WE2").Value = ""
                            Exit Sub
                        End If
                        ' For example, "998,5" passes, while "999,01" is refused because 999.01 >
                        ' 999.
                        If iBSDec(we1str) > dmaxwert Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Sie haben einen zu großen Wert eingegeben [Maximalwert <1000].")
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
                            PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0
                            ASK()
                            Me.FOEIN.ActiveRow.Cells("WE2").Value = ""
                            Exit Sub
                        End If
                        'Kommastellen testen
                        If we1str.IndexOf(",") >= 0 Then
                            Dim werte() As String = we1str.Split(CChar(","))
                            ' With three characters allowed, "0999,5" fails here even though its
                            ' value is below dmaxwert.
                            If werte(0).Length > iNKommastellen Then
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Sie haben einen zu großen Wert eingegeben [Maximalwert <1000].")
                                PutItemID(ASKText, "T1", "In diesem Feld sind nur '" & CStr(iNKommastellen) & "' Vorkommastellen erlaubt!")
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
                                PutItemID(ASKText, "BI", "W")
                                DollarStatus = 0
                                ASK()
                                Me.FOEIN.ActiveRow.Cells("WE2").Value = ""
                                Exit Sub
                            ElseIf werte(1).Length > 3 Then
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Sie haben zuviele Nachkommastellen eingegeben.")
                                PutItemID(ASKText, "T1", "In diesem Feld sind nur '3' Stellen erlaubt!")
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
                                PutItemID(ASKText, "BI", "W")
                                DollarStatus = 0
                                ASK()
                                Me.FOEIN.ActiveRow.Cells("WE2").Value = ""
                                Exit Sub
                            End If
                        End If
                    End If
                Else
                    ' Every code except "00", including "56", refuses a negative WE2 and rounds
                    ' everything else.
                    If iBSDec(FOEIN.ActiveRow.Cells("WE2").Value) < 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Negative Werte sind nicht vorgesehen!")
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
                        PutItemID(ASKText, "BI", "W")
                        DollarStatus = 0
                        ASK()
                        Me.FOEIN.ActiveRow.Cells("WE2").Value = ""
                        Exit Sub
                    End If

                    ' The value is rounded to three decimals through the "##0.000" text and stored
                    ' back as a Decimal, as for WE1.
                    Ergebnis = CDec(iBSDec(FOEIN.ActiveRow.Cells("WE2").Value).ToString("##0.000"))
                    FOEIN.ActiveRow.Cells("WE2").Value = Ergebnis

                    ' Only form code "56" copies the rounded WE2 into ERG. An empty, refused or
                    ' L_ME_AW-handled entry leaves ERG at its earlier value.
                    If KABME310_FNR = "56" Then
                        FOEIN.ActiveRow.Cells("ERG").Value = Ergebnis
                    End If
                End If

            ' Under "56", WE3 is read as a date into ldatum. Other codes use the numeric rules,
            ' and under "23" a value that rounds to zero ends up as an empty cell.
            Case "WE3"

                DollarStatus = 0
                we1str = iBSStr(FOEIN.ActiveRow.Cells("WE3").Value).Trim
                If we1str = "" Then
                    Exit Sub
                End If
                If we1str.Substring(0, 1) = "," Then
                    we1str = "0" & we1str
                End If

                'Eingabe geht vom Plus-Minus-Rechner auf
                Do While we1str Like "*#[A-Z]#*" Or we1str Like "*##[A-Z]#*" Or we1str Like "*###[A-Z]#*" Or we1str Like "*####[A-Z]#*"
                    'Plus-Minus-Rechner aufrufen:
                    L_ME_AW(we1str)
                    ' The calculator test runs before the date branch. Even under "56", a text
                    ' with an uppercase letter between digits goes to L_ME_AW and never reaches
                    ' ldatum.
                    If DollarStatus < 0 Then
                        Me.FOEIN.ActiveRow.Cells("WE3").Value = ""
                    End If
                    Exit Sub
                Loop
                'Eingabe geht vom Plus-Minus-Rechner auf Ende

                If KABME310_FNR = "56" Then
                    Try
                        ' If the cell text is no date, the swallowed exception leaves ldatum at
                        ' its earlier value and the cell as typed, with no message.
                        ldatum = CDate(FOEIN.ActiveRow.Cells("WE3").Value)
                    Catch ex As Exception
                    End Try
                Else
                    'Bei Mengeneingabe 00 kann 0,000 eingegeben werden, in allen anderen bleibt eingabe = 0,000 nicht zulßssig    20.09.05, QC 1132
                    If KABME310_FNR = "00" Then
                        ' The text is re-read from the cell for the "00" checks, so the
                        ' leading-comma zero is dropped here as well.
                        we1str = iBSStr(FOEIN.ActiveRow.Cells("WE3").Value).Trim
                        If we1str = "" Then Exit Sub
                        ' WE3 uses the same "00" limits as WE2: three characters before the comma
                        ' and at most 999.
                        Dim iNKommastellen As Integer = 3
                        Dim dmaxwert As Decimal = 999
                        If we1str <> "" Then
                            If we1str.IndexOf("-") >= 0 Then
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Sie haben ein Minuszeichen eingegeben.")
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
                                PutItemID(ASKText, "BI", "W")
                                DollarStatus = 0
                                ASK()
                                Me.FOEIN.ActiveRow.Cells("WE3").Value = ""
                                Exit Sub
                            End If

                            ' The range check runs only after the minus test, so the converted
                            ' number here is never negative from a typed sign.
                            If iBSDec(we1str) > dmaxwert Then
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Sie haben einen zu großen Wert eingegeben [Maximalwert <1000].")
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
                                PutItemID(ASKText, "BI", "W")
                                DollarStatus = 0
                                ASK()
                                Me.FOEIN.ActiveRow.Cells("WE3").Value = ""
                                Exit Sub
                            End If
                            'Kommastellen testen
                            If we1str.IndexOf(",") >= 0 Then
                                Dim werte() As String = we1str.Split(CChar(","))
                                ' "1000,5" would already have been refused by the range check;
                                ' this test catches padded text such as "0012,5".
                                If werte(0).Length > iNKommastellen Then
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Sie haben einen zu großen Wert eingegeben [Maximalwert <1000].")
                                    PutItemID(ASKText, "T1", "In diesem Feld sind nur '" & CStr(iNKommastellen) & "' Vorkommastellen erlaubt!")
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
                                    PutItemID(ASKText, "BI", "W")
                                    DollarStatus = 0
                                    ASK()
                                    Me.FOEIN.ActiveRow.Cells("WE3").Value = ""
                                    Exit Sub
                                ElseIf werte(1).Length > 3 Then
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Sie haben zuviele Nachkommastellen eingegeben.")
                                    PutItemID(ASKText, "T1", "In diesem Feld sind nur '3' Stellen erlaubt!")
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
                                    PutItemID(ASKText, "BI", "W")
                                    DollarStatus = 0
                                    ASK()
                                    Me.FOEIN.ActiveRow.Cells("WE3").Value = ""
                                    Exit Sub
                                End If
                            End If
                        End If
                    Else
                        ' Codes other than "00" and "56" refuse a negative WE3 before rounding.
                        If iBSDec(FOEIN.ActiveRow.Cells("WE3").Value) < 0 Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Negative Werte sind nicht vorgesehen!")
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
                            PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0
                            ASK()
                            Me.FOEIN.ActiveRow.Cells("WE3").Value = ""
                            Exit Sub
                        End If
                        ' Rounding works as for WE1 and WE2: 3.14159 is stored as 3.142.
                        Ergebnis = CDec(iBSDec(FOEIN.ActiveRow.Cells("WE3").Value).ToString("##0.000"))
                        FOEIN.ActiveRow.Cells("WE3").Value = Ergebnis
                    End If

                    ' This check runs after rounding, so under "23" an entry of "0" or "0,0004"
                    ' first becomes 0 and then leaves the cell empty.
                    If KABME310_FNR = "23" Then
                        'Kabelmeterstunde
                        If iBSDec(FOEIN.ActiveRow.Cells("WE3").Value) = 0 Then FOEIN.ActiveRow.Cells("WE3").Value = ""
                    End If
                End If

            ' WE4 is left unchecked under "56" and only rounded under "22". Other codes use the
            ' numeric rules of WE3, including the "23" zero rule.
            Case "WE4"

                DollarStatus = 0
                we1str = iBSStr(FOEIN.ActiveRow.Cells("WE4").Value).Trim
                If we1str = "" Then
                    Exit Sub
                End If
                If we1str.Substring(0, 1) = "," Then
                    we1str = "0" & we1str
                End If

                'Eingabe geht vom Plus-Minus-Rechner auf
                Do While we1str Like "*#[A-Z]#*" Or we1str Like "*##[A-Z]#*" Or we1str Like "*###[A-Z]#*" Or we1str Like "*####[A-Z]#*"
                    'Plus-Minus-Rechner aufrufen:
                    L_ME_AW(we1str)
                    ' This is the same calculator path as the other WE columns. It ends the
                    ' handler before any form-code branch runs.
                    If DollarStatus < 0 Then
                        Me.FOEIN.ActiveRow.Cells("WE4").Value = ""
                    End If
                    Exit Sub
                Loop
                'Eingabe geht vom Plus-Minus-Rechner auf Ende
                If KABME310_FNR = "56" Then
                    'nix überprüfen, da 4. spalte enthaltungen bei Trans-B.
                ElseIf KABME310_FNR = "22" Then
                    Try
                        ' Under "22", a cell whose value equals Nothing is left alone and any
                        ' other value is rounded. An exception from the conversion is swallowed,
                        ' leaving the cell as typed.
                        If FOEIN.ActiveRow.Cells("WE4").Value = Nothing Then
                        Else
                            ' This branch has no sign check, so under "22" a WE4 of -2.5 is stored
                            ' as -2.500.
                            Ergebnis = CDec(iBSDec(FOEIN.ActiveRow.Cells("WE4").Value).ToString("##0.000"))
                            FOEIN.ActiveRow.Cells("WE4").Value = Ergebnis
                        End If
                    Catch ex As Exception
                    End Try
                Else
                    'Bei Mengeneingabe 00 kann 0,000 eingegeben werden, in allen anderen bleibt eingabe = 0,000 nicht zulßssig    20.09.05, QC 1132
                    If KABME310_FNR = "00" Then
                        ' The text is re-read from the cell for the "00" checks; empty text ends
                        ' the handler.
                        we1str = iBSStr(FOEIN.ActiveRow.Cells("WE4").Value).Trim
                        If we1str = "" Then Exit Sub
                        ' WE4 under "00" allows three characters before the comma and values up to
                        ' 999.
                        Dim iNKommastellen As Integer = 3
                        Dim dmaxwert As Decimal = 999
                        If we1str <> "" Then
                            If we1str.IndexOf("-") >= 0 Then
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Sie haben ein Minuszeichen eingegeben.")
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
                                PutItemID(ASKText, "BI", "W")
                                DollarStatus = 0
                                ASK()
                                Me.FOEIN.ActiveRow.Cells("WE4").Value = ""
                                Exit Sub
                            End If
                            ' A value just above the limit, such as 999.5, is refused here.
                            If iBSDec(we1str) > dmaxwert Then
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Sie haben einen zu großen Wert eingegeben [Maximalwert <1000].")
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
                                PutItemID(ASKText, "BI", "W")
                                DollarStatus = 0
                                ASK()
                                Me.FOEIN.ActiveRow.Cells("WE4").Value = ""
                                Exit Sub
                            End If
                            'Kommastellen testen
                            If we1str.IndexOf(",") >= 0 Then
                                Dim werte() As String = we1str.Split(CChar(","))
                                ' The part before the comma is limited to three characters.
                                If werte(0).Length > iNKommastellen Then
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Sie haben einen zu großen Wert eingegeben [Maximalwert <1000].")
                                    PutItemID(ASKText, "T1", "In diesem Feld sind nur '" & CStr(iNKommastellen) & "' Vorkommastellen erlaubt!")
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
                                    PutItemID(ASKText, "BI", "W")
                                    DollarStatus = 0
                                    ASK()
                                    Me.FOEIN.ActiveRow.Cells("WE4").Value = ""
                                    Exit Sub
                                ElseIf werte(1).Length > 3 Then
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Sie haben zuviele Nachkommastellen eingegeben.")
                                    PutItemID(ASKText, "T1", "In diesem Feld sind nur '3' Stellen erlaubt!")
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
                                    PutItemID(ASKText, "BI", "W")
                                    DollarStatus = 0
                                    ASK()
                                    Me.FOEIN.ActiveRow.Cells("WE4").Value = ""
                                    Exit Sub
                                End If
                            End If
                        End If
                    Else
                        ' Other codes refuse a negative WE4 before rounding it.
                        If iBSDec(FOEIN.ActiveRow.Cells("WE4").Value) < 0 Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Negative Werte sind nicht vorgesehen!")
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
                            PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0
                            ASK()
                            Me.FOEIN.ActiveRow.Cells("WE4").Value = ""
                            Exit Sub
                        End If

                        ' The rounded Decimal replaces the typed text, so "4,56789" is stored as
                        ' 4.568.
                        Ergebnis = CDec(iBSDec(FOEIN.ActiveRow.Cells("WE4").Value).ToString("##0.000"))
                        FOEIN.ActiveRow.Cells("WE4").Value = Ergebnis
                    End If
                    ' Under "23", a WE4 that rounds to zero is emptied, as for WE3. Under "00"
                    ' this test never applies, because the codes differ.
                    If KABME310_FNR = "23" Then
                        'Kabelmeterstunde
                        If iBSDec(FOEIN.ActiveRow.Cells("WE4").Value) = 0 Then FOEIN.ActiveRow.Cells("WE4").Value = ""
                    End If
                End If

            ' WE5 gets a sign check and rounding under "22", the "00" rules under "00", and under
            ' every other code rounding without a sign check, followed by the "23" zero rule.
            Case "WE5"

                DollarStatus = 0
                we1str = iBSStr(FOEIN.ActiveRow.Cells("WE5").Value).Trim
                If we1str = "" Then
                    Exit Sub
                End If
                If we1str.Substring(0, 1) = "," Then
                    we1str = "0" & we1str
                End If

                'Eingabe geht vom Plus-Minus-Rechner auf
                Do While we1str Like "*#[A-Z]#*" Or we1str Like "*##[A-Z]#*" Or we1str Like "*###[A-Z]#*" Or we1str Like "*####[A-Z]#*"
                    'Plus-Minus-Rechner aufrufen:
                    L_ME_AW(we1str)
                    ' As in the other columns, an entry handled by L_ME_AW skips every rule below.
                    If DollarStatus < 0 Then
                        Me.FOEIN.ActiveRow.Cells("WE5").Value = ""
                    End If
                    Exit Sub
                Loop
                'Eingabe geht vom Plus-Minus-Rechner auf Ende

                If KABME310_FNR = "22" Then
                    Try
                        ' A trimmed string equals Nothing in Visual Basic when it is empty, so
                        ' only non-empty text is checked. Empty input has already left the handler
                        ' above.
                        If iBSStr(FOEIN.ActiveRow.Cells("WE5").Value).Trim = Nothing Then
                        Else
                            ' The Exit Sub inside the Try still ends the handler after the
                            ' message. The Catch swallows only failures from conversion or
                            ' formatting and leaves the cell as typed.
                            If iBSDec(FOEIN.ActiveRow.Cells("WE5").Value) < 0 Then
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Negative Werte sind nicht vorgesehen!")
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
                                PutItemID(ASKText, "BI", "W")
                                DollarStatus = 0
                                ASK()
                                Me.FOEIN.ActiveRow.Cells("WE5").Value = ""
                                Exit Sub
                            End If
                            ' Under "22", a valid WE5 such as 7.25 is stored as 7.250.
                            Ergebnis = CDec(iBSDec(FOEIN.ActiveRow.Cells("WE5").Value).ToString("##0.000"))
                            FOEIN.ActiveRow.Cells("WE5").Value = Ergebnis
                        End If

                    Catch ex As Exception
                    End Try
                Else
                    'Bei Mengeneingabe 00 kann 0,000 eingegeben werden, in allen anderen bleibt eingabe = 0,000 nicht zulßssig    20.09.05, QC 1132
                    If KABME310_FNR = "00" Then
                        ' The text is re-read from the cell, so the "00" checks see ",5" rather
                        ' than "0,5".
                        we1str = iBSStr(FOEIN.ActiveRow.Cells("WE5").Value).Trim
                        If we1str = "" Then Exit Sub
                        ' WE5 under "00" shares the WE2 limits: three characters before the comma
                        ' and at most 999.
                        Dim iNKommastellen As Integer = 3
                        Dim dmaxwert As Decimal = 999
                        If we1str <> "" Then
                            If we1str.IndexOf("-") >= 0 Then
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Sie haben ein Minuszeichen eingegeben.")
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
                                PutItemID(ASKText, "BI", "W")
                                DollarStatus = 0
                                ASK()
                                Me.FOEIN.ActiveRow.Cells("WE5").Value = ""
                                Exit Sub
                            End If
                            ' For example, 1000 is refused here, while 999 passes on to the comma
                            ' test.
                            If iBSDec(we1str) > dmaxwert Then
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Sie haben einen zu großen Wert eingegeben [Maximalwert <1000].")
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
                                PutItemID(ASKText, "BI", "W")
                                DollarStatus = 0
                                ASK()
                                Me.FOEIN.ActiveRow.Cells("WE5").Value = ""
                                Exit Sub
                            End If
                            'Kommastellen testen
                            If we1str.IndexOf(",") >= 0 Then
                                Dim werte() As String = we1str.Split(CChar(","))
                                ' Leading zeros count toward the three allowed characters.
                                If werte(0).Length > iNKommastellen Then
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Sie haben einen zu großen Wert eingegeben [Maximalwert <1000].")
                                    PutItemID(ASKText, "T1", "In diesem Feld sind nur '" & CStr(iNKommastellen) & "' Vorkommastellen erlaubt!")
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
                                    PutItemID(ASKText, "BI", "W")
                                    DollarStatus = 0
                                    ASK()
                                    Me.FOEIN.ActiveRow.Cells("WE5").Value = ""
                                    Exit Sub
                                ElseIf werte(1).Length > 3 Then
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Sie haben zuviele Nachkommastellen eingegeben.")
                                    PutItemID(ASKText, "T1", "In diesem Feld sind nur '3' Stellen erlaubt!")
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
                                    PutItemID(ASKText, "BI", "W")
                                    DollarStatus = 0
                                    ASK()
                                    Me.FOEIN.ActiveRow.Cells("WE5").Value = ""
                                    Exit Sub
                                End If
                            End If
                        End If
                    Else
                        ' Codes other than "22" and "00", including "56" and "23", only round WE5.
                        ' A negative entry such as -1.25 is stored as -1.250 with no message.
                        Ergebnis = CDec(iBSDec(FOEIN.ActiveRow.Cells("WE5").Value).ToString("##0.000"))
                        FOEIN.ActiveRow.Cells("WE5").Value = Ergebnis
                    End If

                    ' Under "23", a WE5 that rounds to zero is emptied after rounding, matching
                    ' the rule for WE3 and WE4.
                    If KABME310_FNR = "23" Then
                        'Kabelmeterstunde
                        If iBSDec(FOEIN.ActiveRow.Cells("WE5").Value) = 0 Then FOEIN.ActiveRow.Cells("WE5").Value = ""
                    End If
                End If

        End Select

    End Sub

End Class
