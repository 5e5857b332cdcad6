' Shows one position (OZ) of the current project and moves the OZANZ grid to it. L_ANZ_OZ loads
' the matching KABPOS row through the shared daKABPOS into dtKABPOS and fills the short text, long
' text and unit price. It then stores the OZ in LEPO and walks the grid with L_HOLE_OZ, which
' compares each row against LEPO. L_ANZ_UM toggles P_TREE and rebuilds the grid through L_OZ_TREE.
' Both methods replace dtKABPOS and the adapter's SelectCommand, so each call discards the
' previous result.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports System.Drawing.Printing
Imports GL
Imports iBS = CYLARIA.ENTW.iBS

Partial Public Class KABTA315
    Inherits iBS.iBSForm

#Region "Globals und Konstanten"

    '**** Projektkopfdaten ***

#End Region

#Region "Ozanzeige"

    '===============================================================================
    Public Sub L_ANZ_OZ(ByVal _oz As String)
        '===============================================================================

        Dim udr As UltraGridRow

        ' An empty OZ returns before any query, leaving the text fields, LEPO and the grid
        ' unchanged.
        If _oz = "" Then Exit Sub

        Dim KABPOS_comm As OdbcCommand = New OdbcCommand

        With KABPOS_comm
            .Parameters.Clear()
        End With

        Using KABPOS_comm

            Try

                With KABPOS_comm
                    .Connection = cnnPGMKAIBS
                    ' ODBC parameters are positional, so the order of the Add calls below must
                    ' match the three question marks.
                    .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                    .Parameters.Add("OZ", OdbcType.Char).Value = _oz
                    .CommandType = CommandType.Text
                End With

                daKABPOS.SelectCommand = KABPOS_comm

                ' A fresh table per call keeps Fill from appending to rows of an earlier lookup.
                dtKABPOS = New DataTable

                daKABPOS.Fill(dtKABPOS)

                ' With no match, the text fields are cleared and a warning built into ASKText is
                ' shown through ASK. Focus then returns to the POS cell of MEEIN's active row, and
                ' the method returns without touching LEPO or the grid.
                If dtKABPOS.Rows.Count = 0 Then

                    KURZ.Value = ""
                    RTB_LANG.Clear()

                    ASKText = ""

                    ' G_DROZ, set by this call, is the form of the OZ placed in the message text.
                    KAS113_LSHIFT(_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                                  G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                    PutItemID(ASKText, "T0", "Die Position '" & G_DROZ & "' ist nicht vorhanden!")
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

                    Call ASK()

                    MEEIN.ActiveRow.Cells("POS").Activated = True

                    Exit Sub

                End If

                KURZ.Appearance.ForeColor = FARBE_ANZ_V
                KURZ.Appearance.BackColor = FARBE_ANZ_H
                KURZ.Value = iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim

                RTB_LANG.Visible = True

                Try

                    ' RTF_LANG takes precedence; otherwise a non-blank LANG is loaded as RTF.
                    If dtKABPOS.Rows(0).Item("RTF_LANG") = Nothing Then
                        If iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim = "" Then
                        Else
                            RTB_LANG.Rtf = iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim
                        End If
                    Else
                        RTB_LANG.Rtf = dtKABPOS.Rows(0).Item("RTF_LANG")
                    End If

                Catch ex As Exception

                    ' If the RTF assignment throws, for example because LANG holds plain text,
                    ' LANG is shown as plain text instead.
                    RTB_LANG.Text = iBSStr(dtKABPOS.Rows(0).Item("LANG")).Trim

                End Try

                ' The price is formatted with group separators and two decimals, so 1234.5 becomes
                ' "1,234.50" with the current culture's separators.
                MEEIN.ActiveRow.Cells("EP_").Value = iBSDec(dtKABPOS.Rows(0).Item("EP_FAK")).ToString("###,###,##0.00")

            Catch ex As Exception

                ' After any failure the method returns before LEPO is set, so the grid selection
                ' stays as it was.
                Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                Exit Sub

            End Try

        End Using

        '**********Cursor auf akt. Position**********

        LEPO = _oz

        ' LEPO must be set before this loop because L_HOLE_OZ compares against it; the loop stops
        ' at the first top-level row whose subtree holds a match.
        For Each udr In OZANZ.Rows

            If L_HOLE_OZ(udr) = True Then Exit For

        Next udr

    End Sub

    ''' <summary>
    ''' Depth-first recursive search. A row with children is never compared itself; a child matching
    ''' LEPO is only activated. A childless row is highlighted when it matches and is otherwise
    ''' deactivated, deselected and reset.
    ''' </summary>
    Private Function L_HOLE_OZ(ByRef udr As UltraGridRow) As Boolean
        '===============================================================

        Dim new_oz As String = ""

        Dim PCB As UltraGridChildBand

        Dim udrch As UltraGridRow

        If udr.HasChild Then

            For Each pcb In udr.ChildBands

                For Each udrch In pcb.Rows

                    new_oz = iBSStr(udrch.Cells("OZ").Value)

                    If iBSStr(udrch.Cells("OZ").Value) = LEPO Then

                        udrch.Activated = True

                        Return True

                    Else

                        If L_HOLE_OZ(udrch) = True Then
                            Return True
                        End If

                    End If

                Next udrch

            Next pcb

        Else

            If iBSStr(udr.Cells("OZ").Value) = LEPO Then
                udr.Activated = True
                udr.Selected = True
                udr.Appearance.BackColor = Color.Honeydew
                Return True
            Else
                udr.Activated = False
                udr.Selected = False
                udr.Appearance.BackColor = Color.Empty
            End If

        End If

        Return False

    End Function

    ''' <summary>
    ''' Clearing DataSource first means the grid stays empty if the rebuild below fails.
    ''' </summary>
    Private Sub L_ANZ_UM()
        '=================================

        OZANZ.DataSource = Nothing

        ' If P_TREE is set, it is cleared and the grid rebuilt directly; otherwise it is set and a
        ' KABPOS scan runs before the rebuild.
        If P_TREE = True Then

            P_TREE = False
            Call L_OZ_TREE()

        Else

            P_TREE = True

            Using KABPOS_comm As OdbcCommand = New OdbcCommand

                Try

                    With KABPOS_comm
                        .Connection = cnnPGMKAIBS
                        ' Rows above a fixed OZ key are read in ascending OZ order.
                        .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? ORDER BY OZ"
                        .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                        .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                        .CommandType = CommandType.Text
                    End With

                    daKABPOS.SelectCommand = KABPOS_comm

                    dtKABPOS = New DataTable

                    daKABPOS.Fill(dtKABPOS)

                    Dim akt_oz As String = ""

                    For i As Integer = 0 To dtKABPOS.Rows.Count - 1

                        akt_oz = iBSStr(dtKABPOS.Rows(i).Item("OZ"))

                        KAS113_LSHIFT(akt_oz, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                                      G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                        ' The scan stops at the first row whose split gives a non-empty G_POS. The
                        ' G_ globals therefore hold that row's values when L_OZ_TREE runs, or the
                        ' last row's values if no row qualifies.
                        If G_POS <> "" Then Exit For

                    Next i

                    Call L_OZ_TREE()

                Catch ex As Exception

                    ' On error L_OZ_TREE is not called, while P_TREE stays toggled and the grid
                    ' stays empty.
                    Dim fehler As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

                End Try

            End Using

        End If

    End Sub

#End Region

End Class
