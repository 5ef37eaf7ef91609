' Keeps a product's trial-registration state in a registry key and a companion date-code file in
' the system folder. The constructors copy product details into shared fields, so every instance
' and every shared method works on the same values and on the same pair of key handles. GetRegKeys
' opens an existing key, under the current user on a terminal-server session and under the local
' machine otherwise, and CreateNewRegKeys creates it with blank contact values, encrypted markers
' and a grace-end date code. RegisterTrial, ExtendTrial and GraceDateAddon write through
' _RegKeyWritable directly, so one of those two methods must run first. GetCheckString derives the
' eight-character code used to check stored markers and trial-extension codes.
Imports Gallanex.Common.Utilities
Imports Microsoft.Win32
Imports System
Imports System.IO
Imports System.Resources
Imports System.Runtime.InteropServices
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ComponentModel
Imports System.Drawing
Imports System.Security.Cryptography

Public Class Register

#Region "Addon"
    Friend Shared _CompanyName As String = "Gallanex Computing"
    ''' <summary>
    ''' Root path for the product's key; RegisterKeyName appends the product title to it.
    ''' </summary>
    Friend Shared _RegisterKeyPrefix As String = "Software\ZennoZa\"
    Friend Shared _RegisterKeyName As String = ""
    ''' <summary>
    ''' Number of days added to today's date whenever a fresh grace-end date code is written.
    ''' </summary>
    Friend Shared _GraceDaysAddon As Int32 = 30
    Friend Shared _RegisterFileAddon As String = ""
    Friend Shared _ProductNameAddon As String = ""
    Friend Shared _ProductTitleAddon As String = ""
    Friend Shared _ProductDescriptionAddon As String = ""
    Friend Shared _ProductSKUAddon As String = ""
    Friend Shared _ProductVersionAddon As String = ""
    ''' <summary>
    ''' Declared without a type, so it is an Object; the constructors fill it from their cContact
    ''' argument.
    ''' </summary>
    Friend Shared _cContact
    ''' <summary>
    ''' Filled by GetRegKeys; OpenSubKey gives Nothing when the key does not exist, and later checks
    ''' rely on that.
    ''' </summary>
    Friend Shared _RegKeyReadOnly As Microsoft.Win32.RegistryKey
    ''' <summary>
    ''' Stays Nothing when the key is missing, and keeps its earlier value when opening for write
    ''' throws for lack of rights.
    ''' </summary>
    Friend Shared _RegKeyWritable As Microsoft.Win32.RegistryKey
    Friend Shared _GraceDateAddon As DateTime
    ''' <summary>
    ''' When True, a WebException during registration is reported as success instead of failure.
    ''' </summary>
    Friend Shared _AllowNoWebRegistrationAddon As Boolean = False
    Friend Shared _ProductImageAddon As Bitmap
    Friend Shared _URL As String = ""

    Friend Shared ReadOnly Property CompanyName()
        Get
            Return _CompanyName
        End Get
    End Property

    Friend Shared ReadOnly Property RegisterKeyPrefix()
        Get
            Return _RegisterKeyPrefix
        End Get
    End Property

    ''' <summary>
    ''' Built on each read, so setting ProductTitleAddon changes which key every later open or
    ''' create uses; a title "X" gives the prefix followed by "X".
    ''' </summary>
    Public Shared ReadOnly Property RegisterKeyName() As String
        Get
            Return RegisterKeyPrefix + ProductTitleAddon
        End Get
    End Property

    Friend Shared ReadOnly Property GraceDaysAddon() As Int32
        Get
            Return _GraceDaysAddon
        End Get
    End Property

    ''' <summary>
    ''' Decrypts the "ProductCodeID" value and parses it as a date. Any failure, whether a missing
    ''' handle, an empty value or text that does not parse, falls into the Catch, which starts a new
    ''' grace period from today. The string returned there becomes a DateTime through implicit
    ''' conversion.
    ''' </summary>
    Friend Shared ReadOnly Property GraceDateAddon() As DateTime
        Get
            Try
                ''Get the Grace date from the registery 
                Return Date.Parse(Gallanex.Common.Utilities.Security.Decrypt(_RegKeyReadOnly.GetValue("ProductCodeID", String.Empty)))
            Catch ex As Exception
                ''Can not open Reg key create new one
                Dim cPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.System) + "\" + RegisterFileAddon
                ' ToShortDateString uses the current culture, so Date.Parse reads the value back
                ' correctly only under the same culture.
                Dim cCode As String = Gallanex.Common.Utilities.Security.Encrypt(Now.Date.AddDays((GraceDaysAddon)).ToShortDateString)

                Try
                    ''Try to delete it (in case it exists)
                    If File.Exists(cPath) Then
                        ' File errors are swallowed so the registry value below is still written;
                        ' the file is only a second copy of the code.
                        File.Delete(cPath)
                    End If

                    ''Write the new one
                    Dim fWrite As New StreamWriter(cPath)
                    fWrite.Write(cCode)
                    fWrite.Close()
                Catch ex2 As Exception

                End Try

                ''Set the date code
                _RegKeyWritable.SetValue("ProductCodeID", cCode)
                Return Gallanex.Common.Utilities.Security.Decrypt(cCode)
            End Try

        End Get
    End Property

    Friend Shared ReadOnly Property GraceDaysRemainingAddon() As Int32
        Get
            ' Whole days from today to the grace date, e.g. a grace date ten days ahead gives 10;
            ' a past date gives a negative count, which the next line clamps to 0.
            Dim nDays As Int32 = DateDiff(DateInterval.Day, Date.Today, GraceDateAddon)
            Return IIf(nDays < 1, 0, nDays)
        End Get
    End Property

    Public Shared Property ProductSKUAddon() As String
        Get
            Return _ProductSKUAddon
        End Get
        Set(ByVal value As String)
            _ProductSKUAddon = value
        End Set
    End Property

    Public Shared Property ProductVersionAddon As String
        Get
            Return _ProductVersionAddon
        End Get
        Set(ByVal value As String)
            _ProductVersionAddon = value
        End Set
    End Property

    Public Shared Property RegisterFileAddon() As String
        Get
            Return _RegisterFileAddon
        End Get
        Set(ByVal value As String)
            _RegisterFileAddon = value
        End Set
    End Property

    Public Shared Property ProductNameAddon() As String
        Get
            Return _ProductNameAddon
        End Get
        Set(ByVal value As String)
            _ProductNameAddon = value
        End Set
    End Property

    Public Shared Property ProductTitleAddon() As String
        Get
            Return _ProductTitleAddon
        End Get
        Set(ByVal value As String)
            _ProductTitleAddon = value
        End Set
    End Property

    Public Shared Property ProductImageAddon() As Bitmap
        Get
            Return _ProductImageAddon
        End Get
        Set(ByVal value As Bitmap)
            _ProductImageAddon = value
        End Set
    End Property

    Public Shared Property ProductDescriptionAddon() As String
        Get
            Return _ProductDescriptionAddon
        End Get
        Set(ByVal value As String)
            _ProductDescriptionAddon = value
        End Set
    End Property

    Public Shared Property AllowNoWebRegistrationAddon() As Boolean
        Get
            Return _AllowNoWebRegistrationAddon
        End Get
        Set(ByVal value As Boolean)
            _AllowNoWebRegistrationAddon = value
        End Set
    End Property

    Public Shared Property URL() As String
        Get
            Return _URL
        End Get
        Set(ByVal value As String)
            _URL = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' All three overloads copy the same product details into shared fields, so the most recently
    ''' constructed instance decides the values every caller sees.
    ''' </summary>
    Public Sub New(ByVal cContact As Object, ByVal sImage As Bitmap, ByVal sProductSKU As String, ByVal sProductVersion As String, ByVal sProductName As String, ByVal sProductTitle As String, ByVal sRegFile As String, ByVal sDescription As String, ByVal sWebHomePage As String, ByVal lBetaRelease As Boolean, ByVal lNetWorkVersion As Boolean)
        _cContact = cContact
        ProductImageAddon = sImage
        ProductSKUAddon = sProductSKU
        ProductVersionAddon = sProductVersion
        ProductNameAddon = sProductName
        ProductTitleAddon = sProductTitle
        RegisterFileAddon = sRegFile
        ProductDescriptionAddon = sDescription
    End Sub
    Public Sub New(ByVal cContact As Object, ByVal sImage As Bitmap, ByVal sProductSKU As String, ByVal sProductVersion As String, ByVal sProductName As String, ByVal sProductTitle As String, ByVal sRegFile As String, ByVal sDescription As String, ByVal sWebHomePage As String, ByVal lBetaRelease As Boolean, ByVal lNetWorkVersion As Boolean, ByVal lDisplayNag As Boolean)
        _cContact = cContact
        ProductImageAddon = sImage
        ProductSKUAddon = sProductSKU
        ProductVersionAddon = sProductVersion
        ProductNameAddon = sProductName
        ProductTitleAddon = sProductTitle
        RegisterFileAddon = sRegFile
        ProductDescriptionAddon = sDescription
    End Sub
    ''' <summary>
    ''' Also sets URL, which makes RegisterTrial send the web-service call to that address instead
    ''' of the proxy's default one.
    ''' </summary>
    Public Sub New(ByVal cContact As Object, ByVal sImage As Bitmap, ByVal sProductSKU As String, ByVal sProductVersion As String, ByVal sProductName As String, ByVal sProductTitle As String, ByVal sRegFile As String, ByVal sDescription As String, ByVal sWebHomePage As String, ByVal lBetaRelease As Boolean, ByVal lNetWorkVersion As Boolean, ByVal lDisplayNag As Boolean, ByVal sURL As String)
        _cContact = cContact
        ProductImageAddon = sImage
        ProductSKUAddon = sProductSKU
        ProductVersionAddon = sProductVersion
        ProductNameAddon = sProductName
        ProductTitleAddon = sProductTitle
        RegisterFileAddon = sRegFile
        ProductDescriptionAddon = sDescription
        URL = sURL
    End Sub

    ''' <summary>
    ''' Picks the hive: the current user on a terminal-server session, so each session user keeps
    ''' separate state, and the local machine otherwise. Exceptions are swallowed, and a failed
    ''' writable open leaves the previous handle in place.
    ''' </summary>
    Friend Sub GetRegKeys()

        ''Check if registered on a terminal server
        If System.Windows.Forms.SystemInformation.TerminalServerSession Then
            _RegKeyReadOnly = Registry.CurrentUser.OpenSubKey(RegisterKeyName)
            Try
                _RegKeyWritable = Registry.CurrentUser.OpenSubKey(RegisterKeyName, True)
            Catch ex As Exception
            End Try
        Else
            Try
                _RegKeyReadOnly = Registry.LocalMachine.OpenSubKey(RegisterKeyName)
            Catch ex As Exception

            End Try

            Try
                _RegKeyWritable = Registry.LocalMachine.OpenSubKey(RegisterKeyName, True)
            Catch ex As Exception

            End Try
        End If
    End Sub

   ''' <summary>
   ''' True only when the writable key opens and its "Email" value is non-empty. CreateNewRegKeys
   ''' writes an empty Email and RegisterTrial fills it, so this tells a created key apart from a
   ''' registered one.
   ''' </summary>
   Public Function isTrialRegistered() As Boolean

        Call GetRegKeys()

        ''if writable key is empty change to writable if purchased
        If _RegKeyWritable Is Nothing Then
            Return False
        End If

        ''check for user
        If _RegKeyReadOnly.GetValue("Email", String.Empty) = String.Empty Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns Grace only when the decrypted "DateFirstUsed" equals GetCheckString applied to the
    ''' decrypted "DateLastUsed". A missing key, a mismatch, or any exception gives -2 cast to the
    ''' enum.
    ''' </summary>
    Public Function GetPreviousProductMode() As GallanexEnumorators.ProductMode
        Try
            Call GetRegKeys()

            ''if writable key is empty change to writable if purchased
            If _RegKeyWritable Is Nothing And _RegKeyReadOnly Is Nothing Then
                Return -2
            End If

            ' If the decrypted value is shorter than GetCheckString needs, that method returns its
            ' literal fallback text, which does not match here.
            If Gallanex.Common.Utilities.Security.Decrypt(_RegKeyReadOnly.GetValue("DateFirstUsed", String.Empty)) = GetCheckString(Gallanex.Common.Utilities.Security.Decrypt(_RegKeyReadOnly.GetValue("DateLastUsed", String.Empty))) Then
                Return GallanexEnumorators.ProductMode.Grace
            End If

            Return -2
        Catch ex As Exception
            LogError.Write(ex, "isProductRegistered ")
            Return -2
        End Try
    End Function

