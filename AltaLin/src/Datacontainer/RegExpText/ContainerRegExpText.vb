' Provides the regular-expression text container and the reader that feeds it. DataSource opens
' the text file, reads it line by line and exposes the groups of the first regex match on each
' line. FieldList turns the expression's group names into Field entries whose IDs are their group
' numbers. ContainerRegExpText builds its attribute list from those fields and hands loading to
' the base class, which drives Connect, Read and Groups in that order. Most container properties
' simply pass through to the base class fields.
Imports System.IO
Imports System.Windows.Forms
Imports System.ComponentModel

Namespace Datacontainer.RegExpText

    <Serializable()> _
    Public Class ContainerRegExpText
        Inherits ContainerBase
        Implements IDataContainer

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' The base constructor runs first so that the file name and expression are set before
        ''' GetAllAttributes builds a DataSource from them. Every attribute it returns starts
        ''' selected, and the list is then passed through GetSelectedAttributes.
        ''' </summary>
        Public Sub New(ByVal DataName As String, ByVal FileName As String, ByVal RegExpString As String)

            MyBase.New(DataName, FileName, RegExpString)

            'List with all selected attributes of the selected datasource
            m_SelectedAttributes = GetAllAttributes.GetSelectedAttributes

            'Default value
            m_DefaultInfoZoomTable = InfoZoomTables.Top
            m_DefaultInfoZoomColorScheme = ColorSchemeTypes.SkyBlue
        End Sub

        ''' <summary>
        ''' Adds no toolbar buttons for this container type.
        ''' </summary>
        Public Sub AddCommandButtons(ByRef CurrentToolbar As ToolStrip) Implements IDataContainer.AddCommandButtons

        End Sub

        Public Property CreationDate() As Date Implements IDataContainer.CreationDate
            Get
                CreationDate = m_CreationDate
            End Get
            Set(ByVal Value As Date)
                m_CreationDate = Value
            End Set
        End Property

        Public Property DefaultInfoZoomColorScheme() As ColorSchemeTypes Implements IDataContainer.DefaultInfoZoomColorScheme
            Get
                DefaultInfoZoomColorScheme = m_DefaultInfoZoomColorScheme
            End Get
            Set(ByVal Value As ColorSchemeTypes)
                m_DefaultInfoZoomColorScheme = Value
            End Set
        End Property

        Public Property DefaultInfoZoomTable() As InfoZoomTables Implements IDataContainer.DefaultInfoZoomTable
            Get
                DefaultInfoZoomTable = m_DefaultInfoZoomTable
            End Get
            Set(ByVal Value As InfoZoomTables)
                m_DefaultInfoZoomTable = Value
            End Set
        End Property

        Public Property ExcelExporter() As AltaLin.ExcelExport.Manager Implements IDataContainer.ExcelExporter
            Get
                ExcelExporter = m_ExcelExporter
            End Get
            Set(ByVal value As AltaLin.ExcelExport.Manager)
                m_ExcelExporter = value
            End Set
        End Property

        ''' <summary>
        ''' Fields come from the expression's group names alone, so the list is built even when the
        ''' file cannot be opened; Connect only opens the reader that Disconnect closes again. Each
        ''' field becomes an Attribute with the group number as ID and the group name as Name,
        ''' selected and unlocked. An expression with no groups beyond the whole match gives an
        ''' empty list.
        ''' </summary>
        Public Function GetAllAttributes() As AttributeList Implements IDataContainer.GetAllAttributes

            'Bestimmt alle Attribute aus der Datenquelle.

            Dim Field As Field

            Dim Attribute As Attribute

            Dim DataSource As New DataSource(m_sFileName, m_sRegExpString)
            DataSource.Connect()

            GetAllAttributes = New AttributeList

            If DataSource.Fields.Count <> 0 Then
                With DataSource
                    For Each Field In .Fields
                        'Info Zoom Attribut bestimmen
                        Attribute = New Attribute
                        With Attribute
                            .ID = Field.ID
                            .Name = Field.Name
                            .Format = Field.InfoZoomAttributeFormat
                            .Selected = True
                            .Locked = False
                            .IsUnique = False
                        End With

                        ' Selected is already True here, so this check can only confirm the
                        ' selection and never clears it.
                        If Not m_SelectedAttributes Is Nothing Then
                            If m_SelectedAttributes.Contains(Attribute) Then
                                Attribute.Selected = True
                            End If
                        End If

                        GetAllAttributes.Add(Attribute)
                    Next Field
                End With
            End If

            ' Closes the reader opened by Connect. It does nothing when the file name was blank or
            ' opening failed.
            DataSource.Disconnect()

        End Function

        <CLSCompliant(False)> _
        Public Sub LoadInIZ(ByRef IZ As AxAxTable.AxCtrl) Implements IDataContainer.LoadInIZ

            ' The base routine reads from m_SelectedAttributes, so SelectedAttributes must be set
            ' before loading. Attributes with no matching InfoZoom attribute at level 1 are
            ' skipped there.
            Me.ReadDataInIZControl(IZ)

        End Sub

        Public Property SelectedAttributes() As AttributeList Implements IDataContainer.SelectedAttributes
            Get
                SelectedAttributes = m_SelectedAttributes
            End Get
            Set(ByVal Value As AttributeList)
                m_SelectedAttributes = Value
            End Set
        End Property

        Public Sub ShowInTreeView(ByRef Tree As TreeView) Implements IDataContainer.ShowInTreeView

            'Wird für die Baumanzeige der Masterdata benötigt.

            m_TreeViewIconLevel1 = IconTreeView.RegExpText
            ' The base method splits PUN on the global separator and uses each part as one tree
            ' level, reusing nodes that already exist.
            MyBase.AddContainerInTreeView(Tree, PUN)

        End Sub

        ''' <summary>
        ''' Derived only from the data name through a resource mask, so two containers with the same
        ''' data name get the same PUN, and ContainerManager rejects the second. Assigned values are
        ''' discarded.
        ''' </summary>
        Public Property PUN() As String Implements IDataContainer.PUN
            Get
                Return String.Format(ResRegExpText.NodeTextMaskRegExpText, m_sDataName)
            End Get
            Set(ByVal Value As String)

            End Set
        End Property

        ''' <summary>
        ''' The name of the text file, without its folder. Assignments are ignored.
        ''' </summary>
        Public Property SourceName() As String Implements IDataContainer.SourceName
            Get
                Return Path.GetFileName(m_sFileName)
            End Get
            Set(ByVal Value As String)

            End Set
        End Property

        ''' <summary>
        ''' Changing the path only stores it. The next GetAllAttributes or load opens the new file.
        ''' </summary>
        Public Property SourceString() As String Implements IDataContainer.SourceString
            Get
                Return m_sFileName
            End Get
            Set(ByVal Value As String)
                m_sFileName = Value
            End Set
        End Property

        Public Property DataName() As String Implements IDataContainer.DataName
            Get
                DataName = m_sDataName
            End Get
            Set(ByVal value As String)
                m_sDataName = value
            End Set
        End Property

        ''' <summary>
        ''' Only the string is stored. Group names are parsed again each time a DataSource is
        ''' created from it.
        ''' </summary>
        Public Property DataString() As String Implements IDataContainer.DataString
            Get
                DataString = m_sRegExpString
            End Get
            Set(ByVal value As String)
                m_sRegExpString = value
            End Set
        End Property

        Public Overloads Overrides Function ToString() As String
            Return PUN
        End Function

        <CLSCompliant(False)> _
        Public Function GetInfoText(ByRef IZ As AxAxTable.AxCtrl) As String Implements IDataContainer.GetInfoText
            Return String.Empty
        End Function

        Public ReadOnly Property DataMainType() As MainType Implements IDataContainer.DataMainType
            Get
                Return MainType.RegExpText
            End Get
        End Property

    End Class

