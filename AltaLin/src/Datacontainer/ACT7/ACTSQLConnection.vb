Imports System.Data.SqlClient

Namespace Datacontainer.ACT7

    ''' <summary>
    ''' Read connection to the SQL Server instance of an ACT! database ("HOST\ACT7"), logged on with
    ''' the SQL login of ACT!. Errors are shown to the user and kept in ErrorMessage.
    ''' </summary>
    Public Class ACTSQLConnection
        Inherits BaseErrorMessage

        Private m_Connection As SqlConnection = Nothing

        Public Sub Connect(ByVal Server As String, ByVal Database As String)
            Dim Builder As SqlConnectionStringBuilder

            ClearError()
            Disconnect()
            Try
                Builder = New SqlConnectionStringBuilder
                With Builder
                    .DataSource = Server
                    .InitialCatalog = Database
                    .UserID = ResACTSQLConnection.ConstSQLUserName
                    .ConnectTimeout = g_Configuration.optSQLConnectionTimeOut
                End With
            Catch ex As Exception
                SetError(ex, ResACTSQLConnection.ErrorWhileValidatingConnectionStringFormat)
                MsgBox(ErrorMessage, MsgBoxStyle.Exclamation)
                Exit Sub
            End Try

            Try
                m_Connection = New SqlConnection(Builder.ConnectionString)
                m_Connection.Open()
            Catch ex As Exception
                m_Connection = Nothing
                SetError(ex, ResACTSQLConnection.ErrorWhileConnectingToSQLServerX, Server)
                MsgBox(ErrorMessage, MsgBoxStyle.Exclamation)
            End Try
        End Sub

        Public Sub Disconnect()
            If m_Connection IsNot Nothing Then
                m_Connection.Close()
                m_Connection = Nothing
            End If
        End Sub

        Public ReadOnly Property IsConnected() As Boolean
            Get
                Return m_Connection IsNot Nothing AndAlso m_Connection.State = ConnectionState.Open
            End Get
        End Property

        ''' <summary>
        ''' The caller must close the reader before the next query, because the connection allows
        ''' only one open reader. On an error the text is shown and Nothing is returned.
        ''' </summary>
        Public Function SQLQuery(ByVal SQLCommand As String) As SqlDataReader
            ClearError()
            Try
                Return NewCommand(SQLCommand).ExecuteReader()
            Catch ex As Exception
                SetError(ex, SQLCommand)
                MsgBox(ErrorMessage, MsgBoxStyle.Exclamation)
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Counts the rows of the query with COUNT(*) on the server instead of reading them. On an
        ''' error the text is shown and 0 is returned.
        ''' </summary>
        Public Function CountOfSQLQuery(ByVal SQLCommand As String) As Integer
            ClearError()
            Try
                Return CInt(NewCommand("SELECT COUNT(*) FROM (" & SQLCommand & ") AS CountOfSQLQuery").ExecuteScalar())
            Catch ex As Exception
                SetError(ex, SQLCommand)
                MsgBox(ErrorMessage, MsgBoxStyle.Exclamation)
                Return 0
            End Try
        End Function

        Private Function NewCommand(ByVal SQLCommand As String) As SqlCommand
            Return New SqlCommand(SQLCommand, m_Connection) With {.CommandTimeout = g_Configuration.optSQLQueryTimeOut}
        End Function

    End Class

End Namespace
