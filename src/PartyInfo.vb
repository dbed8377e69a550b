Imports Windows.UI.Xaml.Data

''' <summary>
''' パーティー情報
''' </summary>
<Bindable>
Public Class PartyInfo
    ''' <summary>
    ''' These properties raise no change notification, so bindings miss later changes.
    ''' </summary>
    Public Property Title As String
    Public Property CompanyName As String
    Public Property Place As String
    Public Property myDate As String
    Public Property ReserveMan As String
    Public Property ReserveWoman As String
    Public Property AgeMan As String
    Public Property AgeWoman As String
    Public Property Url As String
    Public Property AreaName As String
    Public Property Article As String
    ''' <summary>
    ''' Only no is numeric; all other values stay strings.
    ''' </summary>
    Public Property no As Integer
End Class
