' Models links that tie two or more points together through named attribute texts, and a list that
' manages them. Each ContainerLink owns a PUNList pairing a PUN with an attribute name;
' ContainerLinkList finds links by calling IsEqualTo or by asking each link's PUNList whether it
' contains a given PUN. Duplicate adds, bad indices and unknown links are reported in message
' boxes instead of exceptions, and PUN-based removal and replacement loop until no link still
' refers to the old PUN.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Reflection

Namespace Datacontainer
    <Serializable()> Public Class ContainerLink
        'Verbindet 2 oder mehr Punkte über die AttributTexte miteinander 

        'Member
        Private m_PUNList As PUNList
        Private m_sDescription As String
        Private m_bLocked As Boolean

        'Properties
        Public Property PUNList() As PUNList
            Get
                Return m_PUNList
            End Get
            Set(ByVal Value As PUNList)
                m_PUNList = Value
            End Set
        End Property

        Public Property Locked() As Boolean
            Get
                Return Me.m_bLocked
            End Get
            Set(ByVal Value As Boolean)
                Me.m_bLocked = Value
            End Set
        End Property

        Public Property Description() As String
            Get
                Return m_sDescription
            End Get
            Set(ByVal Value As String)
                m_sDescription = Value
            End Set
        End Property

        'Konstruktor
        Public Sub New()
            ' The parameterless constructor leaves Description as Nothing and the PUN list empty,
            ' for callers that fill the link afterwards.
            m_PUNList = New PUNList
            m_bLocked = False
        End Sub

        Public Sub New(ByVal PUN1 As String, ByVal IAttributeName1 As String, _
                       ByVal PUN2 As String, ByVal IAttributeName2 As String, _
                       Optional ByVal Description As String = "", Optional ByVal Locked As Boolean = False)
            m_PUNList = New PUNList
            m_PUNList.Add(PUN1, IAttributeName1)
            m_PUNList.Add(PUN2, IAttributeName2)

            m_bLocked = Locked
            ' An empty or missing description is replaced by the two attribute names, so names A
            ' and B give "A<->B".
            If Description = "" Then
                Me.m_sDescription = String.Format("{0}<->{1}", IAttributeName1, IAttributeName2)
            Else
                Me.m_sDescription = Description
            End If
        End Sub

        Public Function IsEqualTo(ByVal ContainerLink As ContainerLink) As Boolean
            Dim PUNItem As PUNItem
            Dim PUNItemTmp As PUNItem

            ' Every entry of the other link must appear here under the same PUN with the same
            ' attribute name; extra entries in this link are ignored. The test is one-sided: a
            ' three-point link equals a two-point link it covers, but not the other way round, and
            ' a link with an empty list equals anything.
            For Each PUNItem In ContainerLink.PUNList
                PUNItemTmp = Me.m_PUNList.Item(PUNItem.PUN)
                If (PUNItemTmp Is Nothing) Then
                    Return False
                ElseIf PUNItemTmp.IAttributeName <> PUNItem.IAttributeName Then
                    Return False
                End If
            Next
            Return True
        End Function

        Public Overrides Function ToString() As String
            'gibt den Link als String wieder: "a-b-c" (Die AttributNamen werden in [] gesetzt)
            Dim s As String
            Dim PUNItem As PUNItem
            s = ""
            ' For attribute names A, B and C in list order the result is "[A]-[B]-[C]"; the dash
            ' goes only between items, and an empty list gives an empty string.
            For Each PUNItem In Me.m_PUNList
                If s.Length > 0 Then
                    s += "-"
                End If
                s += String.Format("[{0}]", PUNItem.IAttributeName)
            Next PUNItem
            Return s
        End Function
    End Class
  
    <Serializable()> Public Class ContainerLinkList
        Inherits System.Collections.CollectionBase

        Public Sub New()
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Integer) As ContainerLink
            Get
                Return List(Index)
            End Get
        End Property

        Public Overloads Function Add(ByVal ContainerLinkItem As ContainerLink) As Integer
            ' IndexOf calls IsEqualTo on each stored link with the new one as argument, so a new
            ' link is refused when any stored link already covers all its PUN and attribute pairs.
            If IndexOf(ContainerLinkItem) = -1 Then
                Return List.Add(ContainerLinkItem)
            Else
                MsgBox(String.Format(ResAltaLin.ErrorAlreadyInList, "ContainerLink", ContainerLinkItem.ToString), MsgBoxStyle.Exclamation)
                Return -1
            End If
        End Function

        Public Sub Remove(ByVal Index As Integer)
            If Index > Count - 1 Or Index < 0 Then
                MsgBox(String.Format(ResAltaLin.ErrorWrongIndexNumber, MethodInfo.GetCurrentMethod.DeclaringType.Name, MethodInfo.GetCurrentMethod.Name, Index.ToString), MsgBoxStyle.Exclamation)
            Else
                List.RemoveAt(Index)
            End If
        End Sub
        Public Sub Remove(ByVal ContainerLink As ContainerLink)
            Dim Index As Integer
            Index = IndexOf(ContainerLink)
            If Index = -1 Then
                MsgBox(String.Format(ResAltaLin.ErrorWrongIndexNumber, MethodInfo.GetCurrentMethod.DeclaringType.Name, MethodInfo.GetCurrentMethod.Name, ContainerLink.ToString), MsgBoxStyle.Exclamation)
            Else
                Remove(Index)
            End If
        End Sub
        Public Sub Remove(ByVal PUN As String)
            Dim nIndex As Integer
            nIndex = 0
            ' Repeats the search from the start after each removal, so every link that contains
            ' PUN is removed, not only the first; the loop ends when IndexOf returns -1.
            Do
                nIndex = Me.IndexOf(PUN)
                If nIndex >= 0 Then
                    Me.Remove(nIndex)
                End If
            Loop While (nIndex <> -1)
        End Sub

        Public Function Contains(ByVal ContainerLink As ContainerLink) As Boolean
            If IndexOf(ContainerLink) = -1 Then
                Return False
            Else
                Return True
            End If
        End Function
        Public Function Contains(ByVal PUN As String) As Boolean
            If IndexOf(PUN) = -1 Then
                Return False
            Else
                Return True
            End If
        End Function

        Public Sub Replace(ByVal OldPUN As String, ByVal NewPUN As String)
            ' Returning on equal PUNs is required: replacing a PUN by itself would leave Contains
            ' true forever and the loop below would never end.
            If (OldPUN = NewPUN) Then Exit Sub
            Do While (Me.Contains(OldPUN))
                ' Each pass rewrites only the first link still containing OldPUN; the loop relies
                ' on PUNList.Replace removing OldPUN from that link so the search moves on.
                Me.Item(Me.IndexOf(OldPUN)).PUNList.Replace(OldPUN, NewPUN)
            Loop
        End Sub

        Public Function GetLinkListFromPUN(ByVal PUN1 As String, ByVal PUN2 As String) As ContainerLinkList
            'Gibt eine ContainerLinkList zurück, die alle Links zwischen PUN1 und PUN2 enthält
            Dim Index As Integer
            Dim LinkListFromPUN As ContainerLinkList
            LinkListFromPUN = New ContainerLinkList
            For Index = 0 To Count - 1
                ' A link qualifies only when its PUNList holds both PUNs; the result is a new list
                ' referring to the same link objects, and each goes through Add, so its duplicate
                ' check applies.
                If Item(Index).PUNList.Contains(PUN1) And Item(Index).PUNList.Contains(PUN2) Then
                    LinkListFromPUN.Add(Item(Index))
                End If
            Next
            Return LinkListFromPUN
        End Function

        Public Function GetLinkListFromPUN(ByVal PUN As String) As ContainerLinkList
            'Gibt eine ContainerLinkList zurück, die alle Links enthält, an denen PUN beteiligt ist
            Dim Index As Integer
            Dim LinkListFromPUN As ContainerLinkList
            LinkListFromPUN = New ContainerLinkList
            For Index = 0 To Count - 1
                If Item(Index).PUNList.Contains(PUN) Then
                    LinkListFromPUN.Add(Item(Index))
                End If
            Next
            Return LinkListFromPUN
        End Function

        Private Overloads Function IndexOf(ByVal ContainerLinkItem As ContainerLink) As Integer
            Dim i As Integer
            For i = 0 To Count - 1
                If Me.Item(i).IsEqualTo(ContainerLinkItem) Then
                    Return i
                End If
            Next
            Return -1
        End Function
        ''' <summary>
        ''' Returns the first link whose PUNList contains PUN, or -1; both Remove(PUN) and Replace
        ''' depend on this returning -1 once no link refers to PUN.
        ''' </summary>
        Private Overloads Function IndexOf(ByVal PUN As String) As Integer
            Dim i As Integer
            For i = 0 To Count - 1
                If Me.Item(i).PUNList.Contains(PUN) Then
                    Return i
                End If
            Next
            Return -1
        End Function

    End Class

End Namespace
