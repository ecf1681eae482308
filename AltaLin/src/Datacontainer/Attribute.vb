' Holds one serializable attribute definition: a display name, an ID, a data type, a format
' string, a value lookup table and flags for selection, locking and uniqueness. The Locked flag
' governs the Selected setter, and IZID derives a prefixed key from ID, which AttributeList uses
' for case-insensitive lookup.
Imports System.Windows.Forms
Imports System.ComponentModel

Namespace Datacontainer
    <Serializable()> Public Class Attribute
        Private m_sName As String
        Private m_sID As String
        Private m_bSelected As Boolean
        Private m_bLocked As Boolean
        Private m_DataType As ModMain.IZDataTypes
        Private m_sFormat As String
        Private m_ValueLookupTable As LookupTable
        Private m_bIsUnique As Boolean


        ''' <summary>
        ''' Starts with empty name, ID and format, unselected, unlocked, not unique, Text as data
        ''' type and a fresh empty LookupTable, so no property reads Nothing until a caller assigns
        ''' it.
        ''' </summary>
        Public Sub New()
            m_sName = String.Empty
            m_sID = String.Empty
            m_bSelected = False
            m_bLocked = False
            Me.IsUnique = False
            m_DataType = ModMain.IZDataTypes.Text
            m_sFormat = String.Empty
            m_ValueLookupTable = New LookupTable
        End Sub

        Public Property Name() As String
            Get
                Return m_sName
            End Get
            Set(ByVal Value As String)
                m_sName = Value
            End Set
        End Property

        Public Property Format() As String
            Get
                Return m_sFormat
            End Get
            Set(ByVal Value As String)
                m_sFormat = Value
            End Set
        End Property

        Public Property Selected() As Boolean
            Get
                Return m_bSelected
            End Get
            Set(ByVal Value As Boolean)
                ' A locked attribute cannot be deselected: any assigned value, True or False,
                ' stores True. Setting Locked alone does not touch the stored flag, so an
                ' attribute locked while unselected still reads False until Selected is next
                ' assigned.
                If m_bLocked = False Then
                    m_bSelected = Value
                Else
                    m_bSelected = True
                End If
            End Set
        End Property

        Public Property Locked() As Boolean
            Get
                Return m_bLocked
            End Get
            Set(ByVal Value As Boolean)
                m_bLocked = Value
            End Set
        End Property

        Public Property ID() As String
            Get
                Return m_sID
            End Get
            Set(ByVal Value As String)
                m_sID = Value
            End Set
        End Property

        Public ReadOnly Property IZID() As String
            Get
                ' The stored ID carries no prefix; it is prepended on each read, so changing ID
                ' changes IZID at once.
                Return ModMain.g_IZAttributeIDPrefix + m_sID
            End Get
        End Property

        Public Property IsUnique() As Boolean
            Get
                Return Me.m_bIsUnique
            End Get
            Set(ByVal Value As Boolean)
                Me.m_bIsUnique = Value
            End Set
        End Property

        Public Property ValueLookupTable() As LookupTable
            Get
                Return Me.m_ValueLookupTable
            End Get
            Set(ByVal Value As LookupTable)
                Me.m_ValueLookupTable = Value
            End Set
        End Property

        ''' <summary>Zugriff auf den Namen des Attributes</summary>
        Public Overrides Function ToString() As String
            Return m_sName
        End Function

    End Class

End Namespace
