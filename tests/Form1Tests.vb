<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' xUnit builds a new instance for each test, so every test gets its own shown form and its own
''' empty temp directory, and Dispose closes the form and removes that directory.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly form As New Keywords.Form1()
    ''' <summary>
    ''' Every file a test writes goes here, so the recursive delete in Dispose cleans up all of
    ''' them.
    ''' </summary>
    Private ReadOnly dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName

    Public Sub New()
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
        Directory.Delete(dir, True)
    End Sub

    ' Clicks one of Form1's buttons; each file dialog it opens is given the next of paths and
    ' accepted, each message box is accepted. Returns the message boxes' texts.
    Private Function Click(button As String, ParamArray paths As String()) As List(Of String)
        Dim messages As New List(Of String)
        Dim answered As New HashSet(Of Form)
        Dim nextPath = 0
        ' PerformClick below only returns once the dialogs it opens have closed, so this handler
        ' can only answer them if it runs while their modal loops pump messages.
        Dim timer As New Timer() With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each dialog As Form In Application.OpenForms
                    ' HashSet.Add returns False for a form it already holds, so a dialog still
                    ' visible on a later tick is not answered twice.
                    If dialog Is form OrElse Not dialog.Visible OrElse Not answered.Add(dialog) Then Continue For
                    ' Mono's message box keeps its text in the private field msgbox_text.
                    Dim text = dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    If text IsNot Nothing Then
                        messages.Add(CStr(text.GetValue(dialog)))
                    Else
                        ' Paths are used in order, one per file dialog; a dialog beyond the last
                        ' path makes the index go out of range.
                        FileNameBox(dialog).Text = paths(nextPath)
                        nextPath += 1
                    End If
                    ' Clicked after this tick, so that the timer can answer a box the click opens.
                    dialog.BeginInvoke(New Action(AddressOf dialog.AcceptButton.PerformClick))
                    ' Only one dialog is handled per tick, and the loop stops before OpenForms
                    ' changes as dialogs open or close.
                    Exit For
                Next
            End Sub
        timer.Start()
        CType(form.Controls(button), Button).PerformClick()
        ' Reached only after the click and every dialog it opened have finished, so messages is
        ' complete.
        timer.Stop()
        Return messages
    End Function

    ''' <summary>
    ''' Searches depth-first for the first editable ComboBox, taken to be the dialog's file name
    ''' entry, and returns Nothing if none exists.
    ''' </summary>
    Private Shared Function FileNameBox(parent As Control) As ComboBox
        For Each child As Control In parent.Controls
            Dim box = TryCast(child, ComboBox)
            If box IsNot Nothing AndAlso box.DropDownStyle = ComboBoxStyle.DropDown Then Return box
            box = FileNameBox(child)
            If box IsNot Nothing Then Return box
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Always writes the same source.txt, so each call replaces the earlier content and returns the
    ''' same path.
    ''' </summary>
    Private Function Source(ParamArray lines As String()) As String
        Dim file = Path.Combine(dir, "source.txt")
        IO.File.WriteAllLines(file, lines)
        Return file
    End Function

    <Fact>
    Public Sub StartOpensTheMainWindow()
        Assert.True(form.Visible)
        Assert.Equal("TXT关键词提取", form.Text)
    End Sub

    <Fact>
    Public Sub BrowsePutsTheChosenFileInTheSourceBox()
        Dim file = Source("x")
        Click("browserButton", file)
        Assert.Equal(file, form.Controls("TextBox1").Text)
    End Sub

    <Fact>
    Public Sub ExtractSavesTheLinesThatHoldAnyKeyword()
        form.Controls("TextBox1").Text = Source("苹果 apple", "banana", "pear 和 apple", "grape", "pear")
        form.Controls("TextBox2").Text = "apple|pear"
        Dim saved = Path.Combine(dir, "saved.txt")
        Dim messages = Click("queryBtn", saved)
        Assert.Equal({"提取成功。文件：" & saved}, messages)
        Assert.Equal({"苹果 apple", "pear 和 apple", "pear"}, IO.File.ReadAllLines(saved))
    End Sub

    <Fact>
    Public Sub ExtractStopsWithAMessageAndWritesNothing()
        Dim file = Source("apple")
        Dim saved = Path.Combine(dir, "saved.txt")
        form.Controls("TextBox2").Text = "apple"
        ' The source box is still empty here, so the file prompt appears before anything else is
        ' checked.
        Assert.Equal({"请选择文件！"}, Click("queryBtn", saved))

        form.Controls("TextBox1").Text = file
        form.Controls("TextBox2").Text = ""
        Assert.Equal({"请输入关键词！"}, Click("queryBtn", saved))
        Assert.False(IO.File.Exists(saved))

        form.Controls("TextBox2").Text = "apple"
        Assert.Equal("源文件不能与保存的文件相同", Click("queryBtn", file).Last())
        Assert.Equal({"apple"}, IO.File.ReadAllLines(file))
        ' A path with a "." segment must still count as the same file, so the check compares
        ' resolved paths rather than raw text.
        form.Controls("TextBox1").Text = Path.Combine(dir, ".", "source.txt")
        Assert.Equal("源文件不能与保存的文件相同", Click("queryBtn", file).Last())
        Assert.Equal({"apple"}, IO.File.ReadAllLines(file))

        IO.File.WriteAllLines(saved, {"kept"})
        form.Controls("TextBox1").Text = Path.Combine(dir, "missing.txt")
        ' A missing source must leave an existing save target untouched.
        Assert.Equal({"文件不存在！"}, Click("queryBtn", saved))
        Assert.Equal({"kept"}, IO.File.ReadAllLines(saved))
    End Sub

    <Fact>
    Public Sub EncodingFollowsTheByteOrderMark()
        Dim file = Path.Combine(dir, "unicode.txt")
        IO.File.WriteAllLines(file, {"苹果 apple", "banana"}, Text.Encoding.Unicode)
        ' A UTF-16 little-endian byte order mark maps to Encoding.Unicode, no mark maps to
        ' Encoding.Default, and a missing file gives Nothing.
        Assert.Equal(Text.Encoding.Unicode, form.getFileEnCoding(file))
        Assert.Equal(Text.Encoding.Default, form.getFileEnCoding(Source("apple")))
        Assert.Null(form.getFileEnCoding(Path.Combine(dir, "missing.txt")))

        form.Controls("TextBox1").Text = file
        form.Controls("TextBox2").Text = "苹果"
        Dim saved = Path.Combine(dir, "saved.txt")
        Click("queryBtn", saved)
        Assert.Equal({"苹果 apple"}, IO.File.ReadAllLines(saved))
    End Sub
End Class
