#Region "Imports"

Imports System.Reflection
Imports Gallanex.Common.Classes.Utilities

#End Region

Public Class AssemblyInfo

	Dim myType As Type = GetType(CommonPlugin)

#Region "Beta Release"
	''' <summary>Is this a beta release?</summary>
	''' <returns>False to hide the beta watermark, True to show the beta watermark</returns>
	Public ReadOnly Property BetaRelease As Boolean
		Get
			Return False
		End Get
	End Property

#End Region

#Region "ACT Version"
	''' <summary>Get the current version of ACT!</summary>
	''' <returns>The version to save as</returns>
	Public ReadOnly Property ACTVersion() As System.Version
		Get
			' As much as we want to use Act.Framework.Version.Number, it is broken
			' and so we have to use the following...
			Try
				Dim lAssemblyExecutingAssembly As System.Reflection.Assembly = Nothing

				If System.Reflection.Assembly.GetEntryAssembly Is Nothing Then
					lAssemblyExecutingAssembly = Assembly.GetCallingAssembly
				Else
					lAssemblyExecutingAssembly = Assembly.GetEntryAssembly
				End If

				Return lAssemblyExecutingAssembly.GetName.Version
			Catch
			End Try
			Return Assembly.GetCallingAssembly.GetName.Version

		End Get
	End Property

#End Region

#Region "Freeware, Version Numbers"
	''' <summary>Is this freeware?</summary>
	''' <returns>True equals Freeware. False equals Shareware.</returns>
	Public ReadOnly Property FREEWARE() As Boolean
		Get
			Return True
		End Get
	End Property

	''' <summary>For Network Versions, ie versions which have license servers.
	'''   Version 1 line standalone versions to check against must have this set to "FALSE"</summary>
	''' <returns>"True" or "False"</returns>
	Public ReadOnly Property NetworkVersion() As String
		Get
			Return False
		End Get
	End Property


	Public ReadOnly Property SKU() As String
		Get
			Return "DCCLASSES90"
		End Get
	End Property

	''' <summary>Major version number for the ACT-CALB file.</summary>
	Public ReadOnly Property FileVersion() As String
		Get
			Try
				Return ACTVersion.Major.ToString
			Catch ex As Exception
				Return ""
			End Try
		End Get
	End Property

	Public ReadOnly Property WebAboutPage() As String
		Get
			Return "https://www.addons.example/"
		End Get
	End Property

	Public ReadOnly Property ProductDescription() As String
		Get
			Return "Gallanex Classes used by all Gallanex ACT Add-ons."
		End Get
	End Property

	Public ReadOnly Property RegisterFile() As String
		Get
			Return "dccls.drv"
		End Get
	End Property

#End Region

	Public ReadOnly Property AsmName() As String
		Get
			Return myType.Assembly.GetName().Name().ToString()
		End Get
	End Property

	Public ReadOnly Property AsmFQName() As String
		Get
			Return myType.Assembly.GetName().FullName.ToString()
		End Get
	End Property

	Public ReadOnly Property CodeBase() As String
		Get
			Return myType.Assembly.CodeBase()
		End Get
	End Property

	Public ReadOnly Property Copyright() As String
		Get
			Dim mAttributeType As Type = GetType(AssemblyCopyrightAttribute)
			Dim mAttributes() As Object =
			 myType.Assembly.GetCustomAttributes(mAttributeType, False)
			Dim ACA As AssemblyCopyrightAttribute = CType(mAttributes(0),
					AssemblyCopyrightAttribute)
			Return ACA.Copyright
		End Get
	End Property

	Public ReadOnly Property Company() As String
		Get
			Dim mAttributeType As Type = GetType(AssemblyCompanyAttribute)
			Dim mAttributes() As Object =
				myType.Assembly.GetCustomAttributes(mAttributeType, False)
			Dim ACA As AssemblyCompanyAttribute = CType(mAttributes(0),
				 AssemblyCompanyAttribute)
			Return ACA.Company
		End Get
	End Property

	Public ReadOnly Property Description() As String
		Get
			Dim mAttributeType As Type = GetType(AssemblyDescriptionAttribute)
			Dim mAttributes() As Object =
			 myType.Assembly.GetCustomAttributes(mAttributeType, False)
			Dim ADA As AssemblyDescriptionAttribute = CType(mAttributes(0),
				  AssemblyDescriptionAttribute)
			Return ADA.Description
		End Get
	End Property

	Public ReadOnly Property Product() As String
		Get
			Return "Impact Suite"
		End Get
	End Property

	Public ReadOnly Property Title() As String
		Get
			Dim mAttributeType As Type = GetType(AssemblyTitleAttribute)
			Dim mAttributes() As Object =
				myType.Assembly.GetCustomAttributes(mAttributeType, False)
			Dim ATA As AssemblyTitleAttribute = CType(mAttributes(0),
					  AssemblyTitleAttribute)
			Return ATA.Title
		End Get
	End Property

	Public ReadOnly Property Version() As String
		Get
			Return myType.Assembly.GetName.Version.ToString()
		End Get
	End Property

End Class
