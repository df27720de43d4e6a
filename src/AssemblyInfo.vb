Imports System
Imports System.Reflection
Imports System.Runtime.InteropServices

' General Information about an assembly is controlled through the following 
' set of attributes. Change these attribute values to modify the information
' associated with an assembly.

' Review the values of the assembly attributes

<Assembly: AssemblyTitle("VisibilityStation")> 
<Assembly: AssemblyDescription("Visibility Station for use in Example Systems Viz")> 
<Assembly: AssemblyCompany("Example Systems")> 
<Assembly: AssemblyProduct("VisibilityStation")> 
<Assembly: AssemblyCopyright("Copyright ©  2011")> 
<Assembly: AssemblyTrademark("Example Systems")> 

<Assembly: ComVisible(True)> 

'The following GUID is for the ID of the typelib if this project is exposed to COM
<Assembly: Guid("16b5024c-471b-4ca4-a7a8-6b8b1b5f58c2")> 

' Version information for an assembly consists of the following four values:
'
'      Major Version
'      Minor Version 
'      Build Number
'      Revision
'
' You can specify all the values or you can default the Build and Revision Numbers 
' by using the '*' as shown below:
' <Assembly: AssemblyVersion("1.0.*")> 

<Assembly: AssemblyVersion("1.0.8.0")> 
<Assembly: AssemblyFileVersion("1.0.8.0")> 
