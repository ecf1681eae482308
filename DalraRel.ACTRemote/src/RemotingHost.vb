Imports Microsoft.Win32

Imports System.Collections
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp

Imports System.Runtime.Serialization.Formatters

''' <summary>
'''   Kapselt alle Plugin spezifischen Remoting-Funktionaltäten
''' </summary>
Public Class RemotingHost
  Private m_sRemotingName As String
  Private m_sRemotingURL As String

  Private m_oServerChannel As TcpServerChannel
  Private m_sServerChannelName As String
  Private m_sRemotingServerObjectName As String

  Private WithEvents m_oACTApp As Act.UI.ActApplication
  Private m_oRemotingObject As DalraRel.ACTRemote.Remote.ACTApp
  Private m_oRemotingObjectRef As ObjRef


  ' Basis-Pfad, unter dem alle Remoting-Einträge für das Plugin stehen
  Private Const sRegKeyBasis As String = "SOFTWARE\DalraRel\Remoting"

  ' Name des Wertes für die m_sRemotingURL
  Private Const sRegValueRemotingURL As String = "RemotingURL"


#Region " Konstruktoren / Destruktoren "
  Public Sub New()
    m_sRemotingName = String.Empty
    m_sRemotingURL = String.Empty
    m_oServerChannel = Nothing
    m_sServerChannelName = String.Empty
    m_sRemotingServerObjectName = String.Empty
    m_oRemotingObject = Nothing
    m_oRemotingObjectRef = Nothing
  End Sub

  Friend Sub New(ByVal RemotingName As String, ByVal ACTApp As Act.UI.ActApplication)
    m_sRemotingName = RemotingName
    m_oACTApp = ACTApp

    ' Remoting-Hostobjekt kreieren
    m_oRemotingObject = New DalraRel.ACTRemote.Remote.ACTApp(m_oACTApp)

    ' Namen des ServerObjekts und des ServerChannels generieren
    m_sRemotingServerObjectName = String.Format("{0}_{1}", m_sRemotingName, FilteredUsername())
    m_sServerChannelName = String.Format("ServerChannel_{0}_{1}", m_sRemotingName, FilteredUsername())
  End Sub
#End Region


  ''' <summary>
  '''   Baut das Remoting-Objekt auf
  ''' </summary>
  Public Sub Activate()
    If m_sRemotingName <> String.Empty AndAlso Not m_oRemotingObject Is Nothing Then
      'ServerChannel erstellen
      Dim iPort As Integer = 0 ' Systemzugewiesener freier Port
      Dim oServerChannelSinkProvider As New BinaryServerFormatterSinkProvider
      oServerChannelSinkProvider.TypeFilterLevel = TypeFilterLevel.Low

      ' Versuch, einen Server Channel anzulegen
      Try
        Dim oChannelProperties As New Hashtable
        oChannelProperties("name") = m_sServerChannelName
        oChannelProperties("port") = iPort
        ' Nur lokal erreichbar: Channel an die Loopback-Adresse binden
        oChannelProperties("bindTo") = "127.0.0.1"
        oChannelProperties("rejectRemoteRequests") = True
        m_oServerChannel = New TcpServerChannel(oChannelProperties, oServerChannelSinkProvider)
      Catch oExcp As Exception
        MsgBox(String.Format("Es ist ein Fehler beim Erstellen des TcpServerChannels für das Remoting-Objekt von '{0}' aufgetreten.", m_sRemotingName) & vbCrLf & oExcp.Message, MsgBoxStyle.Exclamation)
        GoTo Abbauen
      End Try

      'ServerChannel registrieren
      Try
        ChannelServices.RegisterChannel(m_oServerChannel, False)
      Catch oExcp As Exception
        MsgBox(String.Format("Es ist ein Fehler beim Registrieren des TcpServerChannels für das Remoting-Objekt von '{0}' aufgetreten.", m_sRemotingName) & vbCrLf & oExcp.Message, MsgBoxStyle.Exclamation)
        GoTo Abbauen
      End Try

      'Marshall RemotingObject 
      Try
        m_oRemotingObjectRef = RemotingServices.Marshal(m_oRemotingObject, m_sRemotingServerObjectName)
      Catch oExcp As Exception
        MsgBox(String.Format("Es ist ein Fehler beim Marshaling für das Remoting-Objekt von '{0}' aufgetreten.", m_sRemotingName) & vbCrLf & oExcp.Message, MsgBoxStyle.Exclamation)
        GoTo Abbauen
      End Try

      m_sRemotingURL = String.Format("{0}/{1}", m_oServerChannel.GetChannelUri(), m_sRemotingServerObjectName)

      ' URL in Registry eintragen
      SetRemotingURLInRegistry()
      Exit Sub
    End If

