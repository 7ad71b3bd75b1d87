''' <summary>
''' State of the collapsible side panels (library folders/tags, left panels, video scenes and the
''' player's info and scenes/clips panels). A distance is the splitter position kept while its
''' panel is collapsed. Saved as the config value "sidebarpanelsettings" (frmMain.SidebarAndQuickSearchOptions).
''' </summary>
Public Structure sidebarPanelSettings
    Dim vidFoldersCollapsed As Boolean
    Dim vidTagsCollapsed As Boolean
    Dim vidPanelDistance As Integer
    Dim picFoldersCollapsed As Boolean
    Dim picTagsCollapsed As Boolean
    Dim picPanelDistance As Integer
    Dim vidLeftPanelCollapsed As Boolean
    Dim vidLeftPanelDistance As Integer
    Dim picLeftPanelCollapsed As Boolean
    Dim picLeftPanelDistance As Integer
    Dim vidScenesPanelCollapsed As Boolean
    Dim vidScenesPanelDistance As Integer
    Dim playerVideoInfoPanelCollapsed As Boolean
    Dim playerVideoInfoPanelDistance As Integer
    Dim playerVideoScenesClipsPanelCollapsed As Boolean
    Dim playerVideoScenesClipsPanelDistance As Integer
End Structure
