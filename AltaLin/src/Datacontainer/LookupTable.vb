Namespace Datacontainer
    ''' <summary>
    ''' The table holds lookup values whose IDs are unique. Only Add enforces this; the index setter
    ''' does not check it.
    ''' </summary>
    <Serializable()> Public Class LookupTable
        Inherits System.Collections.CollectionBase

        Default Public Property Item(ByVal Index As Integer) As LookupValue
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            ' Beschreibung: Funktion gibt den Lookup-Wert bzw. legt diesen fest
            ' Für-Parameter:
            '   Index = Index des Lookupvalues
            ' Gibt zurück:
            '   Lookup-Wert
            '-------------------------------------------------------------------
            Get
                Return DirectCast(List.Item(Index), LookupValue)
            End Get
            Set(ByVal Value As LookupValue)
                List.Item(Index) = Value
            End Set
        End Property
        ''' <summary>
        ''' Returns Nothing for an unknown ID instead of throwing an exception.
        ''' </summary>
        Default Public Property Item(ByVal ID As String) As LookupValue
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            ' Beschreibung: Funktion gibt den Lookup-Wert bzw. legt diesen fest
            ' Für-Parameter:
            '   ID = Schlüssel des Lookupvalues
            ' Gibt zurück:
            '   Lookup-Wert
            '-------------------------------------------------------------------
            Get
                Dim lIndex As Integer = Me.IndexOf(ID)
                If lIndex = -1 Then
                    Return Nothing
                Else
                    Return Me(lIndex)
                End If
            End Get
            Set(ByVal Value As LookupValue)
                ' An unknown ID is silently ignored here. The setter never adds a new entry.
                Dim lIndex As Integer = Me.IndexOf(ID)
                If lIndex > -1 Then
                    Me(lIndex) = Value
                End If
            End Set
        End Property

        Public Overloads Function Add(ByVal Item As LookupValue) As Integer
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            ' Beschreibung: Funktion dient zur Anfügung eines (neuen) LookupValues
            ' Für-Parameter:
            '   Item = Neuer Lookup-Value
            ' Gibt zurück:
            '   Index des neuen Lookup-Values
            '-------------------------------------------------------------------
            If Not Me.Contains(Item) Then
                Return List.Add(Item)
            Else
                ' A duplicate ID shows a message box and returns -1 instead of an index. Callers
                ' must check for -1, and the box also appears in non-interactive use.
                MsgBox(String.Format(ResAltaLin.ErrorAlreadyInList, "LookupValue", Item.ToString), MsgBoxStyle.Exclamation)
                Return -1
            End If
        End Function
        ''' <summary>
        ''' ID and Value are both converted with ToString, so neither may be Nothing. For example,
        ''' the number 3 becomes the ID "3".
        ''' </summary>
        Public Overloads Function Add(ByVal ID As Object, ByVal Value As Object) As Integer
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            ' Beschreibung: Funktion dient zur Anfügung eines (neuen) LookupValues
            ' Für-Parameter:
            '   ID = Schlüssel
            '   Value = Wert
            ' Gibt zurück:
            '   Index des neuen Lookup-Values
            '-------------------------------------------------------------------
            Dim lvItem As New LookupValue(ID.ToString, Value.ToString)
            Return Add(lvItem)
        End Function
        ''' <summary>
        ''' Two values count as equal when their IDs match. Value is not compared.
        ''' </summary>
        Public Function Contains(ByVal LookupValue As LookupValue) As Boolean
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            ' Beschreibung: Funktion prüft, ob der angebende Lookup-Wert schon vorhanden ist
            ' Für-Parameter:
            '   LookupValue = Lookup-Wert
            '
            ' Gibt zurück:
            '   True = lookupWert schon vorhanden
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            If Me.IndexOf(LookupValue.ID) = -1 Then
                Return False
            Else
                Return True
            End If
        End Function
        ''' <summary>
        ''' This is a linear search that returns the first matching ID. The cost grows with Count,
        ''' and every Add pays it.
        ''' </summary>
        Private Function IndexOf(ByVal ID As String) As Integer
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            ' Beschreibung: Funktion ermittelt den Index zu einem Schlüssel
            ' Für-Parameter:
            '   ID = Schlüssel
            '
            ' Gibt zurück:
            '   Index des Schlüssels
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            For lLookupValue As Integer = 0 To Me.Count - 1
                If Me(lLookupValue).ID = ID Then
                    Return lLookupValue
                End If
            Next
            Return -1
        End Function
    End Class
End Namespace
