Imports Windows.UI.Core
Imports Windows.UI.Xaml
Imports Windows.UI.Xaml.Controls
Imports Windows.UI.Xaml.Data
Imports Windows.UI.Text
Imports Windows.Foundation
Imports System.Net.Http
Imports System.Xml.Linq
Imports Windows.UI
Imports System.Runtime.InteropServices.WindowsRuntime
Imports Windows.UI.Xaml.Media

''' <summary>
''' パーティー詳細データ
''' </summary>
Public NotInheritable Class PartyDataShowPage
    Inherits Page

    Dim xmldoc As XElement
    Dim Index As Integer = 0
    Dim prefIndex As Integer
    '機能    : パーティーの詳細を表示します。
    '引数    : None
    '戻り値  : None    
    Private Sub DetailsDataShow(sender As Object, e As RoutedEventArgs)
        myFrame.UpdateLayout()
        myFrame.Margin = New Thickness(0)
        partyDetailsAppBar.Visibility = Visibility.Visible
        ' Tag holds the zero-based position of the party's Result element, which matches the no
        ' value given to each list item when the list was built.
        Dim tag = CType(sender, Button).Tag
        ' Joins the party's Url and the prefecture index with a comma; for prefecture 13 this
        ' gives the Url followed by ",13", which WebBrowserPage splits apart again.
        Dim str As String = xmldoc.Descendants("Result").ElementAtOrDefault(tag).Element("Url").Value + "," + CStr(prefIndex)
        myFrame.Navigate(GetType(WebBrowserPage), str)
    End Sub
    '機能    : 一覧画面へ戻ります。
    '引数    : None
    '戻り値  : None  
    Private Sub backButton_Click(sender As Object, e As RoutedEventArgs) Handles backButton.Click
        partyDetailsAppBar.Visibility = Visibility.Collapsed
        myFrame.Navigate(GetType(MainPage), Nothing)
    End Sub
    '機能    : 都道府県指定表示処理をします。
    '引数    : None
    '戻り値  : None
    Protected Overrides Async Sub OnNavigatedTo(e As Navigation.NavigationEventArgs)
        ' The navigation parameter must be a boxed Integer prefecture index, and it is kept so
        ' that it can be passed on to the detail page.
        prefIndex = DirectCast(e.Parameter, Integer)
        Dim strQuery As String = String.Format("http://omiai-party.jp/top/api/get?format=xml&pref={0}&start=0", prefIndex)
        Dim value As String = Nothing
        Using client As New HttpClient()
            ' Any failure to fetch is swallowed here, leaving value as Nothing so the check below
            ' reports it.
            Try
                value = Await client.GetStringAsync(strQuery)
            Catch ex As Exception
            End Try
        End Using
        ' Shows a message and stops, leaving the current list and xmldoc unchanged.
        If value Is Nothing Then
            Await New Windows.UI.Popups.MessageDialog("パーティー情報を取得できませんでした。").ShowAsync()
            Return
        End If

        Dim str As String = value
        ' Removing the default namespace declaration lets Descendants("Result") and Element match
        ' the plain, unqualified names.
        str = str.Replace("xmlns=""urn:apli-maker:com:api"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""", "")
        ' Named HTML entities such as this one are not defined in XML and would make Parse fail.
        str = str.Replace("&raquo;", "")
        str = str.Replace("&laquo;", "")
        ' Escapes any ampersand that does not already start a known XML entity or character
        ' reference, so "A & B" becomes "A &amp; B" while "&amp;" and "&#38;" are left unchanged.
        str = System.Text.RegularExpressions.Regex.Replace(str, "&(?!(amp|lt|gt|quot|apos|#[0-9]+|#x[0-9a-fA-F]+);)", "&amp;")
        ' Numbering restarts at 0 on each load so that no stays aligned with the positions
        ' DetailsDataShow reads through ElementAtOrDefault.
        Index = 0
        xmldoc = XElement.Parse(str)
        Dim info As New List(Of PartyInfo)()

        ' Each Result needs every child read below, because Element returns Nothing for a missing
        ' child and reading Value on it throws.
        For Each entry In From res In xmldoc.Descendants("Result") Select res
            info.Add(New PartyInfo() With {
                 .Title = entry.Element("Title").Value,
                 .CompanyName = "【パーティー会社名】=" + entry.Element("CompanyName").Value,
                 .Place = "【開催場所】=" + entry.Element("Place").Value,
                 .myDate = "【日時】=" + entry.Element("Date").Value,
                 .ReserveMan = "【男性】=" + entry.Element("ReserveMan").Value,
                 .ReserveWoman = "【女性】=" + entry.Element("ReserveWoman").Value,
                 .AgeMan = "【男性対象年齢】=" + entry.Element("AgeMan").Value,
                 .AgeWoman = "【女性対象年齢】=" + entry.Element("AgeWoman").Value,
                 .Url = entry.Element("Url").Value,
                 .AreaName = "【エリア】=" + entry.Element("AreaName").Value,
                 .Article = "【内容】=" + entry.Element("Article").Value,
                 .no = Index
                 })
            Index = Index + 1
        Next
        GridView1.ItemsSource = info
        myFrame.UpdateLayout()

    End Sub

End Class
