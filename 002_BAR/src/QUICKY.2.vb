' Starts the program named in the active row of the PFANZ grid. It briefly flashes F8, then reads
' the row's PRN cell. An empty name shows a message through ASK. The QUICKY_NAM or KABPR111 name
' clears QUICKY_NAM and calls L_ENDE. Any other name stores the row position and the name as
' FolgeProgramm before calling L_ENDE.
Imports System.Drawing.Printing
Imports System.Drawing.Image
Imports System.Drawing.SystemIcons
Imports Infragistics.Win.UltraWinGrid
Imports GL.UFModule


Partial Public Class QUICKY
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_AUFRUF()
        
        F8.BackColor = F8Farbe
        Me.Refresh()
        ' Refresh before the pause keeps the F8 colour visible for 150 ms.
        System.Threading.Thread.Sleep(150)
        F8.BackColor = F8_FARBE_H

        Dim Programmname As String = ""

        Try
            Programmname = PFANZ.ActiveRow.Cells("PRN").Value
        Catch ex As Exception

            ' If reading the cell fails, for example because there is no active row, the method
            ' returns without any message.
            Exit Sub

        End Try

        If Programmname = "KABUR200" Then Programmname = "KABUR255"
        If Programmname = "720" Then Programmname = "KABDT111"

        If Programmname = "" Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Auf dieser Schaltfläche ist noch kein Programm hinterlegt!")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()

        Else

            If Programmname = QUICKY_NAM Or Programmname = "KABPR111" Then

                QUICKY_NAM = ""
                L_ENDE()

            Else
                ' Counting stops at the activated row, so a third active row gives 2; with no
                ' activated row the count equals the number of rows.
                PFANZAktuell = 0

                For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In PFANZ.Rows

                    If row.Activated = True Then

                        Exit For

                    End If

                    PFANZAktuell = PFANZAktuell + 1

                Next

                FolgeProgramm = Programmname
                L_ENDE()

            End If

        End If

    End Sub


End Class