Abbauen:
    If Not m_oRemotingObjectRef Is Nothing Then
      RemotingServices.Disconnect(m_oRemotingObject)
      m_oRemotingObjectRef = Nothing
    End If

    If Not m_oServerChannel Is Nothing Then
      If ChannelServices.GetChannel(m_sServerChannelName) IsNot Nothing Then
        ChannelServices.UnregisterChannel(m_oServerChannel)
      End If
      m_oServerChannel = Nothing
    End If
  End Sub

  ''' <summary>
  '''   Baut das Remoting-Objekt ab
  ''' </summary>
  Public Sub Deactivate()
    If IsActive Then
      ' RemotingObjekt selbst unveröffentlichen
      If Not m_oRemotingObjectRef Is Nothing Then
        RemotingServices.Disconnect(m_oRemotingObject)
        m_oRemotingObjectRef = Nothing
      End If

      If Not m_oServerChannel Is Nothing Then
        If ChannelServices.GetChannel(m_sServerChannelName) IsNot Nothing Then
          ChannelServices.UnregisterChannel(m_oServerChannel)
        End If
        m_oServerChannel = Nothing
      End If
    End If
  End Sub

  ''' <summary>
  '''   Rückmeldung ob der Remoting-Server aktiv ist
  ''' </summary>
  ''' <value>Teilt mit, ob der Remoting-Server für das Plugin aktiv ist</value>
  ''' <returns>       True, wenn der Remoting-Server läuft
  '''             False, wenn er nicht läuft
  ''' </returns>
  Public ReadOnly Property IsActive() As Boolean
    Get
      If m_sRemotingName.Length = 0 Then Return False
      If m_sServerChannelName.Length = 0 Then Return False
      If m_oRemotingObject Is Nothing Then Return False
      If m_oServerChannel Is Nothing Then Return False
      If ChannelServices.GetChannel(m_sServerChannelName) Is Nothing Then Return False
      If RemotingServices.GetObjectUri(m_oRemotingObject).Length = 0 Then Return False
      If m_oRemotingObjectRef Is Nothing Then Return False

      Return True
    End Get
  End Property

  ''' <summary>
  '''   Die URL des Remoting-Objekts
  ''' </summary>
  ''' <value>Ein Wert vom Typ String</value>
  ''' <returns>Ein Wert vom Typ String</returns>
  ''' <remarks>
  '''   Die URL kann erst ermittelt werden, wenn IsActive=True ist.
  ''' </remarks>
  Public ReadOnly Property URL() As String
    Get
      Return m_sRemotingURL
    End Get
  End Property

  ''' <summary>
  '''   Der Name des Remoting-Objekts
  ''' </summary>
  ''' <value>Ein Wert vom Typ String</value>
  ''' <returns>Ein Wert vom Typ String</returns>
  ''' <remarks>
  '''   Der Name des Remoting-Objekts kann immer abgefragt werden.
  ''' </remarks>
  Public ReadOnly Property Name() As String
    Get
      Return m_sRemotingName
    End Get
  End Property

  ''' <summary>
  '''   Liefert Informationen zu den aktiven Channels dieses Plugins
  ''' </summary>
  ''' <returns>Ein Wert vom Typ String</returns>
  Public ReadOnly Property ServerChannelInfo() As String
    Get
      Dim sInfo As String = ""

      If IsActive Then
        Dim sURL As String
        With m_oServerChannel
          sInfo += "ServerChannel" & vbCrLf
          sInfo += "Name: " & .ChannelName & vbCrLf
          sInfo += "Data: " & .ChannelData.ToString & vbCrLf
          sInfo += "Priority: " & .ChannelPriority.ToString & vbCrLf
          sInfo += "Uri: " & .GetChannelUri & vbCrLf

          For Each sURL In .GetUrlsForUri(.GetChannelUri)
            sInfo += "Url: " & sURL & vbCrLf
          Next
        End With
      End If

      Return sInfo
    End Get
  End Property

  ''' <summary>
  '''   Speichert die URL des Remoting-Objekts in der Registry dort, wo das ClientPlugin sie auslesen kann
  ''' </summary>
  Private Sub SetRemotingURLInRegistry()
    Dim oACTRemoteKey As RegistryKey
    Dim sSubKeyPath As String = sRegKeyBasis & "\" & m_sRemotingName

    Try
      oACTRemoteKey = Registry.CurrentUser.CreateSubKey(sSubKeyPath)
      Using oACTRemoteKey
        oACTRemoteKey.SetValue(sRegValueRemotingURL, m_sRemotingURL)
      End Using
    Catch ex As Exception
      MsgBox(String.Format("Es konnte nicht der Wert '{0}' in der Registry unter 'HKCU\{1}\{2}' gesetzt werden.", m_sRemotingURL, sSubKeyPath, sRegValueRemotingURL) & vbCrLf & ex.Message, MsgBoxStyle.Information)
    End Try
  End Sub

  ''' <summary>
  '''   Filtert den Benutzernamen für die Namen von Remoting-Objekt und ServerChannel
  ''' </summary>
  ''' <returns>Der Benutzername, der nur noch Buchstaben (a-z, A-Z) und Ziffern enthält
  ''' </returns>
  Private Function FilteredUsername() As String
    Dim sAllowedChars As String = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789"
    Dim sFilteredUsername As String = String.Empty
    Dim i As Integer

    ' Die einzelnen Zeichen des Benutzernamens überprüfen
    For i = 0 To Environment.UserName.Length - 1
      If sAllowedChars.IndexOf(Environment.UserName(i)) >= 0 Then
        sFilteredUsername += Environment.UserName(i)
      End If
    Next

    Return sFilteredUsername
  End Function

  ''' <summary>
  '''   Fragt in der Registry die URL des Remoting-Objekts des ACT ab und gibt ihn zurück
  ''' </summary>
  Public Function GetRemotingURL() As String
    Dim oACTRemoteKey As RegistryKey
    Dim sSubKeyPath As String = sRegKeyBasis & "\" & m_sRemotingName

    oACTRemoteKey = Registry.CurrentUser.OpenSubKey(sSubKeyPath)
    If Not oACTRemoteKey Is Nothing Then
      Using oACTRemoteKey
        Return CStr(oACTRemoteKey.GetValue(sRegValueRemotingURL, ""))
      End Using
    End If

    Return ""
  End Function

End Class
