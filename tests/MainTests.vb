Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>
''' What the program does, each part run through Main as the program builds it, with a Content
''' folder beside the program.
''' </summary>
Public Class MainTests
    ''' <summary>
    ''' The folder each test lays out beside the built assembly before building Main.
    ''' </summary>
    Private Shared ReadOnly Content As String = Path.Combine(Path.GetDirectoryName(GetType(Main).Assembly.Location), "Content")

    ' Lays out Content with the given files (none: no folder), then builds Main and returns it
    ' with the captions of the message boxes it opened.
    Private Shared Function NewMain(ByRef captions As List(Of String), ParamArray files As String()) As Main
        ' A folder left by an earlier test is removed first, so only the given files are present.
        If Directory.Exists(Content) Then Directory.Delete(Content, True)
        ' Passing Nothing as files leaves no folder at all, while passing no files gives an empty
        ' array and so an empty folder, created by the line after the loop.
        If files IsNot Nothing Then
            For Each file As String In files
                ' Each file's own folder is created first, so a name such as Sub\Inner.html lands
                ' in a subfolder.
                Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(Content, file)))
                System.IO.File.WriteAllText(Path.Combine(Content, file), "<html></html>")
            Next
            Directory.CreateDirectory(Content)
        End If
        ' The page dictionary is shared module state that outlives each Main, so it is emptied
        ' before every build.
        Data.DicoFileAndContent.Clear()
        Dim m As Main = Nothing
        ' Main is built inside Dialogs so a box opened while it starts up, such as the
        ' missing-folder warning, is recorded and closed.
        captions = Dialogs(Sub() m = New Main())
        Return m
    End Function

    ' Runs action and closes each message box it opens, returning their captions: a modal box
    ' left open would block the run.
    Private Shared Function Dialogs(action As Action) As List(Of String)
        Dim captions As New List(Of String)
        ' This timer ticks on the test's thread whenever messages are pumped, which a modal box's
        ' own loop does, so it can close the box and let action return; it polls every 50 ms.
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    ' The modal forms are copied to a list first because closing
                                    ' one changes Application.OpenForms during the loop.
                                    For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList()
                                        captions.Add(box.Text)
                                        box.Close()
                                    Next
                                End Sub
        closer.Start()
        action()
        closer.Dispose()
        Return captions
    End Function

    Private Shared Sub Raise(target As Object, name As String, e As EventArgs)
        ' Calls a protected or private handler such as OnClick by name through reflection, so
        ' events can be raised without real input.
        target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    <Fact>
    Public Sub StartOpensBorderlessMainSkinnedWhole()
        NewMain(Nothing, "Page1.html")
        Dim app As New Global.Projet_Français.My.MyApplication()
        ' Builds the main form the way the application start does, then reads the protected
        ' MainForm property back from the application base class.
        app.GetType().GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, Nothing)
        Dim m = DirectCast(GetType(Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase).GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(app), Main)
        Assert.Equal(FormBorderStyle.None, m.FormBorderStyle)
        ' The skin must fill the whole client area of the borderless form.
        Assert.Equal(m.ClientSize, m.FormSkin1.Size)
        Assert.Equal({"Page1"}, m.ListBox1.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub ListsEachTopLevelHtmlPageUnderItsOwnName()
        Dim captions As List(Of String) = Nothing
        ' notes.txt and Sub\Inner.html must be skipped, Fable.HTML listed despite its upper-case
        ' extension, and Cours.1 keep its inner dot since only the last extension is dropped.
        Dim m = NewMain(captions, "Page1.html", "Cours.1.html", "Cours.2.html", "Fable.HTML", "notes.txt", "Sub\Inner.html")
        Assert.Empty(captions)
        ' Sorted before comparing, so the order the list is filled in does not matter.
        Assert.Equal({"Cours.1", "Cours.2", "Fable", "Page1"}, m.ListBox1.Items.Cast(Of String).OrderBy(Function(n) n))
        For Each name As String In m.ListBox1.Items
            Assert.Equal(name, Path.GetFileNameWithoutExtension(Data.DicoFileAndContent(name)))
        Next
    End Sub

    <Fact>
    Public Sub MissingContentWarnsAndEmptyContentListsNothing()
        Dim captions As List(Of String) = Nothing
        Dim m = NewMain(captions, Nothing)
        ' A missing folder opens one box captioned Erreur and lists nothing; an empty folder opens
        ' no box.
        Assert.Equal({"Erreur"}, captions)
        Assert.Empty(m.ListBox1.Items)
        m = NewMain(captions)
        Assert.Empty(captions)
        Assert.Empty(m.ListBox1.Items)
    End Sub

    <Fact>
    Public Sub ChoosingEachPageNavigatesWithoutError()
        Dim m = NewMain(Nothing, "Cours.1.html", "Cours.2.html")
        For i As Integer = 0 To m.ListBox1.Items.Count - 1
            Dim index As Integer = i
            ' Selecting each page in turn must open no box.
            Assert.Empty(Dialogs(Sub() m.ListBox1.SelectedIndex = index))
        Next
    End Sub

    <Fact>
    Public Sub InformationShowsTheCredits()
        Dim m = NewMain(Nothing, "Page1.html")
        Assert.Equal({"Information"}, Dialogs(Sub() Raise(m.FlatButton1, "OnClick", EventArgs.Empty)))
    End Sub

    <Fact>
    Public Sub CloseBoxClosesMain()
        Dim m = NewMain(Nothing, "Page1.html")
        ' Shown first, since Close disposes a modeless form only once it has been shown.
        m.Show()
        Raise(m.FlatClose1, "OnClick", EventArgs.Empty)
        Assert.True(m.IsDisposed)
    End Sub

    <Fact>
    Public Sub DraggingTheHeaderMovesTheForm()
        Dim m = NewMain(Nothing, "Page1.html")
        m.Show()
        Dim start As Point = m.Location
        ' The press is inside the 50-pixel header at y 20, so the move of 30 and 25 must shift the
        ' form by exactly that.
        Raise(m.FormSkin1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 100, 20, 0))
        Raise(m.FormSkin1, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 130, 45, 0))
        Raise(m.FormSkin1, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 130, 45, 0))
        Assert.Equal(start + New Size(30, 25), m.Location)
        ' A press below the header moves nothing.
        Raise(m.FormSkin1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 100, 300, 0))
        Raise(m.FormSkin1, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 150, 350, 0))
        Assert.Equal(start + New Size(30, 25), m.Location)
        m.Close()
    End Sub

    <Fact>
    Public Sub HeaderDoubleClickMaximizesOnlyWithHeaderMaximize()
        ' Not shown: with no window manager under Xvfb, a shown form always reads back Normal.
        Dim m = NewMain(Nothing, "Page1.html")
        Dim header As New MouseEventArgs(MouseButtons.Left, 2, 100, 20, 0)
        ' HeaderMaximize is still off here, so the first double-click must leave the form Normal.
        Raise(m.FormSkin1, "OnMouseDoubleClick", header)
        Assert.Equal(FormWindowState.Normal, m.WindowState)
        m.FormSkin1.HeaderMaximize = True
        Raise(m.FormSkin1, "OnMouseDoubleClick", header)
        Assert.Equal(FormWindowState.Maximized, m.WindowState)
        Raise(m.FormSkin1, "OnMouseDoubleClick", header)
        Assert.Equal(FormWindowState.Normal, m.WindowState)
    End Sub

    <Fact>
    Public Sub TreeViewDrawsEachNodeByItsStateWithoutEndlessRepaint()
        ' FlatTreeView is on no form: drawn here by hand, then shown on a form of its own.
        Dim tree As New FlatTreeView With {.Dock = DockStyle.Fill}
        Dim node As TreeNode = tree.Nodes.Add("Page1")
        tree.Nodes.Add("Page2")
        Using b As New Bitmap(40, 20), g As Graphics = Graphics.FromImage(b)
            Raise(tree, "OnDrawNode", New DrawTreeNodeEventArgs(g, node, New Rectangle(0, 0, 40, 20), TreeNodeStates.Default))
            ' Pixel (0, 0) is the node's own top-left corner: red in the default state, green once
            ' selected.
            Assert.Equal(Color.Red.ToArgb(), b.GetPixel(0, 0).ToArgb())
            Raise(tree, "OnDrawNode", New DrawTreeNodeEventArgs(g, node, New Rectangle(0, 0, 40, 20), TreeNodeStates.Selected))
            Assert.Equal(Color.Green.ToArgb(), b.GetPixel(0, 0).ToArgb())
        End Using
        ' Drawing a node asks for no new paint, so a shown tree draws its nodes a few times, not on and on.
        Dim draws As Integer
        ' Attached after the drawing by hand, so only draws of the shown tree are counted.
        AddHandler tree.DrawNode, Sub() draws += 1
        Dim f As New Form()
        f.Controls.Add(tree)
        ' Closes the form after half a second, which ends Application.Run.
        Dim closer As New Timer With {.Interval = 500}
        AddHandler closer.Tick, Sub() f.Close()
        closer.Start()
        Application.Run(f)
        closer.Dispose()
        ' A handful of draws in that half second passes; a tree that kept asking to repaint would
        ' exceed the bound.
        Assert.InRange(draws, 1, 10)
    End Sub
End Class
