Imports Microsoft.Win32

''' <summary>
''' Form1 is a browser window built around a WebBrowser ActiveX control, with an address box and
''' buttons to go, go back, go forward, reload, stop and show a print preview. On load it maximizes,
''' places the browser below the address box, and fills the ID and password boxes from the current
''' user's registry through getReg; btnIdSave writes them back through SetReg. Button7 has WriteFile
''' build a local HTML form from the ID, password, category and current page URL, then opens that
''' form so the page can be posted to the share service. After each load, DocumentComplete resets
''' the address box and Button1's label, and NewWindow2 opens popups in a fresh Form1.
''' </summary>
Public Class Form1

    Public Sub New()
        MyBase.New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加してください。

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Declared as Object because Navigate2 takes its URL argument as Object; the address text
        ' is copied in here and written back to the box after the call.
        Dim URL As Object
        Try
            URL = Me.TextBox1.Text

            Me.AxWebBrowser1.Navigate2(URL)
            Me.TextBox1.Text = URL
            ' The label stays in this busy state until DocumentComplete sets it back to "とぶ"; an
            ' exception sets it to "エラー" instead.
            Me.Button1.Text = "動作中・・・"

        Catch ex As Exception
            Me.Button1.Text = "エラー"
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.AxWebBrowser1.GoBack()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.AxWebBrowser1.GoForward()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.AxWebBrowser1.Refresh2()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Me.AxWebBrowser1.Stop()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Opens print preview without showing a confirmation prompt.
        Me.AxWebBrowser1.ExecWB(SHDocVw.OLECMDID.OLECMDID_PRINTPREVIEW, _
                                SHDocVw.OLECMDEXECOPT.OLECMDEXECOPT_DONTPROMPTUSER)
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' 初期表示状態設定
        Me.WindowState = FormWindowState.Maximized

        ' 座標関連
        Me.AxWebBrowser1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom Or AnchorStyles.Right
        ' Sizes come from the form after it is maximized. For example, TextBox1 at Top 10 with
        ' Height 20 puts the browser at Top 40, and a form Height of 800 makes it 720 high; the
        ' anchors then keep it stretched when the form is resized.
        Me.AxWebBrowser1.Left = 0
        Me.AxWebBrowser1.Top = Me.TextBox1.Top + Me.TextBox1.Height + 10
        Me.AxWebBrowser1.Width = Me.Width - 10
        Me.AxWebBrowser1.Height = Me.Height - Me.AxWebBrowser1.Top - 40

        Me.TextBox1.Text = "http://bookmarks.example/share/"

        Dim ID As String
        Dim PW As String
        ' If either registry key is missing, getReg returns early and ID and PW stay Nothing, so
        ' the boxes start empty; TextBox2 also gets the ID as its starting category.
        Call getReg(ID, PW)
        Me.TextBox3.Text = ID
        Me.TextBox4.Text = PW
        Me.TextBox2.Text = ID
    End Sub

    Private Sub TextBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Click

        ' テキストボックス内の文字列を全選択する
        Me.TextBox1.SelectAll()

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' This must run before Navigate2 so the file exists with the current values; both calls
        ' use the same LocalApplicationData path, which is created if absent.
        WriteFile()
        Dim URL As String
        URL = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData, Environment.SpecialFolderOption.Create), "updata.html")
        Me.AxWebBrowser1.Navigate2(URL)
    End Sub

    Private Sub btnIdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIdSave.Click

        Call SetReg(Me.TextBox3.Text, Me.TextBox4.Text)

    End Sub

    Private Sub SetReg(ByVal strIdReg As String, ByVal strPwReg As String)
        ' レジストリキーを作成(カレントユーザー←変更不可)
        Dim key As RegistryKey
        Dim key2 As RegistryKey
        ' These subkey paths must match the ones getReg opens; each subkey holds a single value
        ' named "key".
        key = Registry.CurrentUser.CreateSubKey("piry\userId")
        key2 = Registry.CurrentUser.CreateSubKey("piry\userPw")

        ' 値を設定
        key.SetValue("key", strIdReg)
        ' The password is stored encrypted with DPAPI in CurrentUser scope, so only the same
        ' Windows user can decrypt it in getReg.
        key2.SetValue("key", Security.Cryptography.ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(strPwReg), Nothing, Security.Cryptography.DataProtectionScope.CurrentUser))

        ' キーのハンドルを閉じる（必須）
        key.Close()
        key2.Close()
    End Sub

    Private Sub getReg(ByRef strIdReg As String, ByRef strPwReg As String)
        ' レジストリキーを開いて値を取得(カレントユーザー)
        Dim key As RegistryKey
        Dim key2 As RegistryKey
        key = Registry.CurrentUser.OpenSubKey("piry\userId", False)
        key2 = Registry.CurrentUser.OpenSubKey("piry\userPw", False)
        If key Is Nothing Then
            ' (キーが存在しない場合の処理)
            Exit Sub
        End If
        If key2 Is Nothing Then
            ' (キーが存在しない場合の処理)
            Exit Sub
        End If

        Dim obj As Object
        Dim obj2 As Object
        obj = key.GetValue("key")
        obj2 = key2.GetValue("key")
        strIdReg = CType(obj, String)
        ' Only a byte array is decrypted; a value stored as a plain string goes to the cast
        ' unchanged.
        If TypeOf obj2 Is Byte() Then obj2 = System.Text.Encoding.UTF8.GetString(Security.Cryptography.ProtectedData.Unprotect(obj2, Nothing, Security.Cryptography.DataProtectionScope.CurrentUser))
        strPwReg = CType(obj2, String)

        'キーのハンドルを閉じる（必須）
        key.Close()
        key2.Close()

    End Sub

    Private Sub AxWebBrowser1_NewWindow2(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NewWindow2Event) Handles AxWebBrowser1.NewWindow2
        ' Returning the new window's browser Application object through ppDisp makes the popup
        ' load inside that Form1; its Load handler runs when it becomes visible.
        Dim objApp As Form1 = New Form1
        objApp.AxWebBrowser1.RegisterAsBrowser = True
        e.ppDisp = objApp.AxWebBrowser1.Application
        objApp.Visible = True
    End Sub

    Private Sub AxWebBrowser1_BeforeNavigate2(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_BeforeNavigate2Event) Handles AxWebBrowser1.BeforeNavigate2

    End Sub

    Private Sub AxWebBrowser1_DocumentComplete(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_DocumentCompleteEvent) Handles AxWebBrowser1.DocumentComplete
        ' Shows the final URL, including any redirect, in the address box.
        Me.TextBox1.Text = Me.AxWebBrowser1.LocationURL
        Me.Button1.Text = "とぶ"
    End Sub

    Private Sub WriteFile()

        Dim fso As Scripting.FileSystemObject
        Dim ts As Scripting.TextStream
        fso = New Scripting.FileSystemObject

        ' Overwrite is True, so each call replaces the previous file; the False argument writes it
        ' as ANSI rather than Unicode.
        ts = fso.CreateTextFile(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData, Environment.SpecialFolderOption.Create), "updata.html"), True, False)
        ts.WriteLine("<HTML>")
        ts.WriteLine("<HEAD>")
        ts.WriteLine("<TITLE>お気に入り追加画面</TITLE>")
        ts.WriteLine("</HEAD>")
        ts.WriteLine("<BODY>")
        ts.WriteLine("")
        ts.WriteLine("")
        ts.WriteLine("<FORM method=""POST"" action=""https://www.bookmarks.example/share/add.php"">")
        ' HtmlEncode stops quotes or angle brackets in the values from breaking out of the
        ' attribute.
        ts.WriteLine("<INPUT type=""text"" name=""userId"" value=""" + System.Net.WebUtility.HtmlEncode(Me.TextBox3.Text) + """><BR>")
        ts.WriteLine("<INPUT type=""password"" name=""userPass"" value=""" + System.Net.WebUtility.HtmlEncode(Me.TextBox4.Text) + """><BR>")
        ts.WriteLine("<INPUT type=""text"" name=""regurl"" value=""" + System.Net.WebUtility.HtmlEncode(Me.AxWebBrowser1.LocationURL) + """><BR>")
        ts.WriteLine("<INPUT type=""text"" name=""cate"" value=""" + System.Net.WebUtility.HtmlEncode(Me.TextBox2.Text) + """><BR>")
        ts.WriteLine("<INPUT type=""hidden"" name=""post_mode"" value=""登録""><BR>")
        ts.WriteLine("<INPUT type=""submit"" name=""insbtn""  VALUE=""追加"">")
        ts.WriteLine("<SCRIPT LANGUAGE=""JavaScript"">")
        ts.WriteLine("<!--")
        ' Focusing the submit button lets the user post the form with a single Enter key press.
        ts.WriteLine("document.forms[0].insbtn.focus();")
        ts.WriteLine("// -->")
        ts.WriteLine("</SCRIPT>")
        ts.WriteLine("</FORM>")
        ts.WriteLine("</BODY>")
        ts.WriteLine("</HTML>")
        ts.Close()
    End Sub

End Class
