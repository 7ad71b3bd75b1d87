' Keeps a movie's IMDb, Rotten Tomatoes and Metacritic ratings together with their links, and
' renders them as HTML for the program's web views. The constructor and properties fill six string
' fields, with the URL setters limiting length. getHTML reads these values through the properties.
' It produces either a Bootstrap grid for the list view (src 1) or table rows for the detail view
' (src 2). Each rendering includes a refresh icon that calls doGetMovieRatings on window.external.
Imports Newtonsoft.Json
Imports System.Text

Public Class Movie_Ratings

    Private _imdb As String
    Private _imdb_url As String
    Private _rottentomatoes As String
    Private _rottentomatoes_url As String
    Private _metacritic As String
    Private _metacritic_url As String
    ''' <summary>
    ''' Length passed to safeSubstring by the three URL setters.
    ''' </summary>
    Private MAX_URL_LENGTH As Integer = 200

    ''' <summary>
    ''' Every argument is optional, and Nothing becomes an empty string. Fields are assigned
    ''' directly, so URLs given here skip the safeSubstring limit that the property setters apply.
    ''' </summary>
    Public Sub New(Optional ByVal __imdb As String = "", Optional ByVal __imdb_url As String = "", Optional ByVal __rottentomatoes As String = "", Optional ByVal __rottentomatoes_url As String = "", Optional ByVal __metacritic As String = "", Optional ByVal __metacritic_url As String = "")
        _imdb = If(__imdb, "")
        _imdb_url = If(__imdb_url, "")
        _rottentomatoes = If(__rottentomatoes, "")
        _rottentomatoes_url = If(__rottentomatoes_url, "")
        _metacritic = If(__metacritic, "")
        _metacritic_url = If(__metacritic_url, "")
    End Sub

    ''' <summary>
    ''' src 1 yields the list-view block, src 2 three table rows, and any other value an empty
    ''' string. _hide only has an effect for src 1, where it adds display:none to the outer
    ''' container.
    ''' </summary>
    Public Function getHTML(ByVal id As String, ByVal src As Integer, Optional ByVal _hide As Boolean = False) As String
        Dim strHTML As New StringBuilder()
        Dim _fontColor As String = "#ffffff"
        ' The detail view (src 2) uses the mi class prefix and an empty link colour, while every
        ' other src uses lb with white links. The same colour is handed back to doGetMovieRatings
        ' by the refresh icon.
        Dim _className As String = If(src = 2, "mi", "lb")
        If _className.Equals("mi") Then _fontColor = ""

        Select Case src
            Case 1 '--- list view (web view)
                ' A header row of three labels plus a refresh column, then a value row with the
                ' same column widths (3, 4, 3, 1), so labels and values line up.
                strHTML.Append("<div id=""lb_rating_container"" class=""row " & _className & "_rating_itm1""" & If(_hide, " style=""display:none;""", "") & ">")
                strHTML.Append("<div class=""col-xs-12"">")
                strHTML.Append("<div class=""row"">")

                strHTML.Append("<div class=""col-xs-3"" style=""padding-right:0px !important;"">")
                strHTML.Append("<span>")
                strHTML.Append("IMDb")
                strHTML.Append("</span>")
                strHTML.Append("</div>")
                strHTML.Append("<div class=""col-xs-4"" style=""padding:0px !important;"">")
                strHTML.Append("<span>")
                strHTML.Append("Rotten Tomatoes")
                strHTML.Append("</span>")
                strHTML.Append("</div>")
                strHTML.Append("<div class=""col-xs-3"" style=""padding:0px !important;"">")
                strHTML.Append("<span>")
                strHTML.Append("Metacritic")
                strHTML.Append("</span>")
                strHTML.Append("</div>")
                strHTML.Append("<div class=""col-xs-1"" style=""padding:0px !important;"">")
                ' id is written into the script call unquoted and the colour quoted, e.g. id 42 in
                ' the list view gives doGetMovieRatings(42, 1, '#ffffff').
                strHTML.Append("<span title=""refresh"" onclick=""window.external.doGetMovieRatings(" & id & ", " & src & ", '" & _fontColor & "')"" class=""glyphicon glyphicon-refresh " & _className & "_rating_itm3""></span>")
                strHTML.Append("</div>")

                strHTML.Append("</div>")
                strHTML.Append("<div class=""row"">")

                strHTML.Append("<div class=""col-xs-3"" style=""padding-right:0px !important;"">")
                strHTML.Append("<span class=""" & _className & "_rating_itm2"" id=""vrt1"">")
                ' A present rating is linked to its URL through getNavLink, with IMDb shown out of
                ' ten and the others as percentages. For example, Imdb 7.5 gives 7.5 / 10 and
                ' Rottentomatoes 91 gives 91%. An absent rating shows a dash in the same format,
                ' without a link.
                If IsSomething(Imdb) Then
                    strHTML.Append(getNavLink(Imdb_url, Imdb & " / 10", _fontColor))
                Else
                    strHTML.Append("- / 10")
                End If
                strHTML.Append("</span>")
                strHTML.Append("</div>")
                strHTML.Append("<div class=""col-xs-4"" style=""padding:0px !important;"">")
                strHTML.Append("<span class=""" & _className & "_rating_itm2"" id=""vrt2"">")
                If IsSomething(Rottentomatoes) Then
                    strHTML.Append(getNavLink(Rottentomatoes_url, Rottentomatoes & "%", _fontColor))
                Else
                    strHTML.Append("-%")
                End If
                strHTML.Append("</span>")
                strHTML.Append("</div>")
                strHTML.Append("<div class=""col-xs-3"" style=""padding:0px !important;"">")
                strHTML.Append("<span class=""" & _className & "_rating_itm2"" id=""vrt3"">")
                If IsSomething(Metacritic) Then
                    strHTML.Append(getNavLink(Metacritic_url, Metacritic & "%", _fontColor))
                Else
                    strHTML.Append("-%")
                End If
                strHTML.Append("</span>")
                strHTML.Append("</div>")
                ' Empty cell that keeps the value row aligned with the refresh column above it.
                strHTML.Append("<div class=""col-xs-1"" style=""padding:0px !important;"">")
                strHTML.Append("</div>")

                strHTML.Append("</div>")
                strHTML.Append("</div>")
                strHTML.Append("</div>")
            Case 2 '--- detail view (media info)
                ' Each row splits 40% for the label, which ends with EZFP_SEP, and 60% for the
                ' value.
                Dim w1 As String = "width='40%'"
                Dim w2 As String = "width='60%'"
                strHTML.Append("<tr>")
                strHTML.Append("<td " & w1 & ">")
                strHTML.Append("<b>IMDb" & EZFP_SEP & "</b>")
                strHTML.Append("</td>")
                strHTML.Append("<td " & w2 & ">")
                strHTML.Append("<span class=""" & _className & "_rating_itm2"" id=""vrt1"">")
                If IsSomething(Imdb) Then
                    strHTML.Append(getNavLink(Imdb_url, Imdb & " / 10", _fontColor))
                Else
                    strHTML.Append("- / 10")
                End If
                strHTML.Append("</span>")
                strHTML.Append("</td>")
                strHTML.Append("</tr>")

                strHTML.Append("<tr>")
                strHTML.Append("<td " & w1 & ">")
                strHTML.Append("<b>Rotten Tomatoes" & EZFP_SEP & "</b>")
                strHTML.Append("</td>")
                strHTML.Append("<td " & w2 & ">")
                strHTML.Append("<span class=""" & _className & "_rating_itm2"" id=""vrt2"">")
                If IsSomething(Rottentomatoes) Then
                    strHTML.Append(getNavLink(Rottentomatoes_url, Rottentomatoes & "%", _fontColor))
                Else
                    strHTML.Append("-%")
                End If
                strHTML.Append("</span>")
                strHTML.Append("</td>")
                strHTML.Append("</tr>")

                strHTML.Append("<tr>")
                strHTML.Append("<td " & w1 & ">")
                strHTML.Append("<b>Metacritic" & EZFP_SEP & "</b>")
                strHTML.Append("</td>")
                strHTML.Append("<td " & w2 & ">")
                strHTML.Append("<span class=""" & _className & "_rating_itm2"" id=""vrt3"">")
                If IsSomething(Metacritic) Then
                    strHTML.Append(getNavLink(Metacritic_url, Metacritic & "%", _fontColor))
                Else
                    strHTML.Append("-%")
                End If
                strHTML.Append("</span>")
                ' In the detail view the refresh icon follows the Metacritic value instead of
                ' having its own column.
                strHTML.Append("<span style=""margin-left:20px;"" title=""refresh"" onclick=""window.external.doGetMovieRatings(" & id & ", " & src & ", '" & _fontColor & "')"" class=""glyphicon glyphicon-refresh " & _className & "_rating_itm3""></span>")
                strHTML.Append("</td>")
                strHTML.Append("</tr>")
        End Select

        Return strHTML.ToString
    End Function

    Public Property Imdb() As String
        Get
            Return Me._imdb
        End Get
        Set(ByVal value As String)
            ' Unlike the constructor, rating setters store the value as given, including Nothing.
            Me._imdb = value
        End Set
    End Property

    Public Property Imdb_url() As String
        Get
            Return Me._imdb_url
        End Get
        Set(ByVal value As String)
            ' Each URL setter passes the value through safeSubstring from index 0 with length
            ' MAX_URL_LENGTH (200).
            Me._imdb_url = safeSubstring(value, 0, MAX_URL_LENGTH)
        End Set
    End Property

    Public Property Rottentomatoes() As String
        Get
            Return Me._rottentomatoes
        End Get
        Set(ByVal value As String)
            Me._rottentomatoes = value
        End Set
    End Property

    Public Property Rottentomatoes_url() As String
        Get
            Return Me._rottentomatoes_url
        End Get
        Set(ByVal value As String)
            Me._rottentomatoes_url = safeSubstring(value, 0, MAX_URL_LENGTH)
        End Set
    End Property

    Public Property Metacritic() As String
        Get
            Return Me._metacritic
        End Get
        Set(ByVal value As String)
            Me._metacritic = value
        End Set
    End Property

    Public Property Metacritic_url() As String
        Get
            Return Me._metacritic_url
        End Get
        Set(ByVal value As String)
            Me._metacritic_url = safeSubstring(value, 0, MAX_URL_LENGTH)
        End Set
    End Property

End Class
