''' <summary>
''' Pages found by AppSecurity.ParseFile: list name (file name without extension) → path.
''' </summary>
Module Data

    Public DicoFileAndContent As New Dictionary(Of String, String)

End Module
