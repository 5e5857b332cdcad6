Imports System.Data.Odbc
Imports GL.iBSVariable

Public Module DMSAMAGNO

  ''' <summary>
  ''' prüft, ob ein Eintrag in AMAGNO existiert und liefert je nach Ergebnis true oder false
  ''' </summary>
  ''' <param name="ue_Suchwert">zu suchender Suchbegriff</param>
  ''' <returns>true/false</returns>
  Friend Function AMAGNODokumentDa(ByVal ue_Suchwert As String) As Boolean

    Try

      ' Only the prefix is checked; AMAGNO itself is not queried.
      If ue_Suchwert.StartsWith("DMS-") Then Return True

      Return False

    Catch ex As Exception
      Dim st As New StackTrace()
      Dim neu As New Fehlermeldung(st, ex)
      Return False
    End Try

  End Function

  ''' <summary>
  ''' Ruft ein Dokument (oder besser eine Akte) im AMAGNO-Verzeichnis auf
  ''' </summary>
  ''' <param name="ue_IDENT_ARCHIV">die gewünschte Dokumentnummer</param>
  ''' <returns>true - wenn aufgerufen wurde, false - wenn nicht</returns>
  Friend Function AMAGNODokumentAnzeigen(ByVal ue_IDENT_ARCHIV As String) As Boolean

    Dim l_AMAGNO_AUFRUF As String = ""

    Try

      ' Only numbers in "DMS-" form can be opened.
      If Not ue_IDENT_ARCHIV.StartsWith("DMS-") Then Return False
      ' Example: "DMS-4711  " becomes "4711", which replaces ##AMAGNOID## in the configured call
      ' template.
      l_AMAGNO_AUFRUF = GLDLLVar.AMAGNO_AUFRUF.Replace("##AMAGNOID##", Mid(ue_IDENT_ARCHIV.TrimEnd, 5))
      System.Diagnostics.Process.Start(l_AMAGNO_AUFRUF)
      VerwalteADLOGBUCH.SchreibeADLOGBUCH("", "DMS-AMAGNO", "Aufruf", l_AMAGNO_AUFRUF)
      Return True

    Catch ex As Exception
      ' The call is logged on failure too, and shown to the user along with the error.
      VerwalteADLOGBUCH.SchreibeADLOGBUCH("", "DMS-AMAGNO", "Aufruf", l_AMAGNO_AUFRUF)
      MessageBox.Show("Fehler beim Aufruf des DMS-Systems. [" & ex.Message & "]", "DMSAMAGNO", MessageBoxButtons.OK, MessageBoxIcon.Error)
      MessageBox.Show("Aufruf: " & l_AMAGNO_AUFRUF, "DMSAMAGNO", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try

  End Function

End Module
