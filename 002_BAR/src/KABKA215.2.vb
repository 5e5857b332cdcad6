' Copies positions row by row from the source project into the target project shown in grid ZPANZ,
' calling L_OZ_KOPIEREN for each row that has a QUOZ value. Each copied row adds one line to the
' in-memory table dtPROTO. The procedure then shows a summary dialog, writes a log text file and
' opens it in Notepad. If anything was copied, it shows KABZG220 modally. Finally it clears the
' marks in QPANZ and reloads through L_HOLE_ZP.
Option Explicit On

Imports System.Environment
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.IO
Imports GL

Partial Friend Class KABKA215
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Formular"

#Region "Formularprozeduren"

#Region "Prozeduren"

    Private Sub L_ABGLEICH()
        'Kostenpositionen eines Projektes mit entsprechenden Kosten aus der Kalkulation abgleichen
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", GetType(String))
        Dim ll_Anzahl As Integer = 0
        Dim KURZ As String = ""
        Dim OZ As Integer = 0

        MyBase.iBS_SetStatusText("Kostenabgleich aktiv...")
        Me.Refresh()

        ScrollenAktiv = True
        Cursor.Current = Cursors.WaitCursor

        Try
            ' Each row is activated and selected while it is handled and released afterwards, so
            ' the grid follows progress while ScrollenAktiv is set.
            For Each ROW As UltraGridRow In ZPANZ.Rows
                ROW.Activated = True
                ROW.Selected = True

                ' Rows with an empty QUOZ are skipped after a 50 ms pause and are not counted in
                ' ll_Anzahl.
                If ROW.Cells("QUOZ").Value = "" Then
                    System.Threading.Thread.Sleep(50)
                Else
                    ll_Anzahl = ll_Anzahl + 1
                    L_OZ_KOPIEREN(ROW.Cells("QUOZ").Value, ROW.Cells("ZIOZ").Value, OZ)

                    ' The short text is cut to its first 40 characters, so a 55-character text
                    ' keeps only 40.
                    If ROW.Cells("KURZ").Value.length > 40 Then
                        KURZ = ROW.Cells("KURZ").Value.substring(0, 40)
                    Else
                        KURZ = ROW.Cells("KURZ").Value
                    End If

                    drPROTO = dtPROTO.NewRow
                    ' The log line joins DROZ and QDOZ, then the value OZ holds after the copy
                    ' call in brackets, then KURZ.
                    drPROTO("TEXT") = ROW.Cells("DROZ").Value & ROW.Cells("QDOZ").Value & " • [" & OZ & "] • " & KURZ
                    dtPROTO.Rows.Add(drPROTO)
                End If

                ROW.Activated = False
                ROW.Selected = False

            Next
        Catch ex As Exception
            ' An exception ends the loop, but the summary and the log still follow with the count
            ' reached so far.
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
        End Try

        ASKText = ""
        PutItemID(ASKText, "T0", "Es wurden '" & ll_Anzahl & "' Positionen abgeglichen.")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Das Projekt wird jetzt nachgerechnet!")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")

        'Buttonsbeschriftung ersetzen
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")

        'Icon ändern
        PutItemID(ASKText, "BI", "I")

        DollarStatus = 0
        ASK()

        ScrollenAktiv = False
        Cursor.Current = Cursors.Default

        ' The file name holds only the user, so each run overwrites that user's previous log.
        Dim PFAD As String = TMPDIR & "\" & "Protokoll_Kostenabgleich_" & AppVar.BENUTZER & ".txt"
        Dim swFILE As StreamWriter = File.CreateText(PFAD)

        swFILE.Write("Protokoll Kostenabgleich: " & Date.Now() & " von: " & AppVar.BENUTZERNAME & vbNewLine)
        swFILE.Write("Quellprojekt: " & QProjekt & " · " & QProjektKubez1 & vbNewLine)
        swFILE.Write("Zielprojekt : " & ZProjekt & " · " & ZProjektKubez1 & vbNewLine & vbNewLine)

        For Each ROW As DataRow In dtPROTO.Rows
            swFILE.Write(ROW("TEXT") & vbNewLine)
        Next

        swFILE.Close()

        Process.Start("notepad.exe", PFAD)

        ' The form stays disabled while KABZG220 is open. On an error the procedure exits before
        ' the marks are reset and the data is reloaded.
        If ll_Anzahl > 0 Then
            Dim KABZG220 As New KABZG220
            KABZG220.ShowInTaskbar = False
            Try
                Me.Enabled = False
                KABZG220.ShowDialog()
                KABZG220.Dispose()
            Catch ex As Exception
                Dim err As New GL.Fehlermeldung(New StackTrace, ex, False)
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
        End If

        ' Selection and MARK flags in the source grid are cleared before L_HOLE_ZP reloads.
        For Each ROW As UltraGridRow In QPANZ.Rows
            ROW.Selected = False
            ROW.Cells("MARK").Value = False
        Next

        L_HOLE_ZP()

    End Sub

#End Region

#End Region

#End Region

End Class
