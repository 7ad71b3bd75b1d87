' Searches online sources for videos and performers, and turns a chosen performer's profile into
' biography text and a picture for the media info form. Two functions query the TMDB JSON API and
' two scrape HTML pages with HtmlAgilityPack. Each returns a dictionary keyed by a freshly
' generated GUID string. getTMDBActorInfo runs a person search and takes a single hit directly, or
' shows the process-files dialog so the user can pick one. It then hands the filled
' ActorSearchResultsParams to ProcessActorSearchResults, which either scrapes a profile page
' through parseBioFromIAFD or reads the TMDB person record. That routine downloads the picture
' unless the tag already has one and stores the details with InsertActorDetail.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Net
Imports HtmlAgilityPack
Imports Newtonsoft.Json

Partial Public Class frmMediaInfo

    Inherits EZFPManagedContainer

#Region "ACTOR SEARCH STUFF"

    'Parses Performers bios from the Adult IAFD Website
    Private Sub parseBioFromIAFD(ByRef _ActorDetail As ActorDetail, ByRef _HtmlNodeCollection As HtmlNodeCollection, Optional ByVal stopAfterBioHeader As String = "")
        ' Walks the paragraph nodes as heading/data pairs. Each heading stores the pending pair,
        ' and each data node overwrites curActorBioData, so only the last data paragraph before
        ' the next heading is kept. stopProcessing is set when the stop header is seen, but the
        ' loop only exits at the following heading. The stop header's own data is therefore still
        ' collected and stored by the final flush.
        Dim stopProcessing As Boolean = False
        ' True while the latest heading is "website". A data node that carries an anchor then
        ' contributes its href instead of its visible text.
        Dim isWebSiteProcessing As Boolean = False
        Dim curActorBioHeading As String = ""
        Dim curActorBioData As String = ""
        For Each tn As HtmlNode In _HtmlNodeCollection
            ' A Try per node means a node that throws, such as an anchor with no href attribute,
            ' is skipped and the walk goes on with the next node.
            Try
                ' Class matching uses Contains, so class values that merely include bioheading or
                ' biodata also count. Nodes with no class attribute are ignored.
                If Not IsNothing(tn.Attributes("class")) AndAlso (tn.Attributes("class").Value.Contains("bioheading") Or tn.Attributes("class").Value.Contains("biodata")) Then
                    'got something, get the text
                    Dim curText As String = tn.InnerText.Replace(vbNewLine, "")
                    ' The flag still reflects the heading seen before this node. It applies to the
                    ' data node that follows a "Website" heading.
                    If isWebSiteProcessing AndAlso Not IsNothing(tn.SelectSingleNode("a")) Then
                        curText = tn.SelectSingleNode("a").Attributes("href").Value
                    End If

                    ' A heading closes the previous pair before it becomes the current one.
                    If tn.Attributes("class").Value.Contains("bioheading") Then
                        'an actor bio item, process the previous item before continuing
                        If curActorBioHeading.Length > 0 And curActorBioData.Length > 0 Then
                            ' A pair is stored only when both parts are non-empty. A heading with
                            ' no data after it is replaced by the next heading without being
                            ' stored.
                            _ActorDetail.SetActorAttribute(curActorBioHeading, curActorBioData)
                            curActorBioHeading = ""
                            curActorBioData = ""
                        End If

                        ' The comparison ignores case, but the whole text must equal "website", so
                        ' for example "Website:" does not set the flag.
                        If LCase(curText).Equals(LCase("website")) Then
                            isWebSiteProcessing = True
                        Else
                            isWebSiteProcessing = False
                        End If

                        ' Reaching a heading after the stop header ends the walk before this
                        ' heading is recorded. The stop header's pair was already stored just
                        ' above.
                        If stopProcessing Then
                            Exit For
                        Else
                            ' A heading mentioning both "performer" and "aka" is renamed
                            ' "Performer AKA", and the next sibling's text is taken as its data at
                            ' once. A later biodata node still overwrites it through the Else
                            ' branch below.
                            If LCase(curText).Contains("performer") And LCase(curText).Contains("aka") Then
                                curText = "Performer AKA"
                                If Not IsNothing(tn.NextSibling) AndAlso Not IsNothing(tn.NextSibling.Attributes("class")) AndAlso tn.NextSibling.Attributes("class").Value.Contains("biodata") Then
                                    curActorBioData = tn.NextSibling.InnerText
                                End If
                            End If
                            ' Compared case-insensitively against the possibly renamed heading
                            ' text. An empty stopAfterBioHeader disables stopping.
                            If stopAfterBioHeader.Length > 0 AndAlso LCase(curText).Equals(LCase(stopAfterBioHeader)) Then
                                stopProcessing = True
                            End If
                            curActorBioHeading = curText
                            ' Every heading that is kept, including the stop header, is registered
                            ' as a description highlight.
                            AddDescriptorText(curText)
                        End If
                    Else
                        ' Data replaces rather than appends, so several data paragraphs under one
                        ' heading leave only the last.
                        curActorBioData = curText
                    End If
                End If
            Catch ex As Exception

            End Try
        Next
        ' Stores the final pair, which the loop itself would only store when another heading
        ' arrived.
        If curActorBioHeading.Length > 0 And curActorBioData.Length > 0 Then
            _ActorDetail.SetActorAttribute(curActorBioHeading, curActorBioData)
        End If
    End Sub

