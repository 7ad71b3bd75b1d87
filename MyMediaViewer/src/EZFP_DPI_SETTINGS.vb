' Loads per-DPI layout values from an INI file when constructed. The default path is first given
' to exportFileToProgramDirectory with the embedded ezfp_dpi resource, but ezfp_dpi_custom.ini
' takes over whenever it exists. The screen DPI is rounded up to a section name, and each key in
' entries is read from section 96 into defaults and from that section into settings. Both arrays
' hold the section's DPI at index 0 and key i at index i+1, which is the index getIdxByKey
' returns.
Imports MadMilkman.Ini

Public Class EZFP_DPI_SETTINGS
    ''' <summary>
    ''' The order here fixes each value's array slot, and the names must match the ini keys exactly
    ''' in lowercase because getIdxByKey lowercases its input.
    ''' </summary>
    Dim entries As String() = Split("tabcontrol_font;ng_webzoom;media_art_panel_height;media_player_font;media_player_panel_height;media_player_hover_height;popup_width;msgbox_width;settings_panel_font;global_default_zoom;web_tag_category_height;video_search_tag_options_panel_height;ezfp_button_base_font;ezfp_label_base_font;ezfp_media_button_center_font;ezfp_media_button_left/right_font;ezfp_button_image;ulabel;header_status_font;ezfp_logo_version_font;media_player_options_width;media_player_options_height;message_html_font;tag_panel_font;panel_vertical_text_font;mplayer_msg_width;panel_icon_size;tag_panel_icon_size;panel_icon_spacer;settings_panel_item_height;ezfp_media_button_icon_multiplier;player_overlay_msg_font;player_overlay_persistant_font;player_overlay_subtitle_font;player_overlay_subtitle_padding_height;player_overlay_subtitle_padding_width;menu_icon_size;transform_panel_height;tag_category_options;max_label_font_size;t_window_width;t_window_height", ";")
    Public defaults() As Double
    Public settings() As Double
    Dim myIniFile As String
    Dim myCustomIniFile As String

    Sub New()
        myIniFile = LocalAppDataFolder & "\ezfp_dpi.ini"
        myCustomIniFile = LocalAppDataFolder & "\ezfp_dpi_custom.ini"
        Dim entriesCount As Integer = entries.Count
        ' ReDim n gives n+1 slots (0 to n), leaving slot 0 for the DPI value.
        ReDim defaults(entriesCount)
        ReDim settings(entriesCount)
        exportFileToProgramDirectory(myIniFile, My.Resources.ezfp_dpi)
        If IO.File.Exists(myCustomIniFile) Then
            myIniFile = myCustomIniFile
        End If
        If IO.File.Exists(myIniFile) Then
            Try
                Dim DPISize As Double = 96
                ' For example, a DPI of 110 reads section "120", and 200 reads section "1000".
                Select Case EZFP_DPI
                    Case <= 96
                        DPISize = 96
                    Case <= 120
                        DPISize = 120
                    Case <= 144
                        DPISize = 144
                    Case <= 168
                        DPISize = 168
                    Case <= 192
                        DPISize = 192
                    Case > 192
                        DPISize = 1000
                End Select
                Dim ini As New IniFile()
                ini.Load(myIniFile)
                defaults(0) = 96
                For I = 0 To entriesCount - 1
                    ' Replacing "." with the culture's separator lets the implicit
                    ' String-to-Double conversion parse the value, so "1.25" becomes "1,25" in a
                    ' comma culture and yields 1.25.
                    defaults(I + 1) = ini.Sections("96").Keys(entries(I)).Value.Replace(".", My.Application.Culture.NumberFormat.NumberDecimalSeparator)
                Next
                settings(0) = DPISize
                For I = 0 To entriesCount - 1
                    settings(I + 1) = ini.Sections(DPISize.ToString).Keys(entries(I)).Value.Replace(".", My.Application.Culture.NumberFormat.NumberDecimalSeparator)
                Next

            Catch ex As Exception
                ' A missing section or key or an unparsable number lands here, and End then
                ' terminates the application.
                MsgBox("Error in: " & Me.myIniFile)
                End
            End Try
        Else
            MsgBox("Missing " & Me.myIniFile)
            End
        End If
    End Sub

    Public Function getIdxByKey(ByVal _key As String) As Integer
        ' The result stays -1 when the key is not listed.
        getIdxByKey = -1
        _key = LCase(_key)
        For I = 0 To entries.Count - 1
            If entries(I).Equals(_key) Then
                Return I + 1
            End If
        Next
    End Function

End Class
