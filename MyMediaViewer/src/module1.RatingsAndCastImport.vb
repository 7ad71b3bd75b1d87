' Fetches movie ratings by scraping a Google results page and saves them to the movies table,
' decides whether cast information should be downloaded automatically, and declares a serializable
' token type and an EXIF property enum. Rating import looks up the movie's titles by ID and builds
' a search query. It then scans the result links for IMDb, Rotten Tomatoes and Metacritic, fills
' the caller's Movie_Ratings by reference and saves each rating it found. The cast helpers keep
' state in Static locals, so the prompt appears at most once per run and a repeated check for the
' same performer and category is skipped.
Imports HtmlAgilityPack
Imports System.IO.IsolatedStorage
Imports System.Runtime.Serialization
Imports System.Security.Cryptography
Imports Newtonsoft.Json.Linq
Partial Module module1

    ''' <summary>
    ''' Returns True once any rating text is found, even if a later database update fails; the
    ''' ratings are also handed back through the ByRef argument.
    ''' </summary>
    Function doImportMovieRatingInfo(ID As String, ByRef _Movie_Ratings As Movie_Ratings, Optional addMovieToSearch As Boolean = False) As Boolean
        doImportMovieRatingInfo = False

        Try
            Dim myMovieTitle As String = getMovieDataByID(ID, "title")
            Dim myMovieTitle_AlternateTitle As String = getMovieDataByID(ID, "fullname")

            Dim adjustedSearchString As String = frmMediaInfo.parseVideoSearchString(myMovieTitle, myMovieTitle_AlternateTitle)

            ' The query is URL-escaped, and " movie" is appended only when addMovieToSearch is
            ' set.
            Dim searchString As String = "https://www.google.com/search?q=" + Uri.EscapeDataString(adjustedSearchString + If(addMovieToSearch, " movie", ""))
            Dim htmlDoc As HtmlDocument = New HtmlWeb().Load(searchString)
            Dim XPath As String = ""

            'Get all the hrefs
            XPath = "//a"
            ' If the page has no anchors, SelectNodes returns Nothing, the loop throws, and the
            ' outer Catch swallows it, so the function returns False.
            For Each aNode As HtmlNode In htmlDoc.DocumentNode.SelectNodes(XPath)
                If aNode.Attributes.Contains("href") Then
                    Dim nodeHref As String = aNode.Attributes("href").Value

                    If nodeHref.Contains("imdb.com") Or nodeHref.Contains("rottentomatoes.com") Or nodeHref.Contains("metacritic.com") Then
                        ' The rating text sits in text nodes that are siblings of the link under
                        ' the same parent, so every child of the parent is checked; if several
                        ' match, the last one overwrites earlier values.
                        For Each childNode As HtmlNode In aNode.ParentNode.ChildNodes
                            If nodeHref.Contains("imdb.com") Then
                                If childNode.Name = "#text" And childNode.OuterHtml.Contains("/10") Then
                                    'IMDB Rating:
                                    doImportMovieRatingInfo = True
                                    ' For example "7.8/10" becomes "7.8", which is later converted
                                    ' with CDbl for the imdb column.
                                    _Movie_Ratings.Imdb = childNode.OuterHtml.Replace("/10", "")
                                    _Movie_Ratings.Imdb_url = parseMovieRatingURL(nodeHref)
                                End If
                            ElseIf nodeHref.Contains("rottentomatoes.com") Then
                                If childNode.Name = "#text" And childNode.OuterHtml.Contains("%") Then
                                    'Rottentomatoes Rating:
                                    doImportMovieRatingInfo = True
                                    ' For example "92%" becomes "92", which is later converted
                                    ' with CInt.
                                    _Movie_Ratings.Rottentomatoes = childNode.OuterHtml.Replace("%", "")
                                    _Movie_Ratings.Rottentomatoes_url = parseMovieRatingURL(nodeHref)
                                End If
                            ElseIf nodeHref.Contains("metacritic.com") Then
                                If childNode.Name = "#text" And childNode.OuterHtml.Contains("%") Then
                                    'Metacritic Rating:
                                    doImportMovieRatingInfo = True
                                    _Movie_Ratings.Metacritic = childNode.OuterHtml.Replace("%", "")
                                    _Movie_Ratings.Metacritic_url = parseMovieRatingURL(nodeHref)
                                End If
                            End If
                        Next
                    End If
                End If
            Next

            ' Each update has its own Try, so a failed conversion or SQL error for one site does
            ' not stop the others from being saved.
            If doImportMovieRatingInfo Then
                If IsSomething(_Movie_Ratings.Imdb) Then
                    Try
                        ExecSQL("UPDATE movies SET imdb = {0}, imdb_url = {1} WHERE ID = {2}", CDbl(_Movie_Ratings.Imdb), _Movie_Ratings.Imdb_url, ID)
                    Catch ex As Exception
                    End Try
                End If

                If IsSomething(_Movie_Ratings.Rottentomatoes) Then
                    Try
                        ExecSQL("UPDATE movies SET rottentomatoes = {0}, rottentomatoes_url = {1} WHERE ID = {2}", CInt(_Movie_Ratings.Rottentomatoes), _Movie_Ratings.Rottentomatoes_url, ID)
                    Catch ex As Exception
                    End Try
                End If

                If IsSomething(_Movie_Ratings.Metacritic) Then
                    Try
                        ExecSQL("UPDATE movies SET metacritic = {0}, metacritic_url = {1} WHERE ID = {2}", CInt(_Movie_Ratings.Metacritic), _Movie_Ratings.Metacritic_url, ID)
                    Catch ex As Exception
                    End Try
                End If
            End If
        Catch ex As Exception
        End Try
    End Function

    Private Function showAutoDownloadCastInfoPrompt() As Boolean
        showAutoDownloadCastInfoPrompt = False
        ' Static keeps this flag for the life of the process, so the check below runs only on the
        ' first call.
        Static alreadyShowedAutoDownloadCastInfoThisSession As Boolean = False

        If Not alreadyShowedAutoDownloadCastInfoThisSession Then
            alreadyShowedAutoDownloadCastInfoThisSession = True

            setConfigValueByParam("bypassautodownloadcastinfo", "", Nothing, False, False)
            Dim bypassAutoDownloadCastInfo As String = getConfigValueByParam("bypassautodownloadcastinfo")

            ' An empty stored value means the user has not been asked yet: the prompt is shown now
            ' and "X" is stored so it is skipped later. Any other value leaves the result False.
            If bypassAutoDownloadCastInfo = "" Then
                showAutoDownloadCastInfoPrompt = True
                setConfigValueByParam("bypassautodownloadcastinfo", "X", Nothing, False, False)
            ElseIf bypassAutoDownloadCastInfo = "X" Then
                'Dont show the prompt
                showAutoDownloadCastInfoPrompt = False
            End If
        End If
    End Function

    Function doAutoDownloadCastInfo() As Boolean
        doAutoDownloadCastInfo = False
        ' A checked setting returns True with no prompt; otherwise the user's answer is written
        ' back to the checkbox, so later calls follow that choice.
        If frmSettings.chkAutoDownloadCastInfo.Checked Then
            doAutoDownloadCastInfo = True
        ElseIf showAutoDownloadCastInfoPrompt() Then
            Dim msgBoxResultText As String = ""
            If frmEZFPMessageBox.showEZFPMsgBox("Would you like to automatically download cast information?" + vbNewLine + vbNewLine + "You can toggle this option in the Settings", _
                                                MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, msgBoxResultText, _
                                                False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
                frmSettings.chkAutoDownloadCastInfo.Checked = True
                doAutoDownloadCastInfo = True
            Else
                frmSettings.chkAutoDownloadCastInfo.Checked = False
                doAutoDownloadCastInfo = False
            End If
        End If
    End Function

    Function IsCastTagForAutoDownload(bio As String, category As String, performer As String) As Boolean
        IsCastTagForAutoDownload = False

        ' Remembers the last performer and category pair, so two identical calls in a row give
        ' False the second time. For example ("A","Cast") followed by ("A","Cast") gives False,
        ' but a different pair in between resets it. True also needs an empty bio and a cast
        ' category.
        Static lastPerfInfoChecked As String = ""
        If Not lastPerfInfoChecked.Equals(performer + category) Then
            lastPerfInfoChecked = performer + category
            If Not IsSomething(bio) Then
                If isTagCategoryCast(category) Then
                    IsCastTagForAutoDownload = True
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' The DataMember names map the SUCCESS, ERROR and STOKEN keys onto these fields, and
    ''' ExtensionData keeps any unknown members so they survive a round trip.
    ''' </summary>
    <DataContractAttribute()> Public Class EZCommToken
        Implements IExtensibleDataObject
        Private extensionDataObjectValue As ExtensionDataObject
        <DataMember(Name:="SUCCESS")> Public Success As Boolean
        <DataMember(Name:="ERROR")> Public ErrorMsg As String
        <DataMember(Name:="STOKEN")> Public SToken As Integer

        Public Property ExtensionData() As ExtensionDataObject Implements IExtensibleDataObject.ExtensionData
            Get
                Return extensionDataObjectValue
            End Get
            Set(ByVal value As ExtensionDataObject)
                extensionDataObjectValue = value
            End Set
        End Property

        Public Sub New(ByVal newSuccess As Boolean, ByVal newErrorMsg As String, ByVal newSToken As Integer)
            Me.Success = newSuccess
            Me.ErrorMsg = newErrorMsg
            Me.SToken = newSToken
        End Sub
    End Class

    ''' <summary>
    ''' Integer property IDs under which title, author, keyword and comment metadata are read or
    ''' written in image EXIF data.
    ''' </summary>
    Public Enum EXIFProperty As Integer
        Title = &H9C9B
        Author = &H9C9D
        Keywords = &H9C9E
        Comments = &H9C9C
    End Enum

End Module
