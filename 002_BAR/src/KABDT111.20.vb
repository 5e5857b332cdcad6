' Part of the KABDT111 form, with one routine that reads licence counts from the KAVOR table and
' one that imports preliminary remarks from an HTML file into a KABPOS position. The import reads
' the whole file and cuts out the part between the "<addtext>" and "<boq id" markers. It collects
' the text of each styled span into RTB_VB, then stores that control's RTF in the KABPOS row keyed
' by PR_FIRMA, PROJEKT_AKT and ozneu, creating the row if it is missing. Both routines use the
' shared connection cnnPGMKAIBS and the form's adapter/table pairs. Failures are passed to
' Fehlermeldung together with a fresh StackTrace.
Option Strict Off
Option Explicit On

Imports System.Data.Odbc
Imports GL

Partial Friend Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Prüfroutinen"

    ''' <summary>
    ''' Loads the KAVOR row for program "MENUE" and user "firma", then pulls LizenzMax and LizenzAkt
    ''' out of its DRVOR field via UFModule.GetItemID. If no row matches, Rows.Item(0) throws and
    ''' the Catch reports it.
    ''' </summary>
    Private Sub L_LIZ_PR()
        Using cmd As New OdbcCommand
            cmd.Parameters.Clear()

            Try
                With cmd
                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

                    .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "MENUE"
                    .Parameters.Add("BENUTZER", OdbcType.Char).Value = "firma"

                    .CommandType = CommandType.Text

                    daKAVOR.SelectCommand = cmd

                    ' Clearing first keeps rows from an earlier fill out of dtKAVOR, so row 0 is
                    ' always this query's result.
                    dtKAVOR.Clear()
                    daKAVOR.Fill(dtKAVOR)

                    Dim DRVOR As String = dtKAVOR.Rows.Item(0).Item("DRVOR")

                    Dim DRKVMAX, DRKVAKT As Integer

                    With dtKAVOR.Rows(0)
                        DRKVMAX = iBSInt(UFModule.GetItemID(DRVOR, "LizenzMax"))
                        DRKVAKT = iBSInt(UFModule.GetItemID(DRVOR, "LizenzAkt"))
                    End With

                End With

            Catch ex As Exception
                Dim E As New StackTrace
                Dim F As New Fehlermeldung(E, ex, False, "")
            End Try
        End Using
    End Sub

#End Region

#Region "Import Vorbemerkungen"

    ''' <summary>
    ''' Einlesen der Vorbemerkungen aus der HTML FIle
    ''' </summary>
    Private Sub L_XML_VB_HA(ByVal OFD As String)
        ' The whole file is read into one string, and the marker searches below work on that
        ' string.
        Dim sr As IO.StreamReader = New IO.StreamReader(OFD)
        Dim line As String = sr.ReadToEnd()
        sr.Close()

        RTB_VB.Text = ""
        RTB_VB.Visible = True
        RTB_VB.Dock = System.Windows.Forms.DockStyle.Fill

        iBS_SetStatusText("Einlesen der Vorbemerkungen aktiv...")
        Me.Refresh()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim p1, p2, p As Integer
        Dim toBorder As Integer

        ' Both searches run on a lowercased copy so the tags match in any letter case. The indexes
        ' found are then used on the original string.
        p1 = line.ToLower.IndexOf("<addtext>") ' first occurence of starttext
        p2 = line.ToLower.IndexOf("<boq id")
        p = 0

        RTB_VB.Clear()

        ' Parsing runs only when both markers are found after position 0 and "<boq id" comes after
        ' "<addtext>". Otherwise RTB_VB stays empty and the "no remarks" message is shown.
        If p1 > 0 And p2 > 0 And p2 > p1 Then
            Try
                line = line.Substring(p1, (p2 - p1))
                ' Stops once 50 or fewer characters remain, or when no further "<span style"
                ' follows.
                While line.Length > 50
                    p1 = line.ToLower.IndexOf("<span style")

                    If p1 = 0 Or p1 < 0 Then
                        Exit While
                    End If

                    ' The text sits between the first '">' and "</span>". For '<span
                    ' style="x">Hello</span>', '">' is at 14 and "</span>" at 21, so Substring(16,
                    ' 21-14-2) yields "Hello".
                    If p1 > 0 Then ' found Starttext
                        toBorder = line.Length - p2
                        line = line.Substring(p1, line.Length - p1)

                        p1 = line.ToLower.IndexOf(""">")
                        p2 = line.ToLower.IndexOf("</span>")

                        If RTB_VB.Text = "" Then
                            RTB_VB.Text = iBSStr(line.Substring(p1 + 2, p2 - p1 - 2)).Trim
                            Me.Refresh()
                        Else
                            RTB_VB.Text = RTB_VB.Text & vbCr & iBSStr(line.Substring(p1 + 2, p2 - p1 - 2)).Trim
                            Me.Refresh()
                        End If

                        toBorder = line.Length - p2
                        ' The remainder starts at "</span>", so the next "<span style" search
                        ' finds a later span at an index above 0 instead of ending the loop.
                        line = line.Substring(p2, line.Length - p2)
                        Try
                            ' A blank line is added only if "<br/>" appears in both windows after
                            ' the closing tag. Because And evaluates both Substring calls, a
                            ' remainder shorter than 50 characters throws here, and the empty
                            ' Catch swallows it, so no blank line is added.
                            If line.Substring(10, 20).IndexOf("<br/>") > 0 And line.Substring(20, 30).IndexOf("<br/>") > 0 Then
                                RTB_VB.Text = RTB_VB.Text & vbNewLine
                            End If
                        Catch ex As Exception

                        End Try

                    End If
                End While

            Catch ex As Exception
                Dim E As New StackTrace
                Dim F As New Fehlermeldung(E, ex, False, "")
                Exit Sub
            End Try
        End If

        ' An empty result, whether from missing markers or from spans with no text, ends in a
        ' message with only an OK button.
        If iBSStr(RTB_VB.Text).Trim = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es sind keine Vorbemerkungen vorhanden.") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "") : PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "!")

            ASK()
        Else


            ' ozneu is the OZ key used below for the lookup, the insert and the final update.
            KAS113.KAS113_RSHIFT(ozneu, "", "", "", "", "", "", "", "1") ' set op number left

            Dim cmd As New OdbcCommand

            Try
                cmd.Parameters.Clear()

                Try
                    With cmd
                        .Connection = cnnPGMKAIBS
                        .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

                        .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT

                        .Parameters.Add("OZ", OdbcType.Char).Value = ozneu

                        .CommandType = CommandType.Text

                        daKABPOS.SelectCommand = cmd

                        ' A fresh DataTable means row 0 below comes from this lookup alone.
                        dtKABPOS = New DataTable
                        daKABPOS.Fill(dtKABPOS)

                        ' A missing position is first filled with KAS113_INIPOS defaults and given
                        ' its three key values. The adapter then inserts it.
                        If dtKABPOS.Rows.Count = 0 Then 'Position first time used

                            Dim A_POS As DataRow
                            A_POS = dtKABPOS.NewRow
                            Call KAS113.KAS113_INIPOS(A_POS) 'Daten der DT-Zeile vorbelegen
                            A_POS.Item("FIRMA") = PR_FIRMA
                            A_POS.Item("PROJEKT") = PROJEKT_AKT
                            A_POS.Item("OZ") = ozneu
                            dtKABPOS.Rows.Add(A_POS)

                            daKABPOS.Update(dtKABPOS)

                            'Load new row
                            cmd.Parameters.Clear()

                            ' The row is read back with the same query so that dtKABPOS holds the
                            ' row from the database rather than the locally added one.
                            With cmd
                                .Connection = cnnPGMKAIBS
                                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

                                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_AKT

                                .Parameters.Add("OZ", OdbcType.Char).Value = ozneu

                                .CommandType = CommandType.Text
                                daKABPOS.SelectCommand = cmd

                                dtKABPOS = New DataTable
                                daKABPOS.Fill(dtKABPOS)
                            End With
                        End If

                    End With

                Catch ex As Exception
                    Dim E As New StackTrace
                    Dim F As New Fehlermeldung(E, ex, False, "")
                    Exit Sub
                Finally

                End Try

            Catch ex As Exception

            Finally

            End Try

            ' The whole control's content is stored as RTF, so line breaks from vbCr and vbNewLine
            ' go along with the text.
            dtKABPOS.Rows(0)("RTF_LANG") = RTB_VB.Rtf

            Try
                daKABPOS.Update(dtKABPOS)
            Catch ex As Exception
                Dim E As New StackTrace
                Dim F As New Fehlermeldung(E, ex, False, "")
                Exit Sub
            End Try

            ASKText = ""
            ' The message points the user to position management with index "1", where the remarks
            ' were written.
            PutItemID(ASKText, "T0", "Die Vorbemerkungen wurden eingelesen.") : PutItemID(ASKText, "T1", "") : PutItemID(ASKText, "T2", "Hinweis: -->Positionsverwaltung-->Index='1'!") : PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "") : PutItemID(ASKText, "T5", "") : PutItemID(ASKText, "B0", "OK") : PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "") : PutItemID(ASKText, "B3", "") : PutItemID(ASKText, "B4", "") : PutItemID(ASKText, "B5", "") : PutItemID(ASKText, "BI", "!")

            ASK()

            iBS_SetStatusText("")
            Me.Refresh()
        End If ' end keine Vorbemerkungen
    End Sub

#End Region

End Class
