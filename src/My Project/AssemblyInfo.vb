' The assembly's version block, stamped from the constants in EDRVersionInfo.
<Assembly: AssemblyCompany(EDRVersionInfo.CompanyName)>
<Assembly: AssemblyProduct(EDRVersionInfo.ProductName)>
<Assembly: AssemblyCopyright(EDRVersionInfo.LegalCopyright)>
<Assembly: AssemblyTrademark(EDRVersionInfo.LegalTrademark)>
<Assembly: AssemblyFileVersion(EDRVersionInfo.FileVersion)>
