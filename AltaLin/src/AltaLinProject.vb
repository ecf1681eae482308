' Holds one project: an ordered list of data containers, a list of meta files and a list of links
' between containers, all saved as XML. Save writes each container to its own meta file, named
' from the project name and the container's PUN, and rebuilds the meta-file list; it then writes
' the project file, which stores that list and the links but not the containers. Load reverses
' this and skips meta files that are gone. The edit methods change the container list, rename or
' delete the matching files, set IsChanged, and report failures through the inherited
' SetError/ClearError/HasAnError state.
Option Explicit On 
Option Strict On
Imports System.IO
Imports AltaLin.Datacontainer
Imports AltaLin.Datacontainer.AdressPLUS


''' <summary>
''' The XML project file receives only the public read-write properties that are not marked
''' XmlIgnore; containers go to separate meta files.
''' </summary>
<Serializable()> _
Public Class AltaLinProject
    Inherits BaseErrorMessage

    Private m_sName As String = String.Empty
    Private m_sFolder As String = String.Empty
    ''' <summary>
    ''' Starts True, so a new project that was never saved counts as changed; only a fully
    ''' successful Save and a Load reset it.
    ''' </summary>
    Private m_bIsChanged As Boolean = True
    ''' <summary>
    ''' Containers in display order, looked up both by PUN and by index; the move methods depend on
    ''' that order.
    ''' </summary>
    Private m_DataContainers As New DataContainerList
    ''' <summary>
    ''' Rebuilt from scratch by every Save, with one entry per container holding the file name and
    ''' the container's type full name, which Load needs to pick the serializer.
    ''' </summary>
    Private m_MetaFiles As New MetaFileList
    ''' <summary>
    ''' Links between containers by PUN; kept in the project file and updated when containers are
    ''' removed or renamed.
    ''' </summary>
    Private m_LinkList As New ContainerLinkList

