Partial Class frmMain
    Inherits EZFPExtendedForm

    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents tsStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsDatabaseName As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PicturePanel As DoubleBufferedPanel
    Friend WithEvents VidPopUpMenu1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents VidPopUpMenu2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VidPopUpMenu3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VidPopUpMenu4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WebBrowser2 As EZFP_Webbrowser
    Friend WithEvents lstWebQ As System.Windows.Forms.ListBox
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents WebBrowser1 As EZFP_Webbrowser
    Friend WithEvents MoviePanel As DoubleBufferedPanel
    Friend WithEvents bgwGetMediaContentStats As System.ComponentModel.BackgroundWorker
    Friend WithEvents ts_Memory As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As DoubleBufferedSplitContainer
    Friend WithEvents ShowMovieInfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents optVidOptions2 As System.Windows.Forms.RadioButton
    Friend WithEvents optVidOptions1 As System.Windows.Forms.RadioButton
    Friend WithEvents optVidOptions3 As System.Windows.Forms.RadioButton
    Friend WithEvents OpenContainingFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RefreshDetailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoviesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowMoviesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WatchFullScreenMovieToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MovieInfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EndToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutEazyFlixPixToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1 As CustomizableMenuStrip
    Friend WithEvents tbMovies As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbPictures As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolBarStrip1 As CustomizableToolStrip
    Friend WithEvents CheckForUpdatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OnlineForumsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
