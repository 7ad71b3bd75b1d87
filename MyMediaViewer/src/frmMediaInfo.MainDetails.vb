Imports MediaInfoNET
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Security.Permissions
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json

Partial Public Class frmMediaInfo
    Inherits EZFPManagedContainer
#Region "Sub & Function for Media Info Display"
    Public Sub doInitMediaInfoMainDetails()
        Dim sbHTML As New Text.StringBuilder
        Dim sbPictureContainer As New Text.StringBuilder
        Dim sbDetail As New Text.StringBuilder
        Dim sbDescription As New Text.StringBuilder
        Dim sbTitleFilename As New Text.StringBuilder
        Dim sbMultiPanels As New Text.StringBuilder
        Dim strTitle As String
        Dim strFilename As String
        Dim intDimWidth As Integer = 0
        Dim intDimHeight As Integer = 0
        Dim isPort As Boolean = False
        Dim strDescription As String
        Dim imgHeight As Integer = 400

        g_bypassKeyboardShortcuts = False

        If Not _MediaInfoParameters.isMulti Then
            'Init Values
            strTitle = If(txtTitle.Text Is Nothing, "", txtTitle.Text)
            strFilename = Path.GetFileNameWithoutExtension(If(txtFilename.Text Is Nothing, "", txtFilename.Text))
            getPictureDimensions(_MediaInfoParameters._imgfile, intDimWidth, intDimHeight, Nothing)
            isPort = isPortraitImageByRatio(intDimWidth, intDimHeight)
            strDescription = If(txtDescription.Text Is Nothing, "", txtDescription.Text)
            If strTitle.Equals("type custom title here") Then strTitle = ""
            If strDescription.Equals("type custom description here") Then strDescription = ""
        End If

        'PopulateDetails
        If _MediaInfoParameters.isMulti Then
            If Not IsNothing(_MediaInfoParameters._MediaInfoDetails) Then
                sbMultiPanels.Append("                      <div class=""row""> ")
                sbMultiPanels.Append("                          <div class=""col-xs-12"">")
                sbMultiPanels.Append("       <div id=""ezfp-media-display-description"">")
                sbMultiPanels.Append("                          <p>")
                sbMultiPanels.Append(_MediaInfoParameters._MediaInfoDetails.multiHTML.ToString)
                sbMultiPanels.Append("                          </p>")
                sbMultiPanels.Append("       </div>")
                sbMultiPanels.Append("                          </div>")
                sbMultiPanels.Append("                      </div>")
            End If
        Else
            sbPictureContainer.Append("                  <div id=""image_container"">")
            sbPictureContainer.Append("                      <img class=""img-responsive"" id=""media_thumbnail"" src=""" & _MediaInfoParameters._imgfile & """>")
            If Not _MediaInfoParameters.disableThumbnailOptions Then
                sbPictureContainer.Append("                      <div id=""image_options"" style=""display:none;"">")
                sbPictureContainer.Append("                          <span id=""edit_image"" data-toggle=""tooltip"" data-placement=""right"" title=""change image"" class=""ezfpeditimgbutton btn btn-default glyphicon glyphicon-camera ezfp-tooltip""></span>")
                sbPictureContainer.Append("                      </div>")
            End If
            sbPictureContainer.Append("                  </div>")
        End If

        If _MediaInfoParameters.showFilenameAndTitle And Not _MediaInfoParameters.isMulti Then
            sbTitleFilename.Append("                      <div class=""row"" id=""title-row"" style=""display:" & If(strTitle.Length > 0, "block", "none") & ";""> ")
            sbTitleFilename.Append("                          <div class=""col-xs-12"">")
            sbTitleFilename.Append("                              <div class=""ezfp-media-header1"">")
            sbTitleFilename.Append("       <div id=""display_title"" style=""color:" & getCastPropertyWrapper(2, strTitle) & ";" & If(strTitle.Trim.Length = 0, " display:none;", "") & """>")
            sbTitleFilename.Append(getCastPropertyWrapper(4, strTitle))
            sbTitleFilename.Append("       </div>")
            sbTitleFilename.Append("       <div id=""edit_title"" style=""display:none;"">")
            sbTitleFilename.Append("           <label class=""ezfp-edit-label"" for=""input-title"">Title" & EZFP_SEP & "</label>")
            sbTitleFilename.Append(" <input id=""input-title"" class=""ezfp-edit-input form-control"" value=""" & replaceHTMLQuote(strTitle) & """ placeholder=""enter custom title here"">")
            sbTitleFilename.Append("       </div>")
            sbTitleFilename.Append("                              </div>")
            sbTitleFilename.Append("                          </div>")
            sbTitleFilename.Append("                      </div>")
            sbTitleFilename.Append("                      <div class=""row""> ")
            sbTitleFilename.Append("                          <div class=""col-xs-12"">")
            sbTitleFilename.Append("                              <div id=""display_filename_container"" class=""ezfp-media-header" & If(strTitle.Length > 0, "2", "1") & """>")
            sbTitleFilename.Append("       <div id=""display_filename"" style=""color:" & getCastPropertyWrapper(2, strFilename) & ";"">")
            sbTitleFilename.Append(getCastPropertyWrapper(1, strFilename))
            sbTitleFilename.Append("       </div>")
            sbTitleFilename.Append("       <div id=""edit_filename"" style=""display:none;"">")
            sbTitleFilename.Append("           <label class=""ezfp-edit-label"" for=""input-filename"">Filename" & EZFP_SEP & "</label>")
            sbTitleFilename.Append(" <input id=""input-filename"" class=""ezfp-edit-input form-control"" value=""" & System.Net.WebUtility.HtmlEncode(strFilename) & """>")
            sbTitleFilename.Append("       </div>")
            sbTitleFilename.Append("                              </div>")
            sbTitleFilename.Append("                          </div>")
            sbTitleFilename.Append("                      </div>")
        End If

        If Not IsNothing(_MediaInfoParameters._MediaInfoDetails) Then
            sbDetail.Append("                      <div class=""row""> ")
            sbDetail.Append("                          <div class=""col-xs-12"">")
            If Not _MediaInfoParameters.isMulti AndAlso _MediaInfoParameters._MediaInfoDetails.header.Length > 0 Then
                sbDetail.Append("                      <div class=""row""> ")
                sbDetail.Append("                          <div class=""col-xs-12"">")
                sbDetail.Append("<span class=""ezfp-media-header1"" style=""display:block; margin-bottom:10px;"">" & _MediaInfoParameters._MediaInfoDetails.header & "</span>")
                sbDetail.Append("                          </div>")
                sbDetail.Append("                      </div>")
            End If
            Select Case _MediaInfoParameters._mediatype
                Case mediaTypes.clips
                    'Nothing to do
                Case Else
                    sbDetail.Append("                      <div class=""row"" id=""media-details""> ")
                    sbDetail.Append("                          <div class=""col-xs-12"">")

                    If _MediaInfoParameters._mediatype = mediaTypes.movie Then
                        Dim mRating As New Movie_Ratings(_MediaInfoParameters._MediaInfoDetails.movieDetails(0).imdb.ToString, _
                                                         _MediaInfoParameters._MediaInfoDetails.movieDetails(0).imdb_url, _
                                                         _MediaInfoParameters._MediaInfoDetails.movieDetails(0).rottentomatoes.ToString, _
                                                         _MediaInfoParameters._MediaInfoDetails.movieDetails(0).rottentomatoes_url, _
                                                         _MediaInfoParameters._MediaInfoDetails.movieDetails(0).metacritic.ToString, _
                                                         _MediaInfoParameters._MediaInfoDetails.movieDetails(0).metacritic_url)
                        sbDetail.Append(_MediaInfoParameters._MediaInfoDetails.displayHTML.ToString.Replace("[MOVIERATING]", mRating.getHTML(CStr(_MediaInfoParameters._MediaInfoDetails.movieDetails(0).ID), 2, False)))
                    Else
                        sbDetail.Append(_MediaInfoParameters._MediaInfoDetails.displayHTML.ToString.Replace("[MOVIERATING]", ""))
                    End If

                    sbDetail.Append("                          </div>")
                    sbDetail.Append("                      </div>")
            End Select

            sbDetail.Append("                          </div>")
            sbDetail.Append("                      </div>")
        End If

        If Not _MediaInfoParameters.isMulti Then
            sbDescription.Append("                      <div class=""row""> ")
            sbDescription.Append("                          <div class=""col-xs-12"">")
            sbDescription.Append("   <form class=""ezfp-form-description"">")
            sbDescription.Append("       <div class=""form-group"" style=""position:relative;"">")
            sbDescription.Append("           <label for=""input-description"" style=""font-size:16px;"">")
            sbDescription.Append("Description" & EZFP_SEP)
            sbDescription.Append("           </label>")
            sbDescription.Append("           <span id=""text_highlight"" data-toggle=""tooltip"" data-placement=""right"" title=""text highlight settings"" class=""btn btn-default glyphicon glyphicon-text-color ezfp-tooltip""></span>")
            sbDescription.Append("       <hr class=""ezfp-sep"">")
            sbDescription.Append("       <div id=""ezfp-media-display-description"">")
            sbDescription.Append(formatDescriptionWrapper(strDescription))
            sbDescription.Append("       </div>")
            sbDescription.Append("       <div id=""edit_description"" style=""display:none; position:relative;"">")
            sbDescription.Append("           <textarea id=""input-description"" class=""form-control"" rows=""10"" cols=""50"" wrap=""hard"" placeholder=""enter custom description here"">" & System.Net.WebUtility.HtmlEncode(strDescription) & "</textarea>")
            sbDescription.Append("       </div>")
            sbDescription.Append("       </div>")
            sbDescription.Append("   </form>")
            sbDescription.Append("                          </div>")
            sbDescription.Append("                      </div>")
        End If

        sbHTML.Append(doGenerateHeaderStyleAndScripts("", False, 0, False, False, False, "", True, True, "", False, "window", False, 0, False, -1, False, False, False, False, False, False, False, True, False, True, False, False, False, False, False, True))

        sbHTML.Append(" <style type='text/css'>")
        sbHTML.Append(" .ezfp-header-multi{font-family:Roboto,arial,sans-serif; font-weight:bold; font-size:16px; word-wrap: break-word; color:#000000; margin-bottom:5px;}")
        sbHTML.Append(" .ezfp-file-details{font-family:Roboto,arial,sans-serif; font-weight:400; font-size:12px; word-wrap: break-word; color:#000000; margin-bottom:10px;}")
        sbHTML.Append(" .ezfp-spacer{margin-left:15px;}")
        sbHTML.Append(" .ezfp-mediainfo-header{display:inline-block; vertical-align:top;}")
        sbHTML.Append(" #input-description { ")
        sbHTML.Append("     max-height:350px !important; ")
        sbHTML.Append("     word-wrap:break-word !important; ")
        sbHTML.Append("     white-space:pre !important; ")
        sbHTML.Append(" } ")
        sbHTML.Append(" .ezfp-sep { ")
        sbHTML.Append("  margin: 0px 0px 10px 0px !important;")
        sbHTML.Append("  color: #D3D3D3 !important;")
        sbHTML.Append("  background-color: #D3D3D3 !important;")
        sbHTML.Append(" } ")
        sbHTML.Append(" #text_highlight { ")
        sbHTML.Append("     display:none;")
        sbHTML.Append("     padding:2px 6px;")
        sbHTML.Append("     margin-left:10px;")
        sbHTML.Append("     margin-bottom:5px;")
        sbHTML.Append("     font-size:12px; cursor:pointer;")
        sbHTML.Append(" } ")
        sbHTML.Append(" .multi-file { ")
        sbHTML.Append("     display:block; overflow:hidden; width:100%;")
        sbHTML.Append("     font-size:14px;")
        sbHTML.Append("     font-weight:400;")
        sbHTML.Append("     padding:4px 4px 4px 4px;")
        sbHTML.Append(" } ")
        sbHTML.Append(" .evenrow{ ")
        sbHTML.Append("     background-color:#EFEFEF;")
        sbHTML.Append(" } ")
        sbHTML.Append(" table { ")
        sbHTML.Append("     border:0; width:100%; font-size:12px;")
        sbHTML.Append(" } ")
        sbHTML.Append(" table tr { ")
        sbHTML.Append("     line-height: 18px;")
        sbHTML.Append(" } ")
        sbHTML.Append(" .ezfp-td-hdr { ")
        sbHTML.Append("     width:40%; font-family:Roboto,arial,sans-serif; font-weight:600; font-size:12px; color:#000000;")
        sbHTML.Append(" } ")
        sbHTML.Append(" .ezfp-td-dtl { ")
        sbHTML.Append("     width:60%; font-family:Roboto,arial,sans-serif; font-weight:400; font-size:12px; color:#000000;")
        sbHTML.Append(" } ")
        sbHTML.Append(" .ezfp-form-description{ ")
        sbHTML.Append("     width:100%; ")
        If isPort Then
            sbHTML.Append("     margin-top:20px; ")
        Else
            sbHTML.Append("     margin-top:10px; ")
        End If

        sbHTML.Append(" } ")
        sbHTML.Append(" .edittaginfo{ ")
        sbHTML.Append("     margin-left:15px; cursor:pointer; font-size:12px;")
        sbHTML.Append(" } ")
        sbHTML.Append(" #media_thumbnail{ ")
        sbHTML.Append(" cursor:pointer;")
        sbHTML.Append(" } ")
        sbHTML.Append(" .mi_rating_itm1{ ")
        sbHTML.Append("   display:block; margin-top:15px; color:#000000; font-size:12px; font-weight:600;")
        sbHTML.Append(" }")
        sbHTML.Append(" .mi_rating_itm2{ ")
        sbHTML.Append("   color:#000000; font-weight:500; font-size:14px;")
        sbHTML.Append(" }")
        sbHTML.Append(" .mi_rating_itm3{ ")
        sbHTML.Append("   color:#000000; cursor:pointer;")
        sbHTML.Append(" }")
        sbHTML.Append(" #edit_save{ ")
        sbHTML.Append("     display:block; font-size:14px; position:absolute; z-index:99; top:4px; right:8px; padding:2px 6px; cursor:pointer;")
        sbHTML.Append(" } ")
        sbHTML.Append(" #download_tmdb{ ")
        sbHTML.Append("     display:block; font-size:14px; position:absolute; z-index:99; top:4px; right:44px; padding:2px 6px; cursor:pointer;")
        sbHTML.Append(" } ")
        sbHTML.Append(" #image_container{ ")
        sbHTML.Append("     position:relative;")
        sbHTML.Append(" } ")
        sbHTML.Append(" .ezfpeditimgbutton{ ")
        sbHTML.Append("     font-size:14px; z-index:99; padding:2px 6px; cursor:pointer;")
        sbHTML.Append(" } ")
        sbHTML.Append(" #image_options{ ")
        sbHTML.Append("     position:absolute; top:2px; right:4px;")
        sbHTML.Append(" } ")
        sbHTML.Append(" .ezfp-edit-input { ")
        sbHTML.Append("     font-size:14px; font-weight:400; width:250px;")
        sbHTML.Append(" } ")
        sbHTML.Append(" .ezfp-mediadtl { ")
        sbHTML.Append("     padding-right:40px !important;")
        sbHTML.Append(" } ")
        sbHTML.Append(" .ezfp-edit-label{ ")
        sbHTML.Append("     font-size:14px;")
        sbHTML.Append(" } ")
        sbHTML.Append(" </style>")

        doAddHyperlinkHTML(sbHTML, "#337ab7")
        sbHTML.Append("</HEAD><BODY style=""padding:5px 0px 0px 0px; overflow:hidden; background-color:#ffffff; "">")
        If Not _MediaInfoParameters.isMulti Then doSetMyEditHotKey(True)
        If Not _MediaInfoParameters.isMulti Then sbHTML.Append("<span id=""edit_save"" data-toggle=""tooltip"" data-placement=""left"" title=""edit (CTRL+E)"" class=""btn btn-default glyphicon glyphicon-pencil ezfp-tooltip""></span>")
        If Not _MediaInfoParameters.isMulti AndAlso _MediaInfoParameters.allowTMDBImport Then
            sbHTML.Append("<span id=""download_tmdb"" data-toggle=""tooltip"" data-placement=""left"" title=""download info for this video"" class=""btn btn-default glyphicon glyphicon-download-alt ezfp-tooltip""></span>")
        End If

        sbHTML.Append("<div class=""container-fluid""> ")
        If _MediaInfoParameters.isMulti Then
            If _MediaInfoParameters._MediaInfoDetails.header.Length > 0 Then
                sbHTML.Append("                      <div class=""row""> ")
                sbHTML.Append("                          <div class=""col-xs-12"">")
                sbHTML.Append("<span class=""ezfp-header-multi"" style=""display:block; margin-bottom:10px;"">" & _MediaInfoParameters._MediaInfoDetails.header & "</span>")
                sbHTML.Append("                          </div>")
                sbHTML.Append("                      </div>")
            End If
            sbHTML.Append("                      <div class=""row"" style=""margin-top:10px;""> ")
            sbHTML.Append("                          <div class=""col-xs-3"">")
            sbHTML.Append(sbDetail.ToString)
            sbHTML.Append("                          </div>")
            sbHTML.Append("                      </div>")
            sbHTML.Append("                      <div class=""row"" style=""margin-top:10px;""> ")
            sbHTML.Append("                          <div class=""col-xs-12"">")
            sbHTML.Append(sbMultiPanels.ToString)
            sbHTML.Append("                          </div>")
            sbHTML.Append("                      </div>")
        Else
            If isPort Then
                sbHTML.Append("    <div class=""row""> ")
                sbHTML.Append("                <div class=""col-xs-6"">")
                sbHTML.Append(sbPictureContainer.ToString)
                sbHTML.Append("                </div>")
                sbHTML.Append("                <div class=""col-xs-6 ezfp-mediadtl"">")
                sbHTML.Append(sbTitleFilename.ToString)
                sbHTML.Append(sbDetail.ToString)
                sbHTML.Append(sbDescription.ToString)
                sbHTML.Append("                </div>")
                sbHTML.Append("     </div> ")
            Else
                sbHTML.Append("    <div class=""row""> ")
                sbHTML.Append("                <div class=""col-xs-7"">")
                sbHTML.Append(sbPictureContainer.ToString)
                sbHTML.Append("                </div>")
                sbHTML.Append("                <div class=""col-xs-5 ezfp-mediadtl"">")
                sbHTML.Append(sbTitleFilename.ToString)
                sbHTML.Append(sbDetail.ToString)
                sbHTML.Append("                </div>")
                sbHTML.Append("     </div> ")
                sbHTML.Append(sbDescription.ToString)
            End If
        End If
        sbHTML.Append("</div> ")
        sbHTML.Append("<script type='text/javascript'>")
        sbHTML.Append(" function resizeDescription(){ ")
        sbHTML.Append(" var offset = $('#ezfp-media-display-description').offset();")
        sbHTML.Append(" var newheight = $( window ).height() - offset.top - 10;")
        If Not _MediaInfoParameters.showFilenameAndTitle Then
            sbHTML.Append(" if(newheight > " & imgHeight & "){newheight = " & imgHeight & ";}")
        End If
        sbHTML.Append(" $('#ezfp-media-display-description').height(newheight);")
        If Not _MediaInfoParameters.isMulti Then
            sbHTML.Append(" offset = $('#input-description').offset();")
            sbHTML.Append(" newheight = $( window ).height() - offset.top - 40;")
            If Not _MediaInfoParameters.showFilenameAndTitle Then
                sbHTML.Append(" if(newheight > " & imgHeight & "){newheight = " & imgHeight & ";}")
            End If
            sbHTML.Append(" $('#input-description').height(newheight);")
        End If
        sbHTML.Append(" }")
        'setCaretToPos Functions
        sbHTML.Append("function setSelectionRange(input, selectionStart, selectionEnd) { ")
        sbHTML.Append("  if (input.setSelectionRange) { ")
        sbHTML.Append("    input.focus(); ")
        sbHTML.Append("    input.setSelectionRange(selectionStart, selectionEnd); ")
        sbHTML.Append("  } else if (input.createTextRange) { ")
        sbHTML.Append("    var range = input.createTextRange(); ")
        sbHTML.Append("    range.collapse(true); ")
        sbHTML.Append("    range.moveEnd('character', selectionEnd); ")
        sbHTML.Append("    range.moveStart('character', selectionStart); ")
        sbHTML.Append("    range.select(); ")
        sbHTML.Append("  } ")
        sbHTML.Append("} ")
        sbHTML.Append("function setCaretToPos(input, pos) { ")
        sbHTML.Append("  setSelectionRange(input, pos, pos); ")
        sbHTML.Append("} ")
        If Not _MediaInfoParameters.isMulti Then
            If _MediaInfoParameters.showFilenameAndTitle Then
                sbHTML.Append("var filenameValue = " & JsonConvert.SerializeObject(strFilename).Replace("</", "<\/") & "; ")
                sbHTML.Append("var titleValue = """ & replaceHTMLQuote(strTitle) & """; ")
            End If
            sbHTML.Append("var descValue = ''; ")
            'toggleEditMode Function
            sbHTML.Append(" function toggleEditMode(){ ")
            sbHTML.Append("  if($('#edit_description').is(':visible')){")
            sbHTML.Append("       var tvalue = '';")
            sbHTML.Append("       $(""#text_highlight"").css(""display"", ""none"");")
            If Not _MediaInfoParameters.disableThumbnailOptions Then
                sbHTML.Append("       $(""#image_options"").hide();")
            End If
            sbHTML.Append("       window.external.doToggleKeyboardNavWrapper(1);")
            sbHTML.Append("       $(""#edit_save"").addClass(""glyphicon-pencil"").removeClass(""glyphicon-floppy-disk"");")
            sbHTML.Append("       $(""#edit_save"").attr(""title"",""edit (CTRL+E)"");")
            sbHTML.Append("       $(""#edit_save"").tooltip('fixTitle').tooltip('hide');")
            sbHTML.Append("       tvalue = $(""#input-description"").val();")
            sbHTML.Append("       if (descValue != tvalue){ ")
            sbHTML.Append("           descValue = tvalue;")
            sbHTML.Append("           window.external.doUpdateData(3, descValue);")
            sbHTML.Append("       }")
            sbHTML.Append("       $(""#ezfp-media-display-description"").html(window.external.formatDescriptionWrapper(tvalue));")
            sbHTML.Append("       $(""#ezfp-media-display-description"").show();")
            sbHTML.Append("       $(""#edit_description"").hide();")
            If _MediaInfoParameters.showFilenameAndTitle Then
                sbHTML.Append("       tvalue = $(""#input-title"").val();")
                sbHTML.Append("       if (titleValue != tvalue){ ")
                sbHTML.Append("           titleValue = tvalue;")
                sbHTML.Append("           window.external.doUpdateData(2, titleValue);")
                sbHTML.Append("           $(""#display_title"").text(window.external.getCastPropertyWrapper(4, tvalue));")
                sbHTML.Append("       }")
                sbHTML.Append("       $(""#display_title"").css('color', window.external.getCastPropertyWrapper(2, tvalue));")
                sbHTML.Append("       if($.trim($(""#display_title"").text()).length > 0){")
                sbHTML.Append("          $(""#title-row"").show();")
                sbHTML.Append("          $(""#display_title"").show();")
                sbHTML.Append("          if($(""#display_filename_container"").hasClass(""ezfp-media-header1"")){$(""#display_filename_container"").removeClass(""ezfp-media-header1"").addClass(""ezfp-media-header2"");}")
                sbHTML.Append("       }else{")
                sbHTML.Append("          $(""#title-row"").hide();")
                sbHTML.Append("          if($(""#display_filename_container"").hasClass(""ezfp-media-header2"")){$(""#display_filename_container"").removeClass(""ezfp-media-header2"").addClass(""ezfp-media-header1"");}")
                sbHTML.Append("       }")
                sbHTML.Append("       $(""#edit_title"").hide();")
                sbHTML.Append("       tvalue = $(""#input-filename"").val();")
                sbHTML.Append("       tvalue = $.trim(tvalue);")
                sbHTML.Append("       if (tvalue != ''){ ")
                sbHTML.Append("          if (filenameValue != tvalue){ ")
                sbHTML.Append("               filenameValue = tvalue;")
                sbHTML.Append("               window.external.doUpdateData(1, filenameValue);")
                sbHTML.Append("          }")
                sbHTML.Append("       }else{")
                sbHTML.Append("          $(""#input-filename"").val(filenameValue);")
                sbHTML.Append("       }")
                sbHTML.Append("       $(""#display_filename"").show();")
                sbHTML.Append("       $(""#edit_filename"").hide();")
            End If
            sbHTML.Append("  }else{")
            sbHTML.Append("       $(""#text_highlight"").css(""display"", ""inline-block"");")
            If Not _MediaInfoParameters.disableThumbnailOptions Then
                sbHTML.Append("       $(""#image_options"").show();")
            End If
            sbHTML.Append("          window.external.doToggleKeyboardNavWrapper(0);")
            sbHTML.Append("          $(""#edit_save"").addClass(""glyphicon-floppy-disk"").removeClass(""glyphicon-pencil"");")
            sbHTML.Append("          $(""#edit_save"").attr(""title"",""save"");")
            sbHTML.Append("          $(""#edit_save"").tooltip('fixTitle').tooltip('hide');")
            sbHTML.Append("          $(""#edit_description"").show();")
            sbHTML.Append("          $(""#ezfp-media-display-description"").hide();")
            sbHTML.Append("          descValue = $(""#input-description"").val();")
            If _MediaInfoParameters.showFilenameAndTitle Then
                sbHTML.Append("          $(""#title-row"").show();")
                sbHTML.Append("          $(""#edit_title"").show();")
                sbHTML.Append("          $(""#display_title"").hide();")
                sbHTML.Append("       titleValue = $(""#input-title"").val();")
                sbHTML.Append("       $(""#input-title"").focus();")
                sbHTML.Append("       $(""#input-title"").select();")
                sbHTML.Append("       $(""#edit_filename"").show();")
                sbHTML.Append("       $(""#display_filename"").hide();")
                sbHTML.Append("       filenameValue = $(""#input-filename"").val();")
            Else
                sbHTML.Append("       $(""#input-description"").focus();")
            End If
            sbHTML.Append("  }")
            sbHTML.Append("resizeDescription();")
            sbHTML.Append(" }")
        End If
        sbHTML.Append("jQuery(document).ready(function($){ ")
        sbHTML.Append("$('.ezfp-tooltip').tooltip({trigger : 'hover'});")
        sbHTML.Append("$( window ).resize(function() {resizeDescription();});")
        If _MediaInfoParameters.autoEditMode Then
            _MediaInfoParameters.autoEditMode = False
            sbHTML.Append(" setTimeout(function(){toggleEditMode();}, 1000);")
        End If
        sbHTML.Append("resizeDescription();")
        If Not _MediaInfoParameters.isMulti Then
            sbHTML.Append("  $('body').on('click', 'img#media_thumbnail', function(){ ")
            sbHTML.Append("      window.external.showTagImage($(this).attr('src'));")
            sbHTML.Append("  }).on('click', '#edit_save', function(){ ")
            sbHTML.Append("      toggleEditMode();")
            If Not _MediaInfoParameters.disableThumbnailOptions Then
                sbHTML.Append("  }).on('click', '#edit_image', function(){ ")
                sbHTML.Append("      window.external.doUpdateMediaImage();")
            End If
            If _MediaInfoParameters.allowTMDBImport Then
                sbHTML.Append("  }).on('click', '#download_tmdb', function(){ ")
                sbHTML.Append("       window.external.doDownloadVideoInfo();")
            End If
            sbHTML.Append("  }).on('click', '#text_highlight', function(){ ")
            sbHTML.Append("      window.external.SetDescriptionHighlightWrapper()")
            sbHTML.Append("  }); ")
        End If
        sbHTML.Append("});")
        sbHTML.Append("</script>")
        sbHTML.Append("</body></html>")
        QuickWriteFile(LocalAppDataTempFolder & "\" & "mediainfomaindetails.htm", sbHTML.ToString, False, False)
        wbMediaInfoMainDetails.Navigate((LocalAppDataTempFolder & "\" & "mediainfomaindetails.htm?") & Now.Ticks.ToString)
    End Sub
    Public Sub doDownloadVideoInfo()
        If doPromptDownloadVideoInfo(Path.GetFileNameWithoutExtension(currentContentInfo)) Then
            frmMain.doDownloadVideoInformation(currentContentID, Path.GetDirectoryName(currentContentInfo), Path.GetFileName(currentContentInfo), "0,1,2,3,4", False, False)
        End If
    End Sub

    Private Sub updateMediaThumbnail(imageFile As String, Optional bypassMediaInfoMainDetailsUpdate As Boolean = False)
        Try
            If System.IO.File.Exists(imageFile) Then
                Select Case mediaType
                    Case mediaTypes.movies
                        Select Case iVideoPage
                            Case 0, 1
                                frmMain.doUpdateCategoryFolderThumbnailWithLocalImage(imageFile)
                            Case 2
                                doUpdateVideoThumbnailWithLocalImage(currentContentInfo, imageFile, currentContentID, False)
                        End Select
                    Case mediaTypes.image
                        Select Case iImagePage
                            Case IMAGE_PAGE_CATEGORIES, IMAGE_PAGE_FOLDERS 'single and multi view
                                frmMain.doUpdateCategoryFolderThumbnailWithLocalImage(imageFile)
                        End Select
                End Select
                If Not IsNothing(_MediaInfoParameters) Then
                    _MediaInfoParameters._imgfile = imageFile
                End If
                If bypassMediaInfoMainDetailsUpdate Then
                    Exit Sub
                Else
                    doInitMediaInfoMainDetails()
                End If
            End If
        Catch ex As Exception
            ' Imports (which pass True and may run in the background) stay silent.
            If Not bypassMediaInfoMainDetailsUpdate Then frmEZFPMessageBox.showEZFPMsgBox(ex.Message, MsgBoxStyle.Exclamation, MsgBoxStyle.OkOnly, "EazyFlixPix")
        End Try
    End Sub
    Public Sub doUpdateMediaImage()
        Dim imgFile As String = ""
        frmEZFPMessageBox.showEZFPMsgBox("", CType(3999, MsgBoxStyle), MsgBoxStyle.OkCancel, "EazyFlixPix", "", False, False, Nothing, 0, imgFile, False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
        If imgFile.Length > 0 Then
            If LCase(imgFile).StartsWith("http") Then imgFile = downloadfile(imgFile, "", "", "", "", False, False, "", False, False, False, False, "", False)
            updateMediaThumbnail(imgFile, False)
        End If
    End Sub
    Public Function formatDescriptionWrapper(_description As String) As String
        Return formatDescription(_description, "#000000", False, False)
    End Function
    Public Sub SetDescriptionHighlightWrapper()
        doSetDescriptionHighlight()
    End Sub
    Public Function getCastPropertyWrapper(cmd As Integer, txt As String) As String
        Return getCastProperty(cmd, txt)
    End Function
    Public Sub navigateHyperlink(link As String)
        doNavigateHyperlink(link)
    End Sub
    Public Sub showTagImage(src As String)
        If src.StartsWith("file:") Then
            Dim urlLink As New Uri(src)
            src = urlLink.LocalPath
        End If
        If src.Contains("?") Then
            src = src.Substring(0, src.IndexOf("?"))
        End If
        doShowMaxMediaImage("", src, False)
    End Sub
    Public Sub doUpdateData(cmd As Integer, txt As String)
        Select Case cmd
            Case 1 'filename
                txtFilename.Text = txt
                doRenameMediaFile()
            Case 2 'title
                txtTitle.Text = txt
                doReTitleFile(txt)
            Case 3 'description
                txtDescription.Text = txt
                setMediaDescription(txt, currentContentType, currentContentInfo, currentContentID, True, False)
            Case Else
                'Nothing to do
        End Select
    End Sub
    Public Sub doToggleKeyboardNavWrapper(bypassnav As Integer)
        doGlobalToggleKeyboardNav(bypassnav)
    End Sub
    Public Sub doSetMyEditHotKey(turnON As Boolean, Optional bypassCheck As Boolean = False)
        If turnON Then
            If Not bypassCheck Then
                If Not EZFP_MEDIAINFO_EDIT_HOTKEY Then
                    EZFP_MEDIAINFO_EDIT_HOTKEY = True
                    ToggleApplicationHotKey(Me.Handle, True, "CTRL+E", 300, True)
                End If
            Else
                ToggleApplicationHotKey(Me.Handle, True, "CTRL+E", 300, True)
            End If
        Else
            ToggleApplicationHotKey(Me.Handle, False, "", 300, False)
            If Not bypassCheck Then
                EZFP_MEDIAINFO_EDIT_HOTKEY = False
            End If
        End If
    End Sub
#End Region
    Private Sub txtWebUrl_WebTextKeyUp(e As KeyEventArgs) Handles txtWebUrl.WebTextKeyUp
        If e.KeyCode = Keys.Return Then
            wbTMDb.Navigate(txtWebUrl.MyText)
        End If
    End Sub
End Class
