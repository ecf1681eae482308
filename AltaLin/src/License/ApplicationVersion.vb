' Describes one product edition by display name, name, licence code and type, with a ToString of
' "Name (Code)" that the duplicate messages in ApplicationVersionList show.
Namespace License
    Public Class ApplicationVersion
        Private m_sDisplayName As String = String.Empty
        Private m_sName As String = String.Empty
        Private m_sCode As String = String.Empty
        ''' <summary>
        ''' A new instance starts with empty strings and type Unknown until its properties are set.
        ''' </summary>
        Private m_Type As ApplicationType = ApplicationType.Unknown

        Public Property DisplayName() As String
            Get
                Return m_sDisplayName
            End Get
            Set(ByVal Value As String)
                m_sDisplayName = Value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return m_sName
            End Get
            Set(ByVal Value As String)
                m_sName = Value
            End Set
        End Property

        Public Property Code() As String
            Get
                Return m_sCode
            End Get
            Set(ByVal Value As String)
                m_sCode = Value
            End Set
        End Property

        Public Property Type() As ApplicationType
            Get
                Return m_Type
            End Get
            Set(ByVal Value As ApplicationType)
                m_Type = Value
            End Set
        End Property

        Public Sub New()
            'Nichts tun
        End Sub

        Public Sub New(ByVal AppDisplayName As String, ByVal AppName As String, ByVal AppCode As String, ByVal AppType As ApplicationType)
            Me.New()
            m_sDisplayName = AppDisplayName
            m_sName = AppName
            m_sCode = AppCode
            m_Type = AppType
        End Sub

        ''' <summary>
        ''' For Name "Basic" and Code "123" this returns "Basic (123)"; an item without a code shows
        ''' "Basic ()".
        ''' </summary>
        Public Overrides Function ToString() As String
            Return String.Format("{0} ({1})", Name, Code)
        End Function
    End Class
End Namespace
