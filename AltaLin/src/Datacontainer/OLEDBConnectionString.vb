Imports System.Collections
Imports System.Text.RegularExpressions

Namespace Datacontainer

''' <summary>
''' Represents a OLEDB/ODBC/DotNet connection string
''' </summary>
''' <remarks>
''' Use reg exp. to identify the various parts of the string
''' </remarks>
Public Class OLEDBConnectionString
    Inherits CollectionBase


    ''' <summary>
    ''' Create a new instance
    ''' </summary>
    ''' <param name="ConnectionString">Connection String</param>
    ''' <remarks></remarks>
    Sub New(ByVal ConnectionString As String, Optional ByVal IsCryptedString As Boolean = False)
        ' ExplicitCapture keeps only the named groups, so the capture lists hold just names and
        ' values, with matching indexes.
        m_oRegExp = New System.Text.RegularExpressions.Regex(m_cRegExpConnectionString, RegexOptions.IgnoreCase Or RegexOptions.ExplicitCapture)
        Me.m_sString = ConnectionString
        ' Split connection string
        InitPropertyList(IsCryptedString)
    End Sub


#Region "Privates, Collection typed"
    ' private members
    Private m_sString As String
    ''' <summary>
    ''' Each pair is Name=Value ended by ';' or the end of the string. Names allow word characters,
    ''' ':' and spaces, so a space after ';' stays part of the next name. A quoted value may hold
    ''' ';' as long as its closing quote is followed by ';' or the end, e.g. Password="a;b" yields
    ''' a;b. The outer * repeats, so one match can carry many name/value captures.
    ''' </summary>
    Private m_cRegExpConnectionString As String = "((?<PropertyName>[\w: ]+)=((""(?<PropertyValue>.*?)"")|((?<PropertyValue>.*?)))(;|$))*"
    Private m_cPropertyName As String = "PropertyName"
    Private m_cPropertyValue As String = "PropertyValue"
    Private m_cCryptedPropertyNames As String = "password,pwd"
    Private m_oRegExp As System.Text.RegularExpressions.Regex

    ''' <summary>
    ''' Property at positon 'Index'
    ''' </summary>
    ''' <value>Property at positon 'Index'</value>
    ''' <returns>Property at positon 'Index'</returns>
    ''' <remarks></remarks>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As OLEDBConnectionProperty
        Get
            Return CType(List.Item(Index), Datacontainer.OLEDBConnectionProperty)
        End Get
    End Property

    ''' <summary>
    ''' Property with the name 'name'
    ''' </summary>
    ''' <param name="Name">Name of the property to query</param>
    ''' <value>Property 'name'</value>
    ''' <returns>Property 'name'</returns>
    ''' <remarks></remarks>
    Default Public ReadOnly Property Item(ByVal Name As String) As OLEDBConnectionProperty
        Get
            Dim nPos As Integer = IndexOf(Name)
            If nPos = -1 Then
                Return Nothing
            End If
            Return Item(nPos)
        End Get
    End Property

    ''' <summary>
    ''' Add a property
    ''' </summary>
    ''' <param name="Item">Property to add</param>
    ''' <remarks></remarks>
    Public Overloads Sub Add(ByVal Item As OLEDBConnectionProperty)
        ' Duplicates are detected by object identity here, so two properties with the same name
        ' can both be added.
        If Not List.Contains(Item) Then
            List.Add(Item)
        Else
            MsgBox(String.Format(ResAltaLin.ErrorAlreadyInList, "OLEDBConnectionProperty", Item.ToString), MsgBoxStyle.Exclamation)
        End If
    End Sub

#End Region

   
    ''' <summary>
    ''' The complete connection string
    ''' </summary>
    ''' <value>Complete connection string</value>
    ''' <returns>Complete connection string</returns>
    ''' <remarks></remarks>
    Public Property CompleteString() As String
        Get
            Dim sRet As String = ""
            ' Loop all properties and quote string value 
            For i As Integer = 0 To Me.Count - 1
                If sRet.Length > 0 Then sRet &= ";"
                ' Every value is quoted, which lets values containing ';' survive a reparse.
                sRet &= String.Format("{0}=""{1}""", Me.Item(i).Name, Me.Item(i).Value)
            Next
            Return sRet
        End Get
        Set(ByVal value As String)
            Me.m_sString = value
            Me.InitPropertyList(False)
        End Set
    End Property

    ''' <summary>
    ''' The complete connection string
    ''' </summary>
    ''' <value>Complete connection string</value>
    ''' <returns>Complete connection string</returns>
    ''' <remarks></remarks>
    Public Property CompleteCryptedString() As String
        Get
            Dim sRet As String = ""
            ' Loop all properties and quote string value 
            For i As Integer = 0 To Me.Count - 1
                If sRet.Length > 0 Then sRet &= ";"
                ' Check if the value has to be crypted
                If IsCryptedProperty(Me.Item(i).Name) Then
                    sRet &= String.Format("{0}=""{1}""", Me.Item(i).Name, Me.Item(i).CryptedValue)
                Else
                    sRet &= String.Format("{0}=""{1}""", Me.Item(i).Name, Me.Item(i).Value)
                End If
            Next
            Return sRet
        End Get
        Set(ByVal value As String)
            Me.m_sString = value
            ' Parses with decoding enabled, the counterpart of the getter; CompleteString parses
            ' without it.
            Me.InitPropertyList(True)
        End Set
    End Property

    ''' <summary>
    ''' Odbc connection string
    ''' </summary>
    ''' <value>Odbc connection conform string</value>
    ''' <returns>Odbc connection conform string</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ODBCString() As String
        Get
            Dim sRet As String = ""
            ' Loop all properties and change member names 
            For i As Integer = 0 To Me.Count - 1
                Select Case Me.Item(i).Name.ToLower
                    Case "Provider".ToLower
                        ' Do nothing
                    Case "Data Source".ToLower
                        ' The dsn entry is prepended so it comes first whatever its position in
                        ' the source. Example: Provider=MSDASQL;Data Source=X;User ID=u gives
                        ' "dsn=X;uid=u;".
                        sRet = String.Format("{0}={1}", "dsn", Me.Item(i).Value) & ";" & sRet
                    Case "User ID".ToLower
                        sRet &= String.Format("{0}={1}", "uid", Me.Item(i).Value)
                    Case "Password".ToLower
                        sRet &= String.Format("{0}={1}", "pwd", Me.Item(i).Value)
                    Case "Initial Catalog".ToLower
                        sRet &= String.Format("{0}={1}", "database", Me.Item(i).Value)
                    Case "Extended Properties".ToLower
                        ' Extended Properties are copied verbatim; names not listed above are
                        ' dropped.
                        sRet &= Me.Item(i).Value
                End Select
                ' Ensures a trailing ';' after each emitted entry so the next one can be appended
                ' directly.
                If sRet.Length > 0 AndAlso sRet.Substring(sRet.Length - 1, 1) <> ";" Then
                    sRet &= ";"
                End If
            Next
            Return sRet
        End Get
    End Property

    ''' <summary>
    ''' Microsoft SQL Server connection string
    ''' </summary>
    ''' <value>Microsoft SQL Server connection conform string</value>
    ''' <returns>Microsoft SQL Server connection conform string</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property MSSQLString() As String
        Get
            Dim sRet As String = ""
            ' Loop all properties and change member names 
            For i As Integer = 0 To Me.Count - 1
                Select Case Me.Item(i).Name.ToLower
                    Case "Provider".ToLower
                        ' Do nothing
                    Case "Use Procedure for Prepare".ToLower
                        ' Do nothing
                    Case "Auto Translate".ToLower
                        ' Do nothing
                    Case "Packet Size".ToLower
                        ' Do nothing
                    Case "Workstation ID".ToLower
                        ' Do nothing
                    Case "Use Encryption for Data".ToLower
                        ' Do nothing
                    Case "Tag with column collation when possible".ToLower
                    ' Every property not listed above is copied with its value in quotes; the
                    ' listed ones, including the empty last case, are dropped.
                    Case Else
                        sRet &= String.Format("{0}=""{1}""", Me.Item(i).Name, Me.Item(i).Value)
                End Select
                If sRet.Length > 0 AndAlso sRet.Substring(sRet.Length - 1, 1) <> ";" Then
                    sRet &= ";"
                End If
            Next
            Return sRet
        End Get
    End Property

    ''' <summary>
    ''' Index of the element with a specified name
    ''' </summary>
    ''' <param name="Name">Name to search for</param>
    ''' <returns>Index at which the element can be found or -1 if the element couldn't be found</returns>
    ''' <remarks></remarks>
    Public Function IndexOf(ByVal Name As String) As Integer
        For i As Integer = 0 To Me.Count - 1
            ' Names are compared case-insensitively, so "data source" finds "Data Source".
            If Me.Item(i).Name.ToLower = Name.ToLower Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Type of the MS.Net Provider
    ''' </summary>
    ''' <value></value>
    ''' <returns>Provider type or DotNETProvider.Unkown if name can't be identified.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DotNetProvider() As DotNETProvider
        Get
            Dim nPos As Integer = Me.IndexOf("Provider")
            If nPos = -1 Then
                Return DotNETProvider.Unkown
            Else
                If Me.Item(nPos).Value.Trim.Length = 0 Then
                    Return DotNETProvider.Unkown
                ElseIf Me.Item(nPos).Value.ToLower.IndexOf("SQLOLEDB".ToLower) >= 0 Then
                    Return DotNETProvider.SQLClient
                ElseIf Me.Item(nPos).Value.ToLower.IndexOf("MSDASQL".ToLower) >= 0 Then
                    Return DotNETProvider.ODBC
                Else
                    Return DotNETProvider.OLEDB
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Creates a list of properties for a string
    ''' </summary>
    ''' <remarks>Use regexp to get name and value for a property</remarks>
    Private Sub InitPropertyList(ByVal IsCryptedString As Boolean)
        ' Clearing first makes each reparse replace the whole list instead of appending to it; an
        ' empty string leaves the list empty.
        Call Me.Clear()
        If m_sString.Length = 0 Then Return
        Dim rSelection As System.Text.RegularExpressions.Match
        Dim mS As System.Text.RegularExpressions.MatchCollection

        mS = m_oRegExp.Matches(m_sString)
        Dim oItem As OLEDBConnectionProperty
        Dim nCnt As Integer = mS.Count
        Dim Cnt As Integer

        Dim sName As String, sValue As String

        For Each rSelection In mS
            ' Name and value captures are paired by index; a match with no captures has a count of
            ' zero and adds nothing.
            nCnt = rSelection.Groups(m_cPropertyName).Captures.Count
            For Cnt = 0 To nCnt - 1
                sName = rSelection.Groups(m_cPropertyName).Captures.Item(Cnt).Value
                sValue = rSelection.Groups(m_cPropertyValue).Captures.Item(Cnt).Value
                If sName.Length = 0 Then
                    Exit For
                Else
                    oItem = New OLEDBConnectionProperty
                    oItem.Name = sName
                    ' Check if we have a crypted part
                    If IsCryptedProperty(sName) And IsCryptedString Then
                        oItem.CryptedValue = sValue
                    Else
                        oItem.Value = sValue
                    End If

                    Me.Add(oItem)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Chek if is a property that has to be crypted
    ''' </summary>
    ''' <param name="PropertyName">Check name of property</param>
    ''' <returns>True if "password" or "pwd" reside in name</returns>
    ''' <remarks></remarks>
    Private Function IsCryptedProperty(ByVal PropertyName As String) As Boolean
        Dim s() As String = Me.m_cCryptedPropertyNames.Split(CChar(","))
        For i As Integer = 0 To s.Length - 1
            ' Substring, case-insensitive match, so a name such as "Jet OLEDB:Database Password"
            ' also counts.
            If PropertyName.ToLower.IndexOf(s(i).ToLower) >= 0 Then
                Return True
            End If
        Next
        Return False
    End Function



