''' <summary>
''' Checks whether an archive id belongs to the BRIRILIO DMS and opens such documents by inserting
''' the id into a configured call template and starting it as a process, logging each call and
''' showing the error and call on failure.
''' </summary>
Public Module DMSBririlio

#Region "PUBLIC FUNCTIONS"

    ''' <summary>
    ''' True only for ids with the case-sensitive prefix "DMS-".
    ''' </summary>
    Friend Function BRIRILIODokumentDa(ByVal ue_Suchwert As String) As Boolean
        Try

            If ue_Suchwert.StartsWith("DMS-") Then Return True

            Return False

        Catch ex As Exception
            ' A null id throws on StartsWith and lands here, so it yields False.
            Dim objFehlerMeldung As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Return False
        End Try
    End Function

    Friend Function BRIRILIODokumentAnzeigen(ByVal ue_IDENT_ARCHIV As String) As Boolean
        Dim strAufruf As String = ""

        Try

            If Not ue_IDENT_ARCHIV.StartsWith("DMS-") Then Return False

            ' Mid from position 5 drops "DMS-". The rest replaces "##IMKEID##", which must match
            ' this spelling exactly.
            strAufruf = iBSVariable.GLDLLVar.BRIRILIO_AUFRUF.Replace("##IMKEID##", Mid(ue_IDENT_ARCHIV.TrimEnd, 5))
            ' Example: "DMS-123  " is trimmed to "DMS-123", so Mid gives "123" for the template.
            System.Diagnostics.Process.Start(strAufruf)

            VerwalteADLOGBUCH.SchreibeADLOGBUCH("", "DMS-BRIRILIO", "Aufruf", strAufruf)
            Return True

        Catch ex As Exception

            ' strAufruf is still empty if the failure came before the replacement.
            VerwalteADLOGBUCH.SchreibeADLOGBUCH("", "DMS-BRIRILIO", "Aufruf", strAufruf)
            ' After the messages the function ends without a Return, so it yields the Boolean
            ' default False.
            MessageBox.Show("Fehler beim Aufruf des DMS-Systems. [" & ex.Message & "]", "DMSIMKE", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MessageBox.Show("Aufruf: " & strAufruf, "DMSIMKE", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function


#End Region

End Module
