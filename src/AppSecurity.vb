''' <summary>
''' Finds the .html files in the Content folder under a base path and registers each one. VerifFiles
''' returns their full paths, or Nothing when the folder is missing. ParseFile then takes one path
''' at a time, adds its name without extension to the main form's ListBox1, and maps that name to
''' the path in Data.DicoFileAndContent. A repeated name adds another ListBox entry, but the
''' dictionary keeps the first path.
''' </summary>
Public Class AppSecurity
    Dim MyPath As String
    Dim MyMain As Main

    Sub New(ByVal Path As String, ByVal main As Main)
        MyPath = Path
        MyMain = main
    End Sub

    Public Function VerifFiles() As List(Of String)
        Dim returnableString As New List(Of String)
        If System.IO.Directory.Exists(MyPath & "\Content") Then
            For Each item As String In System.IO.Directory.GetFiles(MyPath & "\Content")

                ' Only top-level files ending in ".html", in any case, count. Subfolders are skipped.
                If item.EndsWith(".html", StringComparison.OrdinalIgnoreCase) Then
                    returnableString.Add(item)
                End If


            Next
            Return returnableString
        Else
            Return Nothing
        End If
    End Function

    Public Sub ParseFile(ByVal file As String)
        Dim Name As String = System.IO.Path.GetFileNameWithoutExtension(file)
        MyMain.ListBox1.Items.Add(Name)
        If Not (Data.DicoFileAndContent.ContainsKey(Name)) Then
            Data.DicoFileAndContent.Add(Name, file)
        End If
    End Sub

End Class