#Region "Create Registery Keys"
    ''' <summary>
    ''' Returns True after writing the initial values; access errors show a message and return
    ''' False, and other errors are logged.
    ''' </summary>
    Friend Function CreateNewRegKeys() As Boolean
        Dim cMode As String = String.Empty
        Try
            If Windows.Forms.SystemInformation.TerminalServerSession Then
                ' cMode only records which hive was tried, for the access-denied message.
                cMode = "Server"
                ' CreateSubKey opens the key if it already exists, so rerunning this keeps any
                ' values that are not overwritten below.
                Microsoft.Win32.Registry.CurrentUser.CreateSubKey(RegisterKeyName)
                _RegKeyWritable = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RegisterKeyName, True)
            Else
                cMode = "Non-Server"
                Microsoft.Win32.Registry.LocalMachine.CreateSubKey(RegisterKeyName)
                _RegKeyWritable = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegisterKeyName, True)
            End If

            Dim cPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.System) + "\" + RegisterFileAddon
            Dim cCode As String = Gallanex.Common.Utilities.Security.Encrypt(Now.Date.AddDays((GraceDaysAddon)).ToShortDateString)

            ''Create a file in system32 directory
            If System.IO.File.Exists(cPath) Then
                Dim fWrite As New StreamReader(cPath)
                cCode = fWrite.ReadToEnd
                fWrite.Close()

            Else

                Try
                    Dim fWrite As New StreamWriter(cPath)
                    fWrite.Write(cCode)
                    fWrite.Close()
                Catch fe As Exception
                End Try
            End If

            ''Write the local machine keys
            _RegKeyWritable.SetValue("Contact", "")
            _RegKeyWritable.SetValue("Company", "")
            _RegKeyWritable.SetValue("Address", "")
            _RegKeyWritable.SetValue("Email", "")
            _RegKeyWritable.SetValue("ProductCode", Gallanex.Common.Utilities.Security.Encrypt(_CompanyName))
            _RegKeyWritable.SetValue("ActivationCode", Gallanex.Common.Utilities.Security.Encrypt(ProductNameAddon))
            ' DateLastUsed holds today in UTC, and DateFirstUsed holds today plus GraceDaysAddon,
            ' both converted to text in the current culture before encryption.
            _RegKeyWritable.SetValue("DateLastUsed", Gallanex.Common.Utilities.Security.Encrypt(CType(Now.Date.ToUniversalTime, String)))
            _RegKeyWritable.SetValue("DateFirstUsed", Gallanex.Common.Utilities.Security.Encrypt(CType(Now.Date.AddDays((GraceDaysAddon)).ToUniversalTime, String)))
            _RegKeyWritable.SetValue("ProductCodeID", cCode)
        Catch ua As System.UnauthorizedAccessException
            ''Create the read-only key to determine if we are still within the grace period
            Dim userDesc As String = String.Empty
            Dim keyDesc As String = String.Empty
            Try
                userDesc = CType(Microsoft.Win32.Registry.CurrentUser.Name, System.String)
                keyDesc = CType(RegisterKeyName, System.String)
            Catch ex2 As System.Exception
            End Try
            MessageBox.Show(ProductNameAddon & " error: Drive or directory access denided." + vbCr + _
                            "Could not create the files to complete the installation. To resolve:" + vbCr + vbCr + _
                            "Please log on as the 'Administrator' on this workstation and relaunch ACT!. " + _
                            "If you are already the administrator please right-click on the ACT! shortcut and select 'Run as administrator'" + vbCr + vbCr + _
                            "CreateNewRegKeys: Mode=" + cMode + ". User=" + userDesc + " Key=" + keyDesc + vbCr + vbCr + ua.Message _
                            , ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Catch wex As System.Net.WebException
            If AllowNoWebRegistrationAddon Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            LogError.Write(ex, "CreateNewRegKeys")
            Return False
        End Try

    End Function
#End Region

#Region "Register"

    ''' <summary>
    ''' Sends the contact details to the registration web service, using the proxy's default address
    ''' when URL is empty and URL otherwise. The registry is updated only after the call returns,
    ''' and _RegKeyWritable must already be open; if it is Nothing, the generic catch logs the error
    ''' and returns False.
    ''' </summary>
    Public Overloads Shared Function RegisterTrial(ByVal SKU As String, ByVal Version As String, ByVal Contact As String, ByVal Email As String, ByVal Company As String, ByVal Phone As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal Country As String, ByVal ProductVersion As String, ByVal ProductName As String, ByVal ProductText As String, ByVal PADFileToOpen As String, ByVal UserCountAvailable As String, ByVal UserCountDatabase As String, ByVal PluginDLLFiles As String, ByVal TrackCode As String, ByVal ResellerID As String) As Boolean
        Try
            If URL = String.Empty Then
                Dim Reg As New Gallanex.Common.WebService.WebRegistration.WebRegistration
                ' The returned value is kept only in a local variable.
                Dim cCurrentUserCookie As String = Reg.TrialRegistration(SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID)

                ''Set the writable keys
                _RegKeyWritable.SetValue("Contact", Contact)
                _RegKeyWritable.SetValue("Email", Email)
                _RegKeyWritable.SetValue("Company", Company)
                _RegKeyWritable.SetValue("Phone", Phone)
                _RegKeyWritable.SetValue("Address", Address)
                _RegKeyWritable.SetValue("City", City)
                _RegKeyWritable.SetValue("State", State)
                _RegKeyWritable.SetValue("PostalCode", PostalCode)
                _RegKeyWritable.SetValue("Country", Country)

            Else
                Dim Reg As New Gallanex.Common.WebService.WebRegistration.WebRegistration
                Reg.Url = URL
                Dim cCurrentUserCookie As String = Reg.TrialRegistration(SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID)

                ''Set the writable keys
                _RegKeyWritable.SetValue("Contact", Contact)
                _RegKeyWritable.SetValue("Email", Email)
                _RegKeyWritable.SetValue("Company", Company)
                _RegKeyWritable.SetValue("Phone", Phone)
                _RegKeyWritable.SetValue("Address", Address)
                _RegKeyWritable.SetValue("City", City)
                _RegKeyWritable.SetValue("State", State)
                _RegKeyWritable.SetValue("PostalCode", PostalCode)
                _RegKeyWritable.SetValue("Country", Country)
            End If


            Return True
        Catch ua As System.UnauthorizedAccessException
            ''Create the read-only key to determine if we are still within the grace period
            Dim userDesc As String = String.Empty
            Dim keyDesc As String = String.Empty
            Try
                userDesc = Microsoft.Win32.Registry.CurrentUser.ToString
                keyDesc = CType(RegisterKeyName, System.String)
            Catch ex2 As System.Exception
            End Try
            MessageBox.Show(ProductNameAddon & " error: Drive or directory access denided." + vbCr + _
                           "Could not create the files to complete the installation. To resolve:" + vbCr + vbCr + _
                           "Please log on as the 'Administrator' on this workstation and relaunch ACT!. " + _
                           "If you are already the administrator please right-click on the ACT! shortcut and select 'Run as administrator'" + vbCr + vbCr + _
                           "RegisterTrial. CurrentUser=" + userDesc + " Key=" + keyDesc + vbCr + vbCr + ua.Message _
                           , ProductNameAddon, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Catch wex As System.Net.WebException
            If AllowNoWebRegistrationAddon Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception

            LogError.Write(ex, "isTrialRegistered ")
            Return False
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Shows a dialog with a generated activation code and accepts a matching extension code.
    ''' Returns the ProductMode as an Integer: Grace after extending, Error on a wrong code, and
    ''' Unknown when the dialog is not confirmed.
    ''' </summary>
    Public Overloads Shared Function ExtendTrial() As Integer

        Dim ExFrm As New frmExtend
        Dim cActivationCode As String = String.Empty
        ' ToString("x") drops leading zeros, so a hash such as 0x0ABC1234 gives seven characters
        ' and the loop tries again. Because Now.ToString changes only once per second, a retry can
        ' repeat the same value until the clock moves on.
        Do Until cActivationCode.Length = 8
            cActivationCode = Now.ToString.GetHashCode.ToString("x").ToUpper
        Loop
        ExFrm.txtActivationCode.Text = cActivationCode
        If ExFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The user's entry is trimmed and upper-cased before comparing, so case and
            ' surrounding spaces do not matter.
            If GetCheckString(cActivationCode) = ExFrm.txtExtendsionCode.Text.Trim.ToUpper Then
                ' File.Delete does not throw for a missing file, but an access failure here is
                ' outside the Try and reaches the caller.
                File.Delete(System.Environment.GetFolderPath(Environment.SpecialFolder.System) + "\" + RegisterFileAddon)
                Dim cPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.System) + "\" + RegisterFileAddon
                ' Starts a new grace period from today, replacing both the file copy and the
                ' registry value of the date code.
                Dim cCode As String = Gallanex.Common.Utilities.Security.Encrypt(Now.Date.AddDays((GraceDaysAddon)).ToShortDateString)
                Try
                    Dim fWrite As New StreamWriter(cPath)
                    fWrite.Write(cCode)
                    fWrite.Close()
                Catch ex As Exception
                End Try
                ''Set the date code
                _RegKeyWritable.SetValue("ProductCodeID", cCode)
                Return GallanexEnumorators.ProductMode.Grace
            Else
                Return GallanexEnumorators.ProductMode.Error
            End If
        Else
            Return GallanexEnumorators.ProductMode.Unknown
        End If
    End Function


    ''' <summary>
    ''' Thin shared wrapper that exposes the utility library's decryption to callers of this class.
    ''' </summary>
    Public Overloads Shared Function Decrypt(ByVal sString As String) As String
        Return Gallanex.Common.Utilities.Security.Decrypt(sString)
    End Function

    ''' <summary>
    ''' Thin shared wrapper that exposes the utility library's encryption to callers of this class.
    ''' </summary>
    Public Overloads Shared Function Encrypt(ByVal sString As String) As String
        Return Gallanex.Common.Utilities.Security.Encrypt(sString)
    End Function

    ''' <summary>
    ''' Needs at least eight characters. A shorter input, or one whose digit string is shorter than
    ''' twelve, makes Substring throw, and the literal "GetCheckString" is returned instead.
    ''' </summary>
    Friend Shared Function GetCheckString(ByVal ProductCode As String) As String

        Try
            ' Concatenates the decimal character codes of positions 2,5,3,6,4,0,7,1. For
            ' "1A2B3C4D" that is 50,67,66,52,51,49,68,65, giving "5067665251496865".
            Dim cAllLetters As String = CType(Asc(ProductCode.Substring(2, 1)).ToString, String) + _
                                        CType(Asc(ProductCode.Substring(5, 1)).ToString, String) + _
                                        CType(Asc(ProductCode.Substring(3, 1)).ToString, String) + _
                                        CType(Asc(ProductCode.Substring(6, 1)).ToString, String) + _
                                        CType(Asc(ProductCode.Substring(4, 1)).ToString, String) + _
                                        CType(Asc(ProductCode.Substring(0, 1)).ToString, String) + _
                                        CType(Asc(ProductCode.Substring(7, 1)).ToString, String) + _
                                        CType(Asc(ProductCode.Substring(1, 1)).ToString, String)

            ' The result alternates a single digit taken from the string with a character for the
            ' two-digit number after it. The character is the letter with that code when the
            ' number is 65 to 90, otherwise "9".
            Dim cLetter As String = cAllLetters.Substring(0, 1)
            Dim cNumber1 As String
            ' In the example, "06" is out of range, so cNumber1 is "9".
            If Val(cAllLetters.Substring(1, 2)) >= 65 AndAlso Val(cAllLetters.Substring(1, 2)) <= 90 Then
                cNumber1 = CType(Chr(CType(cAllLetters.Substring(1, 2), Integer)).ToString, String)
            Else
                cNumber1 = "9"
            End If

            Dim cLetter1 As String = cAllLetters.Substring(3, 1)
            Dim cNumber2 As String
            ' This test reads a single digit, which is at most 9, so cNumber2 is always "9".
            If Val(cAllLetters.Substring(3, 1)) >= 65 AndAlso Val(cAllLetters.Substring(3, 1)) <= 90 Then
                cNumber2 = CType(Chr(CType(cAllLetters.Substring(4, 2), Integer)).ToString, String)
            Else
                cNumber2 = "9"
            End If

            Dim cLetter2 As String = cAllLetters.Substring(6, 1)
            Dim cNumber3 As String
            ' In the example, index 6 gives "5" and "25" is out of range, giving "9".
            If Val(cAllLetters.Substring(7, 2)) >= 65 AndAlso Val(cAllLetters.Substring(7, 2)) <= 90 Then
                cNumber3 = CType(Chr(CType(cAllLetters.Substring(7, 2), Integer)).ToString, String)
            Else
                cNumber3 = "9"
            End If

            Dim cLetter3 As String = cAllLetters.Substring(9, 1)
            Dim cNumber4 As String
            ' In the example, index 9 gives "1" and "49" is out of range, giving "9".
            If Val(cAllLetters.Substring(10, 2)) >= 65 AndAlso Val(cAllLetters.Substring(10, 2)) <= 90 Then
                cNumber4 = CType(Chr(CType(cAllLetters.Substring(10, 2), Integer)).ToString, String)
            Else
                cNumber4 = "9"
            End If


            ' The example "1A2B3C4D" therefore yields "59795919".
            Return cLetter + cNumber1 + cLetter1 + cNumber2 + cLetter2 + cNumber3 + cLetter3 + cNumber4

        Catch exCC As Exception

            Return "GetCheckString"
        End Try

    End Function

    ''' <summary>
    ''' Overwrites FullPath with strData, since append is False. Returns True on success; on failure
    ''' it returns False and puts the exception message into ErrInfo.
    ''' </summary>
    Public Function SaveTextToFile(ByVal strData As String, ByVal FullPath As String, Optional ByRef ErrInfo As String = "") As Boolean

        Dim bAns As Boolean = False
        Try

            Using objReader As StreamWriter = New StreamWriter(FullPath, False)
                objReader.Write(strData)
                objReader.Close()
            End Using
            bAns = True

        Catch Ex As Exception
            ErrInfo = Ex.Message
        End Try

        Return bAns
    End Function


End Class
