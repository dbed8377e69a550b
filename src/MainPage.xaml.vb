Imports Windows.UI.Xaml.Controls
Imports Windows.UI.Xaml.Navigation

''' <summary>
''' 都道府県一覧
''' </summary>
Public NotInheritable Class MainPage
    Inherits Page

    ''' <summary>
    ''' Order matters: the item at index i stands for prefecture code i+1, so index 12 gives code 13
    ''' when an item is clicked.
    ''' </summary>
    Dim prefNames() As String = {
        "北海道", "青森県", "岩手県", "宮城県", "秋田県", "山形県", "福島県",
        "茨城県", "栃木県", "群馬県", "埼玉県", "千葉県", "東京都", "神奈川県",
        "新潟県", "富山県", "石川県", "福井県", "山梨県", "長野県", "岐阜県",
        "静岡県", "愛知県", "三重県", "滋賀県", "京都府", "大阪府", "兵庫県",
        "奈良県", "和歌山県", "鳥取県", "島根県", "岡山県", "広島県", "山口県",
        "徳島県", "香川県", "愛媛県", "高知県", "福岡県", "佐賀県", "長崎県",
        "熊本県", "大分県", "宮崎県", "鹿児島県", "沖縄県"}
    '機能    : 都道府県一覧を表示します。
    '引数    : None
    '戻り値  : None
    Protected Overrides Sub OnNavigatedTo(e As NavigationEventArgs)
        ' The grid shows these same strings, so e.ClickedItem is one of them and IndexOf can find
        ' it.
        prefGridView.ItemsSource = prefNames
    End Sub
    '機能    : 選んだ都道府県のパーティー一覧を表示します。
    '引数    : None
    '戻り値  : None
    Private Sub prefGridView_ItemClick(sender As Object, e As ItemClickEventArgs)
        ' Example: clicking the thirteenth entry gives IndexOf 12 and prefCode 13.
        Dim prefCode As Integer = Array.IndexOf(prefNames, e.ClickedItem) + 1
        ' The code goes to PartyDataShowPage as its navigation parameter.
        myFrame.Navigate(GetType(PartyDataShowPage), prefCode)
    End Sub

End Class
