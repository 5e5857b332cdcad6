' Finds and activates rows in hierarchical Infragistics grids and loads the reference position for
' the selected row. L_HOLE_OZ and L_HOLE_RO walk child bands recursively and compare each row's OZ
' cell with the shared LEPO value. L_ZEIGE_RL picks a reference project and reads the OZ of the
' active ROANZ row. It then splits that OZ into the REF_ fields through KAS113, fills dtKABPOS_REF
' from KABPOS over ODBC and passes control to L_ANZ_REF.
Imports System.Data.Odbc
Imports BAR.GL.GLModule
Imports Infragistics.Win.UltraWinGrid
Imports BAR.GL.UFModule
Imports BAR.BAR_Global

Imports VS.FBS.iBS

Partial Friend Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Private Variablen"

#End Region

#Region "Private Funktionen"

    ''' <summary>
    ''' Depth-first search that stops at the first match. A row with children is never compared
    ''' itself. Child rows are first compared exactly, and leaf rows are compared again with both
    ''' sides trimmed in the recursive call.
    ''' </summary>
    Private Function L_HOLE_OZ(ByRef udr As UltraGridRow) As Boolean

        If udr.HasChild Then
            For Each ocb As UltraGridChildBand In udr.ChildBands

                For Each or2 As UltraGridRow In ocb.Rows
                    If iBSStr(or2.Cells("OZ").Value) = LEPO Then
                        or2.Activated = True
                        OZANZ.ActiveRowScrollRegion.ScrollRowIntoView(OZANZ.ActiveRow)
                        Return True
                    Else
                        If L_HOLE_OZ(or2) Then
                            ' Each level scrolls OZANZ again on the way back up, and the active
                            ' row stays the same.
                            OZANZ.ActiveRowScrollRegion.ScrollRowIntoView(OZANZ.ActiveRow)
                            Return True
                        End If
                    End If
                Next

            Next
        Else

            If iBSStr(udr.Cells("OZ").Value).Trim = iBSStr(LEPO).Trim Then
                udr.Activated = True
                OZANZ.ActiveRowScrollRegion.ScrollRowIntoView(OZANZ.ActiveRow)
                Return True
            End If
        End If

        Return False
    End Function

    Private Sub L_ZEIGE_RL()

        ' Level 1 shows no reference position.
        If ebene = 1 Then
            Exit Sub
        End If

        Dim RefProjekt As String

        ' aktives Projekt ermitteln

        If ROANZ.ActiveRow Is Nothing Then
            ' Without an active ROANZ row, the reference comes from the first dtKABPRO row. If
            ' that fails, PROJEKT_REF keeps its previous value.
            Try
                PROJEKT_REF = iBSStr(dtKABPRO.Rows(0).Item("REFERENZ")).Trim
            Catch ex As Exception
                'dtKABPRO wurde noch nicht erzeugt 
            End Try
        End If

        If PROJEKT_REF = "" Then
            PROJEKT_REF = PROJEKT_NR
        End If

        iBS_SetStatusText("Referenzprojekt: " & PROJEKT_REF)
        Refresh()

        RefProjekt = ""

        If rltre = False Then
            ' Uses the PRNR of the active ROANZ row and activates the first REANZ row whose POV
            ' matches. Any exception, such as a missing active row, falls back to PROJEKT_REF.
            Try 'Rechtslauf

                'ROOT ist aktiv
                RefProjekt = iBSStr(ROANZ.ActiveRow.Cells("PRNR").Value).Trim

                ' Referenzposition in REF grid selektieren
                For Each udr As UltraGridRow In REANZ.Rows()
                    If iBSStr(udr.Cells("POV").Value) = RefProjekt Then
                        udr.Activated = True
                        Exit For
                    End If
                Next

            Catch ex As Exception
                RefProjekt = PROJEKT_REF

            End Try
        Else
            RefProjekt = PROJEKT_REF

        End If

        If ROANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If
        OZ_REF = iBSStr(ROANZ.ActiveRow.Cells("OZ").Value)
        ' The check ignores case, so "Fehlstufe" also ends here after edit mode is left.
        If OZ_REF.ToLower = "fehlstufe" Then
            ROANZ.PerformAction(UltraGridAction.ExitEditMode)
            Exit Sub
        End If
        ' OZ in prozessbare Form bringen
        KAS113.KAS113_LSHIFT_REF(OZ_REF,
                                 REF_OZST5,
                                 REF_OZST4,
                                 REF_OZST3,
                                 REF_OZST2,
                                 REF_OZST1,
                                 REF_OZPOS,
                                 REF_OZIND,
                                 REF_ST5,
                                 REF_ST4,
                                 REF_ST3,
                                 REF_ST2,
                                 REF_ST1,
                                 REF_POS,
                                 REF_IND,
                                 REF_DROZ)
        REANZ.Show()

        Using cmd As New OdbcCommand
            cmd.Parameters.Clear()
            Try

                cmd.Connection = cnnPGMKAIBS
                cmd.CommandText = "SELECT * " &
                                   "FROM KABPOS " &
                                   "WHERE " &
                                   "FIRMA = ? AND " &
                                   "PROJEKT = ? AND " &
                                   "OZ = ?"
                ' ODBC binds ? markers by position, so the Add calls must keep the FIRMA, PROJEKT,
                ' OZ order.
                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = RefProjekt
                cmd.Parameters.Add("OZ", OdbcType.Char).Value = OZ_REF

                cmd.CommandType = CommandType.Text
                daKABPOS_REF.SelectCommand = cmd
                ' Because the table is replaced before Fill, a failing Fill leaves it empty, not
                ' holding older rows.
                dtKABPOS_REF = New Data.DataTable
                daKABPOS_REF.Fill(dtKABPOS_REF)

            Catch ex As Exception
                ASKText = ""
                ' The message is built from item IDs: T0 holds the text, B0 is the only button,
                ' and ASK shows it.
                PutItemID(ASKText, "T0", "Position/Stufe " & REF_DROZ & " nicht gefunden [Fehlstufe?]!")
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

                PutItemID(ASKText, "BI", "F")

                DollarStatus = 0
                BAR_Subs.ASK()
            End Try
        End Using
        ' Runs after a successful query and after the error message.
        L_ANZ_REF()

    End Sub

    ''' <summary>
    ''' Same walk as L_HOLE_OZ, but without scrolling or trimming. It returns True only for a match
    ''' inside a child band. A matching row without children is activated, but the function still
    ''' returns False.
    ''' </summary>
    Private Function L_HOLE_RO(ByRef udr As UltraGridRow) As Boolean

        Dim cp As String

        If udr.HasChild Then
            For Each ocb As UltraGridChildBand In udr.ChildBands

                For Each or2 As UltraGridRow In ocb.Rows
                    cp = iBSStr(or2.Cells("OZ").Value)
                    If iBSStr(or2.Cells("OZ").Value) = LEPO Then
                        or2.Activated = True
                        Return True
                    Else
                        If L_HOLE_RO(or2) Then
                            Return True
                        End If
                    End If
                Next

            Next
        Else
            If iBSStr(udr.Cells("OZ").Value) = LEPO Then udr.Activated = True
        End If

        Return False
    End Function

#End Region

End Class
