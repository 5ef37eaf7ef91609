Imports System.Reflection

Public Class AssemblyInfo
#Region "Product Info"
	Public ReadOnly Property BetaRelease As Boolean
		Get
			Return False
		End Get
	End Property
	Public ReadOnly Property FREEWARE As Boolean
		Get
			Return False
		End Get
	End Property
	Public ReadOnly Property NetworkVersion() As String
		Get
			Return CStr(False)
		End Get
	End Property

	Public ReadOnly Property SKU As String
		Get
            Return "DCDIT10"
		End Get
	End Property

	Public ReadOnly Property FileVersion As String
		Get
		End Get
	End Property
    Public ReadOnly Property WebAboutPage() As String
        Get
            Return "http://www.toolkit-vendor.example/ACTToolkit.aspx"
        End Get
    End Property
	Public ReadOnly Property ProductDescription() As String
		Get
			Return "Gallanex Toolkit allows you to change top level views names like 'Contacts to Customers' and 'Opportunities to Projects'."
		End Get
	End Property
	Public ReadOnly Property RegisterFile() As String
        Get
            Return "dcdit.drv"
        End Get
	End Property

#End Region 'Product Info

#Region "Properties"
	Private myType As Type

	Public ReadOnly Property AsmName() As String
		Get
			Return myType.Assembly.GetName().Name.ToString()
		End Get
	End Property
	Public ReadOnly Property AsmFQName() As String
		Get
			Return myType.Assembly.GetName().FullName.ToString()
		End Get
	End Property
	Public ReadOnly Property CodeBase() As String
		Get
			Return myType.Assembly.CodeBase
		End Get
	End Property

	Public ReadOnly Property Copyright() As String
		Get

			' Get all Copyright attributes on this assembly
			Dim attributes As Object()
			attributes = myType.Assembly.GetCustomAttributes(GetType(AssemblyCopyrightAttribute), False)

			' Return the value of the first Copyright attribute
			Return DirectCast(attributes(0), AssemblyCopyrightAttribute).Copyright
		End Get
	End Property

	Public ReadOnly Property Company() As String
		Get
			' Get all Company attributes on this assembly
			Dim attributes As Object()
			attributes = myType.Assembly.GetCustomAttributes(GetType(AssemblyCompanyAttribute), False)

			' Return the value of the first Company attribute
			Return DirectCast(attributes(0), AssemblyCompanyAttribute).Company
		End Get
	End Property

	Public ReadOnly Property Description() As String
		Get
			' Get all Description attributes on this assembly
			Dim attributes As Object()
			attributes = myType.Assembly.GetCustomAttributes(GetType(AssemblyDescriptionAttribute), False)

			' Return the value of the first Description attribute
			Return DirectCast(attributes(0), AssemblyDescriptionAttribute).Description
		End Get
	End Property

	Public ReadOnly Property Product() As String
		Get
			' Get all Product attributes on this assembly
			Dim attributes As Object()
			attributes = myType.Assembly.GetCustomAttributes(GetType(AssemblyProductAttribute), False)

			' Return the value of the first Product attribute
			Return DirectCast(attributes(0), AssemblyProductAttribute).Product
		End Get
	End Property

	Public ReadOnly Property Title() As String
		Get
			' Get all Title attributes on this assembly
			Dim attributes As Object()
			attributes = myType.Assembly.GetCustomAttributes(GetType(AssemblyTitleAttribute), False)

			Return DirectCast(attributes(0), AssemblyTitleAttribute).Title
		End Get
	End Property

	Public ReadOnly Property Version() As String
		Get
			Return myType.Assembly.GetName().Version.ToString()
		End Get
	End Property

#End Region

End Class
