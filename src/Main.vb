' The startup form. It loads the Content .html files through AppSecurity, then shows the page
' chosen in ListBox1 in WebBrowser1. Init runs after InitializeComponent because ParseFile adds
' items to ListBox1.
Imports System.Linq

Public Class Main
    Dim MyAppSecurity As AppSecurity
    Sub New()
        MyBase.New()
        ' Turns off cross-thread access checks for every control in the process.
        Control.CheckForIllegalCrossThreadCalls = False
        InitializeComponent()
        Init()
    End Sub
    Private Sub FlatButton1_Click(sender As Object, e As EventArgs) Handles FlatButton1.Click
        MsgBox("Travail de Jean Dupont, Marie Durand et Paul Martin" & vbNewLine & "Si vous ne voyez pas, faites ctrl + Roulement de molette de la souris", MsgBoxStyle.Information, "Information")
    End Sub

    Private Sub Init()

        MyAppSecurity = New AppSecurity(My.Application.Info.DirectoryPath, Me)
        Dim files As List(Of String) = MyAppSecurity.VerifFiles()
        ' Nothing means the Content folder is absent. An empty folder gives an empty list, so no
        ' files load and no message appears.
        If Not (files Is Nothing) Then
            For Each item As String In files
                MyAppSecurity.ParseFile(item)
            Next
        Else
            MsgBox("Impossible de charger les fichiers !", MsgBoxStyle.Exclamation, "Erreur")
        End If

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        If Not (ListBox1.SelectedItem.ToString = "") Then
            Try
                ' Walks the dictionary by position and navigates to the path whose key equals the
                ' selected name. Any exception during the walk shows the navigation error.
                For i As Integer = 0 To Data.DicoFileAndContent.Count
                    If (Data.DicoFileAndContent.Keys(i) = ListBox1.SelectedItem.ToString) Then
                        WebBrowser1.Navigate(Data.DicoFileAndContent.Values(i))
                    End If
                Next
            Catch ex As Exception
                MsgBox("Impossible de naviguer sur la page !", MsgBoxStyle.Exclamation, "Erreur")
            End Try
        End If
    End Sub
End Class
