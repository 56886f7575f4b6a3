Partial Class tmenu
    Inherits System.Windows.Forms.Form

    Friend WithEvents mainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents FrontToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front01ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front02ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front03ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Exit01ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front04ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front05ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents restToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents comeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents saleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents adjustToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front06ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Data01ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Rest01ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Come01ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Sale01ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Adjust01ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Day01ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Data02ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TransferToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Transfer01ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Transfer02ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SystemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents System01ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents System02ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents System03ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Report01ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Report02ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Data03ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeyinToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Keyin01ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Keyin02ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Keyin03ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Rest02ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Rest03ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Rest04ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Rest05ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Come02ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator

End Class