End Class


''' <summary>
''' Represent a gribble of property name and value
''' </summary>
''' <remarks></remarks>
Public Class OLEDBConnectionProperty

    Private m_sName As String
    ''' <summary>
    ''' Set or get the name of the property
    ''' </summary>
    ''' <value>Name of the property</value>
    ''' <remarks>No name no OLEDB connection</remarks>
    Public Property Name() As String
        Get
            Return m_sName
        End Get
        Set(ByVal Value As String)
            Me.m_sName = Value
        End Set
    End Property


    ' init with empty strings
    Sub New()
        m_sName = ""
        m_sValue = ""
        m_MSC = Nothing
    End Sub


#Region "Values stuff here"
    Private m_sValue As String

    ' Crypted value
    Private m_MSC As GarraLia
    Private Sub initMSC()
        m_MSC = New GarraLia("AltaLin2")
    End Sub
    ''' <summary>
    ''' Value of the property
    ''' </summary>
    ''' <value>Crypted value of the property</value>
    ''' <returns>Crypted value of the property</returns>
    ''' <remarks></remarks>
    Public Property CryptedValue() As String
        Get
            ' The encoder is created on first use and then reused.
            If m_MSC Is Nothing Then Me.initMSC()
            Return m_MSC.Encode(m_sValue)
        End Get
        Set(ByVal Value As String)
            If m_MSC Is Nothing Then Me.initMSC()
            m_sValue = m_MSC.Decode(Value)
        End Set
    End Property

    ''' <summary>
    ''' Value of the property
    ''' </summary>
    ''' <value>Value of the property</value>
    ''' <returns>Value of the property</returns>
    ''' <remarks></remarks>
    Public Property Value() As String
        Get
            ' The value is always kept in plain text; encoding happens only when CryptedValue is
            ' read or written.
            Return m_sValue
        End Get
        Set(ByVal Value As String)
            m_sValue = Value
        End Set
    End Property

#End Region

End Class

End Namespace
