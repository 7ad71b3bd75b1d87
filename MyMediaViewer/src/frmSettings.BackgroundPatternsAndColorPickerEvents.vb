' Builds the settings page's background-pattern dropdown as HTML and script, and routes commands
' from the embedded color-picker page into color updates. The dropdown builder writes each
' built-in pattern swatch to the temp folder as a PNG before it checks whether that file exists,
' so the dropdown gets an image for every pattern that has one. The picker page talks to the form
' through navigations to prefixed URLs (cp:, ezfpimage:, cptheme: and others). The form cancels
' each of these and acts on it, and it lets only the picker page itself load. Recoloring goes out
' to every listed form, and the favorite-folder and checkbox images are rebuilt in the current
' highlight color.
Option Strict Off
Option Explicit On
Imports System.IO
Imports gTrackBar
Imports System.Security.Permissions
Partial Public Class frmSettings
    Inherits EZFPManagedContainer

    'create a dropdown of background patterns to use
    Private Sub doBuildBackgroundPatternSelect(ByRef sw As StreamWriter)
        sw.WriteLine("<div class='ezfp-background-options'>")
        Dim divID As String = "cmbobackground"
        sw.WriteLine("<div id=""" & divID & """>")
        sw.WriteLine("</div>")

        sw.WriteLine("</div>")

        'javascript
        Dim ddl_counter As Integer = 0
        ' Stays 0 when no key matches the saved background, so the first entry is then selected.
        Dim selected_idx As Integer = 0
        sw.WriteLine("<script type='text/javascript'>")
        sw.WriteLine("$(document).ready(function() { ")
        sw.WriteLine("var ddData = [ ")
        ' An empty saved background is treated as "none" so that it can match the "none" key in
        ' the loop.
        If g_ezfppagebackground.Length = 0 Then g_ezfppagebackground = "none"
        For Each kvp As KeyValuePair(Of String, String) In g_pagebackgrounds
            ' Runs before the File.Exists check below, so built-in patterns are on disk by then.
            ' Keys with no resource case never get a file and so get no imageSrc.
            Call doExportBackgroundPattern(kvp.Key)
            ' Writes a comma only before the second and later entries, so the script array has no
            ' leading comma.
            If ddl_counter > 0 Then
                sw.WriteLine(", ")
            End If
            If g_ezfppagebackground = kvp.Key Then
                selected_idx = ddl_counter
            End If
            ' The value is one-based, but selected_idx is zero-based. For example, the third
            ' pattern gets value 3 and selected_idx 2.
            sw.WriteLine("    { text: """ & kvp.Value & """, value: " & CInt(ddl_counter + 1))
            sw.WriteLine(", tooltip: """"")
            If System.IO.File.Exists(LocalAppDataTempFolder & "\" & kvp.Key & ".png") = True Then
                sw.WriteLine(", isbackgroundimg: false, imageSrc: """ & kvp.Key & ".png""")

            End If
            sw.WriteLine(" }")
            ddl_counter += 1
        Next
        sw.WriteLine("]; ")
        ' defaultSelectedIndex depends on the entries being written in the same order that
        ' g_pagebackgrounds enumerates.
        sw.WriteLine("$(""#" & divID & """).ddslick({data: ddData, defaultSelectedIndex:" & selected_idx & ", background:'#fff', width:200, height:200, selectText: '&nbsp;' ")
        ' Passes the zero-based selectedIndex to the host through window.external. doSetBackground
        ' must map it back using that same dictionary order.
        sw.WriteLine(",onSelected: function(ddData){window.external.doSetBackground(ddData.selectedIndex);}")
        sw.WriteLine("}); ")
        sw.WriteLine("  }); ")
        sw.WriteLine("</script>")
    End Sub

    'copy the background pattern image resource to temp folder
    Private Sub doExportBackgroundPattern(ByVal _key As String)
        Select Case _key
            Case "none", "custom", "choose"
            Case Else
                ' A file that already exists is never overwritten, so each swatch is written once
                ' per temp folder.
                Dim fp As String = getNativePath(LocalAppDataTempFolder & "\" & _key & ".png")
                If File.Exists(fp) = False Then
                    ' Keys with no matching case write nothing, so their dropdown entries show no
                    ' image.
                    Select Case _key
                        Case "blend 1"
                            My.Resources.swatch_blend_1.Save(fp, Imaging.ImageFormat.Png)
                        Case "blend 2"
                            My.Resources.swatch_blend_2.Save(fp, Imaging.ImageFormat.Png)
                        Case "blend 3"
                            My.Resources.swatch_blend_3.Save(fp, Imaging.ImageFormat.Png)
                        Case "blend 4"
                            My.Resources.swatch_blend_4.Save(fp, Imaging.ImageFormat.Png)
                        Case "blend 5"
                            My.Resources.swatch_blend_5.Save(fp, Imaging.ImageFormat.Png)
                        Case "carbon-fibre"
                            My.Resources.swatch_carbon_fibre.Save(fp, Imaging.ImageFormat.Png)
                        Case "diamond"
                            My.Resources.swatch_diamond.Save(fp, Imaging.ImageFormat.Png)
                        Case "grid"
                            My.Resources.swatch_grid.Save(fp, Imaging.ImageFormat.Png)
                        Case "micro-carbon"
                            My.Resources.swatch_micro_carbon.Save(fp, Imaging.ImageFormat.Png)
                        Case "tiles"
                            My.Resources.swatch_tiles.Save(fp, Imaging.ImageFormat.Png)
                    End Select
                End If
        End Select
    End Sub

    Private Sub wbColorPicker_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles wbColorPicker.Navigating
        ' Unescaped so that the prefix checks and the values split out below match the decoded
        ' text.
        Dim url As String = e.Url.AbsoluteUri
        url = System.Uri.UnescapeDataString(url)
        'Handles user input from webpage
        If InStr(url, "cp:") > 0 Then
            e.Cancel = True
            ' A URL shaped as "cp:name:value" gives arr(1)="name" and arr(2)="value". The URL
            ' needs at least two colons for arr(2) to exist.
            Dim arr() As String = Split(url, ":")
            'call sub to handle user's color selection
            Call toggleDoingUpdateColors(True)
            If updateProgramColors(arr(1), arr(2), False, False) = True Then
                doApplyColors()
            End If
            Call toggleDoingUpdateColors(False)
            Exit Sub
        ElseIf InStr(url, "ezfpimage:") > 0 Then
            ' Set before the update result is known, so it is True even when updateProgramColors
            ' returns False.
            colorsUpdated = True
            e.Cancel = True
            url = Replace(url, "ezfpimage:", "")
            If updateProgramColors("cratingcolor", url, False, False) = True Then
                'star img color
                Call updateStarImageColor(url)
                ' The random query string makes the browser fetch the recolored star again instead
                ' of using a cached copy.
                execJSScript(wbColorPicker, "document.getElementById('ezfpimagestar').src = 'ostar-on.png?" & getRnd(10000, True) & "';")
                Call doApplyColors()
            End If
            Exit Sub
        ElseIf InStr(url, "cptheme:") > 0 Then
            e.Cancel = True
            url = Replace(url, "cptheme:", "")
            ' The status message is shown before the theme loads, and Timer1 is started
            ' afterwards.
            frmMain.displayStatus("Updating colors...", False, -1, False)
            loadColorTheme(url, False, "")
            Timer1.Enabled = True
            Exit Sub
        ElseIf InStr(url, "resetprogramcolors:") > 0 Then
            e.Cancel = True

            ' The colors are rebuilt and reapplied only if the user answers Yes.
            If frmEZFPMessageBox.showEZFPMsgBox("Are you sure you want to reset the colors back to the defaults?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
                Call buildEZFPColorPicker(True, False)
                Call updateColors(True)
            End If
        ElseIf InStr(url, "applycolors:") > 0 Then
            e.Cancel = True
            Call updateColors(True)
            Exit Sub
        ElseIf InStr(url, "ezfp_colorpicker.html") > 0 Then
            'leave alone
        Else
            ' Cancels every other navigation, so the picker page cannot browse away. The checks
            ' run in order, so a URL with two prefixes is handled by the first one that matches.
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Recolors the other forms first and this form last.
    ''' </summary>
    Private Sub doRecolorAllWindows()
        'update colors on other forms
        frmMain.recolorMe()
        frmEmbeddedWMP.recolorMe()
        VideoSearch.recolorMe()
        frmDidYouKnow.recolorMe()
        frmRegistration.recolorMe()
        frmCustomThumbnail.recolorMe()
        frmUpdateInfo.recolorMe()
        frmParseFilenameToTags.recolorMe()
        frmMakeVidThumbs.recolorMe()
        frmClipCreator.recolorMe()
        frmMediaInfo.recolorMe()
        frmPluginSettings.recolorMe()
        frmAdvancedVideoSettings.recolorMe()
        Me.recolorMe()
    End Sub

    ''' <summary>
    ''' The folder is drawn into a 64x63 bitmap, recolored, mirrored and saved. The checked-box
    ''' image is then recolored and saved beside it in the graphics folder.
    ''' </summary>
    Public Sub doCreateFavoriteCategoryFolderIcon()
        'background color
        Using fav_category_folder As Bitmap = New Bitmap(64, 63)
            Using g As Graphics = Graphics.FromImage(fav_category_folder)
                g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                Using orig_folder_img As Bitmap = My.Resources.favorite_category_folder
                    ' Pixels of #FF7701 in the resource are replaced with the current page
                    ' highlight color.
                    Using folder_img As Bitmap = doRecolorImage(orig_folder_img, ColorTranslator.FromHtml("#FF7701"), ColorTranslator.FromHtml("#" & g_programColors.cPageHighlight), 0, 0, New Color(), False, RotateFlipType.RotateNoneFlipNone, -1)
                        g.DrawImage(folder_img, 0, 0, fav_category_folder.Width, fav_category_folder.Height)
                    End Using
                End Using
                ' Mirrored horizontally after drawing and before saving, so the saved icon faces
                ' the other way from the resource.
                fav_category_folder.RotateFlip(RotateFlipType.RotateNoneFlipX)
                fav_category_folder.Save(getNativePath(LocalAppDataFolder & "\graphics\favorite-folder-selected.png"), Imaging.ImageFormat.Png)
            End Using
        End Using

        ' Black (#000000) in the checked-box resource is replaced with the page highlight color.
        Using newImg As Bitmap = doRecolorImage(My.Resources.ezfp_select_checked, ColorTranslator.FromHtml("#000000"), ColorTranslator.FromHtml("#" & g_programColors.cPageHighlight), 0, 0, New Color(), False, RotateFlipType.RotateNoneFlipNone, -1)
            newImg.Save(getNativePath(LocalAppDataFolder & "\graphics\ezfp_select_checked.png"), Imaging.ImageFormat.Png)
        End Using
    End Sub
End Class