#Region "Class DataSource"
    ''' <summary>
    ''' Wraps a StreamReader over the text file and a case-insensitive Regex. Connect must be called
    ''' before Read. Read closes and clears the reader itself at end of file, so IsConnected becomes
    ''' False after the last line.
    ''' </summary>
    Public Class DataSource

        Private m_sFileName As String = ""                        'Name the datafile
        Private m_sRegExpString As String = ""                    'Additional information
        Private m_trCurrent As TextReader = Nothing         'Current stream, to work with the text file 
        Private m_RexExp As Text.RegularExpressions.Regex = Nothing '.NET Regular expression
        Private m_sLastRow As String
        Private m_Fields As FieldList = Nothing
        Private m_Groups As Text.RegularExpressions.GroupCollection

        'Methods:
        Public Sub New()

        End Sub

        Public Sub New(ByVal sFileName As String, ByVal sRegExp As String)
            Me.New()

            m_sFileName = sFileName
            m_sRegExpString = sRegExp

            ' An invalid pattern makes the Regex constructor throw, so this constructor fails
            ' instead of yielding an empty field list.
            m_RexExp = New Text.RegularExpressions.Regex(m_sRegExpString, Text.RegularExpressions.RegexOptions.IgnoreCase)
            ' GetGroupNames lists the implicit whole-match group 0 first, and FieldList skips it.
            ' For example, (?<Date>\S+) (?<Msg>.*) gives names 0, Date, Msg and fields 1/Date and
            ' 2/Msg.
            m_Fields = New FieldList(m_RexExp.GetGroupNames)

        End Sub

        Public Property FileName() As String
            Get
                FileName = m_sFileName
            End Get
            Set(ByVal Value As String)
                m_sFileName = Value
            End Set
        End Property

        Public Property RegExpString() As String
            Get
                RegExpString = m_sRegExpString
            End Get
            Set(ByVal Value As String)
                m_sRegExpString = Value

                'Bilden eines neuen Regulären Ausdrucks
                m_RexExp = New Text.RegularExpressions.Regex(m_sRegExpString, Text.RegularExpressions.RegexOptions.IgnoreCase)
                ' The field list is rebuilt together with the expression, so Fields always matches
                ' the current pattern.
                m_Fields = New FieldList(m_RexExp.GetGroupNames)

            End Set
        End Property

        Public ReadOnly Property FileReader() As TextReader
            Get
                FileReader = m_trCurrent
            End Get
        End Property

        ''' <summary>
        ''' A blank file name leaves the source unconnected without any message. An open reader is
        ''' closed first, so reconnecting starts again at the first line. If opening fails, a
        ''' message is shown and m_trCurrent stays Nothing, so Read returns False at once.
        ''' </summary>
        Public Sub Connect()
            If m_sFileName.Trim.Length = 0 Then
                Exit Sub
            End If

            If Not (m_trCurrent Is Nothing) Then
                m_trCurrent.Close()
                m_trCurrent = Nothing
            End If
            Try
                m_trCurrent = New StreamReader(m_sFileName)
            Catch ex As Exception
                MsgBox(ResRegExpText.ErrorProviderCantConnectDataSource & vbNewLine & ex.Message, MsgBoxStyle.Exclamation)
            End Try
        End Sub

        Public Sub Disconnect()

            If m_trCurrent Is Nothing Then
                Exit Sub
            End If

            m_trCurrent.Close()
            m_trCurrent = Nothing

        End Sub

        Public Function IsConnected() As Boolean

            If m_trCurrent Is Nothing Then
                IsConnected = False
            Else
                IsConnected = True
            End If

        End Function

        ''' <summary>
        ''' Returns True for every line read, whether or not it matched. Groups is Nothing for a
        ''' line with no match, so callers must test Groups to know whether a record exists. Only
        ''' the first match on a line is used. False means end of file, no connection or a read
        ''' error.
        ''' </summary>
        Public Function Read() As Boolean

            ' Cleared first so that an unmatched or failed read never reports the groups of an
            ' earlier line.
            m_Groups = Nothing

            'Bevor der Datenbestand gelesen werden kann, muss eine Verbindung zur Datenquelle bestehen.
            If m_trCurrent Is Nothing Then
                Read = False
                Exit Function
            End If

            Dim Match As Text.RegularExpressions.MatchCollection
            Dim TextLine As String

            Try
                TextLine = m_trCurrent.ReadLine

                'Test, ob das Datenende erreicht ist   
                If TextLine Is Nothing Then
                    'Die Datenströme wieder schließen.
                    m_trCurrent.Close()
                    ' Clearing the reader makes IsConnected False after end of file, so a later
                    ' Disconnect does nothing.
                    m_trCurrent = Nothing
                    Return False
                End If
                m_sLastRow = TextLine

                Match = m_RexExp.Matches(TextLine)
            Catch ex As Exception
                MsgBox(ResRegExpText.MessageErrorCantQueryData & vbNewLine & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                Return False
            End Try

            If Match Is Nothing Then
            ElseIf Match.Count > 0 Then
                ' Group lookups by name, as done in the base class, go through this first match's
                ' GroupCollection.
                m_Groups = Match(0).Groups
            End If

            Return True

        End Function

        Public ReadOnly Property Groups() As Text.RegularExpressions.GroupCollection
            Get
                Groups = m_Groups
            End Get
        End Property

        Public ReadOnly Property LastRow() As String
            Get
                Return m_sLastRow
            End Get
        End Property

        Public ReadOnly Property Fields() As FieldList
            Get
                Fields = m_Fields
            End Get
        End Property

    End Class
#End Region

#Region "Class Field"
    Public Class Field
        Private m_sID As String
        Private m_sName As String
        Private m_sDisplayName As String

        Public Sub New()
            m_sID = String.Empty
            m_sName = String.Empty
            m_sDisplayName = String.Empty
        End Sub

        Public Sub New(ByVal ID As String, ByVal Name As String)
            Me.New()
            m_sID = ID
            m_sName = Name
            m_sDisplayName = Name
        End Sub

        Public Property ID() As String
            Get
                Return m_sID
            End Get
            Set(ByVal Value As String)
                m_sID = Value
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

        Public Property DisplayName() As String
            Get
                Return m_sDisplayName
            End Get
            Set(ByVal Value As String)
                m_sDisplayName = Value
            End Set
        End Property

        ''' <summary>
        ''' Always empty, so attributes built from these fields get no explicit InfoZoom format.
        ''' </summary>
        Public ReadOnly Property InfoZoomAttributeFormat() As String
            Get
                Return String.Empty
            End Get
        End Property

        Public Overloads Overrides Function ToString() As String
            ' For example, a field with ID 2 and name Msg gives Msg (2.Msg).
            Return String.Format("{0} ({1}.{2})", m_sDisplayName, m_sID, m_sName)
        End Function

    End Class
#End Region

#Region "Class FieldList"
    Public Class FieldList
        Inherits CollectionBase

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Entry 0 is skipped because for regex group names it is the whole-match group. Each
        ''' remaining name becomes a Field whose ID is its array index as text. Nothing or a
        ''' one-entry array gives an empty list.
        ''' </summary>
        Public Sub New(ByVal FieldDef As String())

            'Anlegen der Liste und Befüllen anhand der Daten in der Tabelle.

            Me.New()

            If FieldDef Is Nothing Then
                Exit Sub
            ElseIf FieldDef.Length > 0 Then
                Dim i As Integer
                For i = 1 To FieldDef.Length - 1
                    Me.Add(New Field(i.ToString, FieldDef(i)))
                Next
            End If

        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Field
            Get
                Return DirectCast(List(Index), Field)
            End Get
        End Property

        ''' <summary>
        ''' Uses a linear scan and returns Nothing instead of throwing when the ID is absent. The
        ''' base class relies on this to report attributes missing from the source.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal ID As String) As Field
            Get
                Dim Index As Integer = Me.IndexOf(ID)
                If Index = -1 Then
                    Return Nothing
                Else
                    Return Item(Index)
                End If
            End Get
        End Property

        ''' <summary>
        ''' List.Contains compares Field instances by reference, because Field does not override
        ''' Equals. Two distinct Fields with the same ID are therefore both added. Only a repeated
        ''' instance triggers the message and is left out.
        ''' </summary>
        Public Overloads Sub Add(ByVal Item As Field)
            If Not List.Contains(Item) Then
                List.Add(Item)
            Else
                MsgBox(String.Format(ResAltaLin.ErrorAlreadyInList, "RegExpTextField", Item.ToString), MsgBoxStyle.Exclamation)
            End If
        End Sub

        Public Function Contains(ByVal FieldItem As Field) As Boolean
            Contains = List.Contains(FieldItem)
        End Function

        Public Function IndexOf(ByVal FieldItem As Field) As Integer
            IndexOf = List.IndexOf(FieldItem)
        End Function

        Public Function IndexOf(ByVal ID As String) As Integer
            For i As Integer = 0 To Me.Count - 1
                ' IDs are compared with String.CompareTo, so only an exact textual match such as 2
                ' against 2 counts.
                If Item(i).ID.CompareTo(ID) = 0 Then
                    Return i
                End If
            Next
            Return -1
        End Function

        Public Sub Remove(ByVal FieldItem As Field)
            List.Remove(FieldItem)
        End Sub

    End Class
#End Region

End Namespace
