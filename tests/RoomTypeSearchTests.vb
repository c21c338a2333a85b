Imports System.Net.Http
Imports System.Text.Json
Imports Xunit

''' <summary>
''' Calls the site's room type search handler and checks its JSON, where each entry pairs a room
''' type with a category as a map of strings. It tests a partial term, a full label and a term with
''' no match.
''' </summary>
Public Class RoomTypeSearchTests

    Private Shared Function Search(term As String) As List(Of Dictionary(Of String, String))
        Dim site As New SiteClient()
        ' Escaping the term keeps the spaces and "/" of a full label intact in the query string.
        Dim json As String = site.Send(HttpMethod.Get, "/NS/RoomTypeSearch.ashx?term=" & Uri.EscapeDataString(term), Nothing)
        Return JsonSerializer.Deserialize(Of List(Of Dictionary(Of String, String)))(json)
    End Function

    <Fact>
    Public Sub FindsTheMatchingRoomTypeAndCategoryPairs()
        Dim pairs = Search("icu")
        ' The codes are sorted first, so the handler may return them in any order.
        Assert.Equal({"RC01", "RC02", "RC03"}, pairs.Select(Function(p) p("rcCode")).OrderBy(Function(c) c))
        Assert.All(pairs, Sub(p)
                              Assert.Equal("RT04", p("rtCode"))
                              Assert.Equal("Y", p("icu"))
                              Assert.Equal("S", p("occupType"))
                          End Sub)
        Assert.Contains(pairs, Function(p) p("label") = "Medical ICU / Corporate" AndAlso p("rtName") = "Medical ICU" AndAlso p("rcName") = "Corporate")

        ' Single fails unless the full label matches exactly one pair.
        Dim pair = Search("Semi Private Room / Corp").Single()
        Assert.Equal(("RT02", "N", "C", "RC03"), (pair("rtCode"), pair("icu"), pair("occupType"), pair("rcCode")))

        ' A term with no match must give an empty JSON array; null would fail.
        Assert.Empty(Search("Penthouse"))
    End Sub
End Class
