' Stands in, inside this assembly, for System.Data.Odbc.OdbcCommandBuilder, whose
' GetInsertCommand(True), GetUpdateCommand(True) and GetDeleteCommand(True) throw under Mono
' ("Value cannot be null. Parameter name: xmlStream": Mono's System.Data lacks the ODBC metadata
' resource that naming parameters after columns reads). Every caller, with or without the
' namespace written out, binds to this class. It builds the commands with the framework's own
' builder; ODBC binds the "?" markers by position, so the parameter names do not matter.
Namespace Global.System.Data.Odbc

    Friend NotInheritable Class OdbcCommandBuilder
        Private ReadOnly m_Builder As Common.DbCommandBuilder = OdbcFactory.Instance.CreateCommandBuilder()

        Public Sub New()
        End Sub

        Public Sub New(ByVal adapter As OdbcDataAdapter)
            m_Builder.DataAdapter = adapter
        End Sub

        Public Function GetInsertCommand(ByVal useColumnsForParameterNames As Boolean) As OdbcCommand
            Return CType(m_Builder.GetInsertCommand(), OdbcCommand)
        End Function

        Public Function GetUpdateCommand(ByVal useColumnsForParameterNames As Boolean) As OdbcCommand
            Return CType(m_Builder.GetUpdateCommand(), OdbcCommand)
        End Function

        Public Function GetDeleteCommand(ByVal useColumnsForParameterNames As Boolean) As OdbcCommand
            Return CType(m_Builder.GetDeleteCommand(), OdbcCommand)
        End Function

        Public Property QuotePrefix As String
            Get
                Return m_Builder.QuotePrefix
            End Get
            Set(ByVal value As String)
                m_Builder.QuotePrefix = value
            End Set
        End Property

        Public Property QuoteSuffix As String
            Get
                Return m_Builder.QuoteSuffix
            End Get
            Set(ByVal value As String)
                m_Builder.QuoteSuffix = value
            End Set
        End Property

        Public Sub Dispose()
            m_Builder.Dispose()
        End Sub
    End Class

End Namespace
