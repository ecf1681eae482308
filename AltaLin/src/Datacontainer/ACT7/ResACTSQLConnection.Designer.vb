Option Strict On
Option Explicit On

Imports System

Namespace Datacontainer.ACT7
	
	<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
	 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
	Friend Class ResACTSQLConnection
		
		Private Shared resourceMan As Global.System.Resources.ResourceManager
		
		Private Shared resourceCulture As Global.System.Globalization.CultureInfo
		
		<Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
		Friend Sub New()
			MyBase.New
		End Sub
		
		<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
		Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
			Get
				If Object.ReferenceEquals(resourceMan, Nothing) Then
					Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("AltaLin.ResACTSQLConnection", GetType(ResACTSQLConnection).Assembly)
					resourceMan = temp
				End If
				Return resourceMan
			End Get
		End Property
		
		<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
		Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
			Get
				Return resourceCulture
			End Get
			Set
				resourceCulture = value
			End Set
		End Property
		
		Friend Shared ReadOnly Property ConstSQLUserName() As String
			Get
				Return ResourceManager.GetString("ConstSQLUserName", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorWhileConnectingToSQLServerX() As String
			Get
				Return ResourceManager.GetString("ErrorWhileConnectingToSQLServerX", resourceCulture)
			End Get
		End Property
		
		Friend Shared ReadOnly Property ErrorWhileValidatingConnectionStringFormat() As String
			Get
				Return ResourceManager.GetString("ErrorWhileValidatingConnectionStringFormat", resourceCulture)
			End Get
		End Property
	End Class
End Namespace
