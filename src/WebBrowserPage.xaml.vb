Imports Windows.UI.Core
Imports Windows.UI.Xaml
Imports Windows.UI.Xaml.Controls
Imports Windows.UI.Xaml.Data
Imports Windows.UI.Text
Imports Windows.Foundation
Imports System.Net.Http
Imports Windows.UI
Imports System.Runtime.InteropServices.WindowsRuntime
Imports WinRTXamlToolkit.Controls
Imports Windows.UI.Xaml.Media

''' <summary>
''' パーティー詳細データ
''' </summary>
Public NotInheritable Class WebBrowserPage
    Inherits Page

    ''' <summary>
    ''' Holds the two comma-separated parts received from PartyDataShowPage: the party Url first,
    ''' then the prefecture index.
    ''' </summary>
    Dim myUri() As String
    '機能    : 都道府県指定表示処理をします。
    '引数    : None
    '戻り値  : None
    Protected Overrides Sub OnNavigatedTo(e As Navigation.NavigationEventArgs)
        backButton.Visibility = Visibility.Visible

        WebBrowser1.Visibility = Visibility.Visible

        WebBrowser1.Width = 1346
        WebBrowser1.Height = 600
        WebBrowser1.Margin = New Thickness(53, 0, 5, 10)

        ' Splitting at the comma gives index 0 as the address to load and index 1 as the
        ' prefecture number needed for going back.
        myUri = DirectCast(e.Parameter, String).Split(","c)
        WebBrowser1.Source = New Uri(myUri(0))
        myFrame.UpdateLayout()
    End Sub
    '機能    : 一覧画面へ戻ります。
    '引数    : None
    '戻り値  : None   
    Private Sub backButton_Click(sender As Object, e As RoutedEventArgs) Handles backButton.Click
        backButton.Visibility = Visibility.Collapsed
        WebBrowser1.Visibility = Visibility.Collapsed
        ' The prefecture is passed back as an Integer so that PartyDataShowPage's DirectCast
        ' succeeds and the list for the same prefecture is reloaded.
        myFrame.Navigate(GetType(PartyDataShowPage), CInt(myUri(1)))
    End Sub

End Class
