''' <summary>
''' Attaches to a running Excel, opens the workbook read-only and runs the macro VERARBEITUNG with
''' SEQPfad.
''' </summary>
Public Class XLS_Aufrufe

    Private AppVar As New AppVariable()
    Private XLS As Object
    Private XLSPfad, SEQPfad As String

    'Für den Aufruf der Anwendung nach oben
#Region "Deklarationen API"
    Declare Auto Function SetForegroundWindow Lib "USER32.DLL" (ByVal hWnd As IntPtr) As Boolean
#End Region

    ''' <summary>
    ''' GetObject only finds an Excel that is already running. If none is running, the outer Catch
    ''' reports the error (Fehlermeldung), and the caller goes on.
    ''' </summary>
    Sub New(ByVal ue_XLSPfad As String, ByVal ue_SEQPfad As String)

        Try

            XLSPfad = ue_XLSPfad
            SEQPfad = ue_SEQPfad

            'Late bound
            XLS = GetObject(, "Excel.Application")

            'Excel soll sichtbar und nach oben gestellt werden
            XLS.Visible = True
            ' Bringing Excel to the front is optional, and a failure here does not stop the
            ' workbook from opening.
            Try
                Dim ExcelHwnd As IntPtr = CType(CInt(XLS.HWnd), IntPtr)
                SetForegroundWindow(ExcelHwnd)
            Catch ex As Exception

            End Try

            'Excel Programmdatei aufrufen
            XLS.Application.Workbooks.Open(Filename:=XLSPfad, ReadOnly:=True)

            'Anschließend Sequenz aufrufen
            XLS.Run("VERARBEITUNG", SEQPfad)

        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

    ''' <summary>
    ''' Dispose only drops the reference, and Excel keeps running.
    ''' </summary>
    Sub Dispose()
        XLS = Nothing
    End Sub

End Class
