' スタンドイン: Internet Explorer の WebBrowser コントロール (AxSHDocVw.AxWebBrowser, SHDocVw) の代役です。
' ページは描かず、アドレスと履歴を持ち、コントロールのイベントを起こすだけです。
Namespace AxSHDocVw

    ''' <summary>
    ''' In the real control, a BeforeNavigate2 or NewWindow2 handler can set Cancel to stop the
    ''' navigation; this class has no Cancel, so every call to Navigate2 goes ahead.
    ''' </summary>
    Public Class AxWebBrowser
        Inherits Label
        Implements ISupportInitialize

        Public Event NewWindow2(ByVal sender As Object, ByVal e As DWebBrowserEvents2_NewWindow2Event)
        Public Event BeforeNavigate2(ByVal sender As Object, ByVal e As DWebBrowserEvents2_BeforeNavigate2Event)
        Public Event DocumentComplete(ByVal sender As Object, ByVal e As DWebBrowserEvents2_DocumentCompleteEvent)

        Public OcxState As AxHost.State
        Public RegisterAsBrowser As Boolean

        ' 履歴と今のページの位置
        Private history As New List(Of String)
        Private index As Integer = -1
        ' ページの読み込み完了 (DocumentComplete) を Navigate2 の後に起こす
        Private WithEvents loading As New Timer

        Public ReadOnly Property LocationURL() As String
            Get
                If index < 0 Then Return ""
                Return history(index)
            End Get
        End Property

        Public ReadOnly Property Application() As Object
            Get
                Return Me
            End Get
        End Property

        Public Sub Navigate2(ByVal URL As Object, Optional ByVal Flags As Object = Nothing, Optional ByVal TargetFrameName As Object = Nothing)
            If CStr(URL) = "" Then Throw New ArgumentException("URL")
            If CStr(TargetFrameName) = "_blank" Then
                ' 新しいウィンドウ: 受け取ったブラウザで開く
                Dim e As New DWebBrowserEvents2_NewWindow2Event
                RaiseEvent NewWindow2(Me, e)
                ' If the NewWindow2 handler leaves ppDisp empty, this class fails here with a null
                ' reference, whereas the real control then opens the page in a new Internet
                ' Explorer window.
                CType(e.ppDisp, AxWebBrowser).Navigate2(URL)
                Return
            End If
            RaiseEvent BeforeNavigate2(Me, New DWebBrowserEvents2_BeforeNavigate2Event)
            history.RemoveRange(index + 1, history.Count - index - 1)
            history.Add(CStr(URL))
            index = history.Count - 1
            Load()
        End Sub

        Public Sub GoBack()
            If index > 0 Then
                index -= 1
                Load()
            End If
        End Sub

        Public Sub GoForward()
            If index < history.Count - 1 Then
                index += 1
                Load()
            End If
        End Sub

        Public Sub Refresh2()
            Load()
        End Sub

        Public Sub [Stop]()
            loading.Stop()
        End Sub

        Public Sub ExecWB(ByVal cmdID As SHDocVw.OLECMDID, ByVal cmdexecopt As SHDocVw.OLECMDEXECOPT)
            ' 印刷プレビューするページもプリンタもないので、要求を標準出力に書く
            Console.WriteLine("print preview (" & cmdID.ToString() & ", " & cmdexecopt.ToString() & "): " & LocationURL)
        End Sub

        Private Sub Load()
            Text = LocationURL
            loading.Stop()
            loading.Start()
        End Sub

        Private Sub loading_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles loading.Tick
            loading.Stop()
            RaiseEvent DocumentComplete(Me, New DWebBrowserEvents2_DocumentCompleteEvent)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

    Public Class DWebBrowserEvents2_NewWindow2Event
        Public ppDisp As Object
    End Class

    ''' <summary>
    ''' Unlike the real event classes, these carry nothing beyond ppDisp: no URL, no pDisp and no
    ''' Cancel.
    ''' </summary>
    Public Class DWebBrowserEvents2_BeforeNavigate2Event
    End Class

    Public Class DWebBrowserEvents2_DocumentCompleteEvent
    End Class

End Namespace

Namespace SHDocVw

    Public Enum OLECMDID
        OLECMDID_PRINTPREVIEW = 7
    End Enum

    Public Enum OLECMDEXECOPT
        OLECMDEXECOPT_DONTPROMPTUSER = 2
    End Enum

End Namespace