#End Region

    'update description highlight
    Private Sub AddDescriptorText(ByVal _descriptor As String)
        ' Strips one trailing colon so "Born:" and "Born" map to the same entry. The check then
        ' looks for the name plus a colon anywhere in the comma-separated setting, ignoring case.
        ' Example: with a setting of "Height:,Weight:", the input "Weight:" changes nothing, while
        ' "Hair Color" produces "Height:,Weight:,Hair Color:".
        If _descriptor.EndsWith(":") Then
            _descriptor = _descriptor.Substring(0, _descriptor.Length - 1)
        End If
        If Not LCase(My.Settings.DescriptionHighlight).Contains(LCase(_descriptor & ":")) Then
            Dim newDescriptorHighlight As String = My.Settings.DescriptionHighlight
            If newDescriptorHighlight.Length > 0 Then newDescriptorHighlight = newDescriptorHighlight & ","
            ' Commas are removed from the new entry because commas separate entries in the
            ' setting.
            newDescriptorHighlight = newDescriptorHighlight & _descriptor.Replace(",", "").Trim & ":"
            My.Settings.DescriptionHighlight = newDescriptorHighlight.Trim
            ' Saves immediately, so each new heading found writes the user settings.
            My.Settings.Save()
        End If
    End Sub

    ''' <summary>
    ''' Scrapes the search page chosen by getWebsiteSearchURL(5, …) and returns one entry per
    ''' listing row, keyed by a new GUID. Any exception stops the scrape and returns whatever was
    ''' gathered, possibly an empty dictionary.
    ''' </summary>
    Public Function getADVDVideoResultList(ByVal _search As String) As Dictionary(Of String, OnlineVideo_SearchResults)
        Dim onlineVideoResults As New Dictionary(Of String, OnlineVideo_SearchResults)

        Try
            Dim searchURL As String = getWebsiteSearchURL(5, Uri.EscapeDataString(_search), 0)
            Dim webClient = New HtmlWeb
            Dim htmlDoc = webClient.Load(searchURL)
            Dim tmpXPath As String = ""
            Dim curReturnedContent As String = ""
            ' Labels looked for in each detail item. The first label found in an item wins, and
            ' its text is removed from the item to leave the value.
            Dim searchTitles() As String = Split("studio,run time,released,directed by", ",")

            ' Each matching row becomes one result. SelectNodes returns Nothing when no row
            ' matches, hence the check below.
            tmpXPath = "//div[@id='content']//div[@class='item-list']//div[contains(@class, 'row list-view-item')]"
            Try
                If Not IsNothing(htmlDoc.DocumentNode.SelectNodes(tmpXPath)) Then
                    For Each content In htmlDoc.DocumentNode.SelectNodes(tmpXPath)
                        ' A row that throws, for example one with no id attribute, is skipped and
                        ' the remaining rows are still read.
                        Try
                            'create a new unique ID for these results
                            Dim newUID As String = System.Guid.NewGuid.ToString()

                            'process all the output
                            Dim uid As String = LCase(content.Attributes("id").Value).Replace("_item", "")
                            ' The row id is lowercased and "_item" removed to make the first
                            ' constructor argument. For example, "12345_Item" becomes "12345".
                            Dim released As String = ""
                            Dim searchtitle As String = ""
                            Dim posterurl As String = ""
                            Dim description As String = ""
                            Dim url As String = ""
                            Dim studio As String = ""
                            Dim runtime As String = ""
                            Dim directed_by As String = ""

                            ' Title and link come from the box-cover anchor. When the anchor is
                            ' absent, both stay empty.
                            tmpXPath = "div[contains(@class, 'list-view-item-cover')]//a[contains(@class, 'boxcover')]"
                            If Not IsNothing(content.SelectSingleNode(tmpXPath)) Then
                                searchtitle = content.SelectSingleNode(tmpXPath).Attributes("title").Value
                                url = content.SelectSingleNode(tmpXPath).Attributes("href").Value
                            End If

                            tmpXPath = "div[contains(@class, 'list-view-item-cover')]//a[contains(@class, 'boxcover')]//img"
                            If Not IsNothing(content.SelectSingleNode(tmpXPath)) Then
                                posterurl = content.SelectSingleNode(tmpXPath).Attributes("src").Value
                            End If

                            ' SelectSingleNode is checked first, so SelectNodes on the same path
                            ' cannot return Nothing inside the loop.
                            tmpXPath = "div[contains(@class, 'list-view-item-info')]//ul[contains(@class, 'item-details')]//li"
                            If Not IsNothing(content.SelectSingleNode(tmpXPath)) Then
                                For Each linkNode In content.SelectNodes(tmpXPath)
                                    For Each tmpsearchTitle In searchTitles
                                        ' Matching runs on InnerHtml and is case-sensitive, so
                                        ' "Studio" with a capital letter is not recognised.
                                        If linkNode.InnerHtml.Contains(tmpsearchTitle) Then
                                            ' The value is decoded here and re-encoded below. For
                                            ' example, "A &amp; B" becomes "A & B", then "A &amp;
                                            ' B" again.
                                            Dim safeNodeValue As String = linkNode.InnerText.Replace(tmpsearchTitle, "").Replace(vbCrLf, "").Replace(vbTab, "").Trim
                                            ' The typed fields keep the value as scraped. Only the
                                            ' description copy is encoded.
                                            Select Case tmpsearchTitle
                                                Case "studio"
                                                    studio = safeNodeValue
                                                Case "run time"
                                                    runtime = safeNodeValue
                                                Case "released"
                                                    released = safeNodeValue
                                                Case "directed by"
                                                    directed_by = safeNodeValue
                                            End Select
                                            ' The description collects one styled div per
                                            ' recognised item, in page order. Items matching no
                                            ' label add nothing.
                                            description = description & "<div style='display:block; margin-top:5px; font-size:12px;'>" & tmpsearchTitle & ": " & WebUtility.HtmlEncode(WebUtility.HtmlDecode(safeNodeValue)) & "</div>"
                                            Exit For
                                        End If
                                    Next
                                Next
                            End If

                            'if it doesn't exist, add it to the list
                            If Not onlineVideoResults.ContainsKey(newUID) Then
                                ' A missing release date is shown as "N/A".
                                If released.Trim.Length = 0 Then released = "N/A"
                                Dim rs = New OnlineVideo_SearchResults(uid, "1", searchtitle, posterurl, released, newUID,
                                                                       description, url, studio, runtime, directed_by)
                                onlineVideoResults.Add(newUID, rs)
                            End If
                        Catch ex As Exception

                        End Try
                    Next
                End If
            Catch ex As Exception

            End Try

        Catch ex As Exception

        End Try
        Return onlineVideoResults
    End Function

    ''' <summary>
    ''' Queries the TMDB multi search (first page only, adult excluded) and keeps only movie and TV
    ''' entries. Any network or parse error leaves the dictionary empty or partly filled.
    ''' </summary>
    Public Function getTMDBVideoResultList(ByVal _search As String) As Dictionary(Of String, OnlineVideo_SearchResults)
        Dim onlineVideoResults As New Dictionary(Of String, OnlineVideo_SearchResults)

        Dim theURL As String = TMDB_BASE_API_URL & "search/multi?"
        ' The search text is escaped with EscapeDataString, so spaces and ampersands cannot split
        ' the query string.
        theURL = theURL & TMDB_API_KEY & "&language=" & EZFP_TMDB_LANGUAGE & "&query=" + Uri.EscapeDataString(_search) + "&page=1&include_adult=false"
        Try
            Dim request As Net.HttpWebRequest = WebRequest.Create(theURL)
            request.UserAgent = EZFPUserAgent
            request.Method = "GET"

            ' The whole response body is read into one string before it is parsed.
            Using sr As New StreamReader(request.GetResponse().GetResponseStream())
                Dim result As String = sr.ReadToEnd()
                sr.Close()
                request.GetResponse().Close()

                Dim aa As Newtonsoft.Json.Linq.JObject = Newtonsoft.Json.Linq.JObject.Parse(result)
                Dim item As Newtonsoft.Json.Linq.JObject = JsonConvert.DeserializeObject(Of Newtonsoft.Json.Linq.JObject)(result)
                ' When total_results is zero, nothing is read. Otherwise every entry of the
                ' returned page is examined.
                If CInt(item.GetValue("total_results")) > 0 Then
                    For x As Integer = 0 To item.GetValue("results").Count - 1
                        Dim ID As String = item.GetValue("results")(x)("id").ToString
                        Dim tmdb_media_type As String = item.GetValue("results")(x)("media_type").ToString
                        'we only process movies/tv shows
                        Select Case LCase(tmdb_media_type)
                            ' Other media types, such as person, fall into Case Else and are
                            ' dropped.
                            Case "tv", "movie"
                                ' TV entries use name and first_air_date; movies use title and
                                ' release_date.
                                Dim releaseddate As String = If(tmdb_media_type = "tv", "first_air_date", "release_date")
                                Dim title As String = If(tmdb_media_type = "tv", item.GetValue("results")(x)("name").ToString, item.GetValue("results")(x)("title").ToString)
                                ' poster_path is kept as the relative path returned. No image base
                                ' URL is added here, unlike the performer searches.
                                Dim posterurl As String = item.GetValue("results")(x)("poster_path").ToString
                                Dim released As String = ""
                                ' Builds the public page address. For example, id 603 with title
                                ' "The Matrix" gives the base URL plus "movie/603-The-Matrix".
                                Dim url As String = TMDB_BASE_URL & LCase(tmdb_media_type) & "/" & Uri.EscapeDataString(ID) & "-" & Uri.EscapeDataString(title.Replace(" ", "-"))
                                ' The overview is HTML-encoded, then a link div is appended whose
                                ' onclick calls window.external.doHelpNav, so the hosting browser
                                ' control handles the click.
                                Dim description As String = WebUtility.HtmlEncode(If(item.GetValue("results")(x)("overview").ToString, ""))
                                description = description & "<div class='ezfp-link'><a href='#' onclick='window.external.doHelpNav(" & Chr(34) & url & Chr(34) & ")'>" & url & "</a></div>"
                                'create a new unique ID for these results
                                Dim newUID As String = System.Guid.NewGuid.ToString()

                                'process the release date
                                Try
                                    ' Converts "yyyy-MM-dd" to the current culture's short date,
                                    ' e.g. "1999-03-30" becomes "3/30/1999" under en-US. If
                                    ' ParseExact throws, released keeps the raw string read just
                                    ' before.
                                    If Not IsNothing(item.GetValue("results")(x)(releaseddate)) Then
                                        released = If(item.GetValue("results")(x)(releaseddate).ToString, "")
                                        If released.Trim.Length > 0 Then
                                            released = DateTime.ParseExact(released,
                                                                           "yyyy-MM-dd",
                                                                           System.Globalization.CultureInfo.InvariantCulture).ToShortDateString
                                        End If
                                    End If
                                Catch ex As Exception

                                End Try
                                'if it doesn't exist, add it to the list
                                If Not onlineVideoResults.ContainsKey(newUID) Then
                                    If released.Trim.Length = 0 Then released = "N/A"
                                    ' TMDB results leave the last four fields empty.
                                    Dim rs = New OnlineVideo_SearchResults(ID, tmdb_media_type, title, posterurl, released, newUID, description, "", "", "", "")
                                    onlineVideoResults.Add(newUID, rs)
                                End If
                            Case Else

                        End Select

                    Next
                End If
            End Using
        Catch ex As Exception

        End Try

        Return onlineVideoResults
    End Function

    ''' <summary>
    ''' Scrapes the performer search page chosen by getWebsiteSearchURL(3, …). The page load sits
    ''' outside the Try, so a failed download reaches the caller as an exception.
    ''' </summary>
    Public Function getIAFDCastPerformerList(ByVal _search As String) As Dictionary(Of String, Cast_Performer)
        Dim castPerformerResults As New Dictionary(Of String, Cast_Performer)
        Dim searchURL As String = getWebsiteSearchURL(3, Uri.EscapeDataString(_search), 0)
        Dim webClient = New HtmlWeb
        Dim htmlDoc = webClient.Load(searchURL)
        Dim tmpXPath As String = ""
        Dim tmpSexCounter As Integer = 0

        ' Each dl under div#ps is one result group, named by the text of its previous sibling.
        tmpXPath = "//div[@id='ps']//dl"
        Try
            If Not IsNothing(htmlDoc.DocumentNode.SelectNodes(tmpXPath)) Then
                For Each dlContent In htmlDoc.DocumentNode.SelectNodes(tmpXPath)
                    If Not IsNothing(dlContent.PreviousSibling) Then
                        ' The counter is reset per group, so each gender group yields at most 50
                        ' performers.
                        tmpSexCounter = 0
                        Dim genderName As String = dlContent.PreviousSibling.InnerText
                        ' Only groups named exactly "Females" or "Males" are read.
                        If genderName = "Females" OrElse genderName = "Males" Then
                            For Each dtContent In dlContent.SelectNodes("dt")
                                If Not IsNothing(dtContent.SelectSingleNode("a")) Then
                                    Dim newCastPerformer As New Cast_Performer
                                    newCastPerformer.UID = System.Guid.NewGuid.ToString()
                                    newCastPerformer.Performer_name = If(dtContent.SelectSingleNode("a").InnerText, "")
                                    ' The href is appended to a fixed site root, so it is expected
                                    ' to be relative.
                                    newCastPerformer.Url = "http://www.iafd.com/" & dtContent.SelectSingleNode("a").Attributes("href").Value
                                    newCastPerformer.Description = ""
                                    ' Gender is coded 2 for Males and 1 for Females.
                                    newCastPerformer.Gender = If(dlContent.PreviousSibling.InnerText = "Males", 2, 1)
                                    newCastPerformer.Imgurl = ""
                                    ' The image is taken from the node two siblings before the dt.
                                    ' HtmlAgilityPack counts text nodes as siblings, so this
                                    ' follows the page's exact layout.
                                    If Not IsNothing(dtContent.PreviousSibling.PreviousSibling) Then
                                        newCastPerformer.Imgurl = dtContent.PreviousSibling.PreviousSibling.Attributes("src").Value
                                    End If
                                    ' Joins consecutive dd siblings with "<br>", each decoded then
                                    ' re-encoded. The walk ends at the first sibling not named
                                    ' "dd", which includes a whitespace text node named "#text".
                                    Dim ddContent As HtmlNode = dtContent.NextSibling
                                    Do While Not IsNothing(ddContent)
                                        If Not ddContent.Name = "dd" Then Exit Do
                                        If newCastPerformer.Description.Length > 0 Then
                                            newCastPerformer.Description = newCastPerformer.Description & "<br>"
                                        End If
                                        newCastPerformer.Description = newCastPerformer.Description & WebUtility.HtmlEncode(WebUtility.HtmlDecode(ddContent.InnerText))
                                        ddContent = ddContent.NextSibling
                                    Loop
                                    castPerformerResults.Add(newCastPerformer.UID, newCastPerformer)
                                    tmpSexCounter += 1
                                End If
                                ' The limit is checked after every dt, but the counter only grows
                                ' when a performer was added.
                                If tmpSexCounter = 50 Then
                                    Exit For
                                End If

                            Next
                        End If

                    End If
                Next
            End If
        Catch ex As Exception

        End Try

        Return castPerformerResults
    End Function

    ''' <summary>
    ''' Runs a TMDB person search and returns up to 50 entries keyed by new GUIDs. There is no Try
    ''' here, so network or parse errors propagate to getTMDBActorInfo, whose own Try catches them.
    ''' </summary>
    Public Function getTMDBCastPerformerList(ByVal _search As String) As Dictionary(Of String, Cast_Performer)
        Dim castPerformerResults As New Dictionary(Of String, Cast_Performer)
        Dim theURL As String = TMDB_BASE_API_URL & "search/person?"
        theURL = theURL & TMDB_API_KEY & "&language=" & EZFP_TMDB_LANGUAGE & "&query=" + Uri.EscapeDataString(_search) + "&page=1&include_adult=false"
        Dim request As Net.HttpWebRequest = WebRequest.Create(theURL)
        request.UserAgent = EZFPUserAgent
        request.Method = "GET"

        Using sr As New StreamReader(request.GetResponse().GetResponseStream())
            Dim result As String = sr.ReadToEnd()
            sr.Close()
            request.GetResponse().Close()

            Dim aa As Newtonsoft.Json.Linq.JObject = Newtonsoft.Json.Linq.JObject.Parse(result)
            Dim item As Newtonsoft.Json.Linq.JObject = JsonConvert.DeserializeObject(Of Newtonsoft.Json.Linq.JObject)(result)
            ' HasValues guards against an empty JSON object before total_results is read.
            If item.HasValues Then
                If CInt(item.GetValue("total_results")) > 0 Then
                    For x As Integer = 0 To item.GetValue("results").Count - 1
                        Dim newPerformer As New Cast_Performer
                        newPerformer.UID = System.Guid.NewGuid.ToString()
                        newPerformer.ID = item.GetValue("results")(x)("id").ToString
                        newPerformer.Performer_name = If(item.GetValue("results")(x)("name").ToString, "")
                        newPerformer.Imgurl = item.GetValue("results")(x)("profile_path").ToString
                        ' A non-empty path is made absolute with the image base URL and the "w500"
                        ' size segment, unless it equals EZFP_THUMBNAIL_PERSON.
                        If newPerformer.Imgurl.Length > 0 AndAlso Not newPerformer.Imgurl.Equals(EZFP_THUMBNAIL_PERSON) Then
                            newPerformer.Imgurl = doGetTMDBImageBaseURL() & "w500" & newPerformer.Imgurl
                        End If
                        castPerformerResults.Add(newPerformer.UID, newPerformer)
                        ' Stops once 50 performers are collected, even if the page holds more.
                        If castPerformerResults.Count >= 50 Then Exit For
                    Next
                End If
            End If
        End Using
        Return castPerformerResults
    End Function

    ''' <summary>
    ''' Returns Yes when a performer was chosen and processed. It returns Cancel when there are no
    ''' results or the dialog is dismissed, and No when an exception occurs before any result is
    ''' assigned. bio and img are written only when a performer was chosen.
    ''' </summary>
    Public Function getTMDBActorInfo(ByVal tagcategory As String, ByVal _search As String, ByRef bio As String,
                                     ByRef img As String, Optional ByVal isAutoDownload As Boolean = False) As MsgBoxResult

        Dim result As MsgBoxResult = MsgBoxResult.No
        Try
            Dim ActorSearchResultsParams As ActorSearchResultsParams = New ActorSearchResultsParams(False, tagcategory, _search)

            ' Errors from the search jump to the Catch below, leaving result as No and bio and img
            ' unchanged.
            ActorSearchResultsParams.CastPerformerSearchResultsList = getTMDBCastPerformerList(_search)
            Dim resultCount As Integer = ActorSearchResultsParams.CastPerformerSearchResultsList.Count
            ' A single hit is taken without asking the user. Its TMDB ID is copied so
            ' ProcessActorSearchResults can request the person record.
            If resultCount = 1 Then
                result = MsgBoxResult.Yes
                ActorSearchResultsParams.ID() = ActorSearchResultsParams.CastPerformerSearchResultsList.Values(0).ID
                ActorSearchResultsParams.HasResults = True
            Else
                ' During auto-download, zero results cancel silently with no dialog.
                If ActorSearchResultsParams.CastPerformerSearchResultsList.Count = 0 And isAutoDownload = True Then
                    result = MsgBoxResult.Cancel
                Else
                    ' In every other case the dialog is shown, even with zero results. Its list
                    ' and adult flag then replace the search list, which is how scraped adult
                    ' results reach the adult branch.
                    frmEZFPProcessFiles.lvwProcessFiles.Items.Clear()
                    If ActorSearchResultsParams.CastPerformerSearchResultsList.Count > 0 Then
                        frmEZFPProcessFiles.doAddCastSearchResultsToList(ActorSearchResultsParams.CastPerformerSearchResultsList)
                    End If
                    frmEZFPProcessFiles.initMe(10,
                                               If(ActorSearchResultsParams.CastPerformerSearchResultsList.Count > 1, EZFP_MULTIPLE_RESULTS_MSG, EZFP_SEARCH_RESULTS_MSG),
                                               "Import data", "", False, _search)
                    ' The owner is the cast editor if visible, else this form if visible, else the
                    ' main form.
                    Dim tmpresult2 As DialogResult = frmEZFPProcessFiles.ShowDialog(If(Not frmEditCast.Visible, If(Not Me.Visible, frmMain, Me), frmEditCast))
                    If tmpresult2 = DialogResult.Yes Then
                        ActorSearchResultsParams.CastPerformerSearchResultsList = frmEZFPProcessFiles.mySearchResultList
                        ActorSearchResultsParams.IsAdult = frmEZFPProcessFiles.mySearchResultIsAdult
                        If ActorSearchResultsParams.CastPerformerSearchResultsList.Count > 0 Then
                            result = MsgBoxResult.Yes
                            ActorSearchResultsParams.HasResults = True
                            ActorSearchResultsParams.MySelectedData = frmEZFPProcessFiles.mySelectedData
                        Else
                            result = MsgBoxResult.Cancel
                        End If
                    Else
                        result = MsgBoxResult.Cancel
                    End If
                End If
                ' Clears the dialog's shared result list on every path where it was set up, so the
                ' next search starts empty.
                frmEZFPProcessFiles.clearMySearchResultList()
            End If

            If ActorSearchResultsParams.HasResults Then
                ' Bio and Img are read back from the parameter object after processing fills them.
                ProcessActorSearchResults(ActorSearchResultsParams, isAutoDownload)
                bio = ActorSearchResultsParams.Bio
                img = ActorSearchResultsParams.Img
            End If

        Catch ex As Exception

        End Try

        Return result

    End Function

    ''' <summary>
    ''' Fills Bio and Img on the passed parameter object and stores an ActorDetail. It scrapes the
    ''' profile page when IsAdult is set, otherwise it reads the TMDB person record.
    ''' </summary>
    Private Sub ProcessActorSearchResults(ByRef _ActorSearchResultsParams As ActorSearchResultsParams, Optional ByVal isAutoDownload As Boolean = False)
        If Not _ActorSearchResultsParams.HasResults Then Exit Sub

        If _ActorSearchResultsParams.IsAdult Then
            ' The key chosen in the dialog selects both the profile URL and the UID. The UID is
            ' then used to look up the name and gender.
            If _ActorSearchResultsParams.MySelectedData.Length > 0 Then
                _ActorSearchResultsParams.URL = _ActorSearchResultsParams.CastPerformerSearchResultsList(_ActorSearchResultsParams.MySelectedData).Url
                _ActorSearchResultsParams.UID = _ActorSearchResultsParams.MySelectedData
            End If

            If _ActorSearchResultsParams.URL.Length > 0 Then
                ' Any scrape or download error ends the adult branch silently. Bio and Img keep
                ' whatever was set before the failure.
                Try
                    Dim webClient = New HtmlWeb
                    Dim xpath As String = ""
                    Dim ActorDetail As New ActorDetail(_ActorSearchResultsParams.CastPerformerSearchResultsList(_ActorSearchResultsParams.UID).Performer_name,
                                                       _ActorSearchResultsParams.CastPerformerSearchResultsList(_ActorSearchResultsParams.UID).Gender)
                    Dim htmlDoc As HtmlAgilityPack.HtmlDocument
                    Dim HtmlNodeCollection As HtmlNodeCollection
                    htmlDoc = webClient.Load(_ActorSearchResultsParams.URL)
                    ' The first pass reads every div paragraph but stops after the "Website"
                    ' heading. The second pass adds paragraphs from the vitalbox home section into
                    ' the same ActorDetail.
                    xpath = "//div//p"
                    If Not IsNothing(htmlDoc.DocumentNode.SelectNodes(xpath)) Then
                        HtmlNodeCollection = htmlDoc.DocumentNode.SelectNodes(xpath)
                        parseBioFromIAFD(ActorDetail, HtmlNodeCollection, "Website")
                    End If
                    xpath = "//div[@id='vitalbox']//div[@id='home']//p"
                    If Not IsNothing(htmlDoc.DocumentNode.SelectNodes(xpath)) Then
                        HtmlNodeCollection = htmlDoc.DocumentNode.SelectNodes(xpath)
                        parseBioFromIAFD(ActorDetail, HtmlNodeCollection)
                    End If

                    ' The bio text is built only after both passes have filled ActorDetail.
                    _ActorSearchResultsParams.Bio = ActorDetail.GetActorDetail()
                    If Not IsNothing(htmlDoc.DocumentNode.SelectSingleNode("//div[@id='headshot']//img")) Then
                        _ActorSearchResultsParams.Img = If(htmlDoc.DocumentNode.SelectSingleNode("//div[@id='headshot']//img").Attributes("src").Value, "")
                        If _ActorSearchResultsParams.Img.Length > 0 Then
                            ' An invalid image, or a tag that already has an image
                            ' (doesTagHaveImage returns True), clears Img. Otherwise an existing
                            ' file is reused, or the picture is downloaded to a uniquely named
                            ' temp .jpg.
                            If isValidPerformerImage(_ActorSearchResultsParams.Img) Then
                                Dim tmpExistingFilename As String = ""
                                If Not doesTagHaveImage(_ActorSearchResultsParams.Search,
                                                        _ActorSearchResultsParams.Tagcategory,
                                                        _ActorSearchResultsParams.Img, tmpExistingFilename, isAutoDownload) Then
                                    If Not File.Exists(tmpExistingFilename) Then
                                        tmpExistingFilename = Path.Combine(LocalAppDataTempFolder, createUniqueFilename("timg", True) & ".jpg")
                                        KillFiles(tmpExistingFilename, False)
                                        _ActorSearchResultsParams.Img = downloadfile(_ActorSearchResultsParams.Img,
                                                                 tmpExistingFilename,
                                                                 "", "", _ActorSearchResultsParams.Search, True, True, "", False, False, False, False, "", False)
                                    Else
                                        _ActorSearchResultsParams.Img = tmpExistingFilename
                                    End If
                                Else
                                    _ActorSearchResultsParams.Img = ""
                                End If
                            Else
                                _ActorSearchResultsParams.Img = ""
                            End If
                        End If
                    End If

                    ' Stored under the performer name from the search result, not the text the
                    ' user searched for.
                    InsertActorDetail(ActorDetail.ActorName, ActorDetail)

                Catch ex As Exception

                End Try
            End If

        Else

            ' A key chosen in the dialog overrides the ID set for a single automatic hit.
            If _ActorSearchResultsParams.MySelectedData.Length > 0 Then
                _ActorSearchResultsParams.ID = _ActorSearchResultsParams.CastPerformerSearchResultsList(_ActorSearchResultsParams.MySelectedData).ID
            End If

            If _ActorSearchResultsParams.ID.Length > 0 Then

                ' Requests the full person record for the chosen TMDB ID in the configured
                ' language.
                Dim binfoURL As String = TMDB_BASE_API_URL & "person/" & _ActorSearchResultsParams.ID() & "?"
                binfoURL = binfoURL & TMDB_API_KEY & "&language=" & EZFP_TMDB_LANGUAGE
                Dim binfoRequest As Net.HttpWebRequest = WebRequest.Create(binfoURL)
                binfoRequest.UserAgent = EZFPUserAgent
                binfoRequest.Method = "GET"

                Using binfoSR As New StreamReader(binfoRequest.GetResponse().GetResponseStream())
                    Dim tmresult As String = binfoSR.ReadToEnd()
                    binfoSR.Close()
                    binfoRequest.GetResponse().Close()

                    Dim aa As Newtonsoft.Json.Linq.JObject = Newtonsoft.Json.Linq.JObject.Parse(tmresult)
                    Dim item As Newtonsoft.Json.Linq.JObject = JsonConvert.DeserializeObject(Of Newtonsoft.Json.Linq.JObject)(tmresult)

                    If item.HasValues Then
                        ' CStr of a missing or null token gives Nothing, so both fields are
                        ' normalised to "" before Length is used.
                        _ActorSearchResultsParams.Bio = CStr(item.GetValue("biography"))
                        If IsNothing(_ActorSearchResultsParams.Bio) Then _ActorSearchResultsParams.Bio = ""
                        _ActorSearchResultsParams.Img = CStr(item.GetValue("profile_path"))
                        If IsNothing(_ActorSearchResultsParams.Img) Then _ActorSearchResultsParams.Img = ""

                        If _ActorSearchResultsParams.Img.Length > 0 Then
                            ' Uses the same base URL and "w500" size as the person search. The
                            ' download then goes to one fixed temp name, deleting any previous
                            ' copy first.
                            _ActorSearchResultsParams.Img = doGetTMDBImageBaseURL() & "w500" & _ActorSearchResultsParams.Img
                            Dim tmpExistingFilename As String = ""
                            If Not doesTagHaveImage(_ActorSearchResultsParams.Search,
                                                    _ActorSearchResultsParams.Tagcategory,
                                                    _ActorSearchResultsParams.Img, tmpExistingFilename, isAutoDownload) Then
                                If Not File.Exists(tmpExistingFilename) Then
                                    tmpExistingFilename = LocalAppDataTempFolder & "\timg.jpg"
                                    KillFiles(tmpExistingFilename, False)
                                    _ActorSearchResultsParams.Img = downloadfile(_ActorSearchResultsParams.Img, tmpExistingFilename, "", "", _ActorSearchResultsParams.Search, True, True, "", False, False, False, False, "", False)
                                Else
                                    _ActorSearchResultsParams.Img = tmpExistingFilename
                                End If
                            Else
                                _ActorSearchResultsParams.Img = ""
                            End If
                        End If
                        ' When IsSomething reports no bio and the language is not en-US,
                        ' getActorEnglishBio tries to fill Bio in English.
                        If Not IsSomething(_ActorSearchResultsParams.Bio) AndAlso Not EZFP_TMDB_LANGUAGE.Equals("en-US") Then
                            'try to get the bio in english since nothing was returned in the page language
                            getActorEnglishBio(_ActorSearchResultsParams)
                        End If


                        ' A separate Try means a failure while building the detail record leaves
                        ' the Bio and Img already set untouched.
                        Try
                            ' The detail is keyed by the search text and a gender converted with
                            ' CInt. A missing or non-numeric gender throws into the Catch, and
                            ' nothing is stored.
                            Dim ActorDetail As New ActorDetail(_ActorSearchResultsParams.Search, CInt(item.GetValue("gender")))
                            ActorDetail.SetActorAttribute("birthplace", CStr(item.GetValue("place_of_birth")))
                            ActorDetail.SetActorAttribute("imdb_id", CStr(item.GetValue("imdb_id")))
                            ActorDetail.SetActorAttribute("homepage", CStr(item.GetValue("homepage")))
                            ActorDetail.SetActorAttribute("birthday", CStr(item.GetValue("birthday")))
                            ActorDetail.SetActorAttribute("birthplace", CStr(item.GetValue("place_of_birth")))
                            ActorDetail.SetActorAttribute("biography", CStr(item.GetValue("biography")))
                            ActorDetail.SetActorAttribute("tmdb_id", CStr(item.GetValue("id")))

                            InsertActorDetail(_ActorSearchResultsParams.Search, ActorDetail)

                        Catch ex As Exception

                        End Try

                    End If

                End Using
            End If

        End If

    End Sub


End Class