#Region "--- All Properties ---"
    Public Property Name() As String
        Get
            Return m_sName
        End Get
        Set(ByVal value As String)
            m_sName = value
        End Set
    End Property

    Public Property Folder() As String
        Get
            Return m_sFolder
        End Get
        Set(ByVal value As String)
            m_sFolder = value
        End Set
    End Property

    Public Property MetaFileList() As MetaFileList
        Get
            Return m_MetaFiles
        End Get
        Set(ByVal Value As MetaFileList)
            m_MetaFiles = Value
        End Set
    End Property

    Public Property LinkList() As ContainerLinkList
        Get
            Return m_LinkList
        End Get
        Set(ByVal Value As ContainerLinkList)
            m_LinkList = Value
        End Set
    End Property

    ''' <summary>
    ''' Not persisted; Load sets it to False explicitly after reading.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property IsChanged() As Boolean
        Get
            Return m_bIsChanged
        End Get
        Set(ByVal value As Boolean)
            m_bIsChanged = value
        End Set
    End Property


    ''' <summary>
    ''' Excluded from the project file because each container is serialized into its own meta file
    ''' by Save.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property DataContainer() As DataContainerList
        Get
            Return m_DataContainers
        End Get
        Set(ByVal Value As DataContainerList)
            m_DataContainers = Value
        End Set
    End Property

    Public ReadOnly Property FileName() As String
        Get
            ' Name only, without folder; e.g. project "Demo" gives "Demo." followed by the project
            ' extension resource.
            Return String.Format("{0}.{1}", m_sName, ResAltaLin.FileExtensionProject)
        End Get
    End Property

    Public ReadOnly Property FullFileName() As String
        Get
            ' Joins with a literal backslash, whereas Load builds its path with
            ' Path.DirectorySeparatorChar.
            Return String.Format("{0}\{1}.{2}", m_sFolder, m_sName, ResAltaLin.FileExtensionProject)
        End Get
    End Property

    Public Function GetMetaFileNameFromPUN(ByVal PUN As String) As String
        ' Backslashes in the PUN become hyphens so the PUN stays inside one file-name segment;
        ' e.g. project "P" and PUN "A\B" give "P.A-B." plus the meta-data extension.
        Dim sPUN As String = PUN.Replace("\", "-")
        Return String.Format("{0}.{1}.{2}", m_sName, sPUN, ResAltaLin.FileExtensionMetaData)
    End Function

    ''' <summary>
    ''' Meta file path inside the project folder; RemoveDataContainer and EditDataContainer use it
    ''' to find files on disk.
    ''' </summary>
    Public Function GetMetaFileFullPathFromPUN(ByVal PUN As String) As String
        Dim sMetaFileName As String = GetMetaFileNameFromPUN(PUN)
        Return String.Format("{0}\{1}", m_sFolder, sMetaFileName)
    End Function

    ''' <summary>
    ''' Same naming pattern as the meta file but with the table-data extension, so both files of one
    ''' container share the "Name.PUN." prefix.
    ''' </summary>
    Public Function GetFoxFileNameFromPUN(ByVal PUN As String) As String
        Dim sPUN As String = PUN.Replace("\", "-")
        Return String.Format("{0}.{1}.{2}", m_sName, sPUN, ResAltaLin.FileExtensionTableData)
    End Function

    Public Function GetFoxFileFullPathFromPUN(ByVal PUN As String) As String
        Dim sFoxFileName As String = GetFoxFileNameFromPUN(PUN)
        Return String.Format("{0}\{1}", m_sFolder, sFoxFileName)
    End Function
#End Region 'All Properties

#Region "--- Save/Load ---"

    ''' <summary>
    ''' Writes every container to its meta file and then the project file; on any failure it sets
    ''' the error and returns without clearing IsChanged.
    ''' </summary>
    Public Sub Save()
        ClearError()
        ' The meta list is rebuilt below, so a failure part way leaves it holding only the
        ' containers saved before the failing one.
        Me.m_MetaFiles.Clear()
        For Each dc As Datacontainer.IDataContainer In Me.m_DataContainers
            Dim sMetaFile As String = GetMetaFileNameFromPUN(dc.PUN)
            Dim sMetaFileFullPath As String = GetMetaFileFullPathFromPUN(dc.PUN)
            Try
                ' The serializer is built for the runtime type, so members of the concrete
                ' container class are written; that type's full name is stored for Load.
                Dim s As New System.Xml.Serialization.XmlSerializer(dc.GetType)
                Using w As New System.IO.StreamWriter(sMetaFileFullPath)
                    s.Serialize(w, dc)
                End Using
                Me.m_MetaFiles.Add(sMetaFile, dc.GetType.FullName)
            Catch ex As Exception
                SetError(String.Format(String.Format(ResAltaLin.MessageErrorWhileSavingMetaFile, sMetaFile), New Object() {}) & vbCrLf & ex.Message)

                Exit Sub
            End Try
        Next

        ' The project file is written last so that the meta list it contains names only files that
        ' were just written.
        If SaveProjectFileOnly() = False Then
            Exit Sub
        End If


        ' Cleared only after both the meta files and the project file were written.
        m_bIsChanged = False

    End Sub

    ''' <summary>
    ''' Serializes this object (name, folder, meta list and link list) to FullFileName. It returns
    ''' False with the error set on failure and does not touch IsChanged.
    ''' </summary>
    Public Function SaveProjectFileOnly() As Boolean
        Try
            Using aw As New System.IO.StreamWriter(FullFileName)
                Dim s As New System.Xml.Serialization.XmlSerializer(Me.GetType)
                s.Serialize(aw, Me)
            End Using
        Catch ex As Exception
            SetError(String.Format(String.Format(ResAltaLin.MessageErrorWhileSavingProjectFile, FullFileName), New Object() {}) & vbCrLf & ex.Message)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Shared factory. Errors go to message boxes rather than the error state because no instance
    ''' exists yet; an unreadable project file returns Nothing.
    ''' </summary>
    Public Shared Function Load(ByVal Folder As String, ByVal ProjectFile As String) As AltaLinProject
        Dim ar As System.IO.StreamReader = Nothing

        Dim sProjectFileFullPath As String = Folder & System.IO.Path.DirectorySeparatorChar & ProjectFile

        Dim aAltaLinProject As AltaLinProject
        Try
            Dim s As New System.Xml.Serialization.XmlSerializer(GetType(AltaLinProject))

            ar = New System.IO.StreamReader(sProjectFileFullPath)
            aAltaLinProject = CType(s.Deserialize(ar), AltaLinProject)
            ar.Close()
            ' Folder comes from the argument, not from the file, so a project folder that was
            ' moved still resolves its meta files.
            aAltaLinProject.Folder = Folder
        Catch ex As Exception
            If ar IsNot Nothing Then ar.Close()
            MsgBox(String.Format(ResAltaLin.MessageErrorWhileLoadingProjectFile, sProjectFileFullPath) & vbCrLf & ex.Message)
            Return Nothing
        End Try

        ' Removing from MetaFileList inside For Each would break the enumeration, so after each
        ' removal the pass exits and starts again. The Contains(PUN) check keeps containers loaded
        ' in earlier passes from being added twice. The loop ends after a pass that removes
        ' nothing.
        Dim bRemovedMetaFile As Boolean
        Do
            bRemovedMetaFile = False
            For Each m As MetaFile In aAltaLinProject.MetaFileList
                Try
                    Dim sMeteFile As String = Folder & Path.DirectorySeparatorChar & m.Name
                    If System.IO.File.Exists(sMeteFile) = True Then
                        ' The stored full name carries no assembly part, so Type.GetType resolves
                        ' it only against this assembly and the core library.
                        Dim t As Type = Type.GetType(m.DataContainerType)
                        Dim s As New System.Xml.Serialization.XmlSerializer(t)
                        ar = New System.IO.StreamReader(sMeteFile)
                        Dim dc As IDataContainer = CType(s.Deserialize(ar), IDataContainer)
                        ar.Close()
                        If aAltaLinProject.DataContainer.Contains(dc.PUN) = False Then
                            aAltaLinProject.DataContainer.Add(dc)
                        End If
                    Else
                        ' Entries whose file is missing are dropped from the list; a file that
                        ' exists but fails to deserialize is only reported in the Catch and keeps
                        ' its entry.
                        aAltaLinProject.MetaFileList.Remove(m)
                        bRemovedMetaFile = True
                        Exit For
                    End If
                Catch ex As Exception
                    If ar IsNot Nothing Then ar.Close()
                    MsgBox(String.Format(String.Format(ResAltaLin.MessageErrorWhileLoadingMetaFile, m.Name), New Object() {}) & vbCrLf & ex.Message)
                End Try
            Next
        Loop While bRemovedMetaFile = True

        aAltaLinProject.IsChanged = False

        Dim aContainerManager As New Datacontainer.ACT7.ContainerManager

        ' Every loaded project goes through the ACT7 container manager's ValidateDataContainerList
        ' with its link list, whatever container types it holds.
        aContainerManager.ValidateDataContainerList(aAltaLinProject.DataContainer, aAltaLinProject.LinkList)

        Return aAltaLinProject
    End Function

    ''' <summary>
    ''' Copies the project files under a new name and/or folder; this instance keeps its own Name
    ''' and Folder afterwards.
    ''' </summary>
    Public Sub SaveCopyAs(ByVal NewProjectName As String, ByVal NewFolder As String)
        ClearError()
        ' Identical name and folder would copy files onto themselves, so nothing is done.
        If NewProjectName = Name And NewFolder = Folder Then Exit Sub

        ' Saving first makes the files on disk match memory before they are copied.
        Save()
        If HasAnError = True Then Exit Sub

        Dim sFoxFile As String
        Dim sFoxFileDest As String

        Dim sMetaFile As String
        Dim sMetaFileDest As String

        For i As Integer = 0 To m_MetaFiles.Count - 1
            sMetaFile = Folder & Path.DirectorySeparatorChar & m_MetaFiles(i).Name
            ' Destination keeps the part of the meta file name after the project name and prefixes
            ' the new project name.
            sMetaFileDest = NewFolder & Path.DirectorySeparatorChar & NewProjectName & "." & m_MetaFiles(i).NameWithoutProjectName
            ' False means the user declined an overwrite or the copy failed; the remaining files
            ' are not copied.
            If CopyFiles(sMetaFile, sMetaFileDest) = False Then
                Exit Sub
            End If

            sFoxFile = Folder & Path.DirectorySeparatorChar & m_MetaFiles(i).NameOfFoxFile
            sFoxFileDest = NewFolder & Path.DirectorySeparatorChar & NewProjectName & "." & m_MetaFiles(i).NameOfFoxFileWithoutProjectName
            ' A container may have no table file yet, so a missing one is skipped rather than
            ' treated as an error.
            If System.IO.File.Exists(sFoxFile) = True Then
                If CopyFiles(sFoxFile, sFoxFileDest) = False Then
                    Exit Sub
                End If
            End If

        Next i

        Dim sProjectFile As String = FullFileName
        Dim sProjectFileDest As String = String.Format("{0}\{1}.{2}", NewFolder, NewProjectName, ResAltaLin.FileExtensionProject)
        If CopyFiles(sProjectFile, sProjectFileDest) = False Then
            Exit Sub
        End If

        ' The copied project file still lists meta files under the old project name, which is why
        ' its meta list is replaced below before being saved.
        Dim aProject As AltaLinProject = Load(NewFolder, NewProjectName & "." & ResAltaLin.FileExtensionProject)

        ' The loaded copy's list is cleared and handed to this project's list's Copy;
        ' SetProjectName then applies the new name to its entries.
        aProject.MetaFileList.Clear()
        m_MetaFiles.Copy(aProject.MetaFileList)

        aProject.MetaFileList.SetProjectName(NewProjectName)

        aProject.Name = NewProjectName

        ' Only the project file is rewritten; the meta files were already copied under their new
        ' names.
        If aProject.SaveProjectFileOnly() = False Then
            SetError(aProject.ErrorMessage)
            Exit Sub
        End If

    End Sub

#End Region 'Save/Load

#Region "--- Methods ---"

    ''' <summary>
    ''' Rebuilds the tree from scratch: a root node with the project name and an "add data" child,
    ''' then each container adds its own nodes.
    ''' </summary>
    Public Sub ShowInTreeView(ByRef Tree As TreeView)
        ' Mono's Clear keeps the selection on the removed node, whose FullPath then throws.
        Tree.SelectedNode = Nothing
        Tree.Nodes.Clear()
        Dim dc As Datacontainer.IDataContainer
        Dim nd As TreeNode = Tree.Nodes.Add(m_sName)
        With nd
            .ImageIndex = IconTreeView.Project
            .SelectedImageIndex = .ImageIndex
            ' The "add data" child uses the same icon for its normal and selected states.
            .Nodes.Add(New TreeNode(ResAltaLin.ProjectAddData, IconTreeView.ProjectAddData, IconTreeView.ProjectAddData))
            .Expand()
        End With

        For Each dc In Me.m_DataContainers
            dc.ShowInTreeView(Tree)
        Next
    End Sub

    ''' <summary>
    ''' Matches PUN against the first segment of each container's PUN before g_Separator, so every
    ''' container that shares that first segment is removed. For each one it removes the link entry
    ''' and meta list entry, deletes both files, and drops it from the list. Removing inside For
    ''' Each forces the restart loop.
    ''' </summary>
    Public Sub RemoveDataContainer(ByVal PUN As String)
        ClearError()

        Dim dc As IDataContainer
        Dim bDeleted As Boolean
        Do
            bDeleted = False
            For Each dc In Me.m_DataContainers
                If dc.PUN.Split(ModMain.g_Separator)(0) = PUN Then
                    Me.LinkList.Remove(dc.PUN)

                    Me.MetaFileList.Remove(GetMetaFileNameFromPUN(dc.PUN))

                    ' A failed delete sets the error and exits at once, so Save is not reached.
                    If File.Exists(GetMetaFileFullPathFromPUN(dc.PUN)) = True Then
                        Try
                            File.Delete(GetMetaFileFullPathFromPUN(dc.PUN))
                        Catch ex As Exception
                            SetError(String.Format(ResAltaLin.MessageErrorWhileDeletingFile, GetMetaFileFullPathFromPUN(dc.PUN)) & vbCrLf & ex.Message)
                            Exit Sub
                        End Try
                    End If

                    If File.Exists(GetFoxFileFullPathFromPUN(dc.PUN)) = True Then
                        Try
                            File.Delete(GetFoxFileFullPathFromPUN(dc.PUN))
                        Catch ex As Exception
                            SetError(String.Format(ResAltaLin.MessageErrorWhileDeletingFile, GetFoxFileFullPathFromPUN(dc.PUN)) & vbCrLf & ex.Message)
                            Exit Sub
                        End Try
                    End If

                    Me.m_DataContainers.Remove(dc.PUN)
                    bDeleted = True
                    m_bIsChanged = True
                    Exit For
                End If
            Next
        Loop While bDeleted = True

        ' Rewrites the meta files and the project file without the removed containers.
        Me.Save()
    End Sub

    ''' <summary>
    ''' The form selects the source type; that type's container manager adds the new containers and
    ''' links directly into this project's lists. Cancel and unlisted types change nothing.
    ''' </summary>
    Public Sub AddDataContainer()
        Dim aFormAddDataContainer As New FormAddDataContainer
        With aFormAddDataContainer
            .ShowDialog()
            If .DialogResult = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
            Select Case .SelectedDataTyp
                Case MainType.ACT7
                    Dim aContainerManager As New Datacontainer.ACT7.ContainerManager

                    aContainerManager.AddToDataContainerList(Me.m_DataContainers, Me.m_LinkList)
                    aContainerManager = Nothing

                    System.GC.Collect()
                    ' Set whenever a manager ran, whether or not it actually added anything.
                    m_bIsChanged = True
                Case MainType.OLEDB
                    Dim aContainerManager As New Datacontainer.OLEDB.ContainerManager

                    aContainerManager.AddToDataContainerList(Me.m_DataContainers, Me.m_LinkList)
                    m_bIsChanged = True
                Case MainType.AdressPLUS
                    Dim aContainerManager As New Datacontainer.AdressPLUS.ContainerManager

                    aContainerManager.AddToDataContainerList(Me.m_DataContainers, Me.m_LinkList)
                    m_bIsChanged = True
                Case MainType.RegExpText
                    Dim aContainerManager As New Datacontainer.RegExpText.ContainerManager

                    aContainerManager.AddToDataContainerList(Me.m_DataContainers, Me.m_LinkList)
                    m_bIsChanged = True
                Case Else

            End Select
        End With
    End Sub

    ''' <summary>
    ''' Lets the ACT7 or OLEDB manager change the source of every container sharing a first PUN
    ''' segment. It rejects duplicates, applies the new values to each container, optionally renames
    ''' their files and updates the meta and link entries, then saves.
    ''' </summary>
    Public Sub EditDataContainer(ByVal PUN As String)
        Dim bRenameFiles As Boolean
        Dim aContainerManager As Datacontainer.IDataContainerManager = Nothing
        Dim sOldDataName As String = String.Empty
        Dim sOldDataString As String = String.Empty
        Dim sOldSourceName As String = String.Empty
        Dim sOldSourceString As String = String.Empty
        ClearError()


        'Get DataContainer
        Dim dc As Datacontainer.IDataContainer = Nothing
        For Each dc In Me.m_DataContainers
            If dc.PUN.Split(ModMain.g_Separator)(0) = PUN Then
                Exit For
            End If
        Next
        ' A For Each variable declared outside the loop keeps the last element when nothing
        ' matched, so the match is checked again here; an empty list leaves it Nothing.
        If dc Is Nothing OrElse dc.PUN.Split(ModMain.g_Separator)(0) <> PUN Then Exit Sub

        ' Only ACT7 and OLEDB containers can be edited; every other type sets an error.
        Select Case dc.DataMainType
            Case MainType.ACT7
                aContainerManager = New Datacontainer.ACT7.ContainerManager
            Case MainType.OLEDB
                aContainerManager = New Datacontainer.OLEDB.ContainerManager
            Case Else
                SetError(String.Format(ResAltaLin.MessageCantEditDataSourceFromThisDataMainType, dc.DataMainType.ToString))

                Exit Sub
        End Select

        MsgBox(ResAltaLin.MessageAttenttionBeforeEditDataSource, MsgBoxStyle.Information)

        'Edit DataContainer and get Infos about changes
        aContainerManager.EditDataSource(Me.m_DataContainers, dc, sOldSourceName, sOldSourceString, sOldDataName, sOldDataString, bRenameFiles)

        If aContainerManager.HasAnError = True Then
            SetError(ResAltaLin.MessageCantChangeDataSource & vbCrLf & aContainerManager.ErrorMessage)

            Exit Sub
        End If
        ' All four empty means the manager reported no change, so nothing is touched or saved.
        If sOldSourceName = String.Empty And _
            sOldSourceString = String.Empty And _
          sOldDataName = String.Empty And _
          sOldDataString = String.Empty Then
            Exit Sub
        End If

        'Check if we already have this DataContainer int /project
        For Each dc In Me.m_DataContainers
            If String.Compare(dc.SourceName, sOldSourceName, True) = 0 And _
               String.Compare(dc.SourceString, sOldSourceString, True) = 0 Then

                If sOldDataName = String.Empty And _
                   sOldDataString = String.Empty Then
                    SetError(String.Format(ResAltaLin.MessageSourceAlreadyInProject, sOldSourceName & "," & sOldSourceString))
                    Exit Sub
                Else
                    If String.Compare(dc.DataName, sOldDataName, True) = 0 And _
                        String.Compare(dc.DataString, sOldDataString, True) = 0 Then
                        SetError(String.Format(ResAltaLin.MessageSourceAlreadyInProject, sOldSourceName & "," & sOldSourceString & "," & sOldDataName & "," & sOldDataString))
                        Exit Sub
                    End If
                End If
            End If
        Next

        'Rename /change all existing relevant DataContainer , set up IZ,...
        For Each dc In Me.m_DataContainers
            If dc.PUN.Split(ModMain.g_Separator)(0) = PUN Then
                Dim sOldPUN As String
                Dim sFullFoxPath As String
                Dim sNewPUN As String
                Dim sMetaFileFullPath As String

                Dim sFullNewFoxPath As String
                Dim sMetaNewFileFullPath As String

                'Remember old filenames
                dc.CreationDate = CDate(ModMain.g_sZeroDate)
                sOldPUN = dc.PUN
                sMetaFileFullPath = Me.GetMetaFileFullPathFromPUN(sOldPUN)
                sFullFoxPath = Me.GetFoxFileFullPathFromPUN(sOldPUN)

                'change dc
                dc.SourceName = sOldSourceName : dc.SourceString = sOldSourceString
                ' Data name and string are replaced only when both came back non-empty.
                If sOldDataName <> String.Empty And sOldDataString <> String.Empty Then
                    dc.DataName = sOldDataName : dc.DataString = sOldDataString
                End If

                ' dc.PUN is read again after the assignments, so the new PUN reflects the changed
                ' source and data values.
                sNewPUN = dc.PUN
                If bRenameFiles = True Then
                    'Remember new filenames
                    sMetaNewFileFullPath = Me.GetMetaFileFullPathFromPUN(sNewPUN)
                    sFullNewFoxPath = Me.GetFoxFileFullPathFromPUN(sNewPUN)

                    'Rename Files ;-)
                    If MoveFile(sMetaFileFullPath, sMetaNewFileFullPath) = False Then
                        Exit Sub
                    End If
                    If MoveFile(sFullFoxPath, sFullNewFoxPath) = False Then
                        Exit Sub
                    End If
                    If Me.m_MetaFiles.Contains(Me.GetMetaFileNameFromPUN(sOldPUN)) = True Then
                        Me.m_MetaFiles.Item(Me.GetMetaFileNameFromPUN(sOldPUN)).Name = Me.GetMetaFileNameFromPUN(sNewPUN)
                    End If

                    ' The link is renamed only when the new PUN isn't linked yet, which avoids
                    ' creating a duplicate link key.
                    If Me.m_LinkList.Contains(sNewPUN) = False AndAlso Me.m_LinkList.Contains(sOldPUN) = True Then
                        Me.m_LinkList.Replace(sOldPUN, sNewPUN)
                    End If
                End If
            End If

        Next
        ' Rewrites every meta file under the current PUNs and writes the project file with the
        ' renamed entries.
        Save()
    End Sub

    ''' <summary>
    ''' Moves the block of containers between the first and last index of PUNPart in front of the
    ''' preceding group. E.g. [B1, A1, A2] with "A": first=1, last=2, and the previous group "B"
    ''' starts at 0. The loop twice moves the item at index 2 to index 0, giving [A2, B1, A1] and
    ''' then [A1, A2, B1], so the block keeps its order.
    ''' </summary>
    Public Sub MoveUpDataContainer(ByVal PUNPart As String)
        Dim xPosFirst As Integer = Me.m_DataContainers.FirstIndexOf(PUNPart)
        Dim xPosLast As Integer = Me.m_DataContainers.LastIndexOf(PUNPart)
        If xPosFirst = -1 Or xPosLast = -1 Then Exit Sub
        ' The block is already at the top.
        If xPosFirst = 0 Then Exit Sub

        'PUN of nex Source
        Dim sPUNNext As String = Me.m_DataContainers.Item(xPosFirst - 1).PUN.Split(ModMain.g_Separator)(0)
        If sPUNNext = String.Empty Then Exit Sub

        'First index of next SOurce
        Dim xPosNew As Integer = Me.m_DataContainers.FirstIndexOf(sPUNNext)
        If xPosNew = -1 Then Exit Sub


        Dim dc As Datacontainer.IDataContainer
        ' i is only a counter; each pass takes the item at xPosLast, because the earlier inserts
        ' shift the next block item there.
        For i As Integer = xPosLast To xPosFirst Step -1
            dc = Me.m_DataContainers.Item(xPosLast)
            Me.m_DataContainers.Remove(xPosLast)
            Me.m_DataContainers.Insert(xPosNew, dc)
        Next
        m_bIsChanged = True

    End Sub

    ''' <summary>
    ''' Moves the block after the following group. E.g. [A1, A2, B1, B2] with "A": first=0, last=1,
    ''' xPosNew=4. i=1 puts A2 at index 3, giving [A1, B1, B2, A2]; i=0 puts A1 at index 2, giving
    ''' [B1, B2, A1, A2].
    ''' </summary>
    Public Sub MoveDownDataContainer(ByVal PUNPart As String)
        Dim xPosFirst As Integer = Me.m_DataContainers.FirstIndexOf(PUNPart)
        Dim xPosLast As Integer = Me.m_DataContainers.LastIndexOf(PUNPart)
        If xPosFirst = -1 Or xPosLast = -1 Then Exit Sub
        ' The block already ends the list.
        If xPosLast = Me.m_DataContainers.Count - 1 Then Exit Sub

        'PUN of nex Source
        Dim sPUNNext As String = Me.m_DataContainers.Item(xPosLast + 1).PUN.Split(ModMain.g_Separator)(0)
        If sPUNNext = String.Empty Then Exit Sub

        'First index of next SOurce
        Dim xPosNew As Integer = Me.m_DataContainers.LastIndexOf(sPUNNext) + 1
        If xPosNew = -1 Then Exit Sub


        Dim dc As Datacontainer.IDataContainer
        For i As Integer = xPosLast To xPosFirst Step -1
            dc = Me.m_DataContainers.Item(i)
            xPosNew -= 1
            Me.m_DataContainers.Remove(i)
            Me.m_DataContainers.Insert(xPosNew, dc)
        Next
        m_bIsChanged = True

    End Sub

#End Region 'Methods

#Region "--- Helper ---"
    ''' <summary>
    ''' Aligns the table control's attributes with the container's selected attributes. It returns
    ''' True when nothing had to be created or deleted, and False after a change, in which case all
    ''' records were also cleared. A PUN that isn't in the project returns True.
    ''' </summary>
    <CLSCompliant(False)> _
    Public Function ValidateIZAttributesAgainstDataContainerAttributes(ByVal PUN As String, ByVal IZ As AxAxTable.AxCtrl) As Boolean
        If Not Me.m_DataContainers.Contains(PUN) Then Return True

        Dim dc As IDataContainer = Me.m_DataContainers.Item(PUN)

        IZ.Table.ShowStatusMessage(ResAltaLin.StatusCreatingAttributes)
        ' Lets the status message paint before the long-running work.
        System.Windows.Forms.Application.DoEvents()

        Dim bFlagCreatedAttributes As Boolean = False
        Dim b As Boolean


        'Check no more needed attributes
        Dim i As Integer
        Dim a As Datacontainer.Attribute
        Dim aIZAttribute As AxTable.IAttribute

        ' First pass: a plain attribute whose ImportName starts with g_IZAttributeIDPrefix is
        ' deleted when the container has it neither by ImportName nor, case-insensitively, by
        ' Name. A name match instead takes over the selected attribute's IZID. Each deletion
        ' shifts the indexes, so the scan restarts.
        Do
            b = False
            For i = 0 To IZ.Table.GetAllAttributes.Count - 1
                If IZ.Table.GetAttributeAtIndex(i).BaseType = AxTable.AttributeBaseType.btAttribute Then
                    aIZAttribute = CType(IZ.Table.GetAttributeAtIndex(i), AxTable.IAttribute)
                    If aIZAttribute.ImportName.IndexOf(ModMain.g_IZAttributeIDPrefix) = 0 Then
                        If dc.SelectedAttributes.Contains(aIZAttribute.ImportName) = False Then
                            If dc.SelectedAttributes.Contains(aIZAttribute.Name, True) = False Then
                                Try
                                    IZ.Table.DeleteAttribute(aIZAttribute, True, True)
                                Catch ex As Exception
                                    ' On a failed delete the attribute is marked with "*" and its
                                    ' ImportName is cleared, so it no longer carries the prefix
                                    ' and the restarted scan will not try it again.
                                    aIZAttribute.Name = "*" & aIZAttribute.Name
                                    MsgBox(String.Format(ResAltaLin.MessageCantRemoveAttribute, aIZAttribute.Name))
                                    aIZAttribute.ImportName = String.Empty
                                    aIZAttribute.AllowDelete = True
                                End Try
                                bFlagCreatedAttributes = True
                                b = True
                                Exit For
                            Else
                                'Rename Attribute
                                aIZAttribute.ImportName = dc.SelectedAttributes.Item(aIZAttribute.Name, True).IZID
                            End If
                        End If
                    End If
                End If
            Next
        Loop While b = True
        ' With nothing selected, the container's selection is rebuilt from all its attributes via
        ' GetSelectedAttributes before the second pass.
        If dc.SelectedAttributes.Count = 0 Then
            MsgBox(String.Format(ResAltaLin.ErrorNoDataAttributesSelectedInDataContainerX, dc.PUN) & vbCrLf & ResAltaLin.MessageTryToFindAttributes)
            dc.SelectedAttributes = dc.GetAllAttributes.GetSelectedAttributes
        End If

        ' Second pass: every selected attribute without a table attribute whose ImportName equals
        ' its IZID is added, locked against rename and delete.
        For Each a In dc.SelectedAttributes
            b = False
            For i = 0 To IZ.Table.GetAllAttributes.Count - 1
                If IZ.Table.GetAttributeAtIndex(i).BaseType = AxTable.AttributeBaseType.btAttribute Then
                    aIZAttribute = CType(IZ.Table.GetAttributeAtIndex(i), AxTable.IAttribute)
                    If aIZAttribute.ImportName = a.IZID Then
                        b = True
                        Exit For
                    End If
                End If
            Next
            If b = False Then
                aIZAttribute = CType(IZ.Table.Attributes.AddAttribute(a.Name, a.Format), AxTable.IAttribute)
                aIZAttribute.AllowRename = False
                aIZAttribute.AllowDelete = False
                aIZAttribute.ImportName = a.IZID

                ' After a loop with no Exit For, i equals the table's attribute count. E.g. 3
                ' existing attributes give i=3 and a unique attribute moves to the front; an empty
                ' table gives i=0 and the new attribute is already first.
                If a.IsUnique And i > 0 Then
                    IZ.Table.Attributes.MoveBefore(aIZAttribute, IZ.Table.GetAttributeAtIndex(0))
                End If
                bFlagCreatedAttributes = True
            End If
        Next

        ' Any added or deleted attribute clears all records, so the table no longer holds rows
        ' built for the old attribute set.
        If bFlagCreatedAttributes = True Then
            IZ.Table.DeleteAllRecords()
            IZ.Table.Refresh()
        End If
        IZ.Table.ShowStatusMessage(String.Empty)
        System.Windows.Forms.Application.DoEvents()
        If bFlagCreatedAttributes = True Then m_bIsChanged = True
        Return Not bFlagCreatedAttributes
    End Function


    ''' <summary>
    ''' For each link that contains both PUNs, adds a "down" button to ToolStrip1 and an "up" button
    ''' to ToolStrip2, both tagged with the link. Buttons are numbered from 1 in link order.
    ''' </summary>
    Public Sub AddCommandButtons(ByVal PUN1 As String, ByVal ToolStrip1 As System.Windows.Forms.ToolStrip, ByVal PUN2 As String, ByVal ToolStrip2 As System.Windows.Forms.ToolStrip)
        If Not Me.m_DataContainers.Contains(PUN1) Then Exit Sub
        If Not Me.m_DataContainers.Contains(PUN2) Then Exit Sub
        If ToolStrip1 Is Nothing Then Exit Sub
        If ToolStrip2 Is Nothing Then Exit Sub


        Dim i As Integer = 0
        Dim aToolBarButton As ToolStripButton
        Dim aToolBarSeparator As System.Windows.Forms.ToolStripSeparator

        Dim aDCL As ContainerLink
        For Each aDCL In Me.m_LinkList
            If aDCL.PUNList.Contains(PUN1) = True AndAlso aDCL.PUNList.Contains(PUN2) = True Then

                If i = 0 Then
                    ' Reads the last item, so each tool strip must already hold at least one item;
                    ' the separator is added only if that item isn't one already.
                    If ToolStrip2.Items(ToolStrip2.Items.Count - 1).GetType IsNot GetType(System.Windows.Forms.ToolStripSeparator) Then
                        aToolBarSeparator = New System.Windows.Forms.ToolStripSeparator
                        With aToolBarSeparator
                            .Text = String.Empty
                            .Tag = "-"
                        End With
                        ToolStrip2.Items.Add(aToolBarSeparator)
                    End If
                    If ToolStrip1.Items(ToolStrip1.Items.Count - 1).GetType IsNot GetType(System.Windows.Forms.ToolStripSeparator) Then
                        aToolBarSeparator = New System.Windows.Forms.ToolStripSeparator
                        With aToolBarSeparator
                            .Text = String.Empty
                            .Tag = "-"
                        End With
                        ToolStrip1.Items.Add(aToolBarSeparator)
                    End If

                End If


                aToolBarButton = New ToolStripButton

                With aToolBarButton
                    .Text = String.Empty
                    .ToolTipText = String.Format(ResAltaLin.ToolTipShowAtTheBottomObjectsWithAttributeLink, aDCL.Description)
                    ' Numbers above 10 fall back to the first image and name, so an 11th link's
                    ' buttons share the name of the first.
                    .Image = GetCmdImageFromNumber(True, i + 1)
                    .Name = GetCmdNameFromNumber(True, i + 1)
                    .Tag = aDCL
                    .DisplayStyle = ToolStripItemDisplayStyle.Image
                End With


                ToolStrip1.Items.Add(aToolBarButton)

                aToolBarButton = New ToolStripButton

                With aToolBarButton
                    .Text = String.Empty
                    .ToolTipText = String.Format(ResAltaLin.ToolTipShowAtTheTopObjectsWithAttributeLink, aDCL.Description)
                    .Image = GetCmdImageFromNumber(False, i + 1)
                    .Name = GetCmdNameFromNumber(False, i + 1)
                    .Tag = aDCL
                    .DisplayStyle = ToolStripItemDisplayStyle.Image
                End With


                ToolStrip2.Items.Add(aToolBarButton)

                i += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Asks before overwriting an existing destination. Answering No returns False without setting
    ''' an error, so callers stop silently.
    ''' </summary>
    Private Function CopyFiles(ByVal Source As String, ByVal Destination As String) As Boolean
        If System.IO.File.Exists(Destination) Then
            If MsgBox(String.Format(ResAltaLin.MessageOverwriteFile, Destination), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Return False
            End If
        End If

        Try
            System.IO.File.Copy(Source, Destination, True)
        Catch ex As Exception
            SetError(String.Format(ResAltaLin.MessageErrorWhileCopyingFile, Source) & vbCrLf & ex.Message)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' A missing source counts as success. An existing destination is deleted first because
    ''' File.Move will not overwrite.
    ''' </summary>
    Private Function MoveFile(ByVal Source As String, ByVal Destination As String) As Boolean
        If System.IO.File.Exists(Source) = True Then
            If System.IO.File.Exists(Destination) Then
                Try
                    File.Delete(Destination)
                Catch ex As Exception
                    SetError(String.Format(ResAltaLin.MessageErrorWhileRenamingFile, Source, Destination) & vbCrLf & ex.Message)
                    Return False
                End Try
            End If
            Try
                File.Move(Source, Destination)
            Catch ex As Exception
                SetError(String.Format(ResAltaLin.MessageErrorWhileRenamingFile, Source, Destination) & vbCrLf & ex.Message)
                Return False
            End Try
        End If
        Return True
    End Function

    ''' <summary>
    ''' Maps 1–10 to the numbered down or up image; any other number gets image 01.
    ''' </summary>
    Private Function GetCmdImageFromNumber(ByVal WantDownIcon As Boolean, ByVal Number As Integer) As System.Drawing.Image
        If WantDownIcon = True Then
            Select Case Number
                Case 1
                    Return AltaLinCommandImage.UseAttributeLinkDown01
                Case 2
                    Return AltaLinCommandImage.UseAttributeLinkDown02
                Case 3
                    Return AltaLinCommandImage.UseAttributeLinkDown03
                Case 4
                    Return AltaLinCommandImage.UseAttributeLinkDown04
                Case 5
                    Return AltaLinCommandImage.UseAttributeLinkDown05
                Case 6
                    Return AltaLinCommandImage.UseAttributeLinkDown06
                Case 7
                    Return AltaLinCommandImage.UseAttributeLinkDown07
                Case 8
                    Return AltaLinCommandImage.UseAttributeLinkDown08
                Case 9
                    Return AltaLinCommandImage.UseAttributeLinkDown09
                Case 10
                    Return AltaLinCommandImage.UseAttributeLinkDown10
                Case Else
                    Return AltaLinCommandImage.UseAttributeLinkDown01
            End Select
        Else
            Select Case Number
                Case 1
                    Return AltaLinCommandImage.UseAttributeLinkUp01
                Case 2
                    Return AltaLinCommandImage.UseAttributeLinkUp02
                Case 3
                    Return AltaLinCommandImage.UseAttributeLinkUp03
                Case 4
                    Return AltaLinCommandImage.UseAttributeLinkUp04
                Case 5
                    Return AltaLinCommandImage.UseAttributeLinkUp05
                Case 6
                    Return AltaLinCommandImage.UseAttributeLinkUp06
                Case 7
                    Return AltaLinCommandImage.UseAttributeLinkUp07
                Case 8
                    Return AltaLinCommandImage.UseAttributeLinkUp08
                Case 9
                    Return AltaLinCommandImage.UseAttributeLinkUp09
                Case 10
                    Return AltaLinCommandImage.UseAttributeLinkUp10
                Case Else
                    Return AltaLinCommandImage.UseAttributeLinkUp01
            End Select
        End If
    End Function

    ''' <summary>
    ''' Same numbering as GetCmdImageFromNumber, applied to the command names.
    ''' </summary>
    Private Function GetCmdNameFromNumber(ByVal WantDownIcon As Boolean, ByVal Number As Integer) As String
        If WantDownIcon = True Then
            Select Case Number
                Case 1
                    Return AltaLinCommandName.UseAttributeLinkDown01
                Case 2
                    Return AltaLinCommandName.UseAttributeLinkDown02
                Case 3
                    Return AltaLinCommandName.UseAttributeLinkDown03
                Case 4
                    Return AltaLinCommandName.UseAttributeLinkDown04
                Case 5
                    Return AltaLinCommandName.UseAttributeLinkDown05
                Case 6
                    Return AltaLinCommandName.UseAttributeLinkDown06
                Case 7
                    Return AltaLinCommandName.UseAttributeLinkDown07
                Case 8
                    Return AltaLinCommandName.UseAttributeLinkDown08
                Case 9
                    Return AltaLinCommandName.UseAttributeLinkDown09
                Case 10
                    Return AltaLinCommandName.UseAttributeLinkDown10
                Case Else
                    Return AltaLinCommandName.UseAttributeLinkDown01
            End Select
        Else
            Select Case Number
                Case 1
                    Return AltaLinCommandName.UseAttributeLinkUp01
                Case 2
                    Return AltaLinCommandName.UseAttributeLinkUp02
                Case 3
                    Return AltaLinCommandName.UseAttributeLinkUp03
                Case 4
                    Return AltaLinCommandName.UseAttributeLinkUp04
                Case 5
                    Return AltaLinCommandName.UseAttributeLinkUp05
                Case 6
                    Return AltaLinCommandName.UseAttributeLinkUp06
                Case 7
                    Return AltaLinCommandName.UseAttributeLinkUp07
                Case 8
                    Return AltaLinCommandName.UseAttributeLinkUp08
                Case 9
                    Return AltaLinCommandName.UseAttributeLinkUp09
                Case 10
                    Return AltaLinCommandName.UseAttributeLinkUp10
                Case Else
                    Return AltaLinCommandName.UseAttributeLinkUp01
            End Select
        End If
    End Function

    ''' <summary>
    ''' Splits PUN at the first g_Separator and recurses on the rest, reusing a child with the same
    ''' text if one exists. E.g. segments A, B, C become the nested nodes A &gt; B &gt; C.
    ''' Intermediate nodes get image 0, and the last segment becomes a leaf.
    ''' </summary>
    Private Sub AddPathToTreeView(ByRef ndStart As System.Windows.Forms.TreeNode, ByVal PUN As String, ByVal Icon As ModMain.IconTreeView)
        Dim i As Integer = PUN.IndexOf(ModMain.g_Separator)
        If i > -1 Then
            Dim sNode As String = PUN.Substring(0, i)

            Dim nd As System.Windows.Forms.TreeNode
            For Each nd In ndStart.Nodes
                If nd.Text = sNode Then
                    AddPathToTreeView(nd, PUN.Remove(0, i + 1), Icon)
                    Exit Sub
                End If
            Next
            nd = ndStart.Nodes.Add(sNode)
            nd.ImageIndex = 0
            nd.SelectedImageIndex = 0

            AddPathToTreeView(nd, PUN.Remove(0, i + 1), Icon)
        Else

            ndStart.Nodes.Add(PUN)

        End If
    End Sub

    ''' <summary>
    ''' Scans the XML until the first of three database element names and returns that element's
    ''' "name" attribute. It returns an empty string when the file can't be opened or no such
    ''' element is found.
    ''' </summary>
    Private Function GetTypeFromMetaFile(ByVal MetaFile As String) As String
        Dim theType As String = String.Empty
        Dim r As System.Xml.XmlReader
        Try
            ' No resolver is set, so external resources referenced by the file are not fetched.
            r = New System.Xml.XmlTextReader(MetaFile) With {.XmlResolver = Nothing}

        Catch ex As System.Exception
            Return String.Empty
        End Try
        While r.Read()
            Select Case r.NodeType
                Case System.Xml.XmlNodeType.Element
                    Select Case r.Name
                        Case "MercuryDatabase", _
                             "ACT2005Database", _
                             "ACTDatabase"
                            theType = r.GetAttribute("name")
                            Exit While
                    End Select
            End Select
        End While
        r.Close()
        Return theType
    End Function
#End Region 'Helper

End Class
