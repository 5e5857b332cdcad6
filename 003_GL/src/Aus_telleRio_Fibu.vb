' Styles a grid in place with solid silver cell and row borders and vertically centred text, then
' adds its filter row. Only when the procedure flag is "FI" does it also set row and alternate-row
' colours on every band, using colour names from the shared colour settings. Any exception is
' passed to Fehlermeldung and not rethrown.
Imports GL
Public Module Aus_telleRio_Fibu


    Public Sub Fibu_iBSuGrid_InitializeFarben(ByRef puGrid As CYLARIA.ENTW.iBS.iBSuGrid)
        Try
            With puGrid
                ' These go on the layout-level override, so they reach every band that does not
                ' set its own values.
                .DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
                .DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
                .DisplayLayout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
                .DisplayLayout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
                .DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                ' In any other procedure the bands keep whatever colours they already have.
                If iBSVariable.GLDLLVar.VERFAHREN = "FI" Then
                    Dim iBand As Infragistics.Win.UltraWinGrid.UltraGridBand
                    Dim iBandEnum As Infragistics.Win.UltraWinGrid.BandEnumerator
                    iBandEnum = .DisplayLayout.Bands.GetEnumerator
                    Dim iOverR As Infragistics.Win.UltraWinGrid.UltraGridOverride
                    ' Each band is visited, so child bands get the same colours as the root band.
                    While iBandEnum.MoveNext()
                        iBand = iBandEnum.Current
                        iOverR = iBand.Override
                        ' "_nothing_" means no colour is configured, and Color.Empty leaves the
                        ' appearance to its inherited default. A name FromName does not recognise
                        ' gives a colour with ARGB value 0.
                        If iBSVariable.GLDLLFarben.dgvZL1HG = "_nothing_" Then
                            iOverR.RowAppearance.BackColor = System.Drawing.Color.Empty
                        Else
                            iOverR.RowAppearance.BackColor = System.Drawing.Color.FromName(iBSVariable.GLDLLFarben.dgvZL1HG)
                        End If
                        If iBSVariable.GLDLLFarben.dgvZL1VG = "_nothing_" Then
                            iOverR.RowAppearance.ForeColor = System.Drawing.Color.Empty
                        Else
                            iOverR.RowAppearance.ForeColor = System.Drawing.Color.FromName(iBSVariable.GLDLLFarben.dgvZL1VG)
                        End If
                        ' The ZL2 settings colour alternate rows, and the ZL1 settings colour
                        ' normal rows.
                        If iBSVariable.GLDLLFarben.dgvZL2HG = "_nothing_" Then
                            iOverR.RowAlternateAppearance.BackColor = System.Drawing.Color.Empty
                        Else
                            iOverR.RowAlternateAppearance.BackColor = System.Drawing.Color.FromName(iBSVariable.GLDLLFarben.dgvZL2HG)
                        End If
                        If iBSVariable.GLDLLFarben.dgvZL2VG = "_nothing_" Then
                            iOverR.RowAlternateAppearance.ForeColor = System.Drawing.Color.Empty
                        Else
                            iOverR.RowAlternateAppearance.ForeColor = System.Drawing.Color.FromName(iBSVariable.GLDLLFarben.dgvZL2VG)
                        End If

                    End While
                End If
                ' The filter row is set up in every procedure, not only "FI".
                Call UltraGridModule.iBSuGrid_InitializeFilterRow(puGrid)
            End With
        Catch excany As Exception
            ' The caller is not told about the failure, so the grid may be left partly styled.
            Dim DebugStackTrace As New System.Diagnostics.StackTrace
            Dim Fehler As New Fehlermeldung(DebugStackTrace, excany)
        End Try
    End Sub
End Module
