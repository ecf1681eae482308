''' <summary>
''' One metadata file. Name carries the project name before the first dot (as
''' AltaLinProject.GetMetaFileNameFromPUN joins them), which the WithoutProjectName properties remove.
''' </summary>
<Serializable()> _
Public Class MetaFile
    Private m_sName As String
    Private m_sDataContainerType As String


    Public Property Name() As String
        Get
            Return m_sName
        End Get
        Set(ByVal Value As String)
            m_sName = Value
        End Set
    End Property


    Public ReadOnly Property NameWithoutProjectName() As String
        Get
            If m_sName = String.Empty Then Return String.Empty
            If m_sName.IndexOf("."c) < 0 And m_sName.IndexOf("."c) < m_sName.Length - 1 Then Return m_sName

            ' Keeps everything after the first dot: "P.t.pme" gives "t.pme".
            Return m_sName.Substring(m_sName.IndexOf("."c) + 1)
        End Get
    End Property

    Public ReadOnly Property NameOfFoxFile() As String
        Get
            If m_sName = String.Empty Then Return String.Empty
            If m_sName.IndexOf(ResAltaLin.FileExtensionMetaData) < 0 And m_sName.IndexOf(ResAltaLin.FileExtensionMetaData) < m_sName.Length - ResAltaLin.FileExtensionMetaData.Length Then Return m_sName

            ' Cuts at the first occurrence of the metadata extension and appends the
            ' table-data extension in its place.
            Return m_sName.Substring(0, m_sName.IndexOf(ResAltaLin.FileExtensionMetaData)) & ResAltaLin.FileExtensionTableData
        End Get
    End Property
    Public ReadOnly Property NameOfFoxFileWithoutProjectName() As String
        Get
            Dim sName As String = NameOfFoxFile
            If sName = String.Empty Then Return String.Empty
            If sName.IndexOf("."c) < 0 And sName.IndexOf("."c) < sName.Length - 1 Then Return sName

            Return sName.Substring(sName.IndexOf("."c) + 1)
        End Get
    End Property

    Public Property DataContainerType() As String
        Get
            Return m_sDataContainerType
        End Get
        Set(ByVal Value As String)
            m_sDataContainerType = Value
        End Set
    End Property

    Public Sub New()
        m_sName = String.Empty
        m_sDataContainerType = String.Empty
    End Sub

    Public Sub New(ByVal Name As String, ByVal DataContainerType As String)
        m_sName = Name
        m_sDataContainerType = DataContainerType
    End Sub

    ''' <summary>
    ''' Replaces an existing prefix instead of stacking a second one. A name without a dot
    ''' gains one.
    ''' </summary>
    Public Sub SetProjectName(ByVal ProjectName As String)
        m_sName = ProjectName & "." & NameWithoutProjectName
    End Sub

    Public Overrides Function ToString() As String
        Return String.Format("{0} ({1})", m_sName, m_sDataContainerType)
    End Function
End Class
