' Finds an app's store category by downloading its public Google Play details page and cutting the
' category code out of the HTML. The code is mapped to a slot in a pipe-separated list of category
' names held in settings: slot 0 names the game group, slots 1–8 game subcategories, slot 9 the
' app group and slots 10–35 app subcategories. Settings flags then choose whether Search returns
' the group, the subcategory, or both joined by a backslash. "|" is returned whenever no category
' can be given.
Imports System.Net


Public Class CategoryClass

    ''' <summary>
    ''' One WebClient instance is shared by every call to Search.
    ''' </summary>
    Public Shared readHTML As New WebClient

    Public Shared Function Search(ByVal packageName As String)
        ' Runtime errors do not leave the function; execution carries on with the next statement.
        On Error Resume Next
        ' "|" is the result meaning "no category", used by every failure path below.
        Dim str As String = "|"
        'Online search option
        Dim wwwgetorg As String
        ' Slot positions in this list must match the indexes chosen in the Select Case below.
        Dim apparray As String() = My.Settings.CategoriesName.Split("|")
        Dim index As Integer = 0

        wwwgetorg = "https://play.google.com/store/apps/details?id=" & packageName
        Dim data As String = readHTML.DownloadString(wwwgetorg)
        ' Marker text that sits directly before the category code in the page's HTML.
        Dim apptext As String = "document-subtitle category"" href=""/store/apps/category/"


        If data.ToString = Nothing Then Return "|"

        If data.ToLower.Contains(apptext.ToLower) Then
            ' Keeps only the text after the marker; InStr is 1-based, so adding the marker length
            ' lands on the first character of the code.
            data = Mid(data, InStr(data, apptext, CompareMethod.Text) + apptext.Length)
            ' For text starting ARCADE"> the ">" is at position 8, so 8 - 2 = 6 characters are
            ' kept, giving ARCADE without the closing quote.
            data = Mid(data, 1, InStr(data, ">", CompareMethod.Text) - 2)
            str = data
        Else
            Return "|"
        End If

        ' Unlisted codes leave index at 0 and str as the raw code, so they end in the final Else
        ' below. No case assigns 0 or 9, which are the group names.
        Select Case str
            '//////////////// GAMES CATEGORIES
            Case "ARCADE"
                str = apparray.GetValue(1)
                index = 1
            Case "BRAIN"
                str = apparray.GetValue(2)
                index = 2
            Case "CARDS"
                str = apparray.GetValue(3)
                index = 3
            Case "CASUAL"
                str = apparray.GetValue(4)
                index = 4
            Case "GAME_WALLPAPER"
                str = apparray.GetValue(5)
                index = 5
            Case "RACING"
                str = apparray.GetValue(6)
                index = 6
            Case "SPORTS_GAMES"
                str = apparray.GetValue(7)
                index = 7
            Case "GAME_WIDGETS"
                str = apparray.GetValue(8)
                index = 8
                '//////////////// APPS CATEGORIES
            Case "BOOKS_AND_REFERENCE"
                str = apparray.GetValue(10)
                index = 10
            Case "BUSINESS"
                str = apparray.GetValue(11)
                index = 11
            Case "COMICS"
                str = apparray.GetValue(12)
                index = 12
            Case "COMMUNICATION"
                str = apparray.GetValue(13)
                index = 13
            Case "EDUCATION"
                str = apparray.GetValue(14)
                index = 14
            Case "ENTERTAINMENT"
                str = apparray.GetValue(15)
                index = 15
            Case "FINANCE"
                str = apparray.GetValue(16)
                index = 16
            Case "HEALTH_AND_FITNESS"
                str = apparray.GetValue(17)
                index = 17
            Case "LIBRARIES_AND_DEMO"
                str = apparray.GetValue(18)
                index = 18
            Case "LIFESTYLE"
                str = apparray.GetValue(19)
                index = 19
            Case "APP_WALLPAPER"
                str = apparray.GetValue(20)
                index = 20
            Case "MEDIA_AND_VIDEO"
                str = apparray.GetValue(21)
                index = 21
            Case "MEDICAL"
                str = apparray.GetValue(22)
                index = 22
            Case "MUSIC_AND_AUDIO"
                str = apparray.GetValue(23)
                index = 23
            Case "NEWS_AND_MAGAZINES"
                str = apparray.GetValue(24)
                index = 24
            Case "PERSONALIZATION"
                str = apparray.GetValue(25)
                index = 25
            Case "PHOTOGRAPHY"
                str = apparray.GetValue(26)
                index = 26
            Case "PRODUCTIVITY"
                str = apparray.GetValue(27)
                index = 27
            Case "SHOPPING"
                str = apparray.GetValue(28)
                index = 28
            Case "SOCIAL"
                str = apparray.GetValue(29)
                index = 29
            Case "SPORTS"
                str = apparray.GetValue(30)
                index = 30
            Case "TOOLS"
                str = apparray.GetValue(31)
                index = 31
            Case "TRANSPORTATION"
                str = apparray.GetValue(32)
                index = 32
            Case "TRAVEL_AND_LOCAL"
                str = apparray.GetValue(33)
                index = 33
            Case "WEATHER"
                str = apparray.GetValue(34)
                index = 34
            Case "APP_WIDGETS"
                str = apparray.GetValue(35)
                index = 35
        End Select

        If str = "|" Then Return "|"

        ' Game subcategories are 1–8 and app subcategories 10–35; anything else returns "|".
        If index >= 1 And index < 9 Then
            '// Is a game
            If My.Settings.MainGameCat And My.Settings.SubGameCat Then   '// Main and sub categories
                Return apparray.GetValue(0) & "\" & str
            ElseIf My.Settings.MainGameCat And Not My.Settings.SubGameCat Then '// Only main categories
                Return apparray.GetValue(0)
            ElseIf Not My.Settings.MainGameCat And My.Settings.SubGameCat Then '// Only sub categories
                Return str
            End If
        ElseIf index > 9 And index <= 35 Then
            '// Is an application
            If My.Settings.MainAppCat And My.Settings.SubAppCat Then   '// Main and sub categories
                ' Slot 9 holds the application group name, joined to the subcategory as a path
                ' such as group\subcategory.
                Return apparray.GetValue(9) & "\" & str
            ElseIf My.Settings.MainAppCat And Not My.Settings.SubAppCat Then '// Only main categories
                Return apparray.GetValue(9)
            ElseIf Not My.Settings.MainAppCat And My.Settings.SubAppCat Then '// Only sub categories
                Return str
            End If
        Else
            Return "|"
        End If

        ' Reached only when both main and sub flags are off for the detected kind.
        Return "|"
    End Function


End Class
