Imports System.Reflection

''' <summary>
'''   Zeigt das Dialogfeld "Info zu ...self...".
''' </summary>
Public Class frmInfo

  ''' <summary>
  ''' Runs the designer-generated InitializeComponent, which must happen before frmInfo_Load touches
  ''' any of the controls.
  ''' </summary>
  Public Sub New()
    MyBase.New()

    'Der Aufruf ist für den Windows Form-Designer erforderlich.
    InitializeComponent()

  End Sub

#Region " Events "
  ''' <summary>
  '''   Füllt die Controls mit Daten
  ''' </summary>
  Private Sub frmInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Reads each assembly-level attribute from the assembly that contains this form;
    ' GetCustomAttribute gives Nothing if an attribute is not declared.
    Dim oAssembly As [Assembly] = [Assembly].GetExecutingAssembly
    Dim oCopyrightAttribute As AssemblyCopyrightAttribute = CType([Attribute].GetCustomAttribute(oAssembly, GetType(AssemblyCopyrightAttribute)), AssemblyCopyrightAttribute)
    Dim oDescriptionAttribute As AssemblyDescriptionAttribute = CType([Attribute].GetCustomAttribute(oAssembly, GetType(AssemblyDescriptionAttribute)), AssemblyDescriptionAttribute)
    Dim oCompanyAttribute As AssemblyCompanyAttribute = CType([Attribute].GetCustomAttribute(oAssembly, GetType(AssemblyCompanyAttribute)), AssemblyCompanyAttribute)
    Dim oTrademarkAttribute As AssemblyTrademarkAttribute = CType([Attribute].GetCustomAttribute(oAssembly, GetType(AssemblyTrademarkAttribute)), AssemblyTrademarkAttribute)
    Dim oProductAttribute As AssemblyProductAttribute = CType([Attribute].GetCustomAttribute(oAssembly, GetType(AssemblyProductAttribute)), AssemblyProductAttribute)
    Dim oTitleAttribute As AssemblyTitleAttribute = CType([Attribute].GetCustomAttribute(oAssembly, GetType(AssemblyTitleAttribute)), AssemblyTitleAttribute)
    Dim oGuidAttribute As Runtime.InteropServices.GuidAttribute = CType([Attribute].GetCustomAttribute(oAssembly, GetType(Runtime.InteropServices.GuidAttribute)), Runtime.InteropServices.GuidAttribute)
    Dim oDebuggableAttribute As System.Diagnostics.DebuggableAttribute = CType([Attribute].GetCustomAttribute(oAssembly, GetType(System.Diagnostics.DebuggableAttribute)), System.Diagnostics.DebuggableAttribute)
    Dim oCLSComplianceAttribute As CLSCompliantAttribute = CType([Attribute].GetCustomAttribute(oAssembly, GetType(CLSCompliantAttribute)), CLSCompliantAttribute)

    Me.Text = String.Format(ResPlugin.TxtInfoAbout, oCompanyAttribute.Company, oProductAttribute.Product)
    lbProdukt.Text = oProductAttribute.Product
    txbVersion.Text = String.Format(ResPlugin.TxtVersion, oAssembly.GetName.Version.ToString())
    lbCopyright.Text = String.Format(ResPlugin.TxtCopyright, oCopyrightAttribute.Copyright)

    ' The details box is built line by line through PrintDetails, starting with the startup path
    ' and the assembly GUID.
    PrintDetails(String.Format(ResPlugin.TxtProgramPath, [Application].StartupPath))
    PrintDetails(String.Format(ResPlugin.TxtProgramGUID, oGuidAttribute.Value.ToString))
    ' If the assembly has no DebuggableAttribute, reading IsJITTrackingEnabled fails and the empty
    ' Catch skips the line, so the dialog still opens.
    Try
      PrintDetails(String.Format("Debuggable: {0}", oDebuggableAttribute.IsJITTrackingEnabled))
    Catch ex As Exception
      'Nothing
    End Try

    ' For each referenced assembly, two lines are printed: the version it was referenced with,
    ' then the version and location actually resolved by Assembly.Load, so the two can be
    ' compared.
    Dim sLoadedAssembly As String
    Dim sLoadedAssemblyVersion As String
    Dim oReferencedAssembly As AssemblyName
    For Each oReferencedAssembly In oAssembly.GetReferencedAssemblies
      Try
        sLoadedAssembly = [Assembly].Load(oReferencedAssembly.FullName).Location
        sLoadedAssemblyVersion = [Assembly].Load(oReferencedAssembly.FullName).GetName.Version.ToString
      Catch ex As Exception
        ' When a reference cannot be loaded, the exception message takes the place of the location
        ' and the version stays empty, so the loop carries on with the next reference.
        sLoadedAssembly = ex.Message
        sLoadedAssemblyVersion = String.Empty
      End Try
      PrintDetails(String.Format(ResPlugin.TxtRefAssembly, oReferencedAssembly.Version, oReferencedAssembly.Name))
      PrintDetails(String.Format(ResPlugin.TxtLoadedAssembly, sLoadedAssemblyVersion, sLoadedAssembly))
    Next
  End Sub

  ''' <summary>
  ''' The OK button only closes the dialog.
  ''' </summary>
  Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
    Me.Close()
  End Sub

  ''' <summary>
  ''' A line break is added only before lines after the first, so the details text never starts with
  ''' an empty line.
  ''' </summary>
  Private Sub PrintDetails(ByVal sText As String)
    If txbProgrammdetails.Text.Length = 0 Then
      txbProgrammdetails.Text = sText
    Else
      txbProgrammdetails.AppendText(vbCrLf & sText)
    End If
  End Sub

  ''' <summary>
  ''' Clicking the banner hands the resource URL to Process.Start.
  ''' </summary>
  Private Sub picBanner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBanner.Click
    Process.Start(ResPlugin.UrlDalraRel)
  End Sub

  ''' <summary>
  ''' The image list holds three banner states: index 0 is normal, 1 is hover and 2 is pressed.
  ''' </summary>
  Private Sub picBanner_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBanner.MouseHover
    picBanner.Image = ilBanner.Images.Item(1)
  End Sub

  Private Sub picBanner_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBanner.MouseLeave
    picBanner.Image = ilBanner.Images.Item(0)
  End Sub

  Private Sub picBanner_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picBanner.MouseDown
    picBanner.Image = ilBanner.Images.Item(2)
  End Sub

  ''' <summary>
  ''' Releasing the mouse goes back to the normal image rather than the hover image.
  ''' </summary>
  Private Sub picBanner_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picBanner.MouseUp
    picBanner.Image = ilBanner.Images.Item(0)
  End Sub

  ''' <summary>
  ''' Like OK, this button only closes the dialog.
  ''' </summary>
  Private Sub cmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReset.Click
    Me.Close()
  End Sub

  ''' <summary>
  ''' This button also just closes the dialog.
  ''' </summary>
  Private Sub cmdTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTest.Click
    Me.Close()
  End Sub

#End Region

End Class
