' Hosts a browser control that shows one of three kinds of content, chosen by doInitMe: a remote
' changelog page, a remote help page, or a reports page that is generated locally and written to a
' temp file. The form is COM-visible and makes itself the browser's scripting object on load, so
' script in the reports page calls its public methods through window.external to run a report,
' re-sort it or start a tag search. The tag-usage report runs on bgwReports. doInitReportInfo
' packs the request into a reportObject and restarts the worker, DoWork counts tags for videos and
' then images and renders them as HTML tables, and RunWorkerCompleted writes that HTML into the
' page. Closing the form normally fades it out instead of letting it close.
Imports System.Text

''' <summary>
''' ComVisible lets the WebBrowser use this form as its ObjectForScripting, which is how page script
''' reaches the public methods below through window.external.
''' </summary>
<System.Runtime.InteropServices.ComVisibleAttribute(True), System.Security.Permissions.PermissionSet(System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")>
Public Class frmUpdateInfo
    Inherits EZFPManagedContainer

    ''' <summary>
    ''' True while the mouse is over the loaded document and false after it leaves. It changes only
    ''' when the hover-focus setting has attached the document handlers; otherwise it keeps its last
    ''' value.
    ''' </summary>
    Public htmldoc_Focus As Boolean = False

    ''' <summary>
    ''' Request handed to bgwReports. Because this is a structure, RunWorkerAsync receives a boxed
    ''' copy and DoWork unboxes it, so the worker reads values fixed at the moment the run started.
    ''' </summary>
    Private Structure reportObject
        ''' <summary>
        ''' Report number from doInitReportInfo. DoWork reads only cmd and sortDescending, because
        ''' tag usage is the only report it builds.
        ''' </summary>
        Public key As Integer
        ''' <summary>
        ''' Sort column for both tag tables: 0 comes from the Tag header and 1 from the Count
        ''' header. It is passed on to sortDictionaryIntegerofString.
        ''' </summary>
        Public cmd As Integer
        Public sortDescending As Boolean
    End Structure

    ''' <summary>cmd of doInitMe: 3 the reports.</summary>
    Public Enum EZFPUpdateInfoAction
        ''' <summary>
        ''' No members exist for doInitMe's cases 1 and 2.
        ''' </summary>
        transcoderesults = 3
    End Enum

    ''' <summary>
    ''' Runs after every completed navigation, so the handlers are attached again to each newly
    ''' loaded document. When the setting is off, the focus flag is never touched.
    ''' </summary>
    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted

        If My.Settings.EnableMouseHoverFocus Then
            If Not IsNothing(Me.WebBrowser1.Document) Then
                Me.WebBrowser1.Document.AttachEventHandler("onmouseover", AddressOf htmldoc_MouseOver)
                Me.WebBrowser1.Document.AttachEventHandler("onmouseout", AddressOf htmldoc_MouseLeave)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Bound to the document's onmouseout event, and writes the flag only when it actually changes.
    ''' </summary>
    Private Sub htmldoc_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        If Me.htmldoc_Focus Then
            Me.htmldoc_Focus = False
        End If
    End Sub

    ''' <summary>
    ''' Bound to the document's onmouseover event, and sets the flag only if it is not already set.
    ''' </summary>
    Private Sub htmldoc_MouseOver(ByVal sender As Object, ByVal e As EventArgs)
        If Not Me.htmldoc_Focus Then
            Me.htmldoc_Focus = True
        End If
    End Sub

    ''' <summary>
    ''' Hides the form, recolors it, and hides the navigation buttons and help label; each case then
    ''' turns back on what it needs. With ismodal true, ShowDialog blocks until the dialog ends, so
    ''' BringToFront runs only afterwards. A cmd other than 1, 2 or 3 shows nothing and only calls
    ''' BringToFront on the now hidden form.
    ''' </summary>
    Public Sub doInitMe(cmd As Integer, ByRef myformowner As Form, Optional helpid As Integer = 0, Optional ismodal As Boolean = False)
        If Me.Visible Then
            Me.Visible = False
        End If

        Call recolorMe()

        Me.btnBack.Visible = False
        Me.btnForward.Visible = False
        Me.lblHelp.Visible = False
        Select Case cmd
            Case 1
                Me.Icon = My.Resources.EZFP1
                Me.Text = "EazyFlixPix Changelog"
                Me.btnBack.Visible = True
                Me.btnForward.Visible = True
                Me.lblHelp.Visible = True
                ' The path segment joins Major, Minor and Build of the running application's
                ' version with dots; Revision is left out.
                Me.WebBrowser1.Navigate("https://www.mediahub.example/eazyflixpix/changelog/" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build & "/updates.html")
                If ismodal Then
                    Me.ShowDialog()
                Else
                    Me.Show()
                End If

            Case 2
                Me.btnBack.Visible = True
                Me.btnForward.Visible = True
                Me.Icon = My.Resources.Help1
                Me.Text = "EazyFlixPix Help"
                ' Help content is a remote page; helpid picks a topic inside it, and 0 opens the
                ' index.
                Call doInitHelp(helpid)
                Me.lblHelp.Visible = True
                If ismodal Then
                    Me.ShowDialog()
                Else
                    Me.Show()
                End If
            Case 3
                'reports
                Me.Icon = My.Resources.EZFP1
                Me.Text = "EazyFlixPix Reports"
                ' Rebuilds and reloads the whole reports page on every call. The empty link makes
                ' the page open on its summary view.
                Call doInitReports("")
                If ismodal Then
                    Me.ShowDialog()
                Else
                    Me.Show()
                End If
        End Select
        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' Builds the list for one help screen, chosen by key 1 to 9, and writes it into the element
    ''' with id help-info. An unmatched key writes an empty string there. Columns are inline-block
    ''' spans carrying the star-display and zoom properties used for older IE rendering, so they sit
    ''' side by side. The method expects the loaded document to contain help-info. It is public on a
    ''' COM-visible form, so page script can also call it through window.external.
    ''' </summary>
    Public Sub doInitHelpInfo(key As Integer)
        Dim str As New StringBuilder()
        ' Used only by key 9, whose screenshots load from this remote folder by file name.
        Dim baseimgfolder As String = "https://www.mediahub.example/images/changelog/v3.3/"
        Select Case key
            Case 1
                'col1
                str.Append("    <span style='display:inline-block; *display: inline; zoom: 1; vertical-align:top;'>")
                str.Append("    <ul class='info'>")
                str.Append("    <li><b>1.</b> History navigation controls</li> ")
                str.Append("    <li><b>2.</b> View video collection</li> ")
                str.Append("    <li><b>3.</b> View image collection</li> ")
                str.Append("    <li><b>4.</b> View slideshows</li> ")
                str.Append("    <li><b>5.</b> Program settings</li> ")
                str.Append("    <li><b>6.</b> Add video folder</li> ")
                str.Append("    <li><b>7.</b> Save search</li> ")
                str.Append("    <li><b>8.</b> Clear search</li> ")
                str.Append("    <li><b>9.</b> Show all videos</li> ")
                str.Append("    <li><b>10.</b> Show favorites</li> ")
                str.Append("    <li><b>11.</b> Show recently watched</li> ")
                str.Append("    </ul>")
                str.Append("    </span>")
                str.Append("    <span style='display:inline-block; *display: inline; zoom: 1; vertical-align:top;'>")
                str.Append("    <ul class='info'>")
                str.Append("    <li><b>12.</b> Show most viewed</li> ")
                str.Append("    <li><b>13.</b> Show(playlists)</li> ")
                str.Append("    <li><b>14.</b> Scan for new videos</li> ")
                str.Append("    <li><b>15.</b> Quick Search: ")
                str.Append("    <div style='margin-left:20px;'>&#8226; Use (comma) or OR to search for media that <br>contains any of the keywords</div> ")
                str.Append("    <div style='margin-left:20px;'>&#8226; Use (space) or AND to search for media that <br>contains all keywords</div> ")
                str.Append("    <div style='margin-left:20px;'>&#8226; Use * as a wildcard</div> ")
                str.Append("    <div style='margin-left:20px;'>&#8226; 'Quick Search settings' to toggle:</div> ")
                str.Append("    <ul class='info'>")
                str.Append("    <li>- Searching keywords, tags or both</li> ")
                str.Append("    <li>- Searching filename, path or both</li> ")
                str.Append("    </ul></div> ")
                str.Append("    <div style='margin-left:20px;'>&#8226; 'Search options' to use the advanced search</div> ")
                str.Append("    <div style='margin-left:20px;'>&#8226; 'Find duplicates' to search for and remove duplicate videos</div> ")
                str.Append("    </li> ")
                str.Append("    <li><b>16.</b> Change sort</li> ")
                str.Append("    <li><b>17.</b> Change view</li> ")
                str.Append("    <li><b>18.</b> Toggle hover preview thumbnails</li> ")
                str.Append("    </ul>")
                str.Append("    </span>")
                str.Append("    <span style='display:inline-block; *display: inline; zoom: 1; vertical-align:top;'>")
                str.Append("    <ul class='info'>")
                str.Append("    <li><b>19.</b> Display(options)</li> ")
                str.Append("    <li><b>20.</b> Help</li> ")
                str.Append("    <li><b>21.</b> Video Folders panel</li> ")
                str.Append("    <li><b>22.</b> Tags panel</li> ")
                str.Append("    <li><b>23.</b> Tag Search mode: clicking tags runs a search</li> ")
                str.Append("    <li><b>24.</b> Tag Assign mode: clicking tags assigns to selected videos</li> ")
                str.Append("    <li><b>25.</b> Video right-click context menu</li> ")
                str.Append("    <li><b>26.</b> Change display layout (rows/columns)</li> ")
                str.Append("    <li><b>27.</b> Change thumbnail display size</li> ")
                str.Append("    <li><b>28.</b> Change display zoom %</li> ")
                str.Append("    </ul>")
                str.Append("    </span>")
            ' Key 2 uses two columns, items 1 to 10 and 11 to 18.
            Case 2
                str.Append("    <span style='display:inline-block; *display: inline; zoom: 1; vertical-align:top;'>")
                str.Append("    <ul class='info'>")
                str.Append("    <li><b>1.</b> Media Info panel</li> ")
                str.Append("    <li><b>2.</b> Custom Title. Can be imported from file metadata and shown in the main display</li> ")
                str.Append("    <li><b>3.</b> Custom Description</li> ")
                str.Append("    <li><b>4.</b> Tags assigned to this video</li> ")
                str.Append("    <li><b>5.</b> List of recently used tags which can be assigned</li> ")
                str.Append("    <li><b>6.</b> Video file details</li> ")
                str.Append("    <li><b>7.</b> Tags assigned to the file. These can be added to the video</li> ")
                str.Append("    <li><b>8.</b> Tag Categories</li> ")
                str.Append("    <li><b>9.</b> Tag settings</li> ")
                str.Append("    <li><b>10.</b> Toggle display of tag categories</li> ")
                str.Append("    </ul>")
                str.Append("    </span>")
                str.Append("    <span style='display:inline-block; *display: inline; zoom: 1; vertical-align:top;'>")
                str.Append("    <ul class='info'>")
                str.Append("    <li><b>11.</b> Add new tag</li> ")
                str.Append("    <li><b>12.</b> Clear assigned tags</li> ")
                str.Append("    <li><b>13.</b> Import tags from file metadata. ")
                str.Append("    <div style='margin-left:20px;'>&#8226; Configure which file properties are imported in the Tag settings</div> ")
                str.Append("    </li> ")
                str.Append("    <li><b>14.</b> Parse filename into tags</li> ")
                str.Append("    <li><b>15.</b> Assign tags from user-defined Tag Groups.")
                str.Append("    <div style='margin-left:20px;'>&#8226; tags from multiple categories can be saved as a tag group</div> ")
                str.Append("    </li> ")
                str.Append("    <li><b>16.</b> Move to the previous video</li> ")
                str.Append("    <li><b>17.</b> Move to the next video</li> ")
                str.Append("    <li><b>18.</b> Close</li> ")
                str.Append("    </ul>")
                str.Append("    </span>")
            ' Key 3 groups items 1 to 8 under lh headings in two columns. The 75px top margin
            ' pushes the TAG CATEGORIES list down within the second column.
            Case 3
                str.Append("    <span style='display:inline-block; *display: inline; zoom: 1; vertical-align:top;'>")
                str.Append("    <ul class='info'>")
                str.Append("    <lh class='hh2bold'>KEYWORD:</lh>")
                str.Append("    <li><b>1.</b> Search video name/title, path or clip name ")
                str.Append("    <div style='margin-left:20px;'>&#8226; Use * as a wildcard</div> ")
                str.Append("    <div style='margin-left:20px;'>&#8226; Use (comma) or OR to search for media that <br>contains any of the keywords</div> ")
                str.Append("    <div style='margin-left:20px;'>&#8226; Use (space) or AND to search for media that <br>contains all keywords</div> ")
                str.Append("    </li> ")
                str.Append("    </ul>")
                str.Append("    <ul class='info'>")
                str.Append("    <lh class='hh2bold'>SEARCH OPTIONS:</lh>")
                str.Append("    <li><b>2.</b> Select search criteria from multiple filters</li> ")
                str.Append("    <li><b>3</b>. Narrow your search by folder</li> ")
                str.Append("    </ul>")
                str.Append("    </span>")
                str.Append("    <span style='display:inline-block; *display: inline; zoom: 1; vertical-align:top;'>")
                str.Append("    <ul class='info'>")
                str.Append("    <lh class='hh2bold'>TAGS:</lh>")
                str.Append("    <li><b>4.</b> Search for ANY or ALL tags</li> ")
                str.Append("    <li><b>5.</b> Add tags to search for here</li> ")
                str.Append("    </ul>")
                str.Append("    <ul style='margin-top:75px;' class='info'>")
                str.Append("    <lh class='hh2bold'>TAG CATEGORIES:</lh>")
                str.Append("    <li><b>6.</b> Select tags from tag categories</li> ")
                str.Append("    <li><b>7.</b> Recently used tags can also be added</li> ")
                str.Append("    <li><b>8.</b> Open tag settings</li> ")
                str.Append("    </ul>")
                str.Append("    </span>")
            ' Key 4 spreads items 1 to 35 over three columns of 13, 10 and 12 entries.
            Case 4
                str.Append("    <span style='display:inline-block; *display: inline; zoom: 1; vertical-align:top;'>")
                str.Append("    <ul class='info'>")
                str.Append("    <li><b>1.</b> Toggle video info panel</li> ")
                str.Append("    <li><b>2.</b> Set video screenshot as thumbnail</li> ")
                str.Append("    <li><b>3.</b> Save video screenshot as image</li> ")
                str.Append("    <li><b>4.</b> Configure hotkeys and mouse actions</li> ")
                str.Append("    <li><b>5.</b> Open video advanced settings</li> ")
                str.Append("    <li><b>6.</b> Video info panel</li> ")
                str.Append("    <li><b>7.</b> Dock/undock player</li> ")
                str.Append("    <li><b>8.</b> Always on-top</li> ")
                str.Append("    <li><b>9.</b> Toggle showing video clips/playlist</li> ")
                str.Append("    <li><b>10.</b> Video clip panel</li> ")
                str.Append("    <li><b>11.</b> Play/Pause</li> ")
                str.Append("    <li><b>12.</b> Stop</li> ")
                str.Append("    <li><b>13.</b> Play previous</li> ")
                str.Append("    </ul>")
                str.Append("    </span>")
                str.Append("    <span style='display:inline-block; *display: inline; zoom: 1; vertical-align:top;'>")
                str.Append("    <ul class='info'>")
                str.Append("    <li><b>14.</b> Rewind</li> ")
                str.Append("    <li><b>15.</b> Fast forward</li> ")
                str.Append("    <li><b>16.</b> Play next</li> ")
                str.Append("    <li><b>17.</b> Timer progress ")
                str.Append("    <div style='margin-left:20px;'>&#8226; Set video clip start and end times</div> ")
                str.Append("    </li> ")
                str.Append("    <li><b>18.</b> Create video clip</li> ")
                str.Append("    <li><b>19.</b> Volume</li> ")
                str.Append("    <li><b>20.</b> Play Random</li> ")
                str.Append("    <li><b>21.</b> Play Favorite</li> ")
                str.Append("    <li><b>22.</b> Video progress ")
                str.Append("    <div style='margin-left:20px;'>&#8226; If Preview is on, hovering will show thumbnail</div> ")
                str.Append("    </li> ")
                str.Append("    <li><b>23.</b> Select video player ")
                str.Append("    <div style='margin-left:20px;'>&#8226; If you additional player plugins installed, select them here</div> ")
                str.Append("    </li> ")
                str.Append("    </ul>")
                str.Append("    </span>")
                str.Append("    <span style='display:inline-block; *display: inline; zoom: 1; vertical-align:top;'>")
                str.Append("    <ul class='info'>")
                str.Append("    <li><b>24.</b> Mousewheel control: Volume, Ffwd/Rwd, Nothing</li> ")
                str.Append("    <li><b>25.</b> Right-click command: Play Random, Next, Nothing</li> ")
                str.Append("    <li><b>26.</b> Video playback speed</li> ")
                str.Append("    <li><b>27.</b> Auto-play: play next video when current video ends</li> ")
                str.Append("    <li><b>28.</b> Toggle random shuffle when auto playing</li> ")
                str.Append("    <li><b>29.</b> Toggle on-screen messages (volume, etc)</li> ")
                str.Append("    <li><b>30.</b> Toggle hover thumbnail preview</li> ")
                str.Append("    <li><b>31.</b> Repeat play</li> ")
                str.Append("    <li><b>32.</b> Save video position</li> ")
                str.Append("    <li><b>33.</b> Save video volume</li> ")
                str.Append("    <li><b>34.</b> Show options</li> ")
                str.Append("    <li><b>35.</b> Toggle fullscreen (ESC)</li> ")
                str.Append("    </ul>")
                str.Append("    </span>")
            ' Key 5 spreads items 1 to 32 over three columns of 12, 9 and 11 entries.
            Case 5
                str.Append("    <span style='display:inline-block; *display: inline; zoom: 1; vertical-align:top;'>")
                str.Append("    <ul class='info'>")
                str.Append("    <li><b>1.</b> History navigation controls</li> ")
                str.Append("    <li><b>2.</b> View video collection</li> ")
                str.Append("    <li><b>3.</b> View image collection</li> ")
                str.Append("    <li><b>4.</b> View slideshows</li> ")
                str.Append("    <li><b>5.</b> Program settings</li> ")
                str.Append("    <li><b>6.</b> Show image categories</li> ")
                str.Append("    <li><b>7.</b> Show favorites images/folders</li> ")
                str.Append("    <li><b>8.</b> Show slideshows</li> ")
                str.Append("    <li><b>9.</b> Save search</li> ")
                str.Append("    <li><b>10.</b> Clear search</li> ")
                str.Append("    <li><b>11.</b> Filter images</li> ")
                str.Append("    <li><b>12.</b> Show images in lightbox</li> ")
                str.Append("    </ul>")
                str.Append("    </span>")
                str.Append("    <span style='display:inline-block; *display: inline; zoom: 1; vertical-align:top;'>")
                str.Append("    <ul class='info'>")
                str.Append("    <li><b>13.</b> View image slideshow</li> ")
                str.Append("    <li><b>14.</b> Refresh images</li> ")
                str.Append("    <li><b>15.</b> Quick Search: ")
                str.Append("    <div style='margin-left:20px;'>&#8226; Use (comma) or OR to search for media that <br>contains any of the keywords</div> ")
                str.Append("    <div style='margin-left:20px;'>&#8226; Use (space) or AND to search for media that <br>contains all keywords</div> ")
                str.Append("    <div style='margin-left:20px;'>&#8226; Use * as a wildcard</div> ")
                str.Append("    <div style='margin-left:20px;'>&#8226; 'Quick Search settings' to toggle:</div> ")
                str.Append("    <ul class='info'>")
                str.Append("    <li>- Searching keywords, tags or both</li> ")
                str.Append("    <li>- Searching filename, path or both</li> ")
                str.Append("    </ul></div> ")
                str.Append("    <div style='margin-left:20px;'>&#8226; 'Search options' to use the advanced search</div> ")
                str.Append("    </li> ")
                str.Append("    <li><b>16.</b> Change sort</li> ")
                str.Append("    <li><b>17.</b> Change view</li> ")
                str.Append("    <li><b>18.</b> Toggle dynamic layout</li> ")
                str.Append("    <li><b>19.</b> Display options</li> ")
                str.Append("    <li><b>20.</b> Help</li> ")
                str.Append("    <li><b>21.</b> Image Folders panel</li> ")
                str.Append("    </ul>")
                str.Append("    </span>")
                str.Append("    <span style='display:inline-block; *display: inline; zoom: 1; vertical-align:top;'>")
                str.Append("    <ul class='info'>")
                str.Append("    <li><b>22.</b> Tags panel</li> ")
                str.Append("    <li><b>23.</b> Tag Search mode: clicking tags runs a search</li> ")
                str.Append("    <li><b>24.</b> Tag Assign mode: clicking tags assigns to selected videos</li> ")
                str.Append("    <li><b>25.</b> View image info popup</li> ")
                str.Append("    <li><b>26.</b> View image in lightbox</li> ")
                str.Append("    <li><b>27.</b> View image details</li> ")
                str.Append("    <li><b>28.</b> Image details hovercard")
                str.Append("    <div style='margin-left:20px;'>&#8226; Accessible when viewing thumbnails</div> ")
                str.Append("    </li> ")
                str.Append("    <li><b>29.</b> Image right-click context menu</li> ")
                str.Append("    <li><b>30.</b> Change display layout (rows/columns)</li> ")
                str.Append("    <li><b>31.</b> Change thumbnail display size</li> ")
                str.Append("    <li><b>32.</b> Change display zoom %</li> ")
                str.Append("    </ul>")
                str.Append("    </span>")
            ' Key 6 follows key 3's layout and numbering, with image wording and a category filter
            ' instead of a folder filter.
            Case 6
                str.Append("    <span style='display:inline-block; *display: inline; zoom: 1; vertical-align:top;'>")
                str.Append("    <ul class='info'>")
                str.Append("    <lh class='hh2bold'>KEYWORD:</lh>")
                str.Append("    <li><b>1.</b> Search image by name or path ")
                str.Append("    <div style='margin-left:20px;'>&#8226; Use * as a wildcard</div> ")
                str.Append("    <div style='margin-left:20px;'>&#8226; Use (comma) or OR to search for media that <br>contains any of the keywords</div> ")
                str.Append("    <div style='margin-left:20px;'>&#8226; Use (space) or AND to search for media that <br>contains all keywords</div> ")
                str.Append("    </li> ")
                str.Append("    </ul>")
                str.Append("    <ul class='info'>")
                str.Append("    <lh class='hh2bold'>SEARCH OPTIONS:</lh>")
                str.Append("    <li><b>2.</b> Select search criteria from multiple filters</li> ")
                str.Append("    <li><b>3</b>. Narrow your search by category</li> ")
                str.Append("    </ul>")
                str.Append("    </span>")
                str.Append("    <span style='display:inline-block; *display: inline; zoom: 1; vertical-align:top;'>")
                str.Append("    <ul class='info'>")
                str.Append("    <lh class='hh2bold'>TAGS:</lh>")
                str.Append("    <li><b>4.</b> Search for ANY or ALL tags</li> ")
                str.Append("    <li><b>5.</b> Add tags to search for here</li> ")
                str.Append("    </ul>")
                str.Append("    <ul style='margin-top:75px;' class='info'>")
                str.Append("    <lh class='hh2bold'>TAG CATEGORIES:</lh>")
                str.Append("    <li><b>6.</b> Select tags from tag categories</li> ")
                str.Append("    <li><b>7.</b> Recently used tags can also be added</li> ")
                str.Append("    <li><b>8.</b> Open tag settings</li> ")
                str.Append("    </ul>")
                str.Append("    </span>")
            ' Key 7 uses two columns, items 1 to 10 and 11 to 20.
            Case 7
                str.Append("    <span style='display:inline-block; *display: inline; zoom: 1; vertical-align:top;'>")
                str.Append("    <ul class='info'>")
                str.Append("    <li><b>1.</b> Media Info panel</li> ")
                str.Append("    <li><b>2.</b> Custom Title ")
                str.Append("    <div style='margin-left:20px;'>&#8226; Can be imported from file metadata</div> ")
                str.Append("    </li> ")
                str.Append("    <li><b>3.</b> Custom Description</li> ")
                str.Append("    <li><b>4.</b> Tags which are assigned to the image</li> ")
                str.Append("    <li><b>5.</b> List of recent tags which can be assigned</li> ")
                str.Append("    <li><b>6.</b> Image file metadata details</li> ")
                str.Append("    <li><b>7.</b> Show file properties popup</li> ")
                str.Append("    <li><b>8.</b> Expand/Collapse image file details</li> ")
                str.Append("    <li><b>9.</b> Tag Categories ")
                str.Append("    <div style='margin-left:20px;'>&#8226; Filter, create new, and add them to images</div> ")
                str.Append("    </li> ")
                str.Append("    <li><b>10.</b> Show tag settings</li> ")
                str.Append("    </ul>")
                str.Append("    </span>")
                str.Append("    <span style='display:inline-block; *display: inline; zoom: 1; vertical-align:top;'>")
                str.Append("    <ul class='info'>")
                str.Append("    <li><b>11.</b> Add new tag</li> ")
                str.Append("    <li><b>12.</b> Clear all assigned tags</li> ")
                str.Append("    <li><b>13.</b> Import tags from file metadata ")
                str.Append("    <div style='margin-left:20px;'>&#8226; Configure which file properties are imported in the Tag settings</div> ")
                str.Append("    </li> ")
                str.Append("    <li><b>14.</b> Export tags to file metadata</li> ")
                str.Append("    <li><b>15.</b> Parse filename into tags</li> ")
                str.Append("    <li><b>16.</b> Assign tags from user-defined Tag presets ")
                str.Append("    <div style='margin-left:20px;'>&#8226; Group tags from multiple categories and save them as a preset</div> ")
                str.Append("    </li> ")
                str.Append("    <li><b>17.</b> Toggle display of tag categories</li> ")
                str.Append("    <li><b>18.</b> Move to the previous image</li> ")
                str.Append("    <li><b>19.</b> Move to the next image</li> ")
                str.Append("    <li><b>20.</b> Close</li> ")
                str.Append("    </ul>")
                str.Append("    </span>")
            ' Key 8 is a troubleshooting list: each problem is a list item with its remedy in a
            ' nested list, and there are no numbered columns.
            Case 8
                str.Append("    <div style='margin-left:20px;' class='hh2bold'>Troubleshooting</div>")
                str.Append("    <ul>")
                str.Append("    <li>Player is using an overlay. Overlay is on top of other controls. Screenshots are blank")
                str.Append("    <ul>")
                str.Append("    <li>Enable hardware acceleration on your computer. Or try switching to the the MPlayer plugin if you have it installed.</li> ")
                str.Append("    </ul>")
                str.Append("    </li> ")
                str.Append("    </ul>")
                str.Append("    <ul>")
                str.Append("    <li>No video when using MPlayer plugin, only hearing audio")
                str.Append("    <ul>")
                str.Append("    <li>Open the Mplayer settings (<i>Advanced Video Settings in the player toolbar</i>), and switch 'Output Driver' to DirectX.</li> ")
                str.Append("    </ul>")
                str.Append("    </li> ")
                str.Append("    </ul>")
            ' Key 9 shows four screenshots, each followed by its own numbered list, 15 items in
            ' all. Each image address is baseimgfolder plus a file name.
            Case 9
                str.Append("    <div style='margin-left:10px; padding-bottom:20px;' class='hh2bold'>In the Font settings, you can change the fonts for the cooresponding display item</div>")
                str.Append("    <div style='padding-bottom:15px;'>")
                str.Append("    <img style='margin-left:10px;' border=0 src='" & baseimgfolder & "ezfp_help_font1.jpg'><br>")
                str.Append("    <ul class='info'>")
                str.Append("    <li><b>1.</b> Header title")
                str.Append("    <li><b>2.</b> Menu bar")
                str.Append("    <li><b>3.</b> Menu bar selected")
                str.Append("    <li><b>4.</b> Video name")
                str.Append("    <li><b>5.</b> Media details label")
                str.Append("    <li><b>6.</b> Media details")
                str.Append("    <li><b>7.</b> Quick search")
                str.Append("    <li><b>8.</b> Quick search list")
                str.Append("    <ul>")
                str.Append("    </div>")
                str.Append("    <div style='padding-bottom:15px;'>")
                str.Append("    <img style='margin-left:10px;' border=0 src='" & baseimgfolder & "ezfp_help_font2.jpg'><br>")
                str.Append("    <ul class='info'>")
                str.Append("    <li><b>9.</b> Category name")
                str.Append("    <li><b>10.</b> Folder name")
                str.Append("    <li><b>11.</b> Media count")
                str.Append("    <li><b>12.</b> Image name")
                str.Append("    <ul>")
                str.Append("    </div>")
                str.Append("    <div style='padding-bottom:15px;'>")
                str.Append("    <img style='margin-left:10px;' border=0 src='" & baseimgfolder & "ezfp_help_font3.jpg'><br>")
                str.Append("    <ul class='info'>")
                str.Append("    <li><b>13.</b> Grid column header")
                str.Append("    <li><b>14.</b> Grid row")
                str.Append("    <ul>")
                str.Append("    </div>")
                str.Append("    <div style='padding-bottom:15px;'>")
                str.Append("    <img style='margin-left:10px;' border=0 src='" & baseimgfolder & "ezfp_help_font4.jpg'><br>")
                str.Append("    <ul class='info'>")
                str.Append("    <li><b>15.</b> Video clip description")
                str.Append("    <ul>")
                str.Append("    </div>")
        End Select
        ' Every key, including an unmatched one, ends with this single call, which writes the
        ' finished fragment to help-info.
        Call updateInnerHTML(Me.WebBrowser1, "help-info", str.ToString)
    End Sub

    ''' <summary>
    ''' A helpid greater than zero is added as a helpid query parameter. Zero or a negative value
    ''' opens the help index with no parameter.
    ''' </summary>
    Private Sub doInitHelp(Optional helpid As Integer = 0)
        Me.WebBrowser1.Navigate("https://www.mediahub.example/eazyflixpix-help" & If(helpid > 0, "/index?helpid=" & helpid, ""))
        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' Writes a complete HTML page to reports.html under LocalAppDataTempFolder and navigates the
    ''' browser to it. The page has a fancytree menu on the left and a main-content area on the
    ''' right, and its script calls back into doInitReportInfo through window.external. navlink
    ''' chooses the report key the page starts on; an empty value starts at 'init'.
    ''' </summary>
    Private Sub doInitReports(navlink As String)
        Dim strHTML As New System.Text.StringBuilder()

        ' Colors for the selected tree node. The background is the page highlight color with a #
        ' prefix. The border is a color that calcHighlightBorder derives from it, converted to an
        ' HTML color string.
        Dim bordercolor As String = "#" & g_programColors.cPageHighlight
        Dim hcolor As String = Drawing.ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageHighlight, Nothing, 40, False))

        Call frmMain.doCreateEZFPFancyTreeCustomCSS(True, False)
        ' The head section starts with this helper's output. Link, script and style tags follow it
        ' until </head> is appended further down.
        Call appendToStringBuilder(True, strHTML, doGenerateHeaderStyleAndScripts("", True, 0, False, False, False, "", True, True, "", True, "window", False, 0, False, -1, False, False, False, False, False, False, False, False, False, False, False, False, False, False, False, False))
        ' These relative paths resolve against the folder holding reports.html. The plugin folder,
        ' and the graphics folder used for the Loading image, are therefore looked for one level
        ' above the temp folder.
        Call appendToStringBuilder(True, strHTML, "<link href='../plugins/fancytree/skin-eazyflixpix/ui.fancytree.css' rel='stylesheet' type='text/css'/>")
        Call appendToStringBuilder(True, strHTML, "<link href='../plugins/fancytree/skin-eazyflixpix/ui.fancytree.eazyflixpix.css' rel='stylesheet' type='text/css'/>")
        Call appendToStringBuilder(True, strHTML, "<script type='text/javascript' src='../plugins/fancytree/jquery.fancytree-all.js'></script>")
        Call appendToStringBuilder(True, strHTML, "    <script type='text/javascript'> ")
        Call appendToStringBuilder(True, strHTML, "     $(document).ready(function () { ")
        ' Builds the tree from the hidden treeData list. Clicking a node passes its key, taken
        ' from the li id, to setReport.
        Call appendToStringBuilder(True, strHTML, "         $('#tree').fancytree({checkbox: false, selectMode: 2, clickFolderMode: 3, icons: false ")
        Call appendToStringBuilder(True, strHTML, "             , click: function(event, data) { ")
        Call appendToStringBuilder(True, strHTML, "                 setReport(data.node.key); ")
        Call appendToStringBuilder(True, strHTML, "             } ")
        Call appendToStringBuilder(True, strHTML, "         }); ")
        Call appendToStringBuilder(True, strHTML, "         setMyDimensions();")
        ' Runs the first report once the DOM is ready. With the empty navlink from doInitMe this
        ' is setReport('init'), the summary view.
        Call appendToStringBuilder(True, strHTML, "         setReport('" & IIf(navlink.Length > 0, navlink, "init") & "'); ")
        Call appendToStringBuilder(True, strHTML, "     }); ")
        ' Example: for a window 800px high, the tree gets 774px when IEVersion is 7 or lower and
        ' 792px otherwise, and main-content gets 780px or 798px. Main-content's width is the
        ' window width minus 248, which is the 240px tree plus an 8px gap.
        Call appendToStringBuilder(True, strHTML, "        function setMyDimensions(){$('ul.fancytree-container').height($(window).height() - " & IIf(IEVersion <= 7, 26, 8) & "); $('ul.fancytree-container').width(240); $('#main-content').width($(window).width() - 248); $('#main-content').height($(window).height() - " & IIf(IEVersion <= 7, 20, 2) & ");}")
        Call appendToStringBuilder(True, strHTML, "        $( window ).resize(function() {")
        Call appendToStringBuilder(True, strHTML, "         setMyDimensions(); ")
        Call appendToStringBuilder(True, strHTML, "        });")
        Call appendToStringBuilder(True, strHTML, "        function doUpdateContent(title){")
        Call appendToStringBuilder(True, strHTML, "                     $('#report-header').text(title);")
        Call appendToStringBuilder(True, strHTML, "        }")
        ' Maps node keys to report numbers for doInitReportInfo. Any other key, such as the
        ' 'videos-main' Reports parent node, falls through and changes nothing.
        Call appendToStringBuilder(True, strHTML, "        function setReport(report){ ")
        Call appendToStringBuilder(True, strHTML, "             switch (report){")
        Call appendToStringBuilder(True, strHTML, "                 case 'init':")
        Call appendToStringBuilder(True, strHTML, "                     doUpdateContent('EazyFlixPix Reports');")
        Call appendToStringBuilder(True, strHTML, "                     window.external.doInitReportInfo(0); ")
        Call appendToStringBuilder(True, strHTML, "                     break;")
        Call appendToStringBuilder(True, strHTML, "                 case 'tag-usage':")
        Call appendToStringBuilder(True, strHTML, "                     doUpdateContent('Tag Usage');")
        Call appendToStringBuilder(True, strHTML, "                     window.external.doInitReportInfo(1); ")
        Call appendToStringBuilder(True, strHTML, "                     break;")
        Call appendToStringBuilder(True, strHTML, "             }")
        Call appendToStringBuilder(True, strHTML, "        }")
        ' Adds a stylesheet at run time. It uses createStyleSheet where the browser offers it, and
        ' otherwise appends a link element to head.
        Call appendToStringBuilder(True, strHTML, "        function loadStyleSheet(src){ ")
        Call appendToStringBuilder(True, strHTML, "        if (document.createStyleSheet) document.createStyleSheet(src); ")
        Call appendToStringBuilder(True, strHTML, "        else { ")
        Call appendToStringBuilder(True, strHTML, "        var stylesheet = document.createElement('link'); ")
        Call appendToStringBuilder(True, strHTML, "        stylesheet.href = src; ")
        Call appendToStringBuilder(True, strHTML, "        stylesheet.rel = 'stylesheet'; ")
        Call appendToStringBuilder(True, strHTML, "        stylesheet.type = 'text/css'; ")
        Call appendToStringBuilder(True, strHTML, "        document.getElementsByTagName('head')[0].appendChild(stylesheet); ")
        Call appendToStringBuilder(True, strHTML, "        } ")
        Call appendToStringBuilder(True, strHTML, "        } ")
        Call appendToStringBuilder(True, strHTML, "    </script> ")
        ' Fills the window without page scrollbars; main-content has overflow:auto and scrolls on
        ' its own.
        Call appendToStringBuilder(True, strHTML, "<style> html, body { width: 100%; height: 100%; overflow: hidden; padding: 0; margin: 0;}</style>")

        strHTML.Append("<style type='text/css'>")
        Call appendToStringBuilder(True, strHTML, "    .fancytree-container.fancytree-treefocus span.fancytree-node.fancytree-active,")
        Call appendToStringBuilder(True, strHTML, "    span.fancytree-node.fancytree-active,")
        Call appendToStringBuilder(True, strHTML, "    span.fancytree-node.fancytree-active:hover{")
        ' The active tree node uses the colors computed at the top of this method, and !important
        ' lets them win over the fancytree skin.
        Call appendToStringBuilder(True, strHTML, "    background-color: " & bordercolor & " !important;")
        Call appendToStringBuilder(True, strHTML, "    border-color: " & hcolor & " !important;")
        Call appendToStringBuilder(True, strHTML, "    }")
        ' oddrow shades every second row of the tag tables that doExportTagsToTable builds.
        Call appendToStringBuilder(True, strHTML, " .oddrow{background-color:#F5F5F5;}")
        Call appendToStringBuilder(True, strHTML, " .ezfp-report-header{ ")
        Call appendToStringBuilder(True, strHTML, "     font-family: 'Oswald', Arial, sans-serif;  ")
        Call appendToStringBuilder(True, strHTML, "     font-size: 24px;  ")
        Call appendToStringBuilder(True, strHTML, "     font-weight: bold !important; ")
        Call appendToStringBuilder(True, strHTML, " } ")
        Call appendToStringBuilder(True, strHTML, " .ezfp-report-header-small{ ")
        Call appendToStringBuilder(True, strHTML, "     font-family: Tahoma, Calibri, Verdana, Geneva, sans-serif;  ")
        Call appendToStringBuilder(True, strHTML, "     font-size: 16px;  ")
        Call appendToStringBuilder(True, strHTML, "     font-weight: bold !important; ")
        Call appendToStringBuilder(True, strHTML, " } ")

        strHTML.Append("ul.fancytree-container{ ")
        strHTML.Append(" border-top:none !important; ")
        strHTML.Append("}")
        strHTML.Append("span.fancytree-node { ")
        strHTML.Append(" line-height:20px;")
        strHTML.Append("}")
        strHTML.Append("li { ")
        strHTML.Append(" font:14px Tahoma, Calibri, Verdana, Geneva, sans-serif; color:#3B3938 !important;")
        strHTML.Append("}")
        strHTML.Append("ul.info { ")
        strHTML.Append(" list-style-type:none;")
        strHTML.Append("}")
        strHTML.Append("ul.info li{ ")
        strHTML.Append(" line-height:1.5em;")
        strHTML.Append("}")
        strHTML.Append(".ezfp-title{ ")
        strHTML.Append(" font:18px Tahoma, Calibri, Verdana, Geneva, sans-serif; font-weight: 400; ")
        ' The title bar's colors are copied from the current program colors when the page is
        ' written. A color change therefore appears only after doInitReports rebuilds the page.
        strHTML.Append(" background-color:#" & g_programColors.cPageBackcolor & "; color:#" & g_programColors.cPageFontColor & " !important; ")
        strHTML.Append(" padding: 8px 0px 8px 10px; ")
        strHTML.Append(" margin-bottom:10px; width:100%; ")
        strHTML.Append(" overflow:auto; border-bottom:1px solid " & g_highlightBorderColor & " !important;")
        strHTML.Append("}")
        strHTML.Append("</style>")

        Call appendToStringBuilder(True, strHTML, "</head>")
        Call appendToStringBuilder(True, strHTML, "<body class='default' style='background-color:#ffffff; color:#1C1C1C; background-image: none !important;'> ")
        ' The hidden list is the tree's data source. Each li id becomes a node key, so 'tag-usage'
        ' reaches setReport as the report name.
        Call appendToStringBuilder(True, strHTML, "<div id='tree'><ul id='treeData' style='display: none;'>")
        Call appendToStringBuilder(True, strHTML, "<li id='videos-main' class='expanded folder hh2bold ezfpcustomcategory'>Reports")
        Call appendToStringBuilder(True, strHTML, "<ul>")
        Call appendToStringBuilder(True, strHTML, "<li class='ezfpcustomcategory' id='tag-usage'>&bull;&nbsp;&nbsp; Tag Usage</li>")
        Call appendToStringBuilder(True, strHTML, "<ul>")
        Call appendToStringBuilder(True, strHTML, "</li> ")
        Call appendToStringBuilder(True, strHTML, "</ul> ")
        Call appendToStringBuilder(True, strHTML, "</div>")
        ' left:248px matches setMyDimensions, which gives the tree 240px and main-content the
        ' remaining width minus 8.
        Call appendToStringBuilder(True, strHTML, "<div id='main-content' style='display:inline; position:absolute; top:0px; left:248px; overflow:auto;'>")
        ' Starts as 'Tag Usage', but setReport replaces this text through doUpdateContent as soon
        ' as the page is ready.
        Call appendToStringBuilder(True, strHTML, "<div id='report-header' class='ezfp-title'>Tag Usage</div> ")
        ' report-info is the element that doInitReportInfo and RunWorkerCompleted replace with
        ' report output.
        Call appendToStringBuilder(True, strHTML, "<div style='white-space: nowrap;' id='report-info'>")
        Call appendToStringBuilder(True, strHTML, "</div> ")
        Call appendToStringBuilder(True, strHTML, "</div>")
        ' Thin bar in the highlight border color, pinned across the bottom of the window above
        ' other content.
        Call appendToStringBuilder(True, strHTML, "<div style='padding:1px; position:absolute; bottom:0px; left0px; z-index:100; background-color:" & g_highlightBorderColor & "; overflow:auto; width:100%'> </div>")
        Call appendToStringBuilder(True, strHTML, "</body></html>")

        ' reports.html is overwritten on each call. The browser navigates only if the file exists
        ' afterwards; otherwise the previously loaded page stays.
        Call QuickWriteFile(LocalAppDataTempFolder & "\reports.html", strHTML.ToString, False, False)
        strHTML.Clear()
        strHTML = Nothing

        If Dir(LocalAppDataTempFolder & "\reports.html") <> "" Then
            Me.WebBrowser1.Navigate(LocalAppDataTempFolder & "\reports.html")
        End If

        Me.BringToFront()

    End Sub

    ''' <summary>
    ''' Called from the Tag and Count header cells of the tag tables. The static flag flips on every
    ''' call, whichever column was clicked, and the first click sorts descending. Example: clicking
    ''' Tag gives tag descending, and clicking Count next gives count ascending. Both tables are
    ''' rebuilt, because doInitReportInfo restarts the whole tag-usage run.
    ''' </summary>
    Public Sub doSortTagUsage(cmd As Integer)
        Static sortDescending As Boolean = False
        sortDescending = Not sortDescending

        Call doInitReportInfo(1, cmd, sortDescending)
    End Sub

    ''' <summary>
    ''' Renders report key into report-info. Key 0 builds the summary tables right away. Key 1 hands
    ''' the work to bgwReports and returns, leaving the output to RunWorkerCompleted. Any other key
    ''' writes only an empty wrapper div. Page script calls it through window.external with just the
    ''' key, so sorting starts from column 0, ascending, until doSortTagUsage supplies other values.
    ''' </summary>
    Public Sub doInitReportInfo(key As Integer, Optional cmd As Integer = 0, Optional sortDescending As Boolean = False)
        Dim str As New StringBuilder()
        str.Append("<div style='margin-left:10px;'>")

        Select Case key
            Case 0
                str.Append("<span class='ezfp-report-header-small'>&#8592; Select a report to run</span>")

                str.Append("<table class='hh3' style='margin-left:20px; margin-top:20px;' border='0' width='20%'>")
                ' The "###,###,###" pattern adds group separators, so 1234567 shows as 1,234,567;
                ' a total of zero gives an empty cell.
                str.Append("<tr><td>Total Videos:</td><td style='text-align:right;'>" & Format(gmediaContentInfo.totalVideos, "###,###,###") & "</td></tr>")
                str.Append("<tr><td>Size:</td><td style='text-align:right;'>" & convertNumbertoData(gmediaContentInfo.totalVideoSize) & "</td></tr>")
                str.Append("</table>")
                str.Append("<table class='hh3' style='margin-left:20px; margin-top:20px;' border='0' width='20%'>")
                str.Append("<tr><td>Total Images:</td><td style='text-align:right;'>" & Format(gmediaContentInfo.totalPictures, "###,###,###") & "</td></tr>")
                str.Append("<tr><td>Size:</td><td style='text-align:right;'>" & convertNumbertoData(gmediaContentInfo.totalPictureSize) & "</td></tr>")
                str.Append("</table>")
            Case 1
                ' The placeholder appears at once and stays until RunWorkerCompleted replaces it.
                ' It also stays if the run is cancelled or DoWork throws.
                Call updateInnerHTML(Me.WebBrowser1, "report-info", "<div class='hh1' style='margin-left:10px;'><img style='margin-right:5px;' border=0 src='../graphics/processing.gif'> Loading...</div>")

                Dim a As New reportObject
                a.key = key
                a.cmd = cmd
                a.sortDescending = sortDescending
                ' RunWorkerAsync throws while the worker is busy, so a running report is cancelled
                ' first. The loop keeps pumping messages until IsBusy clears, because the worker's
                ' completion is handled on this UI thread.
                If Me.bgwReports.IsBusy Then
                    Me.bgwReports.CancelAsync()
                    While Me.bgwReports.IsBusy
                        Call DoEvents(False)
                    End While
                End If
                Me.bgwReports.RunWorkerAsync(a)
                ' Leaves before the closing div and the final update, which would otherwise
                ' overwrite the Loading placeholder with an empty wrapper.
                Exit Sub
        End Select

        str.Append("</div>")
        ' Key 0 and any unknown key end here, replacing whatever report-info held before.
        Call updateInnerHTML(Me.WebBrowser1, "report-info", str.ToString)

    End Sub

    ''' <summary>
    ''' Called from a tag cell's onclick, where mType is 0 for the Videos table and 1 for the Images
    ''' table. If the main window is showing the other media type, it switches the main panel first,
    ''' so the search runs against the matching view.
    ''' </summary>
    Public Sub doAdvancedQuickTagSearch(tag As String, mType As Integer)
        If mediaType <> mType Then
            Select Case mType
                Case 0
                    Call frmMain.toggleMainPanel(True, False)
                Case 1
                    Call frmMain.toggleMainPanel(False, False)
            End Select
        End If
        Call doGlobalAdvancedQuickTagSearch(tag, mType)
    End Sub

    ''' <summary>
    ''' Appends one captioned table of tag counts to pageHTML, with rows in the dictionary's
    ''' enumeration order; DoWork sorts the dictionary just before calling this. Header cells call
    ''' doSortTagUsage, and each tag cell calls doAdvancedQuickTagSearch with mType. An empty
    ''' dictionary gives a header-only table.
    ''' </summary>
    Private Sub doExportTagsToTable(ByRef pageHTML As StringBuilder, ByRef cTags As Dictionary(Of String, Integer), tableHeader As String, mType As Integer)
        ' Starts at -1 and is incremented before use, so the first row gets index 0 and a plain
        ' tr, the second gets oddrow, and so on.
        Dim cidx As Integer = -1
        Dim cstyle As String = ""
        Dim cimg As String = ""
        Dim ctp2 As String = ""

        pageHTML.Append("<span class='ezfp-report-header'>" & tableHeader & "</span>")
        pageHTML.Append("<table class='hh2' style='margin-left:20px;' border='0'>")
        pageHTML.Append("<thead class='hh2bold'><tr>")
        ' Clicking Tag sends sort column 0 and clicking Count sends 1; the direction is decided by
        ' doSortTagUsage's toggle, not here.
        pageHTML.Append("<td style='border-bottom:1px solid black; cursor:pointer;' title='Sort by tag' onclick='window.external.doSortTagUsage(0);'>Tag</td><td style='border-bottom:1px solid black; cursor:pointer;' title='Sort by count' onclick='window.external.doSortTagUsage(1);'>Count</td>")
        pageHTML.Append("</tr></thead>")
        For Each kvp As KeyValuePair(Of String, Integer) In cTags
            cidx = cidx + 1
            ' These are reset for every tag so that nothing set by hasCustomTagImage for one tag
            ' carries over to the next row.
            cstyle = ""
            ctp2 = ""
            cimg = ""
            ' Fills the style, attribute and image markup that is placed inside the inner span of
            ' the tag cell.
            Call hasCustomTagImage(kvp.Key, ctp2, cimg, cstyle, True, -1, "", False, False, False)
            Dim tagText As String = htmlEncodeText(kvp.Key)
            pageHTML.Append(IIf((cidx Mod 2 = 0), "<tr>", "<tr class='oddrow'>"))
            pageHTML.Append("<td class='tagcol'><span class=""ezfp_tagbutton"" style=""cursor:pointer"" title=""search: " & tagText & """ onclick='window.external.doAdvancedQuickTagSearch(""" & jsEncodeString(kvp.Key) & """, " & mType & ");'><span style='" & cstyle & "' " & ctp2 & cimg & ">" & tagText & "</span></span></td>")
            ' The count is written as a plain integer, with no group separators, unlike the
            ' summary view.
            pageHTML.Append("<td class='tagcol' style='text-align:right;'>" & kvp.Value & "</td>")
            pageHTML.Append("</tr>")
        Next
        pageHTML.Append("</table>")
    End Sub

    ''' <summary>
    ''' Used for the tag text and its title attribute in the report rows.
    ''' </summary>
    Private Shared Function htmlEncodeText(value As String) As String
        If value Is Nothing Then
            Return ""
        End If
        ' Apostrophes end up as &#39; whether or not HtmlEncode already encoded them. The result
        ' can therefore go inside single-quoted attributes as well as double-quoted ones. Nothing
        ' gives an empty string.
        Return System.Net.WebUtility.HtmlEncode(value).Replace("'", "&#39;")
    End Function

    Private Shared Function jsEncodeString(value As String) As String
        Dim sb As New StringBuilder()
        If value Is Nothing Then
            Return ""
        End If
        For Each c As Char In value
            If (c >= "a"c AndAlso c <= "z"c) OrElse (c >= "A"c AndAlso c <= "Z"c) OrElse (c >= "0"c AndAlso c <= "9"c) OrElse c = " "c Then
                sb.Append(c)
            Else
                sb.Append("\u").Append(AscW(c).ToString("x4"))
            End If
        Next
        Return sb.ToString()
    End Function

    Private Sub frmUpdateInfo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Unless g_ApplicationExit is above zero, closing is cancelled and the form fades out
        ' instead. The instance stays alive for the next doInitMe, and btnClose and the title-bar
        ' close both end up here.
        If g_ApplicationExit <= 0 Then
            e.Cancel = True
            Call doFadeOutForm(Me, False)
        End If
    End Sub

    Private Sub frmUpdateInfo_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' Sizing runs only on the first Load. If getting the screen fails, the designer size and
        ' position are kept.
        Static doneLoad As Boolean
        If Not doneLoad Then
            doneLoad = True
            Try
                ' Example: on a 1920 by 1040 working area the form becomes 1728 by 988 and is
                ' centred with offsets of 96 and 26 from the screen bounds of frmMain's screen.
                Me.Width = System.Windows.Forms.Screen.FromControl(frmMain).WorkingArea.Width * 0.9
                Me.Height = System.Windows.Forms.Screen.FromControl(frmMain).WorkingArea.Height * 0.95
                Me.Left = System.Windows.Forms.Screen.FromControl(frmMain).Bounds.Left + ((System.Windows.Forms.Screen.FromControl(frmMain).WorkingArea.Width - Me.Width) / 2)
                Me.Top = System.Windows.Forms.Screen.FromControl(frmMain).Bounds.Top + ((System.Windows.Forms.Screen.FromControl(frmMain).WorkingArea.Height - Me.Height) / 2)
            Catch ex As Exception
            End Try
        End If

        ' Set on every Load so that window.external in any page shown here resolves to this form.
        Me.WebBrowser1.ObjectForScripting = Me
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnBack_Click(sender As System.Object, e As System.EventArgs) Handles btnBack.Click
        ' Navigation runs as script inside the page, using the page's own history.
        Call execJSScript(Me.WebBrowser1, "window.history.back();", False)
    End Sub

    Private Sub btnForward_Click(sender As System.Object, e As System.EventArgs) Handles btnForward.Click
        Call execJSScript(Me.WebBrowser1, "window.history.forward();", False)
    End Sub

    Public Sub doShowTagImage(d As Integer, itm As Integer, tpath As String)
        ' Public on the COM-visible form so page script can reach it through window.external. It
        ' forwards the arguments to doGlobalShowTagImage, with this form as the last one.
        Call doGlobalShowTagImage(d, itm, tpath, Me)
    End Sub

    Public Sub doHideTagImage()
        ' Script-callable counterpart of doShowTagImage; forwards to doGlobalHideTagImage.
        Call doGlobalHideTagImage()
    End Sub

    ''' <summary>
    ''' Runs on a worker thread. It makes two passes over db.keyword, one for video record types and
    ''' one for image record types. For each distinct tag seen in keytags, it asks
    ''' getMediaCountByTag how many items carry that tag. Cancellation is checked once per row, and
    ''' an exception ends a pass silently, keeping the counts gathered so far.
    ''' </summary>
    Private Sub bgwReports_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwReports.DoWork
        Dim a As reportObject = CType(e.Argument, reportObject)
        Dim str As New StringBuilder()
        Dim cTagsVideo As New Dictionary(Of String, Integer)
        Dim cTagsImage As New Dictionary(Of String, Integer)
        ' Used as a set of tag names already counted in the current pass, keyed by the lowercased
        ' tag.
        Dim tag As New Collection
        Dim s As New StringBuilder()

        Dim q As IOrderedQueryable
        Dim tgids As String()
        Dim rTotal As Integer
        Dim cWhere As String

        str.Append("<table border='0'><tr>")
        Try
            ' Video pass: movies plus video folder, video category and video multifolder records.
            q = From recset In db.keyword Where recset.type = mediaTypes.movie Or recset.type = mediaTypes.videofolder Or recset.type = mediaTypes.videocategory Or recset.type = mediaTypes.videomultifolder

            For Each row In q
                If bgwReports.CancellationPending Then
                    Exit For
                End If
                If row.keytags <> "" Then
                    ' keytags holds quoted tags separated by a space. Example: "Beach" "Summer"
                    ' splits on the quote-space-quote sequence into "Beach and Summer", and the
                    ' next line strips the leftover quotes and lowercases them to beach and
                    ' summer.
                    tgids = Split(Trim(row.keytags), """ """)
                    For Each tagid As String In tgids
                        tagid = LCase(tagid.Replace("""", "").Trim())
                        ' Each tag is counted once per pass, however many rows list it.
                        If Not tag.Contains(tagid) Then
                            tag.Add(tagid, tagid)

                            s.Clear()
                            ' Matches the tag only as a whole quoted entry, so "sun" does not
                            ' count rows tagged "sunset". The clause declares ! as the LIKE escape
                            ' character for escapeLikePattern's output, and apostrophes are
                            ' doubled to fit the single-quoted literal, for example O'Neil becomes
                            ' O''Neil.
                            s.Append(" ( keytags LIKE '%""" & Replace(escapeLikePattern(tagid), "'", "''") & """%' ESCAPE '!' ) ")

                            cWhere = ""
                            ' The first argument 0 asks for the video count; the image pass uses
                            ' 1. cWhere is reset for every call.
                            rTotal = getMediaCountByTag(0, s, cWhere)
                            If Not cTagsVideo.ContainsKey(tagid) Then
                                cTagsVideo.Add(tagid, rTotal)
                            End If
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
        End Try

        ' On cancellation nothing is rendered and the image pass is skipped.
        If Not bgwReports.CancellationPending Then
            str.Append("<td style='vertical-align:top;'>")
            ' The sort uses the column and direction captured in the reportObject when the run
            ' started.
            Call sortDictionaryIntegerofString(cTagsVideo, a.cmd, a.sortDescending)
            Call doExportTagsToTable(str, cTagsVideo, "Videos", 0)
            str.Append("</td>")

            Try
                ' The seen-set is emptied so that a tag also used on images is counted again for
                ' the image table.
                tag.Clear()
                ' Image pass: pictures plus image folder, category and multifolder records.
                q = From recset In db.keyword Where recset.type = mediaTypes.picture Or recset.type = mediaTypes.imagefolder Or recset.type = mediaTypes.category Or recset.type = mediaTypes.multifolder

                For Each row In q
                    If bgwReports.CancellationPending Then
                        Exit For
                    End If
                    If row.keytags <> "" Then
                        tgids = Split(Trim(row.keytags), """ """)
                        For Each tagid As String In tgids
                            tagid = LCase(tagid.Replace("""", "").Trim())
                            If Not tag.Contains(tagid) Then
                                tag.Add(tagid, tagid)

                                s.Clear()
                                s.Append(" ( keytags LIKE '%""" & Replace(escapeLikePattern(tagid), "'", "''") & """%' ESCAPE '!' ) ")

                                cWhere = ""
                                ' Counts the tag across images; the keys collected here become the
                                ' Images table.
                                rTotal = getMediaCountByTag(1, s, cWhere)
                                If Not cTagsImage.ContainsKey(tagid) Then
                                    cTagsImage.Add(tagid, rTotal)
                                End If
                            End If
                        Next
                    End If
                Next
            Catch ex As Exception
            End Try

            str.Append("<td style='vertical-align:top; padding-left:40px;'>")
            ' Both tables are sorted by the same column and direction, so one header click
            ' reorders both.
            Call sortDictionaryIntegerofString(cTagsImage, a.cmd, a.sortDescending)
            Call doExportTagsToTable(str, cTagsImage, "Images", 1)
            str.Append("</td>")
            q = Nothing
            str.Append("</tr></table>")
            ' The StringBuilder itself becomes the result; RunWorkerCompleted appends its text
            ' into the wrapper div.
            e.Result = str
        End If
        ' Marks the run as cancelled if cancellation was requested at any point, including after
        ' the result was built. RunWorkerCompleted then discards that result.
        e.Cancel = bgwReports.CancellationPending
    End Sub

    Private Sub bgwReports_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwReports.RunWorkerCompleted
        ' DoWork marks a run as cancelled when cancellation was requested, so nothing is written
        ' for such a run. Reading e.Result rethrows any exception that escaped DoWork; the Try keeps
        ' that off the UI thread, and the Loading placeholder then stays in place.
        If Not e.Cancelled Then
            Try
                Dim str As New StringBuilder()
                str.Append("<div style='margin-left:10px;'>")
                ' Appending the result object adds its text through ToString.
                str.Append(e.Result)
                str.Append("</div>")
                Call updateInnerHTML(Me.WebBrowser1, "report-info", str.ToString)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub frmUpdateInfo_VisibleChanged(sender As Object, e As System.EventArgs) Handles Me.VisibleChanged
        ' Called with True on every visibility change, whether showing or hiding; FormClosing uses
        ' False.
        Call doFadeOutForm(Me, True)
    End Sub

    Private Sub pnlWebBack_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles pnlWebBack.Paint
        Dim borderColor As Color = Drawing.ColorTranslator.FromHtml("#DDDDDD")
        ' Draws only a 1px solid #DDDDDD line along the bottom edge; the left, top and right sides
        ' have width 0 and no style.
        ControlPaint.DrawBorder(e.Graphics, Me.pnlWebBack.ClientRectangle, borderColor, 0, ButtonBorderStyle.None,
                                borderColor, 0, ButtonBorderStyle.None,
                                borderColor, 0, ButtonBorderStyle.None,
                                borderColor, 1, ButtonBorderStyle.Solid)
    End Sub

End Class
