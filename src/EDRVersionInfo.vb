Friend Class EDRVersionInfo
    Public Const CompanyName As String = "TelvoTor, Inc."
    Public Const LegalTrademark As String = "BelneLia is a registered trademark of TelvoTor, Inc."
    Public Const LegalCopyright As String = "Copyright © TelvoTor, Inc. 2008-2020"
    Public Const ProductName As String = "DalreLin Design & Rating"
    Public Const VisibleVersionName As String = "V12"
    Public Const CopyrightFrom As Short = 2008
    Public Const CopyrightTo As Short = 2020
    Public Const FileVersion As String = "38.0.0.380" ' Never use "*"

    ''' <summary>
    ''' Visual Basic does not treat backslash as an escape, so each doubled backslash stays two
    ''' characters.
    ''' </summary>
    Public Const registryKeyPath As String = "Software\\BelneLia\\JALDEVIK\\13.2\\"
End Class
