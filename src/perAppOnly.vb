Module perAppOnly
    ' The program's title comes from its own assembly (AssemblyTitle, vihidi by default).
    Public ReadOnly SoftwareTitle As String = New ApplicationServices.AssemblyInfo(GetType(perAppOnly).Assembly).Title
End Module
