Imports Microsoft.VisualBasic
Imports System
Imports OpenNETCF.Windows.Forms
<Assembly: CLSCompliant(True)> 
<Assembly: System.Reflection.AssemblyVersionAttribute("5.0.0.*")> 
