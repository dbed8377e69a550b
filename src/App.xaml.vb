Imports Windows.ApplicationModel.Activation
Imports Windows.UI.Xaml
Imports Windows.UI.Xaml.Controls

''' <summary>
''' アプリケーションの開始
''' </summary>
Public NotInheritable Class App
    Inherits Application

    '機能    : ルートフレームを作成し、都道府県一覧を表示します。
    '引数    : e 起動の詳細
    '戻り値  : None
    Protected Overrides Sub OnLaunched(e As LaunchActivatedEventArgs)
        Dim rootFrame As New Frame()
        Window.Current.Content = rootFrame
        rootFrame.Navigate(GetType(MainPage), e.Arguments)
        Window.Current.Activate()
    End Sub

End Class
