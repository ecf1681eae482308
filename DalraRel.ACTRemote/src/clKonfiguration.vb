Imports System.IO
Imports System.Xml.Serialization

''' <summary>
'''   Hält die Konfigurationsparameter eines Moduls
''' </summary>
Public Class clKonfiguration

#Region " Konfigurationseinstellungen "
  ''' <summary>
  '''   Bereich: Remoting
  '''   Legt den Port fest, über den das Remoting laufen soll
  ''' </summary>
  Public Port As Integer = 7169
#End Region

#Region " Methoden "
  ''' <summary>
  '''   Speichert die aktuellen Konfigurationseinstellungen an die angegebene Stelle
  ''' </summary>
  ''' <param name="sPath">Der Pfad zu dem Ort, wo die Konfiguration gespeichert werden soll.</param>
  Public Sub Save(ByVal sPath As String)
    Dim oFolder As DirectoryInfo
    Dim swKonfiguration As StreamWriter = Nothing

    Try
      'Ordner anlegen und StreamWriter anlegen
      oFolder = Directory.GetParent(sPath)
      If Not oFolder.Exists Then
        oFolder.Create()
      End If
      Dim serializer As New XmlSerializer(GetType(clKonfiguration))
      'XmlSerializer enthaelt die Angaben, wie was serialisiert wird. Er muss wissen, welche
      'Klasse er serialisieren soll.

      'Speicherort einstellen
      swKonfiguration = New StreamWriter(sPath)

      'Serialize serialisiert dieses Objekt (Me) und schreibt es direkt in den StreamWriter
      serializer.Serialize(swKonfiguration, Me)
    Catch ex As Exception
      Throw New Exception("Die Konfigurations Datei '" & sPath & "' konnte nicht gespeichert werden.", ex)
    Finally
      If Not swKonfiguration Is Nothing Then
        swKonfiguration.Close()
      End If
    End Try
  End Sub

  ''' <summary>
  '''   Lädt die Konfigurationseinstellungen des Moduls vom angegebenen Ort
  ''' </summary>
  ''' <param name="sPath">Der Speicherort der Konfiguration</param>
  ''' <returns>Die geladenen Konfigurationsparameter in einem clKonfiguration-Objekt</returns>
  Public Shared Function Load(ByVal sPath As String) As clKonfiguration
    Dim srKonfiguration As StreamReader = Nothing

    Try
      If Not File.Exists(sPath) Then
        ' Default-Werte, wenn Konfigurationsdatei nicht vorhanden
        Return New clKonfiguration
      End If
      Dim serializer As New XmlSerializer(GetType(clKonfiguration))

      srKonfiguration = New StreamReader(sPath)

      Return CType(serializer.Deserialize(srKonfiguration), clKonfiguration)
    Catch ex As Exception
      Throw New Exception("Die Konfigurationsdatei '" & sPath & "' konnte nicht geladen werden.", ex)
    Finally
      If Not srKonfiguration Is Nothing Then
        srKonfiguration.Close()
      End If
    End Try
  End Function
#End Region

End Class
