' Event handlers of a partial form class that open helper forms as modal dialogs and then reload
' this form's data. Each dialog handler disables this form while the dialog is shown and
' re-enables it in a Finally block. Exceptions are passed to GL.Fehlermeldung, and most handlers
' then leave early, which skips the follow-up reload. The checkable menu items reopen their parent
' drop-downs so the menu stays open, while the SOLLIST item runs L_SOLL_IST and then closes the
' form.
Imports Infragistics.Win
Imports GL

Partial Public Class KAL350
	Inherits CYLARIA.ENTW.iBS.iBSForm
	'------------------------------------------------------------------
	' Aufruf: KAL350.vb
	' Funktion: FileMaker / ROWA - Spiegelung der Rechnungen mit kRechnung > 0
	' Termin: 22.08.2007
	' Version: 01.00.00.001
	'------------------------------------------------------------------

#Region "Variable"
#End Region

#Region " Lesen und Einlesen"

    Private Sub B_KABAZ111_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_KABAZ111.Click
        Cursor.Current = Cursors.WaitCursor    'jetzt kommt die SANDUHR

        '-----------------------------------------------------------------------------------------
        Dim DispTx As New KABAZ111
        DispTx.ShowInTaskbar = False
        ' If ShowDialog throws, Dispose is skipped and Exit Sub leaves the handler, but Finally
        ' still re-enables the form before returning.
        Try
            Me.Enabled = False
            DispTx.ShowDialog()
            DispTx.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        '-----------------------------------------------------------------------------------------
        ASKText = ""
        PutItemID(ASKText, "T0", "Sollen die bisherigen Rechnungsdaten wieder neu eingelesen werden?")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nein")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        ' DollarStatus is reset before ASK so that only the answer to this prompt decides the
        ' branch below.
        DollarStatus = 0
        ASK()
        ' A status above 1 jumps to ende and skips L_HOLE_RN. A status of 0 or 1 rereads the data.
        If DollarStatus > 1 Then
            GoTo ende
        End If
        L_HOLE_RN()     'Lesen aus der ZMP-Datenbank
ende:

    End Sub

    Private Sub tsm_KASBK008_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KASBK008.Click
        '-----------------------------------------------------------------------------------------
        ' Bildschirm verwalten = Hochziehen oder Erstellen der Conctrolle
        '-----------------------------------------------------------------------------------------
        Cursor.Current = Cursors.WaitCursor    'jetzt kommt die SANDUHR

        ' The current AppVar.FIRMA is saved before the dialog and written back afterwards, so a
        ' company switch made inside KASBK008 does not stay in effect here. If the dialog throws,
        ' Exit Sub skips this restore and the reload.
        Dim VonFirma As Integer = AppVar.FIRMA
        Dim aForm As New KASBK008
        aForm.ShowInTaskbar = False
        Try
            Me.Enabled = False
            aForm.ShowDialog()
            aForm.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        '-----------------------------------------------------------------------------------------
        AppVar.FIRMA = VonFirma
        '-----------------------------------------------------------------------------------------
        L_HOLE_BK()
        ' L_HOLE_BK runs first, then L_LESE_BK, in that order.
        L_LESE_BK()
    End Sub

    Private Sub tsm_KASTX009_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KASTX009.Click
        '-----------------------------------------------------------------------------------------
        ' Bildschirm verwalten = Hochziehen oder Erstellen der Conctrolle
        '-----------------------------------------------------------------------------------------
        Dim aForm As New KASTX009
        aForm.ShowInTaskbar = False
        ' Unlike the other dialog handlers, this one has no Exit Sub in its Catch, because nothing
        ' follows the Try block.
        Try
            Me.Enabled = False
            aForm.ShowDialog()
            aForm.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
        Finally
            Me.Enabled = True
        End Try
    End Sub

    Private Sub B_VT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_VT.Click
        '-----------------------------------------------------------------------------------------
        ' Bildschirm verwalten = Hochziehen oder Erstellen der Conctrolle
        '-----------------------------------------------------------------------------------------
        Dim aForm As New KAL350VT
        aForm.ShowInTaskbar = False
        ' Programmname is set before ShowDialog so the dialog already has it when it opens.
        aForm.Programmname = "KAL350VT"
        Try
            Me.Enabled = False
            aForm.ShowDialog()
            aForm.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        '-----------------------------------------------------------------------------------------
        L_HOLE_VT()
    End Sub

    Private Sub tsm_IST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_IST.Click
        ' The parent FUNKTIONEN drop-down is reopened first, then its SOLLIST submenu, so the menu
        ' stays open after an option is toggled.
        tsm_FUNKTIONEN.ShowDropDown()
        tsm_SOLLIST.ShowDropDown()
    End Sub

    Private Sub tsm_HER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_HER.Click
        tsm_FUNKTIONEN.ShowDropDown()
        tsm_SOLLIST.ShowDropDown()
    End Sub


    Private Sub tsm_MAKRO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_MAKRO.Click
        tsm_FUNKTIONEN.ShowDropDown()
        tsm_SOLLIST.ShowDropDown()
    End Sub

    Private Sub tsm_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_PDF.Click
        ' Checking PDF clears MAKRO. The MAKRO handler does not clear PDF in return.
        If tsm_PDF.Checked Then tsm_MAKRO.Checked = False
        tsm_FUNKTIONEN.ShowDropDown()
        tsm_SOLLIST.ShowDropDown()
    End Sub

    Private Sub tsm_KABAZ111_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_KABAZ111.Click
        ASKText = ""
        PutItemID(ASKText, "T0", "Die Verwaltung der Rechnungen wird jetzt aufgerufen.")
        PutItemID(ASKText, "T1", vbCrLf)
        PutItemID(ASKText, "T2", "Wählen Sie dort die gewünschte Funktion.")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")
        ' The answer to this message is not checked. The handler always continues to the button
        ' click.
        DollarStatus = 0
        ASK()
        ' PerformClick runs B_KABAZ111_Click, so the invoice dialog opens and the reread question
        ' follows as well.
        B_KABAZ111.PerformClick()
    End Sub

    Private Sub tsm_SOLLIST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SOLLIST.Click
        ' The menu is hidden before the long-running L_SOLL_IST call. The form closes after it
        ' returns.
        tsm_FUNKTIONEN.HideDropDown()
        L_SOLL_IST()
        Me.Close()
    End Sub
#End Region

End Class
