' Stands in, inside this assembly, for System.Data.Odbc.OdbcCommandBuilder, whose
' GetInsertCommand(True), GetUpdateCommand(True) and GetDeleteCommand(True) throw under Mono
' ("Value cannot be null. Parameter name: xmlStream": Mono's System.Data lacks the ODBC metadata
' resource that naming parameters after columns reads). Every caller, with or without the
' namespace written out, binds to this class. It builds the commands with the framework's own
' builder; ODBC binds the "?" markers by position, so the parameter names do not matter. Public,
' as screens hold their builders in public fields (GL's copy stays Friend, unseen here). As in
' .NET, an adapter keeps only its newest builder (Mono's keeps the older ones attached).
Namespace Global.System.Data.Odbc

    Public NotInheritable Class OdbcCommandBuilder
        Private ReadOnly m_Builder As Common.DbCommandBuilder = OdbcFactory.Instance.CreateCommandBuilder()
        Private Shared ReadOnly m_Angehaengt As New Runtime.CompilerServices.ConditionalWeakTable(Of OdbcDataAdapter, OdbcCommandBuilder)

        Public Sub New()
        End Sub

        Public Sub New(ByVal adapter As OdbcDataAdapter)
            DataAdapter = adapter
        End Sub

        Public Function GetInsertCommand(Optional ByVal useColumnsForParameterNames As Boolean = False) As OdbcCommand
            Return CType(m_Builder.GetInsertCommand(), OdbcCommand)
        End Function

        Public Function GetUpdateCommand(Optional ByVal useColumnsForParameterNames As Boolean = False) As OdbcCommand
            Return CType(m_Builder.GetUpdateCommand(), OdbcCommand)
        End Function

        Public Function GetDeleteCommand(Optional ByVal useColumnsForParameterNames As Boolean = False) As OdbcCommand
            Return CType(m_Builder.GetDeleteCommand(), OdbcCommand)
        End Function

        Public Property DataAdapter As OdbcDataAdapter
            Get
                Return CType(m_Builder.DataAdapter, OdbcDataAdapter)
            End Get
            Set(ByVal value As OdbcDataAdapter)
                Dim alt As OdbcCommandBuilder = Nothing
                If value IsNot Nothing Then
                    If m_Angehaengt.TryGetValue(value, alt) Then
                        If alt IsNot Me Then alt.m_Builder.DataAdapter = Nothing
                        m_Angehaengt.Remove(value)
                    End If
                    m_Angehaengt.Add(value, Me)
                End If
                m_Builder.DataAdapter = value
            End Set
        End Property

        Public Sub Dispose()
            m_Builder.Dispose()
        End Sub
    End Class

End Namespace
