' Loads one project row for the current firm and project number into dtKABPRO. It sets the window
' caption and copies the project's OZ_* column values and KALKULIERT amount into class-wide
' fields. If the project's status row has ARCHIV set to "T", it shows a warning. It then fills
' Firmenname from an address record or from the firm record. L_HOLE_PR drives the sequence and
' calls L_LESE_AD or L_LESE_FI only after its own lookup succeeded. All three reuse adapters and
' tables declared elsewhere in the class, so cnnPGMKAIBS and cnnPGMDBIBS must be open first.
Imports System.Data.Odbc
Imports GL

Partial Friend Class KAL265
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Declarations"

#End Region

    ''' <summary>
    ''' Every failure path in this method ends in Exit Sub. The BIETER checks at the end therefore
    ''' only run when dtKABPRO holds a row.
    ''' </summary>
    Private Sub L_HOLE_PR()
        Dim cmdSelect As OdbcCommand = New OdbcCommand
        Dim PNr As String
        Dim PKz1 As String
        Dim PKz2 As String
        Dim PKz3 As String
        cmdSelect.Parameters.Clear()
        Try
            Try
                With cmdSelect
                    .Connection = cnnPGMKAIBS
                    .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    .Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR
                    .CommandType = CommandType.Text
                    daKABPRO.SelectCommand = cmdSelect
                    ' The adapter and table are shared, so the table is cleared first; otherwise
                    ' Fill would add this result to rows left from an earlier load.
                    dtKABPRO.Clear()
                    daKABPRO.Fill(dtKABPRO)
                    If dtKABPRO.Rows.Count = 0 Then
                        ASKText = ""
                        ' Only T0 and B0 carry text and the other keys are set empty. The project
                        ' number in the message is read from the first row of dtKAUSER, not from
                        ' PROJEKT_NR.
                        PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0)("PROJEKT")) & " nicht gefunden!")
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
                        ASK()
                        ' A missing project makes the form unusable, so the message is shown and
                        ' the form closes without reading any further fields.
                        Me.Close()
                        Exit Sub
                    End If
                    PNr = iBSStr(dtKABPRO.Rows(0)("NUMMER")).Trim
                    PKz1 = iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
                    PKz2 = iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
                    PKz3 = iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim

                    ' With Me_Text "Kalkulation", PNr "4711" and PKz1 "Bau", the caption becomes
                    ' "Kalkulation [4711 / Bau]". KUBEZ2 and KUBEZ3 are read but not shown.
                    Me.Text = Me_Text & " [" & PNr & " / " & PKz1 & "]"

                    G_OZST5 = iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))
                    G_OZST4 = iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))
                    G_OZST3 = iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))
                    G_OZST2 = iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))
                    G_OZST1 = iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))
                    G_OZPOS = iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))
                    G_OZIND = iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))

                    ASUMME = iBSDec(dtKABPRO.Rows(0)("KALKULIERT"))
                    ' The status table is only queried when the project has a non-blank STATUS. It
                    ' is filtered by ST_FIRMA, which is a different field from the PR_FIRMA used
                    ' for the project.
                    If iBSStr(dtKABPRO.Rows(0)("STATUS")).Trim() <> "" Then
                        Dim cmdSelect2 As OdbcCommand = New OdbcCommand
                        Try
                            cmdSelect2.Parameters.Clear()
                            cmdSelect2.Connection = cnnPGMKAIBS
                            cmdSelect2.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? AND STATUS = ?"
                            cmdSelect2.Parameters.Add("FIRMA", OdbcType.Int).Value = ST_FIRMA
                            cmdSelect2.Parameters.Add("STATUS", OdbcType.Char).Value = iBSStr(dtKABPRO.Rows(0)("STATUS")).Trim()
                            cmdSelect2.CommandType = CommandType.Text
                            daKASPST.SelectCommand = cmdSelect2
                            ' A new table replaces the old one, so no status rows from a previous
                            ' call remain.
                            dtKASPST = New DataTable
                            daKASPST.Fill(dtKASPST)
                            If dtKASPST.Rows.Count > 0 Then
                                ' An archived status only produces a warning. Unlike the not-found
                                ' case, the form stays open and loading goes on to the name
                                ' lookup.
                                If iBSStr(dtKASPST.Rows(0)("ARCHIV")).Trim = "T" Then
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Die Zuschläge und Kosten dieses Projektes sind geschützt [-->Projektstatus]!")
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
                                End If

                            End If
                        Catch ex As Exception
                            ' An error in the status lookup is reported and the method stops
                            ' before Firmenname is set, but the form is left open.
                            Dim err As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                            Exit Sub
                        Finally
                            If Not cmdSelect2 Is Nothing Then
                                cmdSelect2.Dispose()
                            End If
                        End Try
                    End If

                End With
            Catch ex As Exception
                ' An error in the project query closes the form. The Finally block below still
                ' disposes cmdSelect on this path and on every other Exit Sub.
                Dim err As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                Me.Close()
                Exit Sub
            End Try
        Finally
            If Not cmdSelect Is Nothing Then
                cmdSelect.Dispose()
            End If
        End Try

        ' A positive BIETER takes the name from the address record, and zero takes it from the
        ' firm record. A negative value matches neither branch, so Firmenname keeps its previous
        ' value.
        If iBSInt(dtKABPRO.Rows(0)("BIETER")) > 0 Then
            'Adresse lesen
            L_LESE_AD(iBSInt(dtKABPRO.Rows(0)("BIETER")))
        End If
        If iBSInt(dtKABPRO.Rows(0)("BIETER")) = 0 Then
            'Firma lesen
            L_LESE_FI()
        End If
    End Sub

    ''' <summary>
    ''' Sets DollarStatus to -1 when no address matches _ident. When an exception occurs,
    ''' DollarStatus stays 0 and Firmenname is left unchanged.
    ''' </summary>
    Private Sub L_LESE_AD(ByVal _ident As Integer)
        DollarStatus = 0
        Dim cmdSELECT As OdbcCommand = New OdbcCommand
        Try
            cmdSELECT.Parameters.Clear()
            cmdSELECT.Connection = cnnPGMDBIBS
            cmdSELECT.CommandText() = "SELECT * FROM GLADRES WHERE IDENT = ?"
            cmdSELECT.Parameters.Add("IDENT", OdbcType.Int).Value = _ident
            cmdSELECT.CommandType = CommandType.Text
            daGLADRES.SelectCommand = cmdSELECT
            dtGLADRES = New DataTable
            daGLADRES.Fill(dtGLADRES)
            If dtGLADRES.Rows.Count = 0 Then
                DollarStatus = -1
                Exit Sub
            End If
        Catch ex As Exception
            Dim err As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Exit Sub
        Finally
            If Not cmdSELECT Is Nothing Then
                cmdSELECT.Dispose()
            End If
        End Try
        ' This line is only reached when the query returned at least one row, because the empty
        ' case and the error case both exit early.
        Firmenname = iBSStr(dtGLADRES.Rows(0)("NAME1")).Trim
    End Sub

    ''' <summary>
    ''' Looks up the firm given by FA_FIRMA. Unlike L_LESE_AD, it gives no DollarStatus signal: when
    ''' there is no row or an error occurs, Firmenname simply keeps its previous value.
    ''' </summary>
    Private Sub L_LESE_FI()
        Dim cmdSELECT As OdbcCommand = New OdbcCommand
        Try
            cmdSELECT.Parameters.Clear()
            cmdSELECT.Connection = cnnPGMDBIBS
            cmdSELECT.CommandText() = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"
            cmdSELECT.Parameters.Add("FIRMA", OdbcType.Int).Value = FA_FIRMA
            cmdSELECT.CommandType = CommandType.Text
            daGLFIRMA.SelectCommand = cmdSELECT
            dtGLFIRMA = New DataTable
            daGLFIRMA.Fill(dtGLFIRMA)
            If dtGLFIRMA.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim err As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Exit Sub
        Finally
            If Not cmdSELECT Is Nothing Then
                cmdSELECT.Dispose()
            End If
        End Try
        ' Only the first matching row is used, and its BEZ1 value is trimmed into Firmenname.
        Firmenname = iBSStr(dtGLFIRMA.Rows(0)("BEZ1")).Trim
    End Sub
End Class
