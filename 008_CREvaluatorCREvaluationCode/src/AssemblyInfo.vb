Imports System.Reflection

' General Information about an assembly is controlled through the following 
' set of attributes. Change these attribute values to modify the information
' associated with an assembly.

' Review the values of the assembly attributes

<Assembly: AssemblyTitle("CREvaluator")> 
<Assembly: AssemblyProduct("CREvaluator")> 
<Assembly: AssemblyCopyright("Copyright ©  1998-2025")> 
<Assembly: AssemblyTrademark("")> 
<Assembly: AssemblyVersion("5.5.0.0")> 
