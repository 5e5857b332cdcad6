' Reads a text file line by line and collects blocks of lines that start at a line containing
' <addtext> or <completetext>. Each block ends at a line containing "<boq id" or "/completetext",
' or at the end of the file. Each block is passed to L_ANAL through the shared field aus_lt_ and
' then kept, trimmed, in the first free slot of a 30-slot array. Reading stops at end of file, at
' a line containing "<boqctgy", or when a block arrives after all slots are full. The kept blocks
' are joined with line breaks and shown in RTB_VB. If that text is not blank, it is also appended
' as one row to the table GAEB_EIN, and the Boolean column MA is set on every row.
Option Explicit On
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "GAEB_XML Daten einlesen - Vorbemerkungen"

    ''' <summary>
    ''' OFD is used as the path of the file to open, so it must name a readable file. Otherwise the
    ''' StreamReader constructor throws and nothing here catches it. The method has no return value:
    ''' its results are the text in RTB_VB, the class field aus_lt_ and, when that text is not
    ''' blank, one new row in GAEB_EIN.
    ''' </summary>
    Private Sub L_GAEB_XML_VB(ByVal OFD As String)

        ' Holds the current line. After a block loop ends, it still holds the line that ended the
        ' block, so the checks that follow in the same pass see that line and not a fresh one.
        Dim puffer As String = ""
        ' Nothing in this method changes it, so both block loops run until an Exit Do.
        Dim sign As Boolean = True
        ' Counts the blocks found and is used only in the status text. A block that arrives after
        ' all 30 slots are full is still counted.
        Dim anz As Integer

        ' Empties the display before reading starts, so the refresh below does not keep showing
        ' text from an earlier call while the file is read.
        Me.RTB_VB.Text = ""
        Me.RTB_VB.Clear()

        anz = 0

        ' Refresh forces a repaint. Without it, the status text would not appear while this
        ' synchronous read blocks the UI thread.
        Call iBS_SetStatusText("Einlesen der Vorbemerkungen aktiv...")
        Me.Refresh()

        ' aus_lt_ is a class-level field shared with L_ANAL. It is reset here so that a file with
        ' no blocks leaves it empty. The join below then leaves it empty too, and the method exits
        ' at the blank check.
        aus_lt_ = ""

        ' Temp(30) gives 31 elements, 0 to 30, and slots 0 to 29 hold the blocks. An element that
        ' was never assigned is Nothing, and the VB string comparison = "" treats Nothing as equal
        ' to the empty string, so such a slot still counts as free.
        Dim temp(30) As String
        temp(0) = ""
        temp(1) = ""
        temp(2) = ""
        temp(3) = ""
        temp(4) = ""
        temp(5) = ""
        temp(6) = ""
        temp(7) = ""
        temp(8) = ""
        temp(9) = ""
        temp(10) = ""
        temp(11) = ""
        temp(12) = ""
        temp(13) = ""
        temp(14) = ""
        temp(15) = ""
        temp(16) = ""
        temp(17) = ""
        temp(18) = ""
        temp(19) = ""
        temp(10) = ""
        temp(21) = ""
        temp(22) = ""
        temp(23) = ""
        temp(24) = ""
        temp(25) = ""
        temp(26) = ""
        temp(27) = ""
        temp(28) = ""
        temp(29) = ""

        ' Using disposes the reader on every way out of the loop, including the Exit Do paths for
        ' end of file, the full array and "<boqctgy".
        Using sr As IO.TextReader = New IO.StreamReader(OFD)
            ' Only this first read is not trimmed. The checks use IndexOf, so leading spaces do
            ' not stop a tag from matching.
            puffer = sr.ReadLine

            ' This condition can only end the loop for an empty file. Every later read calls .Trim
            ' on the result, so at end of file the Nothing from ReadLine throws, and the catch
            ' blocks end the loops instead.
            Do Until puffer Is Nothing

                ' Ausgabetext
                If puffer.ToLower.IndexOf("<addtext>") >= 0 Then
                    ' The block starts with the tag line itself, so the text passed on and stored
                    ' includes the opening <addtext> line.
                    aus_lt_ = puffer
                    ' Appends each following trimmed line after a line break. The loop stops at
                    ' the first line containing "<boq id", and that line is not appended. This
                    ' Exit Do and the one in the catch leave only this inner loop, not the outer
                    ' read loop.
                    Do While sign
                        Try
                            ' At end of file, ReadLine returns Nothing and .Trim throws before the
                            ' assignment. The block then ends with what was gathered, and puffer
                            ' keeps the last real line.
                            puffer = sr.ReadLine.Trim
                            If puffer.ToLower.IndexOf("<boq id") >= 0 Then
                                Exit Do
                            End If
                            aus_lt_ = aus_lt_ & System.Environment.NewLine & puffer
                        Catch ex As Exception
                            Exit Do
                        End Try
                    Loop

                    ' L_ANAL receives the raw block before iBSStr and Trim are applied for
                    ' storing. Any change it makes to aus_lt_ is seen by the storing step below,
                    ' because the same field is read there.
                    L_ANAL(aus_lt_)

                    ' The status text is rewritten for each block, for example "Einlesen der
                    ' Vorbemerkungen ['3'] aktiv..." for the third block. The refresh makes each
                    ' count visible during the read.
                    anz += 1
                    Call iBS_SetStatusText("Einlesen der Vorbemerkungen ['" & anz & "'] aktiv...")
                    Me.Refresh()

                    ' Stores the block in the lowest free slot, so blocks keep file order.
                    ' Example: after two blocks, temp(0) and temp(1) are set, so the third goes to
                    ' temp(2). When temp(0) to temp(29) are all set, the Else branch runs. That
                    ' block has already gone through L_ANAL and been counted, but it is not kept.
                    If temp(0) = "" Then
                        temp(0) = iBSStr(aus_lt_).Trim
                    ElseIf temp(1) = "" Then
                        temp(1) = iBSStr(aus_lt_).Trim
                    ElseIf temp(2) = "" Then
                        temp(2) = iBSStr(aus_lt_).Trim
                    ElseIf temp(3) = "" Then
                        temp(3) = iBSStr(aus_lt_).Trim
                    ElseIf temp(4) = "" Then
                        temp(4) = iBSStr(aus_lt_).Trim
                    ElseIf temp(5) = "" Then
                        temp(5) = iBSStr(aus_lt_).Trim
                    ElseIf temp(6) = "" Then
                        temp(6) = iBSStr(aus_lt_).Trim
                    ElseIf temp(7) = "" Then
                        temp(7) = iBSStr(aus_lt_).Trim
                    ElseIf temp(8) = "" Then
                        temp(8) = iBSStr(aus_lt_).Trim
                    ElseIf temp(9) = "" Then
                        temp(9) = iBSStr(aus_lt_).Trim
                    ElseIf temp(10) = "" Then
                        temp(10) = iBSStr(aus_lt_).Trim
                    ElseIf temp(11) = "" Then
                        temp(11) = iBSStr(aus_lt_).Trim
                    ElseIf temp(12) = "" Then
                        temp(12) = iBSStr(aus_lt_).Trim
                    ElseIf temp(13) = "" Then
                        temp(13) = iBSStr(aus_lt_).Trim
                    ElseIf temp(14) = "" Then
                        temp(14) = iBSStr(aus_lt_).Trim
                    ElseIf temp(15) = "" Then
                        temp(15) = iBSStr(aus_lt_).Trim
                    ElseIf temp(16) = "" Then
                        temp(16) = iBSStr(aus_lt_).Trim
                    ElseIf temp(17) = "" Then
                        temp(17) = iBSStr(aus_lt_).Trim
                    ElseIf temp(18) = "" Then
                        temp(18) = iBSStr(aus_lt_).Trim
                    ElseIf temp(19) = "" Then
                        temp(19) = iBSStr(aus_lt_).Trim
                    ElseIf temp(20) = "" Then
                        temp(20) = iBSStr(aus_lt_).Trim
                    ElseIf temp(21) = "" Then
                        temp(21) = iBSStr(aus_lt_).Trim
                    ElseIf temp(22) = "" Then
                        temp(22) = iBSStr(aus_lt_).Trim
                    ElseIf temp(23) = "" Then
                        temp(23) = iBSStr(aus_lt_).Trim
                    ElseIf temp(24) = "" Then
                        temp(24) = iBSStr(aus_lt_).Trim
                    ElseIf temp(25) = "" Then
                        temp(25) = iBSStr(aus_lt_).Trim
                    ElseIf temp(26) = "" Then
                        temp(26) = iBSStr(aus_lt_).Trim
                    ElseIf temp(27) = "" Then
                        temp(27) = iBSStr(aus_lt_).Trim
                    ElseIf temp(28) = "" Then
                        temp(28) = iBSStr(aus_lt_).Trim
                    ElseIf temp(29) = "" Then
                        temp(29) = iBSStr(aus_lt_).Trim
                    Else
                        ' The inner loop has already ended, so this Exit Do leaves the outer read
                        ' loop. No further lines are read, and the join below works with the 30
                        ' stored blocks.
                        Exit Do
                    End If

                End If

                ' CompleteText
                If puffer.ToLower.IndexOf("<completetext>") >= 0 Then
                    ' This check runs on whatever puffer holds after the AddText part, including a
                    ' line that ended an AddText block. Such a line can therefore start a
                    ' CompleteText block in the same pass.
                    aus_lt_ = puffer
                    Do While sign
                        Try
                            puffer = sr.ReadLine.Trim
                            ' The match is on "/completetext" without the angle bracket, so any
                            ' line containing the closing tag ends the block. That closing line is
                            ' not appended, while the opening <completetext> line is kept as the
                            ' first line of the block.
                            If puffer.ToLower.IndexOf("/completetext") >= 0 Then
                                Exit Do
                            End If
                            aus_lt_ = aus_lt_ & System.Environment.NewLine & puffer
                        Catch ex As Exception
                            Exit Do
                        End Try
                    Loop

                    ' Same hand-off as for AddText blocks: L_ANAL sees the untrimmed block through
                    ' aus_lt_, and both block kinds share one counter and one array.
                    L_ANAL(aus_lt_)

                    anz += 1
                    Call iBS_SetStatusText("Einlesen der Vorbemerkungen ['" & anz & "'] aktiv...")
                    Me.Refresh()

                    ' AddText and CompleteText blocks fill the same slots in the order they occur
                    ' in the file. For example, an AddText block followed by a CompleteText block
                    ' lands in temp(0) and temp(1).
                    If temp(0) = "" Then
                        temp(0) = iBSStr(aus_lt_).Trim
                    ElseIf temp(1) = "" Then
                        temp(1) = iBSStr(aus_lt_).Trim
                    ElseIf temp(2) = "" Then
                        temp(2) = iBSStr(aus_lt_).Trim
                    ElseIf temp(3) = "" Then
                        temp(3) = iBSStr(aus_lt_).Trim
                    ElseIf temp(4) = "" Then
                        temp(4) = iBSStr(aus_lt_).Trim
                    ElseIf temp(5) = "" Then
                        temp(5) = iBSStr(aus_lt_).Trim
                    ElseIf temp(6) = "" Then
                        temp(6) = iBSStr(aus_lt_).Trim
                    ElseIf temp(7) = "" Then
                        temp(7) = iBSStr(aus_lt_).Trim
                    ElseIf temp(8) = "" Then
                        temp(8) = iBSStr(aus_lt_).Trim
                    ElseIf temp(9) = "" Then
                        temp(9) = iBSStr(aus_lt_).Trim
                    ElseIf temp(10) = "" Then
                        temp(10) = iBSStr(aus_lt_).Trim
                    ElseIf temp(11) = "" Then
                        temp(11) = iBSStr(aus_lt_).Trim
                    ElseIf temp(12) = "" Then
                        temp(12) = iBSStr(aus_lt_).Trim
                    ElseIf temp(13) = "" Then
                        temp(13) = iBSStr(aus_lt_).Trim
                    ElseIf temp(14) = "" Then
                        temp(14) = iBSStr(aus_lt_).Trim
                    ElseIf temp(15) = "" Then
                        temp(15) = iBSStr(aus_lt_).Trim
                    ElseIf temp(16) = "" Then
                        temp(16) = iBSStr(aus_lt_).Trim
                    ElseIf temp(17) = "" Then
                        temp(17) = iBSStr(aus_lt_).Trim
                    ElseIf temp(18) = "" Then
                        temp(18) = iBSStr(aus_lt_).Trim
                    ElseIf temp(19) = "" Then
                        temp(19) = iBSStr(aus_lt_).Trim
                    ElseIf temp(20) = "" Then
                        temp(20) = iBSStr(aus_lt_).Trim
                    ElseIf temp(21) = "" Then
                        temp(21) = iBSStr(aus_lt_).Trim
                    ElseIf temp(22) = "" Then
                        temp(22) = iBSStr(aus_lt_).Trim
                    ElseIf temp(23) = "" Then
                        temp(23) = iBSStr(aus_lt_).Trim
                    ElseIf temp(24) = "" Then
                        temp(24) = iBSStr(aus_lt_).Trim
                    ElseIf temp(25) = "" Then
                        temp(25) = iBSStr(aus_lt_).Trim
                    ElseIf temp(26) = "" Then
                        temp(26) = iBSStr(aus_lt_).Trim
                    ElseIf temp(27) = "" Then
                        temp(27) = iBSStr(aus_lt_).Trim
                    ElseIf temp(28) = "" Then
                        temp(28) = iBSStr(aus_lt_).Trim
                    ElseIf temp(29) = "" Then
                        temp(29) = iBSStr(aus_lt_).Trim
                    Else
                        ' As in the AddText branch, this leaves the outer read loop once all 30
                        ' slots are taken.
                        Exit Do
                    End If

                End If

                Try
                    ' Advances to the next line once per pass. At end of file, .Trim on Nothing
                    ' throws, and this catch is the usual way the read loop ends for a file
                    ' without "<boqctgy".
                    puffer = sr.ReadLine.Trim
                Catch ex As Exception
                    Exit Do
                End Try

                ' Only lines read at this point are tested for "<boqctgy". Lines consumed inside
                ' the block loops, and the very first line of the file, are never tested for it.
                If puffer.ToLower.IndexOf("<boqctgy") >= 0 Then
                    Exit Do
                End If


            Loop

        End Using

        ' The empty catch means that any exception while joining leaves aus_lt_ as it was before
        ' the join, which is the text of the last block read.
        Try
            ' Tests from the highest slot down and joins slots 0 through the first filled one it
            ' finds, with a line break between slots and none after the last. Slots are filled in
            ' order, so this takes every stored block. Example: blocks "A", "B" and "C" fill
            ' temp(0) to temp(2), so the temp(2) branch gives "A" newline "B" newline "C".
            If temp(29) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine _
                       & temp(4) & System.Environment.NewLine & temp(5) & System.Environment.NewLine & temp(6) & System.Environment.NewLine & temp(7) & System.Environment.NewLine & temp(8) & System.Environment.NewLine & temp(9) & System.Environment.NewLine & temp(10) & System.Environment.NewLine _
                       & temp(11) & System.Environment.NewLine & temp(12) & System.Environment.NewLine & temp(13) & System.Environment.NewLine _
                       & temp(14) & System.Environment.NewLine & temp(15) & System.Environment.NewLine & temp(16) & System.Environment.NewLine _
                       & temp(17) & System.Environment.NewLine & temp(18) & System.Environment.NewLine & temp(19) & System.Environment.NewLine & temp(20) & System.Environment.NewLine & temp(21) & System.Environment.NewLine _
                       & temp(22) & System.Environment.NewLine & temp(23) & System.Environment.NewLine & temp(24) & System.Environment.NewLine _
                       & temp(25) & System.Environment.NewLine & temp(26) & System.Environment.NewLine & temp(27) & System.Environment.NewLine _
                       & temp(28) & System.Environment.NewLine & temp(29)
            ElseIf temp(28) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine _
                        & temp(4) & System.Environment.NewLine & temp(5) & System.Environment.NewLine & temp(6) & System.Environment.NewLine & temp(7) & System.Environment.NewLine & temp(8) & System.Environment.NewLine & temp(9) & System.Environment.NewLine & temp(10) & System.Environment.NewLine _
                        & temp(11) & System.Environment.NewLine & temp(12) & System.Environment.NewLine & temp(13) & System.Environment.NewLine _
                        & temp(14) & System.Environment.NewLine & temp(15) & System.Environment.NewLine & temp(16) & System.Environment.NewLine _
                        & temp(17) & System.Environment.NewLine & temp(18) & System.Environment.NewLine & temp(19) & System.Environment.NewLine & temp(20) & System.Environment.NewLine & temp(21) & System.Environment.NewLine _
                        & temp(22) & System.Environment.NewLine & temp(23) & System.Environment.NewLine & temp(24) & System.Environment.NewLine _
                        & temp(25) & System.Environment.NewLine & temp(26) & System.Environment.NewLine & temp(27) & System.Environment.NewLine _
                        & temp(28)
            ElseIf temp(27) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine _
                       & temp(4) & System.Environment.NewLine & temp(5) & System.Environment.NewLine & temp(6) & System.Environment.NewLine & temp(7) & System.Environment.NewLine & temp(8) & System.Environment.NewLine & temp(9) & System.Environment.NewLine & temp(10) & System.Environment.NewLine _
                       & temp(11) & System.Environment.NewLine & temp(12) & System.Environment.NewLine & temp(13) & System.Environment.NewLine _
                       & temp(14) & System.Environment.NewLine & temp(15) & System.Environment.NewLine & temp(16) & System.Environment.NewLine _
                       & temp(17) & System.Environment.NewLine & temp(18) & System.Environment.NewLine & temp(19) & System.Environment.NewLine & temp(20) & System.Environment.NewLine & temp(21) & System.Environment.NewLine _
                       & temp(22) & System.Environment.NewLine & temp(23) & System.Environment.NewLine & temp(24) & System.Environment.NewLine _
                       & temp(25) & System.Environment.NewLine & temp(26) & System.Environment.NewLine & temp(27)
            ElseIf temp(26) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine _
                       & temp(4) & System.Environment.NewLine & temp(5) & System.Environment.NewLine & temp(6) & System.Environment.NewLine & temp(7) & System.Environment.NewLine & temp(8) & System.Environment.NewLine & temp(9) & System.Environment.NewLine & temp(10) & System.Environment.NewLine _
                       & temp(11) & System.Environment.NewLine & temp(12) & System.Environment.NewLine & temp(13) & System.Environment.NewLine _
                       & temp(14) & System.Environment.NewLine & temp(15) & System.Environment.NewLine & temp(16) & System.Environment.NewLine _
                       & temp(17) & System.Environment.NewLine & temp(18) & System.Environment.NewLine & temp(19) & System.Environment.NewLine & temp(20) & System.Environment.NewLine & temp(21) & System.Environment.NewLine _
                       & temp(22) & System.Environment.NewLine & temp(23) & System.Environment.NewLine & temp(24) & System.Environment.NewLine _
                       & temp(25) & System.Environment.NewLine & temp(26)
            ElseIf temp(25) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine _
                       & temp(4) & System.Environment.NewLine & temp(5) & System.Environment.NewLine & temp(6) & System.Environment.NewLine & temp(7) & System.Environment.NewLine & temp(8) & System.Environment.NewLine & temp(9) & System.Environment.NewLine & temp(10) & System.Environment.NewLine _
                       & temp(11) & System.Environment.NewLine & temp(12) & System.Environment.NewLine & temp(13) & System.Environment.NewLine _
                       & temp(14) & System.Environment.NewLine & temp(15) & System.Environment.NewLine & temp(16) & System.Environment.NewLine _
                       & temp(17) & System.Environment.NewLine & temp(18) & System.Environment.NewLine & temp(19) & System.Environment.NewLine & temp(20) & System.Environment.NewLine & temp(21) & System.Environment.NewLine _
                       & temp(22) & System.Environment.NewLine & temp(23) & System.Environment.NewLine & temp(24) & System.Environment.NewLine _
                       & temp(25)
            ElseIf temp(24) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine _
                       & temp(4) & System.Environment.NewLine & temp(5) & System.Environment.NewLine & temp(6) & System.Environment.NewLine & temp(7) & System.Environment.NewLine & temp(8) & System.Environment.NewLine & temp(9) & System.Environment.NewLine & temp(10) & System.Environment.NewLine _
                       & temp(11) & System.Environment.NewLine & temp(12) & System.Environment.NewLine & temp(13) & System.Environment.NewLine _
                       & temp(14) & System.Environment.NewLine & temp(15) & System.Environment.NewLine & temp(16) & System.Environment.NewLine _
                       & temp(17) & System.Environment.NewLine & temp(18) & System.Environment.NewLine & temp(19) & System.Environment.NewLine & temp(20) & System.Environment.NewLine & temp(21) & System.Environment.NewLine _
                       & temp(22) & System.Environment.NewLine & temp(23) & System.Environment.NewLine & temp(24)
            ElseIf temp(23) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine _
                       & temp(4) & System.Environment.NewLine & temp(5) & System.Environment.NewLine & temp(6) & System.Environment.NewLine & temp(7) & System.Environment.NewLine & temp(8) & System.Environment.NewLine & temp(9) & System.Environment.NewLine & temp(10) & System.Environment.NewLine _
                       & temp(11) & System.Environment.NewLine & temp(12) & System.Environment.NewLine & temp(13) & System.Environment.NewLine _
                       & temp(14) & System.Environment.NewLine & temp(15) & System.Environment.NewLine & temp(16) & System.Environment.NewLine _
                       & temp(17) & System.Environment.NewLine & temp(18) & System.Environment.NewLine & temp(19) & System.Environment.NewLine & temp(20) & System.Environment.NewLine & temp(21) & System.Environment.NewLine _
                       & temp(22) & System.Environment.NewLine & temp(23)
            ElseIf temp(22) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine _
                       & temp(4) & System.Environment.NewLine & temp(5) & System.Environment.NewLine & temp(6) & System.Environment.NewLine & temp(7) & System.Environment.NewLine & temp(8) & System.Environment.NewLine & temp(9) & System.Environment.NewLine & temp(10) & System.Environment.NewLine _
                       & temp(11) & System.Environment.NewLine & temp(12) & System.Environment.NewLine & temp(13) & System.Environment.NewLine _
                       & temp(14) & System.Environment.NewLine & temp(15) & System.Environment.NewLine & temp(16) & System.Environment.NewLine _
                       & temp(17) & System.Environment.NewLine & temp(18) & System.Environment.NewLine & temp(19) & System.Environment.NewLine & temp(20) & System.Environment.NewLine & temp(21) & System.Environment.NewLine _
                       & temp(22)
            ElseIf temp(21) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine _
                       & temp(4) & System.Environment.NewLine & temp(5) & System.Environment.NewLine & temp(6) & System.Environment.NewLine & temp(7) & System.Environment.NewLine & temp(8) & System.Environment.NewLine & temp(9) & System.Environment.NewLine & temp(10) & System.Environment.NewLine _
                       & temp(11) & System.Environment.NewLine & temp(12) & System.Environment.NewLine & temp(13) & System.Environment.NewLine _
                       & temp(14) & System.Environment.NewLine & temp(15) & System.Environment.NewLine & temp(16) & System.Environment.NewLine _
                       & temp(17) & System.Environment.NewLine & temp(18) & System.Environment.NewLine & temp(19) & System.Environment.NewLine & temp(20) & System.Environment.NewLine & temp(21)
            ElseIf temp(20) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine _
                       & temp(4) & System.Environment.NewLine & temp(5) & System.Environment.NewLine & temp(6) & System.Environment.NewLine & temp(7) & System.Environment.NewLine & temp(8) & System.Environment.NewLine & temp(9) & System.Environment.NewLine & temp(10) & System.Environment.NewLine _
                       & temp(11) & System.Environment.NewLine & temp(12) & System.Environment.NewLine & temp(13) & System.Environment.NewLine _
                       & temp(14) & System.Environment.NewLine & temp(15) & System.Environment.NewLine & temp(16) & System.Environment.NewLine _
                       & temp(17) & System.Environment.NewLine & temp(18) & System.Environment.NewLine & temp(19) & System.Environment.NewLine & temp(20)
            ElseIf temp(19) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine _
                       & temp(4) & System.Environment.NewLine & temp(5) & System.Environment.NewLine & temp(6) & System.Environment.NewLine & temp(7) & System.Environment.NewLine & temp(8) & System.Environment.NewLine & temp(9) & System.Environment.NewLine & temp(10) & System.Environment.NewLine _
                       & temp(11) & System.Environment.NewLine & temp(12) & System.Environment.NewLine & temp(13) & System.Environment.NewLine _
                       & temp(14) & System.Environment.NewLine & temp(15) & System.Environment.NewLine & temp(16) & System.Environment.NewLine _
                       & temp(17) & System.Environment.NewLine & temp(18) & System.Environment.NewLine & temp(19)
            ElseIf temp(18) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine _
                       & temp(4) & System.Environment.NewLine & temp(5) & System.Environment.NewLine & temp(6) & System.Environment.NewLine & temp(7) & System.Environment.NewLine & temp(8) & System.Environment.NewLine & temp(9) & System.Environment.NewLine & temp(10) & System.Environment.NewLine _
                       & temp(11) & System.Environment.NewLine & temp(12) & System.Environment.NewLine & temp(13) & System.Environment.NewLine _
                       & temp(14) & System.Environment.NewLine & temp(15) & System.Environment.NewLine & temp(16) & System.Environment.NewLine _
                       & temp(17) & System.Environment.NewLine & temp(18)
            ElseIf temp(17) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine _
                       & temp(4) & System.Environment.NewLine & temp(5) & System.Environment.NewLine & temp(6) & System.Environment.NewLine & temp(7) & System.Environment.NewLine & temp(8) & System.Environment.NewLine & temp(9) & System.Environment.NewLine & temp(10) & System.Environment.NewLine _
                       & temp(11) & System.Environment.NewLine & temp(12) & System.Environment.NewLine & temp(13) & System.Environment.NewLine _
                       & temp(14) & System.Environment.NewLine & temp(15) & System.Environment.NewLine & temp(16) & System.Environment.NewLine _
                       & temp(17)
            ElseIf temp(16) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine _
                       & temp(4) & System.Environment.NewLine & temp(5) & System.Environment.NewLine & temp(6) & System.Environment.NewLine & temp(7) & System.Environment.NewLine & temp(8) & System.Environment.NewLine & temp(9) & System.Environment.NewLine & temp(10) & System.Environment.NewLine _
                       & temp(11) & System.Environment.NewLine & temp(12) & System.Environment.NewLine & temp(13) & System.Environment.NewLine _
                       & temp(14) & System.Environment.NewLine & temp(15) & System.Environment.NewLine & temp(16)
            ElseIf temp(15) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine _
                       & temp(4) & System.Environment.NewLine & temp(5) & System.Environment.NewLine & temp(6) & System.Environment.NewLine & temp(7) & System.Environment.NewLine & temp(8) & System.Environment.NewLine & temp(9) & System.Environment.NewLine & temp(10) & System.Environment.NewLine _
                       & temp(11) & System.Environment.NewLine & temp(12) & System.Environment.NewLine & temp(13) & System.Environment.NewLine _
                       & temp(14) & System.Environment.NewLine & temp(15)
            ElseIf temp(14) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine _
                       & temp(4) & System.Environment.NewLine & temp(5) & System.Environment.NewLine & temp(6) & System.Environment.NewLine & temp(7) & System.Environment.NewLine & temp(8) & System.Environment.NewLine & temp(9) & System.Environment.NewLine & temp(10) & System.Environment.NewLine _
                       & temp(11) & System.Environment.NewLine & temp(12) & System.Environment.NewLine & temp(13) & System.Environment.NewLine _
                       & temp(14)
            ElseIf temp(13) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine _
                       & temp(4) & System.Environment.NewLine & temp(5) & System.Environment.NewLine & temp(6) & System.Environment.NewLine & temp(7) & System.Environment.NewLine & temp(8) & System.Environment.NewLine & temp(9) & System.Environment.NewLine & temp(10) & System.Environment.NewLine _
                       & temp(11) & System.Environment.NewLine & temp(12) & System.Environment.NewLine & temp(13)
            ElseIf temp(12) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine _
                       & temp(4) & System.Environment.NewLine & temp(5) & System.Environment.NewLine & temp(6) & System.Environment.NewLine & temp(7) & System.Environment.NewLine & temp(8) & System.Environment.NewLine & temp(9) & System.Environment.NewLine & temp(10) & System.Environment.NewLine _
                       & temp(11) & System.Environment.NewLine & temp(12)
            ElseIf temp(11) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine _
                       & temp(4) & System.Environment.NewLine & temp(5) & System.Environment.NewLine & temp(6) & System.Environment.NewLine & temp(7) & System.Environment.NewLine & temp(8) & System.Environment.NewLine & temp(9) & System.Environment.NewLine & temp(10) & System.Environment.NewLine _
                       & temp(11)
            ElseIf temp(10) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine _
                       & temp(4) & System.Environment.NewLine & temp(5) & System.Environment.NewLine & temp(6) & System.Environment.NewLine & temp(7) & System.Environment.NewLine & temp(8) & System.Environment.NewLine & temp(9) & System.Environment.NewLine & temp(10)
            ElseIf temp(9) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine _
                       & temp(4) & System.Environment.NewLine & temp(5) & System.Environment.NewLine & temp(6) & System.Environment.NewLine & temp(7) & System.Environment.NewLine & temp(8) & System.Environment.NewLine & temp(9)
            ElseIf temp(8) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine _
                       & temp(4) & System.Environment.NewLine & temp(5) & System.Environment.NewLine & temp(6) & System.Environment.NewLine & temp(7) & System.Environment.NewLine & temp(8)
            ElseIf temp(7) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine _
                       & temp(4) & System.Environment.NewLine & temp(5) & System.Environment.NewLine & temp(6) & System.Environment.NewLine & temp(7)
            ElseIf temp(6) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine _
                       & temp(4) & System.Environment.NewLine & temp(5) & System.Environment.NewLine & temp(6)
            ElseIf temp(5) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine _
                       & temp(4) & System.Environment.NewLine & temp(5)
            ElseIf temp(4) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3) & System.Environment.NewLine & temp(4)
            ElseIf temp(3) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2) & System.Environment.NewLine & temp(3)
            ElseIf temp(2) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1) & System.Environment.NewLine & temp(2)
            ElseIf temp(1) <> "" Then
                aus_lt_ = temp(0) & System.Environment.NewLine & temp(1)
            ElseIf temp(0) <> "" Then
                ' A single stored block is used as is, with no separator.
                aus_lt_ = temp(0)
            End If

        Catch ex As Exception

        End Try

        ' The joined text is shown even when it is blank.
        RTB_VB.Text = aus_lt_
        ' When nothing was collected, or the text is only whitespace, the method ends here, and
        ' GAEB_EIN is left unchanged.
        If iBSStr(RTB_VB.Text).Trim = "" Then Exit Sub

        ' Daten in die Tabelle schreiben

        Try
            ' DataColumnCollection.Add throws when a column named MA already exists, so the empty
            ' catch lets later calls go on with the existing column. The row added next takes 16
            ' values, which are assigned to the table's columns by position. The first value is
            ' "00", the eighth is "1" and the thirteenth is the displayed text.
            GAEB_EIN.Columns.Add("MA", GetType(Boolean))
        Catch ex As Exception
        End Try

        ' Daten in die Tabelle schreiben

        GAEB_EIN.Rows.Add("00", "", "", "", "", "", "", "1", "", "", "", "", RTB_VB.Text, "", "", "")

        ' Rows.Count minus 1 is the last row index, so the loop covers every row of GAEB_EIN. That
        ' includes rows that were there before this call, not only the row just added. With one
        ' row, ie is 0 and the loop runs once.
        Dim ie As Integer = GAEB_EIN.Rows.Count - 1
        For idx As Integer = 0 To ie
            GAEB_EIN.Rows(idx)("MA") = True
        Next

    End Sub

#End Region

End Class
