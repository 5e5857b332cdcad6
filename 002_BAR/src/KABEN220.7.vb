' Moves the current record of the TLEIN grid to the neighbouring KABTL row for the same firm,
' project and OZ. L_ANZ_TL_V steps to the next higher NR and L_ANZ_TL_R to the next lower one.
' Each method queries KABTL into a fresh dtKABTL through daKABTL, writes the found NR into cell
' NR_ of TLEIN row 0 and then calls L_ANZ_TL. DollarStatus is the shared result flag: -1 means no
' neighbour was found or an error occurred.
Imports System.Data.Odbc

Imports System.Math
Imports GL



Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The query takes NR values above the current NR_ in ascending order, so row 0 is the nearest
    ''' higher one. For example, from 3 with stored 2, 5 and 7 it moves to 5.
    ''' </summary>
    Private Sub L_ANZ_TL_V()
        ' Reset first so that a successful step ends with 0.
        DollarStatus = 0

        Dim cmd As New OdbcCommand
        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS

            cmd.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR > ? ORDER BY NR"

            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("OZ", OdbcType.Char).Value = OZAktuell
            ' ODBC binds the ? markers by position, so these Add calls must stay in the same order
            ' as the markers in the query text.
            cmd.Parameters.Add("NR", OdbcType.Int).Value = iBSInt(TLEIN.Rows(0).Cells("NR_").Value)

            cmd.CommandType = CommandType.Text
            daKABTL.SelectCommand = cmd

            ' A new table for each call keeps Fill from appending to earlier results.
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)
            ' When nothing is found, NR_ keeps its old value and no message is shown.
            If dtKABTL.Rows.Count = 0 Then
                DollarStatus = -1
                Exit Sub
            End If

            ' The next call of either method starts from this stored number.
            TLEIN.Rows(0).Cells("NR_").Value = iBSInt(dtKABTL.Rows(0).Item("NR"))

            L_ANZ_TL()

        Catch ex As Exception
            ' Any exception ends here, including one raised inside L_ANZ_TL. The error message is
            ' shown and DollarStatus is set to -1 after ASK, which stores the pressed button.
            ASKText = ""
            PutItemID(ASKText, "T0", ex.Message)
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
            DollarStatus = -1
            Exit Sub
        Finally
            ' Finally also runs after each Exit Sub inside Try, so the command is disposed on
            ' every path out of the block.
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' This mirrors L_ANZ_TL_V using NR below the current value and a descending sort. From 5 with
    ''' stored 2, 3 and 7 it moves to 3.
    ''' </summary>
    Private Sub L_ANZ_TL_R()
        DollarStatus = 0

        ' A current NR of 1 or less shows a message and returns before any query. DollarStatus is
        ' not set to -1 afterwards, so this path does not report as a failed search.
        If iBSInt(TLEIN.Rows(0).Cells("NR_").Value) <= 1 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine kleinere TL vorhanden")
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
            Exit Sub
        End If

        Dim cmd As New OdbcCommand
        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS

            cmd.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR < ? ORDER BY NR DESC"

            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd.Parameters.Add("OZ", OdbcType.Char).Value = OZAktuell
            cmd.Parameters.Add("NR", OdbcType.Int).Value = iBSInt(TLEIN.Rows(0).Cells("NR_").Value)

            cmd.CommandType = CommandType.Text
            daKABTL.SelectCommand = cmd

            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)
            ' This case covers an NR above 1 that still has no lower stored number.
            If dtKABTL.Rows.Count = 0 Then
                DollarStatus = -1
                Exit Sub
            End If

            TLEIN.Rows(0).Cells("NR_").Value = iBSInt(dtKABTL.Rows(0).Item("NR"))

            L_ANZ_TL()

        Catch ex As Exception
            ' Errors are handled in the same way as in L_ANZ_TL_V.
            ASKText = ""
            PutItemID(ASKText, "T0", ex.Message)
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
            DollarStatus = -1
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Sub

End Class
