''' <summary>
''' Keeps a value clamped between a minimum and a maximum, while Status decides what Value reports:
''' the stored value in Standard, the minimum when minimized and the maximum when maximized. Moving
''' a bound past the stored value drags the value along, and moving it past the other bound drags
''' that bound too.
''' </summary>
Public Class MinMaxManager
    Private m_Status As Status
    Private m_MinValue As Integer
    Private m_MaxValue As Integer
    Private m_CurrentValue As Integer

    Public Property Status() As Status
        Get
            Return m_Status
        End Get
        Set(ByVal Value As Status)
            m_Status = Value
        End Set
    End Property

    Public Property Value() As Integer
        Get
            ' A Status outside the three cases falls through and returns 0.
            Select Case m_Status
                Case Status.Standard
                    Return m_CurrentValue
                Case Status.Minimized
                    Return m_MinValue
                Case Status.Maximized
                    Return m_MaxValue
            End Select
        End Get
        Set(ByVal Value As Integer)
            ' Writes are ignored unless Status is Standard, so the stored value is kept and
            ' reported again once Status is back to Standard.
            If m_Status = Status.Standard Then

                If Value < m_MinValue Then
                    m_CurrentValue = m_MinValue
                ElseIf Value > m_MaxValue Then
                    m_CurrentValue = m_MaxValue
                Else
                    m_CurrentValue = Value
                End If

            End If

        End Set
    End Property

    Public Property Minimum() As Integer
        Get
            Return m_MinValue
        End Get
        Set(ByVal Value As Integer)
            ' With minimum 0, maximum 100 and value 50, setting 60 makes minimum and value 60;
            ' setting 150 makes all three 150.
            If Value > m_CurrentValue Then
                If Value > m_MaxValue Then
                    m_MinValue = Value
                    m_MaxValue = Value
                    m_CurrentValue = Value
                Else
                    m_MinValue = Value
                    m_CurrentValue = Value
                End If
            Else
                m_MinValue = Value
            End If
        End Set
    End Property

    Public Property Maximum() As Integer
        Get
            Return m_MaxValue
        End Get
        Set(ByVal Value As Integer)
            ' Mirror of Minimum: with 0, 100 and value 50, setting 40 makes maximum and value 40;
            ' setting -10 makes all three -10.
            If Value < m_CurrentValue Then
                If Value < m_MinValue Then
                    m_MaxValue = Value
                    m_MinValue = Value
                    m_CurrentValue = Value
                Else
                    m_MaxValue = Value
                    m_CurrentValue = Value
                End If
            Else
                m_MaxValue = Value
            End If
        End Set
    End Property
End Class

''' <summary>
''' State of a pane that a MinMaxManager sizes.
''' </summary>
Public Enum Status
    Standard
    Minimized
    Maximized
End Enum
