Imports System.Reflection
Imports System.Runtime.InteropServices

'
' General Information about an assembly is controlled through the following 
' set of attributes. Change these attribute values to modify the information
' associated with an assembly.
'
' Review the values of the assembly attributes

<Assembly: AssemblyTitle("BExSelectorDialog")> 
<Assembly: AssemblyDescription("")> 
<Assembly: AssemblyProduct("Business Explorer")>
<Assembly: AssemblyTrademark("")> 
<Assembly: AssemblyCulture("")>
<Assembly: CLSCompliant(True)> 

'The following GUID is for the ID of the typelib if this project is exposed to COM
<Assembly: Guid("AF2FDA6E-2BEE-4401-928A-D92ADB996EB6")> 

' Version information for an assembly consists of the following four values:
'
'      Major Version
'      Minor Version 
'      Build Number
'      Revision
'
' You can specify all the values or you can default the Revision and Build Numbers 
' by using the '*' as shown below: 

<Assembly: AssemblyVersion("7000")> 
