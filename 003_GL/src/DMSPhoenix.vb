''' <summary>
''' Treats archive ids with a "DMS-" prefix as Phoenix documents and opens them by starting the
''' configured call with the id that follows the prefix.
''' </summary>
Public Module DMSPHOENIX

#Region "PUBLIC FUNCTIONS"

    Friend Function PHOENIXDokumentDa(ByVal ue_Suchwert As String) As Boolean
        Try

            If ue_Suchwert.StartsWith("DMS-") Then Return True

            Return False

        Catch ex As Exception
            Dim objFehlerMeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Return False
        End Try
    End Function

    Friend Function PHOENIXDokumentAnzeigen(ByVal ue_IDENT_ARCHIV As String) As Boolean
        Dim strAufruf As String = ""

        Try

            If Not ue_IDENT_ARCHIV.StartsWith("DMS-") Then Return False

            ' TrimEnd runs before Mid, so "DMS-123 " gives "123", which is appended directly after
            ' PHOENIX_AUFRUF and PHOENIX_PARAMETER1 with no separator.
            strAufruf = iBSVariable.GLDLLVar.PHOENIX_AUFRUF & iBSVariable.GLDLLVar.PHOENIX_PARAMETER1 & Mid(ue_IDENT_ARCHIV.TrimEnd, 5)
            System.Diagnostics.Process.Start(strAufruf)

            VerwalteADLOGBUCH.SchreibeADLOGBUCH("", "DMS-PHOENIX", "Aufruf", strAufruf)
            Return True

        Catch ex As Exception

            VerwalteADLOGBUCH.SchreibeADLOGBUCH("", "DMS-PHOENIX", "Aufruf", strAufruf)
            MessageBox.Show("Fehler beim Aufruf des DMS-Systems. [" & ex.Message & "]", "DMSPHOENIX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MessageBox.Show("Aufruf: " & strAufruf, "DMSPHOENIX", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function


#End Region

End Module
