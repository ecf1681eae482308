' Collects error text for a derived class in two forms: a full message and a short one. Each
' SetError overload passes its arguments to the five-parameter SetError. That method appends the
' formatted text to both messages. The full message also gets the exception text, the calling
' method's name and any nested object's full message. HasAnError, ClearError and
' WriteErrorToEventLog all read or reset the same two fields, so errors pile up, one per line,
' until a derived class calls ClearError.
Option Explicit On
Option Strict On
Option Infer On

Imports System.Diagnostics

Public MustInherit Class BaseErrorMessage

    ''' <summary>
    ''' Full text: message, exception text, source line and nested errors.
    ''' </summary>
    Private m_sErrorMessage As String = String.Empty
    ''' <summary>
    ''' Only the formatted messages, without exception text, source or nested errors.
    ''' </summary>
    Private m_sShortErrorMessage As String = String.Empty

    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property ErrorMessage() As String
        Get
            Return m_sErrorMessage
        End Get
    End Property

    <ComponentModel.Browsable(False)> _
Public ReadOnly Property ShortErrorMessage() As String
        Get
            Return m_sShortErrorMessage
        End Get
    End Property

    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property HasAnError() As Boolean
        Get
            ' Every SetError call adds the source line here, so this turns True after any call,
            ' even one with an empty message.
            Return m_sErrorMessage.Length <> 0
        End Get
    End Property

    Public Sub SetError(ByVal Message As String)
        ' Args is passed as Nothing, so Message is appended as it is and any braces in it are not
        ' treated as format placeholders.
        SetError(Nothing, Nothing, Message, Nothing)
    End Sub

    Public Sub SetError(ByVal Message As String, ByVal ParamArray Args As Object())
        SetError(Nothing, Nothing, Message, Args)
    End Sub

    Public Sub SetError(ByVal CurrentException As Exception, ByVal Message As String, ByVal ParamArray Args As Object())
        SetError(Nothing, CurrentException, Message, Args)
    End Sub

    Public Sub SetError(ByVal oSubError As BaseErrorMessage, ByVal Message As String, ByVal ParamArray Args As Object())
        SetError(oSubError, Nothing, Message, Args)
    End Sub

    Public Sub SetError(ByVal oSubError As BaseErrorMessage, ByVal CurrentException As Exception, ByVal Message As String, ByVal ParamArray Args As Object())
        ' Frame 2 skips this method and its direct caller. Through one of the shorter overloads,
        ' it names the code that called that overload. Calling this overload directly, it names
        ' the method one level higher.
        Dim st As New StackFrame(2)
        Dim StackInfo As String = String.Format("({0}: {1}.{2})", ResAltaLin.ErrorSource, st.GetMethod.ReflectedType.Name, st.GetMethod.Name)

        ' A newline goes before each new entry, so errors already recorded stay one per line.
        If String.IsNullOrEmpty(m_sShortErrorMessage) = False Then
            m_sShortErrorMessage &= vbNewLine
        End If

        If String.IsNullOrEmpty(m_sErrorMessage) = False Then
            m_sErrorMessage &= vbNewLine
        End If

        ' A missing or empty Args list keeps Message as literal text. Only a non-empty list runs
        ' String.Format, which throws if the placeholders do not match the arguments.
        If Args IsNot Nothing Then
            If Args.Length = 0 Then
                m_sErrorMessage &= Message
                m_sShortErrorMessage &= Message
            Else
                m_sErrorMessage &= String.Format(Message, Args)
                m_sShortErrorMessage &= String.Format(Message, Args)
            End If
        Else
            m_sErrorMessage &= Message
            m_sShortErrorMessage &= Message
        End If


        ' The exception text and the nested error go only into the full message, so
        ' ShortErrorMessage stays fit for display to users.
        If CurrentException IsNot Nothing Then
            m_sErrorMessage &= " " & CurrentException.Message
        End If

        m_sErrorMessage &= vbNewLine & StackInfo

        If oSubError IsNot Nothing Then
            If oSubError.ErrorMessage <> String.Empty Then
                m_sErrorMessage &= vbNewLine & vbNewLine & oSubError.ErrorMessage
            End If
        End If
    End Sub

    ''' <summary>
    ''' Derived classes call this to reset both messages before a new operation.
    ''' </summary>
    Protected Sub ClearError()
        m_sErrorMessage = String.Empty
        m_sShortErrorMessage = String.Empty
    End Sub

    Public Sub WriteErrorToEventLog(ByVal appName As String, ByVal eltType As EventLogEntryType)
        Dim sEventLogText As String = appName & vbNewLine & m_sErrorMessage
        Dim m_EventLog As EventLog = Nothing
        Try
            ' The entry is written under the event source named appName.
            m_EventLog = New EventLog(String.Empty)
            m_EventLog.Source = appName
            m_EventLog.WriteEntry(sEventLogText, eltType)
        Catch ex As Exception
            ' A failure to write the log is shown in a message box instead of being passed on to
            ' the caller.
            MsgBox(ex.ToString)
        Finally
            If m_EventLog IsNot Nothing Then
                m_EventLog.Dispose()
            End If
        End Try
    End Sub

End Class
