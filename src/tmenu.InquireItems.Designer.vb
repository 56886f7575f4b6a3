Partial Class tmenu
    Inherits System.Windows.Forms.Form

    Friend WithEvents Inquire01ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Inquire02ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Inquire03ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Inquire04ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Inquire05ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Inquire06ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Inquire07ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Inquire08ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Inquire09ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Inquire10ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Inquire11ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Inquire12ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TalkmgiftToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Inquire13ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Inquire14ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Inquire15ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Keyin06ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Data10ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Data11ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front09ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front10ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Data12ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Data13ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Data14ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front11ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front12ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents From043ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents From044ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front10ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front11ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Inquire16ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Keyin07ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Keyin08ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front12ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Inquire17ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front121ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front122ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Front123ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Inquire18ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
