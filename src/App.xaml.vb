' Puts a Frame in the window on launch, creating one only if the window has none. The Frame is
' sent to MainPage with the launch arguments only while it shows nothing, and then the window is
' activated. On suspending, a deferral is taken and completed at once, so no state is saved.
Imports Windows.ApplicationModel.Activation
Imports Windows.UI.Xaml
Imports Windows.UI.Xaml.Controls

''' <summary>
''' アプリケーションの既定値を示すため App クラスを提供します。
''' </summary>
Partial NotInheritable Class App
    Inherits Application

    ''' <summary>
    ''' アプリケーションが起動されたときに呼び出されます。  検索結果の表示などほかの起動点を使用して
    ''' アプリケーションが起動されたときは他のエントリ ポイントが使用される
    ''' </summary>
    Protected Overrides Sub OnLaunched(args As LaunchActivatedEventArgs)
        ' DirectCast passes Nothing through for an empty window, which the next check handles.
        Dim rootFrame = DirectCast(Window.Current.Content, Frame)

        ' ウィンドウにまだコンテンツが表示されていない場合は、この時点で作成
        ' してください。すべてのページを時系列に保つには、内容が既に存在している
        ' フレームの上で、スイッチのみのコードを実行してください。
        If rootFrame Is Nothing Then
            rootFrame = New Frame()

            If args.PreviousExecutionState = ApplicationExecutionState.Terminated Then
            End If

            ' フレームをウィンドウに配置します
            Window.Current.Content = rootFrame
        End If

        ' On a repeat launch with a page already shown, the current page stays and the new
        ' arguments are ignored.
        If rootFrame.Content Is Nothing Then
            ' 名前の関連した要素から要素へのナビゲーションは、ナビゲーション スタックを
            ' 使用した効率的なナビゲーションを構成するために存在します。
            If Not rootFrame.Navigate(GetType(MainPage), args.Arguments) Then
                ' Throwing here ends the launch before Activate is called.
                Throw New Exception("Failed to create initial page")
            End If
        End If

        ' 現在のウィンドウがアクティブであることを確認します。
        Window.Current.Activate()
    End Sub

    Private Sub OnSuspending(sender As Object, e As Windows.ApplicationModel.SuspendingEventArgs) Handles Me.Suspending
        Dim deferral As Windows.ApplicationModel.SuspendingDeferral = e.SuspendingOperation.GetDeferral()
        ' このアプリケーションがアクティブでなくなるか、アプリケーションが終了するかどうかにかかわらず  アプリケーションの状態が保存される
        deferral.Complete()
    End Sub

End Class
