Partial Class frmMain
    Inherits EZFPExtendedForm

    Friend WithEvents lblPicTagsHeaderEC As System.Windows.Forms.Label
    Friend WithEvents pnlPicFoldersHeader As DoubleBufferedPanel
    Friend WithEvents lblPicFoldersHeaderEC As System.Windows.Forms.Label
    Friend WithEvents ANYOfTheseTagsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ALLOfTheseSelectedTagsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NodeSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rbVidTagsAssign As System.Windows.Forms.RadioButton
    Friend WithEvents rbVidTagsSearch As System.Windows.Forms.RadioButton
    Friend WithEvents rbPicTagsSearch As System.Windows.Forms.RadioButton
    Friend WithEvents rbPicTagsAssign As System.Windows.Forms.RadioButton
    Friend WithEvents pbPicTagsHeaderOptions As System.Windows.Forms.PictureBox
    Friend WithEvents pbVidTagsHeaderOptions As System.Windows.Forms.PictureBox
    Friend WithEvents pbPicFoldersHeaderOptions As System.Windows.Forms.PictureBox
    Friend WithEvents pbVidFoldersHeaderOptions As System.Windows.Forms.PictureBox
    Friend WithEvents HelpToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgwSystemEventDate As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwVideoThumbnailGenerator As System.ComponentModel.BackgroundWorker
    Friend WithEvents DeleteFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImageThumbnailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SelectAllToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbNavBack As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbNavForward As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RenameCategoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgwQuickSearch As System.ComponentModel.BackgroundWorker
    Friend WithEvents BookmarkPlayVideo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BookmarkPlayVideoWith As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddTagsClipsAndPlaylistToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowImageFoldercategoryInfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgwVideoFPSGenerator As System.ComponentModel.BackgroundWorker
    Friend WithEvents RemakeThumbnailSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsShowSQL As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents bgwContentCountByFolder As System.ComponentModel.BackgroundWorker
    Friend WithEvents tsExportWebToFile As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents bgwLoadVideoPage As System.ComponentModel.BackgroundWorker
End Class
