' Form1 をプログラムと同じように作って表示し、ボタンとテキストボックスで動かすテスト
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Two distinct addresses give BackAndForward a two-entry history to move through.
    ''' </summary>
    Private Const Page1 As String = "http://page1.example/"
    Private Const Page2 As String = "http://page2.example/"

    ' 新しい Form1 を開く (Load が走る)
    Private Function Start() As Form1
        Dim f As New Form1
        f.Show()
        ' Pumps pending window messages so the newly shown form has settled before a test reads or
        ' clicks its controls.
        Application.DoEvents()
        Return f
    End Function

    Private Function Find(ByVal f As Form, ByVal name As String) As Control
        ' Controls(name) looks only at the form's direct children and gives Nothing when no name
        ' matches, so every control named in these tests must sit directly on the form.
        Return f.Controls(name)
    End Function

    ''' <summary>
    ''' Polls every 10 ms while pumping messages, which is what lets the browser's form Timer tick
    ''' and raise DocumentComplete on this thread. After the time limit it returns quietly and
    ''' leaves the caller's assert to report the failure.
    ''' </summary>
    Private Sub WaitFor(ByVal done As Func(Of Boolean), Optional ByVal seconds As Double = 5)
        Dim limit As DateTime = Now.AddSeconds(seconds)
        Do Until done() OrElse Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ' アドレスを入れて「とぶ」を押し、ページの読み込み完了を待つ
    Private Sub Go(ByVal f As Form1, ByVal url As String)
        Find(f, "TextBox1").Text = url
        Click(f, "Button1")
        ' The button going back to "とぶ" from its busy text is the sign that the page has finished
        ' loading.
        WaitFor(Function() Find(f, "Button1").Text = "とぶ")
    End Sub

    Private Sub Click(ByVal f As Form1, ByVal name As String)
        CType(Find(f, name), Button).PerformClick()
    End Sub

    ' 読み込み完了でアドレス欄が url になるのを待って確かめる
    Private Sub AssertAddress(ByVal f As Form1, ByVal url As String)
        ' Waiting first and then asserting makes a timeout fail with the last address text instead
        ' of hanging.
        WaitFor(Function() Find(f, "TextBox1").Text = url)
        Assert.Equal(url, Find(f, "TextBox1").Text)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The list is copied first because closing a form removes it from OpenForms, which would
        ' break a live enumeration.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
    End Sub

    <Fact>
    Public Sub StartFillsAddressAndRegistryValues()
        ' The values are written before Start so that Form1 finds them when it loads; the id is
        ' expected in both TextBox3 and TextBox2.
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("piry\userId").SetValue("key", "reg-id")
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("piry\userPw").SetValue("key", "reg-pw")
        Dim f As Form1 = Start()
        Assert.Equal("http://bookmarks.example/share/", Find(f, "TextBox1").Text)
        Assert.Equal("reg-id", Find(f, "TextBox3").Text)
        Assert.Equal("reg-pw", Find(f, "TextBox4").Text)
        Assert.Equal("reg-id", Find(f, "TextBox2").Text)
    End Sub

    <Fact>
    Public Sub IdSaveIsShownAtNextStart()
        Dim f As Form1 = Start()
        Find(f, "TextBox3").Text = "saved-id"
        Find(f, "TextBox4").Text = "saved-pw"
        Click(f, "btnIdSave")
        ' パスワードは平文では置かない
        Assert.NotEqual(Of Object)("saved-pw", Microsoft.Win32.Registry.CurrentUser.OpenSubKey("piry\userPw").GetValue("key"))
        Dim g As Form1 = Start()
        Assert.Equal("saved-id", Find(g, "TextBox3").Text)
        Assert.Equal("saved-pw", Find(g, "TextBox4").Text)
    End Sub

    <Fact>
    Public Sub AddressClickSelectsAll()
        Dim box As TextBox = CType(Find(Start(), "TextBox1"), TextBox)
        ' OnClick is protected, so it is called through reflection to raise Click on the box the
        ' way a mouse click would.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {EventArgs.Empty})
        Assert.Equal(box.Text.Length, box.SelectionLength)
    End Sub

    <Fact>
    Public Sub GoShowsBusyThenPageOrError()
        Dim f As Form1 = Start()
        Find(f, "TextBox1").Text = Page1
        Click(f, "Button1")
        ' The busy text is checked right after the click, before any message pump, and the text
        ' typed during loading must then be replaced by the address of the completed page.
        Assert.Equal("動作中・・・", Find(f, "Button1").Text)
        Find(f, "TextBox1").Text = "typing"
        WaitFor(Function() Find(f, "Button1").Text = "とぶ")
        Assert.Equal(Page1, Find(f, "TextBox1").Text)

        ' An empty address makes Navigate2 throw ArgumentException, and the test expects Form1 to
        ' show "エラー" on the button instead of failing.
        Find(f, "TextBox1").Text = ""
        Click(f, "Button1")
        Assert.Equal("エラー", Find(f, "Button1").Text)
    End Sub

    <Fact>
    Public Sub BackAndForward()
        Dim f As Form1 = Start()
        Go(f, Page1)
        Go(f, Page2)
        ' With history [Page1, Page2] at index 1, Button2 (back) moves to index 0 and Button3
        ' (forward) returns to index 1; each move starts a new load.
        Click(f, "Button2")
        AssertAddress(f, Page1)
        Click(f, "Button3")
        AssertAddress(f, Page2)
    End Sub

    <Fact>
    Public Sub ReloadCompletesPageAgain()
        Dim f As Form1 = Start()
        Go(f, Page1)
        ' Overwriting the address box first proves that the Button4 reload completes again and
        ' rewrites the box from the browser's current page.
        Find(f, "TextBox1").Text = "typing"
        Click(f, "Button4")
        AssertAddress(f, Page1)
    End Sub

    <Fact>
    Public Sub StopKeepsPageFromCompleting()
        Dim f As Form1 = Start()
        Find(f, "TextBox1").Text = Page1
        Click(f, "Button1")
        Click(f, "Button5")
        ' A condition that never holds just pumps messages for one second, long enough for a
        ' still-running load timer to fire.
        WaitFor(Function() False, 1)
        Assert.Equal("動作中・・・", Find(f, "Button1").Text)
    End Sub

    <Fact>
    Public Sub PrintAsksForPreviewOfPage()
        Dim f As Form1 = Start()
        Go(f, Page1)
        Dim out As New IO.StringWriter
        ' The browser class writes print-preview requests to standard output, so the output is
        ' captured here, and Finally restores it even if the click throws.
        Dim before As IO.TextWriter = Console.Out
        Console.SetOut(out)
        Try
            Click(f, "Button6")
        Finally
            Console.SetOut(before)
        End Try
        ' The enum values print by their member names, which gives the expected text.
        Assert.Contains("print preview (OLECMDID_PRINTPREVIEW, OLECMDEXECOPT_DONTPROMPTUSER): " & Page1, out.ToString())
    End Sub

    <Fact>
    Public Sub CategorySaveWritesEncodedFormAndOpensIt()
        Dim f As Form1 = Start()
        ' The &, " and <> in these values check that each form field is HTML-escaped, for example
        ' "id&1" must be written as "id&amp;1".
        Go(f, Page1 & "?a=1&b=2")
        Find(f, "TextBox3").Text = "id&1"
        Find(f, "TextBox4").Text = "pw""2"
        Find(f, "TextBox2").Text = "<cate>"
        Click(f, "Button7")
        ' ドライブ直下ではなく、ユーザーのフォルダに書く
        Dim file As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "updata.html")
        Dim html As String = IO.File.ReadAllText(file)
        Assert.Contains("<FORM method=""POST"" action=""https://www.bookmarks.example/share/add.php"">", html)
        Assert.Contains("name=""userId"" value=""id&amp;1""", html)
        Assert.Contains("name=""userPass"" value=""pw&quot;2""", html)
        Assert.Contains("name=""regurl"" value=""http://page1.example/?a=1&amp;b=2""", html)
        Assert.Contains("name=""cate"" value=""&lt;cate&gt;""", html)
        AssertAddress(f, file)
    End Sub

    <Fact>
    Public Sub NewWindowOpensSecondForm()
        Dim f As Form1 = Start()
        ' Navigate2 with "_blank" raises NewWindow2; Form1's handler must hand back the browser of
        ' a new form, which is then navigated to Page2.
        f.Controls.OfType(Of AxSHDocVw.AxWebBrowser).Single().Navigate2(Page2, Nothing, "_blank")
        Dim opened As Func(Of Form) = Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(g) g IsNot f AndAlso Find(g, "TextBox1").Text = Page2)
        WaitFor(Function() opened() IsNot Nothing)
        Assert.IsType(Of Form1)(opened())
    End Sub

End Class
