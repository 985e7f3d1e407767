Partial Class frmValuation
    Inherits System.Windows.Forms.Form

    Friend WithEvents AboutValuationTutorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BoldFontToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuOpenFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemSaveFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lblBack As System.Windows.Forms.Label
    Friend WithEvents lblForward As System.Windows.Forms.Label
    Friend WithEvents lblStop As System.Windows.Forms.Label
    Friend WithEvents lblRefresh As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lblTipsSearch As System.Windows.Forms.Label
    Friend WithEvents lblTipsStop As System.Windows.Forms.Label
    Friend WithEvents lblTipsRefresh As System.Windows.Forms.Label
    Friend WithEvents cmbTipsURL As System.Windows.Forms.ComboBox
    Friend WithEvents lblTipsFwd As System.Windows.Forms.Label
    Friend WithEvents lblTipsBack As System.Windows.Forms.Label
    Friend WithEvents DefaultScreenLayoutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveLayoutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RestoreLayoutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnStopCalcAll As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DownloadDataAsyncronouslyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateMarketInformationFromGARRERIACurrentDatasetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tvSupport As System.Windows.Forms.TreeView
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents ValuationTutorcomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyStocKNamesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyNamesOfSeLectedStocksToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyTickersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FindStockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblFind As System.Windows.Forms.Label
    Friend WithEvents lblFindRight As System.Windows.Forms.Label
    Friend WithEvents ProcessDataAsynchronouslyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UseIEProxyWhenDownloadingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lblHome As System.Windows.Forms.Label
    Friend WithEvents DownloadSpreadsheetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
