Imports System.Reflection
Imports System.Runtime.CompilerServices

' Review the values of the assembly attributes

<Assembly: AssemblyVersion("5.0.0.0")> 

' In order to sign your assembly you must specify a key to use. Refer to the 
' Microsoft .NET Framework documentation for more information on assembly signing.
'
' Use the attributes below to control which key is used for signing. 
'
' Specify the name of the file containing the key with the KeyFile attribute. 
'
' The key file can be generated using the sn.exe (strong name) utility.
' Note: KeyFile will require a fully qualified name or a name that is
' relative to the build directory of your project.
' (for example, <Assembly: AssemblyKeyFile("keys\\MyKey.snk")> or 
' <Assembly: AssemblyKeyFile("..\\ ..\\ ..\\keys\\MyKey.snk")> for a
' key located in a directory named keys that is a peer of the directory
' that contains the VB.NET project directory.
' For detailed information about creating strong name keys, please
' see the Microsoft .NET Framework documentation.
'
' NOTE: The revision and build numbers may be default to '*' by design.  This allows
' the compiler to automatically increment the values with each successive build.  If 
' you wish the build numbers to remain consistant between builds, you can edit this 
' assembly file manually.
'
' The AssemblyDelaySign attribute controls whether the assembly is fully signed
' when created.  Valid values are True, in which case the file is not fully signed,
' or False, in which case the file is fully signed.  If this attribute is missing, 
' the default value is False.  Note that the assembly cannot be executed if it is 
' not fully signed.
