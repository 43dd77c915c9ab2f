Imports System.Reflection
 
<Assembly: AssemblyTitleAttribute("")> 
<Assembly: AssemblyDescriptionAttribute("")> 
<Assembly: AssemblyConfigurationAttribute("")> 
<Assembly: AssemblyCompanyAttribute("fennoren")> 
<Assembly: AssemblyProductAttribute("")> 
<Assembly: AssemblyCopyrightAttribute("")> 
<Assembly: AssemblyTrademarkAttribute("")> 
<Assembly: AssemblyCultureAttribute("")> 

<Assembly: AssemblyVersionAttribute("1.0.3440.32543")> 
<Assembly: AssemblyFileVersionAttribute("1.0.3440.32543")>
