Imports System.IO
''' ====================================================================================================
''' <summary>
''' Klasse für Excel-Exports mit Commetaufrufen
''' </summary>
''' <remarks>
''' Aufrufliste:<br/>
''' VBControl.vbs<br/>
''' krz1ex04.vb.go...<br/>
''' iCALLDRA00001<br/>
''' TELLERIO_Standard.go...<br/>
'''  </remarks>
''' ====================================================================================================
Public Class XLS_Aufrufe

  Private XLS As Object

  Public Sub New()

  End Sub

  ''' <summary>
  ''' Erzeugen TELLERIO_Start und Kopieren Combit-Makros
  ''' </summary>
  ''' <remarks>
  ''' Aufrufliste:<br/>
  ''' VBControl.vbs<br/>
  ''' krz1ex04.vb.go...<br/>
  ''' </remarks>
  Public Sub New(ue_XLSPfad As String, ue_SEQPfad As String, ue_SEQLoeschen As Boolean)
    Try

      ' An empty path makes GetObject start a new Excel instance rather than attach to a running
      ' one.
      XLS = GetObject("", "Excel.Application")
      XLS.Visible = True
      XLS.Application.Workbooks.Open(Filename:=ue_XLSPfad, ReadOnly:=True)
      ' The macro receives the delete flag as the text "JA" or "NEIN". Any failure is reported
      ' (Fehlermeldung).
      If ue_SEQLoeschen = True Then
        XLS.Run("TELLERIO_START", ue_SEQPfad, "JA")
      Else
        XLS.Run("TELLERIO_START", ue_SEQPfad, "NEIN")
      End If
    Catch ex As Exception
      Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
    End Try
  End Sub

  ''' <summary>
  ''' This only drops this object's reference. Excel and its open workbooks are left as they are.
  ''' </summary>
  Public Sub Dispose()
    XLS = Nothing
  End Sub

  ''' <summary>
  ''' Auswertungen mit Combit
  ''' </summary>
  ''' <remarks>
  ''' Aufrufliste:<br/>
  ''' iCALLDRA00001 in VBControl.vbs<br/>
  ''' </remarks>
  Public Sub DRA00001(ue_PfadSPNR As String, ue_PfadXLS As String)

    Dim SR As StreamReader
    Dim _striTRENN As String = ""

    Try ' ermitteln Feldtrenner falls vorhanden.....
      SR = New StreamReader(ue_PfadSPNR, System.Text.Encoding.Default)
      Dim strLine As String = SR.ReadLine()
      SR.Close()
      ' The header is "FELDTRENNER" plus any one character, with the separator at position 13.
      ' "FELDTRENNER=;" gives ";".
      If Mid(strLine, 1, 11) = "FELDTRENNER" Then
        _striTRENN = Mid(strLine, 13, 1)
      End If
    Catch ex As Exception

    End Try
    ' A missing file, an unreadable file or a missing header all fall back to "|".
    If _striTRENN = "" Then _striTRENN = "|"

    Try
      XLS = GetObject("", "Excel.Application")
      XLS.Visible = True
      XLS.Application.Workbooks.Open(Filename:=ue_PfadXLS, ReadOnly:=True)
      ' Both properties are set before START runs so the macro can read them. If the workbook
      ' lacks either property, START is never called.
      XLS.ActiveWorkbook.CustomDocumentProperties("DRUCKDAT").value = ue_PfadSPNR
      XLS.ActiveWorkbook.CustomDocumentProperties("FELDTRENNER").value = _striTRENN

      XLS.Run("START")
    Catch ex As Exception
      Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
    End Try
  End Sub

  ''' <summary>
  ''' Startet das übergebene definierte Makro in der Configdatei.
  ''' Die Kopfdaten solicher Makros könnten so aussehen:
  '''
  ''' Makroname=XYZ000
  ''' Com1=ActiveWorkbook.Name
  '''
  ''' Com1: Ist der Befehl der ausgeführt werden soll.
  ''' Beispiele:
  ''' =ActiveWorkbook.Name
  ''' =THIS_INTERNAL_FUNCTION("DRA00001")
  ''' =THIS_INTERNAL_FUNCTION("DRA00002")
  ''' </summary>
  ''' <remarks>
  ''' Aufrufliste:<br/>
  ''' Auswertungen in VBControl.vbs<br/>
  ''' </remarks>
  Public Sub XLS_EigeneAuswertungen(ue_PfadXLS As String, Optional ue_StartMakro As String = "", Optional ue_MitFirma As Integer = 0)

    Try
      XLS = GetObject("", "Excel.Application")
      XLS.Visible = True
      XLS.Application.Workbooks.Open(Filename:=ue_PfadXLS, ReadOnly:=True)

      If ue_StartMakro <> "" Then
        If ue_MitFirma > 0 Then
          ' The company number is passed as three digits: 7 becomes "007". Zero or less calls the
          ' macro without it.
          XLS.Run(ue_StartMakro, ue_MitFirma.ToString("000"))
        Else
          XLS.Run(ue_StartMakro)
        End If
      End If

    Catch ex As Exception
      Dim FM As New Fehlermeldung(New StackTrace, ex, False, "")
    End Try
  End Sub

  ''' <summary>
  ''' Ermitteln Kommentare
  ''' </summary>
  ''' <remarks>
  ''' Aufrufliste:<br/>
  ''' iCALLDRA00001 in VBControl.vbs<br/>
  ''' </remarks>
  Public Function XLS_Kommentare(ue_PfadXLS As String) As String
    Dim _comments As String = ""
    Dim _xlsNeu As Object = Nothing
    Try
      _xlsNeu = GetObject("", "Excel.Application")
      XLS = _xlsNeu
      XLS.Visible = False
      XLS.Application.Workbooks.Open(Filename:=ue_PfadXLS, ReadOnly:=True)
      _comments = XLS.Application.ActiveWorkbook.BuiltinDocumentProperties("Comments").Value
      ' The workbook is closed after reading. On any error the result is an empty string.
      XLS.Application.ActiveWorkbook.Close()
      XLS_Kommentare = _comments
    Catch ex As Exception
      XLS_Kommentare = ""
    Finally
      If _xlsNeu IsNot Nothing Then
        Try
          _xlsNeu.Quit()
        Catch
        End Try
      End If
    End Try

  End Function

End Class
