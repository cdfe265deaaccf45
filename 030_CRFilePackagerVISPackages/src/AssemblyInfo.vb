Imports System
Imports System.Reflection
Imports System.Runtime.InteropServices

' General Information about an assembly is controlled through the following 
' set of attributes. Change these attribute values to modify the information
' associated with an assembly.

' Review the values of the assembly attributes

<Assembly: AssemblyTitle("CRFilePackager")> 
<Assembly: AssemblyDescription("this crWindowsServerComponent will package a file for transport")> 


'The following GUID is for the ID of the typelib if this project is exposed to COM

<Assembly: ComVisible(False)> 
<Assembly: Guid("B438B489-92B8-435A-A8EE-24AFFDC655F3")> 

'Version information for an assembly consists of the following four values:
'
'       Major Version
'       Minor Version 
'       Build Number
'       Revision
'

<Assembly: AssemblyVersion("5.5.0.0")> 
