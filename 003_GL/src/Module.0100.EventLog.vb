''' <summary>
''' Holds a log name, a source name built from GLDLLVar.VERFAHREN and a default entry type, but
''' neither routine writes to the Windows event log. EventLogSchreiben returns at once, so any text
''' and entry type passed to it are dropped, and EventLogInit only sets the shared
''' GLDLLVar.EventLogMachineName to "**OHNE**". The Finally blocks dispose iBSEventLog only when it
''' is set, and here it stays Nothing.
''' </summary>
Public Module iBSEventLog
#Region "Konstanten"
    Private iBSEventLogLog As String = "iBS-Programme"
    Private iBSEventLogSource As String = "iBS-" & GLDLLVar.VERFAHREN
    Private iBSEventLogEventLogEntryType As EventLogEntryType = EventLogEntryType.Information
#End Region
#Region "iBSEinstellungenSchreiben"
    Public Enum iBSEventLogEntryType
        Info
        Warnung
        Fehler
    End Enum
    Public Sub EventLogSchreiben(ByVal ue_EventLogText As String,
                           Optional ByVal ue_EventLogType As iBSEventLogEntryType = iBSEventLogEntryType.Info)
        Dim iBSEventLog As System.Diagnostics.EventLog = Nothing
        Try
            Return
        Catch ex As Exception
            Dim DebugInfo As New System.Diagnostics.StackTrace
            Dim Fehlermeldung As New Fehlermeldung(DebugInfo, ex, True, "")
        Finally
            If Not iBSEventLog Is Nothing Then iBSEventLog.Dispose()
        End Try
    End Sub
    Public Sub EventLogInit()
        Dim iBSEventLog As System.Diagnostics.EventLog = Nothing
        Dim EventlogQuelle As String = ""
        Try
            GLDLLVar.EventLogMachineName = "**OHNE**"
            Return
        Catch ex As Exception
        Finally
            If Not iBSEventLog Is Nothing Then iBSEventLog.Dispose()
        End Try
    End Sub
#End Region
End Module
