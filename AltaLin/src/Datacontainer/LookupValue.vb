Namespace Datacontainer
    ''' <summary>
    ''' The parameterless constructor is kept for serialization. It starts both fields as empty
    ''' strings instead of Nothing.
    ''' </summary>
    <Serializable()> Public Class LookupValue
        Private m_sID As String
        Private m_sValue As String

        Public Sub New()
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            ' Beschreibung: Konstruktor
            '-------------------------------------------------------------------
            m_sID = String.Empty
            m_sValue = String.Empty
        End Sub
        Public Sub New(ByVal Key As String, ByVal Value As String)
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            ' Beschreibung: Konstruktor
            '-------------------------------------------------------------------
            Me.New()
            m_sID = Key
            m_sValue = Value
        End Sub
        ''' <summary>
        ''' LookupTable tests ID uniqueness only in Add. Changing the ID of an item already in a
        ''' table is not checked again.
        ''' </summary>
        Public Property ID() As String
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            ' Beschreibung: Funktion dient zur Rückgabe/Festlegung des Schlüssels des Lookupwertes
            '-------------------------------------------------------------------
            Get
                Return m_sID
            End Get
            Set(ByVal Value As String)
                m_sID = Value
            End Set
        End Property
        Public Property Value() As String
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            ' Beschreibung: Funktion dient zur Rückgabe/Festlegung des Wertes des Lookupwertes
            '-------------------------------------------------------------------
            Get
                Return m_sValue
            End Get
            Set(ByVal Value As String)
                m_sValue = Value
            End Set
        End Property
        Public Overrides Function ToString() As String
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            ' Beschreibung: Funktion gibt den Lookup als formatierten String zurück
            ' Gibt zurück:
            '   Lookupwert als String
            '-------------------------------------------------------------------
            ' For example, ID "1" with Value "Yes" gives "1 (Yes)". LookupTable's duplicate
            ' message uses this text.
            Return String.Format("{0} ({1})", m_sID, m_sValue)
        End Function
    End Class
End Namespace
