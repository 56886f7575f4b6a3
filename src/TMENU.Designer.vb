Partial Class tmenu
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(tmenu))
        Me.mainMenu = New System.Windows.Forms.MenuStrip()
        Me.DataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Data10ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Data13ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Data01ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Data02ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Data03ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator()
        Me.Data04ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Data05ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator()
        Me.Data06ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.data08ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Data09ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Data11ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Data12ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Data07ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Data14ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.restToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Rest01ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Rest02ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.Rest03ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Rest04ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.Rest05ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.comeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Come01ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Come02ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.Come03ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Come04ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.saleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Sale01ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.Sale02ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.adjustToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Adjust01ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Adjust02ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.Adjust03ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.Adjust04ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.adjust05ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.dayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Day01ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Day05ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Day051ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Day052ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Day053ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Day054ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Day055ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Day07ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Day06ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Day08ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Day02ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Day03ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Day04ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front09ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front10ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front11ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front12ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FrontToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front01ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front02ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front03ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Front04ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front041ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.From042ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.From043ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.From044ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front05ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front051ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front052ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front054ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front053ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front12ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front121ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front122ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front123ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front124ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front06ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front07ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front071ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front074ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front073ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front072ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front08ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front081ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front082ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Fron083ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front09ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front10ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Front11ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TakeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TalkmgiftToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Take01ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Take02ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Take03ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.Take04ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Take05ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Take05ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Take06ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransferToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Transfer01ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Transfer02ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report01ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report02ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report021ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report022ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report023ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report024ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report03ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report031ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report032ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report033ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report04ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report05ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report051ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripSeparator()
        Me.Report052ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report053ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report054ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report055ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report056ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report057ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report058ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report059ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report059ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report06ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.report07ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report08ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Report09ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InquireToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Inquire01ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Inquire02ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Inquire05ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Inquire06ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Inquire07ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Inquire08ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Inquire09ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Inquire10ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Inquire11ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Inquire12ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Inquire13ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Inquire14ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Inquire15ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Inquire04ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Inquire03ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Inquire16ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Inquire17ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Inquire18ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Inquire19ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KeyinToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Keyin01ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Keyin02ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Keyin03ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator()
        Me.Keyin04ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator()
        Me.Keyin05ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Keyin06ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Keyin07ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Keyin08ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SystemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.System01ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.System02ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.System03ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.System04ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.System05ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.System06ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.System07ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.System08ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.System09ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.System10ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.System11ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.System12ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.System12ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Exit01ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mainMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu
        '
        Me.mainMenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        resources.ApplyResources(Me.mainMenu, "mainMenu")
        Me.mainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DataToolStripMenuItem, Me.restToolStripMenuItem, Me.comeToolStripMenuItem, Me.saleToolStripMenuItem, Me.adjustToolStripMenuItem, Me.dayToolStripMenuItem, Me.FrontToolStripMenuItem, Me.TakeToolStripMenuItem, Me.TransferToolStripMenuItem, Me.ReportToolStripMenuItem, Me.InquireToolStripMenuItem, Me.KeyinToolStripMenuItem, Me.SystemToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.mainMenu.Name = "mainMenu"
        '
        'DataToolStripMenuItem
        '
        Me.DataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Data10ToolStripMenuItem, Me.Data13ToolStripMenuItem, Me.Data01ToolStripMenuItem, Me.Data02ToolStripMenuItem, Me.Data03ToolStripMenuItem, Me.ToolStripMenuItem10, Me.Data04ToolStripMenuItem, Me.Data05ToolStripMenuItem, Me.ToolStripMenuItem11, Me.Data06ToolStripMenuItem, Me.data08ToolStripMenuItem, Me.Data09ToolStripMenuItem, Me.Data11ToolStripMenuItem, Me.Data12ToolStripMenuItem, Me.Data07ToolStripMenuItem, Me.Data14ToolStripMenuItem})
        Me.DataToolStripMenuItem.Name = "DataToolStripMenuItem"
        resources.ApplyResources(Me.DataToolStripMenuItem, "DataToolStripMenuItem")
        '
        'Data10ToolStripMenuItem
        '
        Me.Data10ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Data10ToolStripMenuItem.Name = "Data10ToolStripMenuItem"
        resources.ApplyResources(Me.Data10ToolStripMenuItem, "Data10ToolStripMenuItem")
        '
        'Data13ToolStripMenuItem
        '
        Me.Data13ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Data13ToolStripMenuItem.Name = "Data13ToolStripMenuItem"
        resources.ApplyResources(Me.Data13ToolStripMenuItem, "Data13ToolStripMenuItem")
        '
        'Data01ToolStripMenuItem
        '
        Me.Data01ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Data01ToolStripMenuItem.Name = "Data01ToolStripMenuItem"
        resources.ApplyResources(Me.Data01ToolStripMenuItem, "Data01ToolStripMenuItem")
        '
        'Data02ToolStripMenuItem
        '
        Me.Data02ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Data02ToolStripMenuItem.Name = "Data02ToolStripMenuItem"
        resources.ApplyResources(Me.Data02ToolStripMenuItem, "Data02ToolStripMenuItem")
        '
        'Data03ToolStripMenuItem
        '
        Me.Data03ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Data03ToolStripMenuItem.Name = "Data03ToolStripMenuItem"
        resources.ApplyResources(Me.Data03ToolStripMenuItem, "Data03ToolStripMenuItem")
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        resources.ApplyResources(Me.ToolStripMenuItem10, "ToolStripMenuItem10")
        '
        'Data04ToolStripMenuItem
        '
        Me.Data04ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Data04ToolStripMenuItem.Name = "Data04ToolStripMenuItem"
        resources.ApplyResources(Me.Data04ToolStripMenuItem, "Data04ToolStripMenuItem")
        '
        'Data05ToolStripMenuItem
        '
        Me.Data05ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Data05ToolStripMenuItem.Name = "Data05ToolStripMenuItem"
        resources.ApplyResources(Me.Data05ToolStripMenuItem, "Data05ToolStripMenuItem")
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        resources.ApplyResources(Me.ToolStripMenuItem11, "ToolStripMenuItem11")
        '
        'Data06ToolStripMenuItem
        '
        Me.Data06ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Data06ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.Data06ToolStripMenuItem.Name = "Data06ToolStripMenuItem"
        resources.ApplyResources(Me.Data06ToolStripMenuItem, "Data06ToolStripMenuItem")
        '
        'data08ToolStripMenuItem
        '
        Me.data08ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.data08ToolStripMenuItem.Name = "data08ToolStripMenuItem"
        resources.ApplyResources(Me.data08ToolStripMenuItem, "data08ToolStripMenuItem")
        '
        'Data09ToolStripMenuItem
        '
        Me.Data09ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Data09ToolStripMenuItem.Name = "Data09ToolStripMenuItem"
        resources.ApplyResources(Me.Data09ToolStripMenuItem, "Data09ToolStripMenuItem")
        '
        'Data11ToolStripMenuItem
        '
        Me.Data11ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Data11ToolStripMenuItem.Name = "Data11ToolStripMenuItem"
        resources.ApplyResources(Me.Data11ToolStripMenuItem, "Data11ToolStripMenuItem")
        '
        'Data12ToolStripMenuItem
        '
        Me.Data12ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Data12ToolStripMenuItem.Name = "Data12ToolStripMenuItem"
        resources.ApplyResources(Me.Data12ToolStripMenuItem, "Data12ToolStripMenuItem")
        '
        'Data07ToolStripMenuItem
        '
        Me.Data07ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Data07ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.Data07ToolStripMenuItem.Name = "Data07ToolStripMenuItem"
        resources.ApplyResources(Me.Data07ToolStripMenuItem, "Data07ToolStripMenuItem")
        '
        'Data14ToolStripMenuItem
        '
        Me.Data14ToolStripMenuItem.Name = "Data14ToolStripMenuItem"
        resources.ApplyResources(Me.Data14ToolStripMenuItem, "Data14ToolStripMenuItem")
        '
        'restToolStripMenuItem
        '
        Me.restToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Rest01ToolStripMenuItem, Me.Rest02ToolStripMenuItem, Me.ToolStripMenuItem4, Me.Rest03ToolStripMenuItem, Me.Rest04ToolStripMenuItem, Me.ToolStripMenuItem3, Me.Rest05ToolStripMenuItem})
        Me.restToolStripMenuItem.Name = "restToolStripMenuItem"
        resources.ApplyResources(Me.restToolStripMenuItem, "restToolStripMenuItem")
        '
        'Rest01ToolStripMenuItem
        '
        Me.Rest01ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Rest01ToolStripMenuItem.Name = "Rest01ToolStripMenuItem"
        resources.ApplyResources(Me.Rest01ToolStripMenuItem, "Rest01ToolStripMenuItem")
        '
        'Rest02ToolStripMenuItem
        '
        Me.Rest02ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Rest02ToolStripMenuItem.Name = "Rest02ToolStripMenuItem"
        resources.ApplyResources(Me.Rest02ToolStripMenuItem, "Rest02ToolStripMenuItem")
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        resources.ApplyResources(Me.ToolStripMenuItem4, "ToolStripMenuItem4")
        '
        'Rest03ToolStripMenuItem
        '
        Me.Rest03ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Rest03ToolStripMenuItem.Name = "Rest03ToolStripMenuItem"
        resources.ApplyResources(Me.Rest03ToolStripMenuItem, "Rest03ToolStripMenuItem")
        '
        'Rest04ToolStripMenuItem
        '
        Me.Rest04ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Rest04ToolStripMenuItem.Name = "Rest04ToolStripMenuItem"
        resources.ApplyResources(Me.Rest04ToolStripMenuItem, "Rest04ToolStripMenuItem")
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        resources.ApplyResources(Me.ToolStripMenuItem3, "ToolStripMenuItem3")
        '
        'Rest05ToolStripMenuItem
        '
        Me.Rest05ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Rest05ToolStripMenuItem.Name = "Rest05ToolStripMenuItem"
        resources.ApplyResources(Me.Rest05ToolStripMenuItem, "Rest05ToolStripMenuItem")
        '
        'comeToolStripMenuItem
        '
        Me.comeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Come01ToolStripMenuItem, Me.Come02ToolStripMenuItem, Me.ToolStripMenuItem5, Me.Come03ToolStripMenuItem, Me.Come04ToolStripMenuItem})
        Me.comeToolStripMenuItem.Name = "comeToolStripMenuItem"
        resources.ApplyResources(Me.comeToolStripMenuItem, "comeToolStripMenuItem")
        '
        'Come01ToolStripMenuItem
        '
        Me.Come01ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Come01ToolStripMenuItem.Name = "Come01ToolStripMenuItem"
        resources.ApplyResources(Me.Come01ToolStripMenuItem, "Come01ToolStripMenuItem")
        '
        'Come02ToolStripMenuItem
        '
        Me.Come02ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Come02ToolStripMenuItem.Name = "Come02ToolStripMenuItem"
        resources.ApplyResources(Me.Come02ToolStripMenuItem, "Come02ToolStripMenuItem")
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        resources.ApplyResources(Me.ToolStripMenuItem5, "ToolStripMenuItem5")
        '
        'Come03ToolStripMenuItem
        '
        Me.Come03ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Come03ToolStripMenuItem.Name = "Come03ToolStripMenuItem"
        resources.ApplyResources(Me.Come03ToolStripMenuItem, "Come03ToolStripMenuItem")
        '
        'Come04ToolStripMenuItem
        '
        Me.Come04ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Come04ToolStripMenuItem.Name = "Come04ToolStripMenuItem"
        resources.ApplyResources(Me.Come04ToolStripMenuItem, "Come04ToolStripMenuItem")
        '
        'saleToolStripMenuItem
        '
        Me.saleToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Sale01ToolStripMenuItem, Me.ToolStripMenuItem6, Me.Sale02ToolStripMenuItem})
        Me.saleToolStripMenuItem.Name = "saleToolStripMenuItem"
        resources.ApplyResources(Me.saleToolStripMenuItem, "saleToolStripMenuItem")
        '
        'Sale01ToolStripMenuItem
        '
        Me.Sale01ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Sale01ToolStripMenuItem.Name = "Sale01ToolStripMenuItem"
        resources.ApplyResources(Me.Sale01ToolStripMenuItem, "Sale01ToolStripMenuItem")
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        resources.ApplyResources(Me.ToolStripMenuItem6, "ToolStripMenuItem6")
        '
        'Sale02ToolStripMenuItem
        '
        Me.Sale02ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Sale02ToolStripMenuItem.Name = "Sale02ToolStripMenuItem"
        resources.ApplyResources(Me.Sale02ToolStripMenuItem, "Sale02ToolStripMenuItem")
        '
        'adjustToolStripMenuItem
        '
        Me.adjustToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Adjust01ToolStripMenuItem, Me.Adjust02ToolStripMenuItem, Me.ToolStripMenuItem8, Me.Adjust03ToolStripMenuItem, Me.ToolStripMenuItem7, Me.Adjust04ToolStripMenuItem, Me.adjust05ToolStripMenuItem})
        Me.adjustToolStripMenuItem.Name = "adjustToolStripMenuItem"
        resources.ApplyResources(Me.adjustToolStripMenuItem, "adjustToolStripMenuItem")
        '
        'Adjust01ToolStripMenuItem
        '
        Me.Adjust01ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Adjust01ToolStripMenuItem.Name = "Adjust01ToolStripMenuItem"
        resources.ApplyResources(Me.Adjust01ToolStripMenuItem, "Adjust01ToolStripMenuItem")
        '
        'Adjust02ToolStripMenuItem
        '
        Me.Adjust02ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Adjust02ToolStripMenuItem.Name = "Adjust02ToolStripMenuItem"
        resources.ApplyResources(Me.Adjust02ToolStripMenuItem, "Adjust02ToolStripMenuItem")
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        resources.ApplyResources(Me.ToolStripMenuItem8, "ToolStripMenuItem8")
        '
        'Adjust03ToolStripMenuItem
        '
        Me.Adjust03ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Adjust03ToolStripMenuItem.Name = "Adjust03ToolStripMenuItem"
        resources.ApplyResources(Me.Adjust03ToolStripMenuItem, "Adjust03ToolStripMenuItem")
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        resources.ApplyResources(Me.ToolStripMenuItem7, "ToolStripMenuItem7")
        '
        'Adjust04ToolStripMenuItem
        '
        Me.Adjust04ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Adjust04ToolStripMenuItem.Name = "Adjust04ToolStripMenuItem"
        resources.ApplyResources(Me.Adjust04ToolStripMenuItem, "Adjust04ToolStripMenuItem")
        '
        'adjust05ToolStripMenuItem
        '
        Me.adjust05ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.adjust05ToolStripMenuItem.Name = "adjust05ToolStripMenuItem"
        resources.ApplyResources(Me.adjust05ToolStripMenuItem, "adjust05ToolStripMenuItem")
        '
        'dayToolStripMenuItem
        '
        Me.dayToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Day01ToolStripMenuItem, Me.Day05ToolStripMenuItem, Me.Day07ToolStripMenuItem, Me.Day06ToolStripMenuItem, Me.Day08ToolStripMenuItem, Me.Day02ToolStripMenuItem, Me.Day03ToolStripMenuItem, Me.Day04ToolStripMenuItem, Me.Front09ToolStripMenuItem, Me.Front10ToolStripMenuItem1, Me.Front11ToolStripMenuItem1, Me.Front12ToolStripMenuItem1})
        Me.dayToolStripMenuItem.Name = "dayToolStripMenuItem"
        resources.ApplyResources(Me.dayToolStripMenuItem, "dayToolStripMenuItem")
        '
        'Day01ToolStripMenuItem
        '
        Me.Day01ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Day01ToolStripMenuItem.Name = "Day01ToolStripMenuItem"
        resources.ApplyResources(Me.Day01ToolStripMenuItem, "Day01ToolStripMenuItem")
        '
        'Day05ToolStripMenuItem
        '
        Me.Day05ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Day05ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Day051ToolStripMenuItem, Me.Day052ToolStripMenuItem, Me.Day053ToolStripMenuItem, Me.Day054ToolStripMenuItem, Me.Day055ToolStripMenuItem})
        Me.Day05ToolStripMenuItem.Name = "Day05ToolStripMenuItem"
        resources.ApplyResources(Me.Day05ToolStripMenuItem, "Day05ToolStripMenuItem")
        '
        'Day051ToolStripMenuItem
        '
        Me.Day051ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Day051ToolStripMenuItem.Name = "Day051ToolStripMenuItem"
        resources.ApplyResources(Me.Day051ToolStripMenuItem, "Day051ToolStripMenuItem")
        '
        'Day052ToolStripMenuItem
        '
        Me.Day052ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Day052ToolStripMenuItem.Name = "Day052ToolStripMenuItem"
        resources.ApplyResources(Me.Day052ToolStripMenuItem, "Day052ToolStripMenuItem")
        '
        'Day053ToolStripMenuItem
        '
        Me.Day053ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Day053ToolStripMenuItem.Name = "Day053ToolStripMenuItem"
        resources.ApplyResources(Me.Day053ToolStripMenuItem, "Day053ToolStripMenuItem")
        '
        'Day054ToolStripMenuItem
        '
        Me.Day054ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Day054ToolStripMenuItem.Name = "Day054ToolStripMenuItem"
        resources.ApplyResources(Me.Day054ToolStripMenuItem, "Day054ToolStripMenuItem")
        '
        'Day055ToolStripMenuItem
        '
        Me.Day055ToolStripMenuItem.Name = "Day055ToolStripMenuItem"
        resources.ApplyResources(Me.Day055ToolStripMenuItem, "Day055ToolStripMenuItem")
        '
        'Day07ToolStripMenuItem
        '
        Me.Day07ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Day07ToolStripMenuItem.Name = "Day07ToolStripMenuItem"
        resources.ApplyResources(Me.Day07ToolStripMenuItem, "Day07ToolStripMenuItem")
        '
        'Day06ToolStripMenuItem
        '
        Me.Day06ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Day06ToolStripMenuItem.Name = "Day06ToolStripMenuItem"
        resources.ApplyResources(Me.Day06ToolStripMenuItem, "Day06ToolStripMenuItem")
        '
        'Day08ToolStripMenuItem
        '
        Me.Day08ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Day08ToolStripMenuItem.Name = "Day08ToolStripMenuItem"
        resources.ApplyResources(Me.Day08ToolStripMenuItem, "Day08ToolStripMenuItem")
        '
        'Day02ToolStripMenuItem
        '
        Me.Day02ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Day02ToolStripMenuItem.Name = "Day02ToolStripMenuItem"
        resources.ApplyResources(Me.Day02ToolStripMenuItem, "Day02ToolStripMenuItem")
        '
        'Day03ToolStripMenuItem
        '
        Me.Day03ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Day03ToolStripMenuItem.Name = "Day03ToolStripMenuItem"
        resources.ApplyResources(Me.Day03ToolStripMenuItem, "Day03ToolStripMenuItem")
        '
        'Day04ToolStripMenuItem
        '
        Me.Day04ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Day04ToolStripMenuItem.Name = "Day04ToolStripMenuItem"
        resources.ApplyResources(Me.Day04ToolStripMenuItem, "Day04ToolStripMenuItem")
        '
        'Front09ToolStripMenuItem
        '
        Me.Front09ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front09ToolStripMenuItem.Name = "Front09ToolStripMenuItem"
        resources.ApplyResources(Me.Front09ToolStripMenuItem, "Front09ToolStripMenuItem")
        '
        'Front10ToolStripMenuItem1
        '
        Me.Front10ToolStripMenuItem1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front10ToolStripMenuItem1.Name = "Front10ToolStripMenuItem1"
        resources.ApplyResources(Me.Front10ToolStripMenuItem1, "Front10ToolStripMenuItem1")
        '
        'Front11ToolStripMenuItem1
        '
        Me.Front11ToolStripMenuItem1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front11ToolStripMenuItem1.Name = "Front11ToolStripMenuItem1"
        resources.ApplyResources(Me.Front11ToolStripMenuItem1, "Front11ToolStripMenuItem1")
        '
        'Front12ToolStripMenuItem1
        '
        Me.Front12ToolStripMenuItem1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front12ToolStripMenuItem1.Name = "Front12ToolStripMenuItem1"
        resources.ApplyResources(Me.Front12ToolStripMenuItem1, "Front12ToolStripMenuItem1")
        '
        'FrontToolStripMenuItem
        '
        Me.FrontToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Front01ToolStripMenuItem, Me.Front02ToolStripMenuItem, Me.Front03ToolStripMenuItem, Me.ToolStripMenuItem2, Me.Front04ToolStripMenuItem, Me.Front05ToolStripMenuItem, Me.Front12ToolStripMenuItem, Me.Front06ToolStripMenuItem, Me.Front07ToolStripMenuItem, Me.Front08ToolStripMenuItem, Me.Front09ToolStripMenuItem1, Me.Front10ToolStripMenuItem, Me.Front11ToolStripMenuItem})
        Me.FrontToolStripMenuItem.Name = "FrontToolStripMenuItem"
        resources.ApplyResources(Me.FrontToolStripMenuItem, "FrontToolStripMenuItem")
        '
        'Front01ToolStripMenuItem
        '
        Me.Front01ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front01ToolStripMenuItem.Name = "Front01ToolStripMenuItem"
        resources.ApplyResources(Me.Front01ToolStripMenuItem, "Front01ToolStripMenuItem")
        '
        'Front02ToolStripMenuItem
        '
        Me.Front02ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front02ToolStripMenuItem.Name = "Front02ToolStripMenuItem"
        resources.ApplyResources(Me.Front02ToolStripMenuItem, "Front02ToolStripMenuItem")
        '
        'Front03ToolStripMenuItem
        '
        Me.Front03ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front03ToolStripMenuItem.Name = "Front03ToolStripMenuItem"
        resources.ApplyResources(Me.Front03ToolStripMenuItem, "Front03ToolStripMenuItem")
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        'Front04ToolStripMenuItem
        '
        Me.Front04ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front04ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Front041ToolStripMenuItem, Me.From042ToolStripMenuItem, Me.From043ToolStripMenuItem, Me.From044ToolStripMenuItem})
        Me.Front04ToolStripMenuItem.Name = "Front04ToolStripMenuItem"
        resources.ApplyResources(Me.Front04ToolStripMenuItem, "Front04ToolStripMenuItem")
        '
        'Front041ToolStripMenuItem
        '
        Me.Front041ToolStripMenuItem.Name = "Front041ToolStripMenuItem"
        resources.ApplyResources(Me.Front041ToolStripMenuItem, "Front041ToolStripMenuItem")
        '
        'From042ToolStripMenuItem
        '
        Me.From042ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.From042ToolStripMenuItem.Name = "From042ToolStripMenuItem"
        resources.ApplyResources(Me.From042ToolStripMenuItem, "From042ToolStripMenuItem")
        '
        'From043ToolStripMenuItem
        '
        Me.From043ToolStripMenuItem.BackColor = System.Drawing.Color.Blue
        Me.From043ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.From043ToolStripMenuItem.Name = "From043ToolStripMenuItem"
        resources.ApplyResources(Me.From043ToolStripMenuItem, "From043ToolStripMenuItem")
        '
        'From044ToolStripMenuItem
        '
        Me.From044ToolStripMenuItem.Name = "From044ToolStripMenuItem"
        resources.ApplyResources(Me.From044ToolStripMenuItem, "From044ToolStripMenuItem")
        '
        'Front05ToolStripMenuItem
        '
        Me.Front05ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front05ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Front051ToolStripMenuItem, Me.Front052ToolStripMenuItem, Me.Front054ToolStripMenuItem, Me.Front053ToolStripMenuItem})
        Me.Front05ToolStripMenuItem.Name = "Front05ToolStripMenuItem"
        resources.ApplyResources(Me.Front05ToolStripMenuItem, "Front05ToolStripMenuItem")
        '
        'Front051ToolStripMenuItem
        '
        Me.Front051ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front051ToolStripMenuItem.Name = "Front051ToolStripMenuItem"
        resources.ApplyResources(Me.Front051ToolStripMenuItem, "Front051ToolStripMenuItem")
        '
        'Front052ToolStripMenuItem
        '
        Me.Front052ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front052ToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.Front052ToolStripMenuItem.Name = "Front052ToolStripMenuItem"
        resources.ApplyResources(Me.Front052ToolStripMenuItem, "Front052ToolStripMenuItem")
        '
        'Front054ToolStripMenuItem
        '
        Me.Front054ToolStripMenuItem.Name = "Front054ToolStripMenuItem"
        resources.ApplyResources(Me.Front054ToolStripMenuItem, "Front054ToolStripMenuItem")
        '
        'Front053ToolStripMenuItem
        '
        Me.Front053ToolStripMenuItem.Name = "Front053ToolStripMenuItem"
        resources.ApplyResources(Me.Front053ToolStripMenuItem, "Front053ToolStripMenuItem")
        '
        'Front12ToolStripMenuItem
        '
        Me.Front12ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front12ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Front121ToolStripMenuItem, Me.Front122ToolStripMenuItem, Me.Front123ToolStripMenuItem, Me.Front124ToolStripMenuItem})
        Me.Front12ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.Front12ToolStripMenuItem.Name = "Front12ToolStripMenuItem"
        resources.ApplyResources(Me.Front12ToolStripMenuItem, "Front12ToolStripMenuItem")
        '
        'Front121ToolStripMenuItem
        '
        Me.Front121ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front121ToolStripMenuItem.Name = "Front121ToolStripMenuItem"
        resources.ApplyResources(Me.Front121ToolStripMenuItem, "Front121ToolStripMenuItem")
        '
        'Front122ToolStripMenuItem
        '
        Me.Front122ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front122ToolStripMenuItem.Name = "Front122ToolStripMenuItem"
        resources.ApplyResources(Me.Front122ToolStripMenuItem, "Front122ToolStripMenuItem")
        '
        'Front123ToolStripMenuItem
        '
        Me.Front123ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front123ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.Front123ToolStripMenuItem.Name = "Front123ToolStripMenuItem"
        resources.ApplyResources(Me.Front123ToolStripMenuItem, "Front123ToolStripMenuItem")
        '
        'Front124ToolStripMenuItem
        '
        Me.Front124ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front124ToolStripMenuItem.Name = "Front124ToolStripMenuItem"
        resources.ApplyResources(Me.Front124ToolStripMenuItem, "Front124ToolStripMenuItem")
        '
        'Front06ToolStripMenuItem
        '
        Me.Front06ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front06ToolStripMenuItem.Name = "Front06ToolStripMenuItem"
        resources.ApplyResources(Me.Front06ToolStripMenuItem, "Front06ToolStripMenuItem")
        '
        'Front07ToolStripMenuItem
        '
        Me.Front07ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front07ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Front071ToolStripMenuItem, Me.Front074ToolStripMenuItem, Me.Front073ToolStripMenuItem, Me.Front072ToolStripMenuItem})
        Me.Front07ToolStripMenuItem.Name = "Front07ToolStripMenuItem"
        resources.ApplyResources(Me.Front07ToolStripMenuItem, "Front07ToolStripMenuItem")
        '
        'Front071ToolStripMenuItem
        '
        Me.Front071ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front071ToolStripMenuItem.Name = "Front071ToolStripMenuItem"
        resources.ApplyResources(Me.Front071ToolStripMenuItem, "Front071ToolStripMenuItem")
        '
        'Front074ToolStripMenuItem
        '
        Me.Front074ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front074ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.Front074ToolStripMenuItem.Name = "Front074ToolStripMenuItem"
        resources.ApplyResources(Me.Front074ToolStripMenuItem, "Front074ToolStripMenuItem")
        '
        'Front073ToolStripMenuItem
        '
        Me.Front073ToolStripMenuItem.BackColor = System.Drawing.Color.White
        Me.Front073ToolStripMenuItem.Name = "Front073ToolStripMenuItem"
        resources.ApplyResources(Me.Front073ToolStripMenuItem, "Front073ToolStripMenuItem")
        '
        'Front072ToolStripMenuItem
        '
        Me.Front072ToolStripMenuItem.Name = "Front072ToolStripMenuItem"
        resources.ApplyResources(Me.Front072ToolStripMenuItem, "Front072ToolStripMenuItem")
        '
        'Front08ToolStripMenuItem
        '
        Me.Front08ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front08ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Front081ToolStripMenuItem, Me.Front082ToolStripMenuItem, Me.Fron083ToolStripMenuItem})
        Me.Front08ToolStripMenuItem.Name = "Front08ToolStripMenuItem"
        resources.ApplyResources(Me.Front08ToolStripMenuItem, "Front08ToolStripMenuItem")
        '
        'Front081ToolStripMenuItem
        '
        Me.Front081ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front081ToolStripMenuItem.Name = "Front081ToolStripMenuItem"
        resources.ApplyResources(Me.Front081ToolStripMenuItem, "Front081ToolStripMenuItem")
        '
        'Front082ToolStripMenuItem
        '
        Me.Front082ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front082ToolStripMenuItem.Name = "Front082ToolStripMenuItem"
        resources.ApplyResources(Me.Front082ToolStripMenuItem, "Front082ToolStripMenuItem")
        '
        'Fron083ToolStripMenuItem
        '
        Me.Fron083ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Fron083ToolStripMenuItem.Name = "Fron083ToolStripMenuItem"
        resources.ApplyResources(Me.Fron083ToolStripMenuItem, "Fron083ToolStripMenuItem")
        '
        'Front09ToolStripMenuItem1
        '
        Me.Front09ToolStripMenuItem1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front09ToolStripMenuItem1.Name = "Front09ToolStripMenuItem1"
        resources.ApplyResources(Me.Front09ToolStripMenuItem1, "Front09ToolStripMenuItem1")
        '
        'Front10ToolStripMenuItem
        '
        Me.Front10ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front10ToolStripMenuItem.Name = "Front10ToolStripMenuItem"
        resources.ApplyResources(Me.Front10ToolStripMenuItem, "Front10ToolStripMenuItem")
        '
        'Front11ToolStripMenuItem
        '
        Me.Front11ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Front11ToolStripMenuItem.Name = "Front11ToolStripMenuItem"
        resources.ApplyResources(Me.Front11ToolStripMenuItem, "Front11ToolStripMenuItem")
        '
        'TakeToolStripMenuItem
        '
        Me.TakeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TalkmgiftToolStripMenuItem, Me.Take01ToolStripMenuItem, Me.Take02ToolStripMenuItem, Me.Take03ToolStripMenuItem, Me.ToolStripMenuItem9, Me.Take04ToolStripMenuItem, Me.Take05ToolStripMenuItem, Me.Take05ToolStripMenuItem1, Me.Take06ToolStripMenuItem})
        Me.TakeToolStripMenuItem.Name = "TakeToolStripMenuItem"
        resources.ApplyResources(Me.TakeToolStripMenuItem, "TakeToolStripMenuItem")
        '
        'TalkmgiftToolStripMenuItem
        '
        Me.TalkmgiftToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TalkmgiftToolStripMenuItem.Name = "TalkmgiftToolStripMenuItem"
        resources.ApplyResources(Me.TalkmgiftToolStripMenuItem, "TalkmgiftToolStripMenuItem")
        '
        'Take01ToolStripMenuItem
        '
        Me.Take01ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Take01ToolStripMenuItem.Name = "Take01ToolStripMenuItem"
        resources.ApplyResources(Me.Take01ToolStripMenuItem, "Take01ToolStripMenuItem")
        '
        'Take02ToolStripMenuItem
        '
        Me.Take02ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Take02ToolStripMenuItem.Name = "Take02ToolStripMenuItem"
        resources.ApplyResources(Me.Take02ToolStripMenuItem, "Take02ToolStripMenuItem")
        '
        'Take03ToolStripMenuItem
        '
        Me.Take03ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Take03ToolStripMenuItem.Name = "Take03ToolStripMenuItem"
        resources.ApplyResources(Me.Take03ToolStripMenuItem, "Take03ToolStripMenuItem")
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        resources.ApplyResources(Me.ToolStripMenuItem9, "ToolStripMenuItem9")
        '
        'Take04ToolStripMenuItem
        '
        Me.Take04ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Take04ToolStripMenuItem.Name = "Take04ToolStripMenuItem"
        resources.ApplyResources(Me.Take04ToolStripMenuItem, "Take04ToolStripMenuItem")
        '
        'Take05ToolStripMenuItem
        '
        Me.Take05ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Take05ToolStripMenuItem.Name = "Take05ToolStripMenuItem"
        resources.ApplyResources(Me.Take05ToolStripMenuItem, "Take05ToolStripMenuItem")
        '
        'Take05ToolStripMenuItem1
        '
        Me.Take05ToolStripMenuItem1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Take05ToolStripMenuItem1.Name = "Take05ToolStripMenuItem1"
        resources.ApplyResources(Me.Take05ToolStripMenuItem1, "Take05ToolStripMenuItem1")
        '
        'Take06ToolStripMenuItem
        '
        Me.Take06ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Take06ToolStripMenuItem.Name = "Take06ToolStripMenuItem"
        resources.ApplyResources(Me.Take06ToolStripMenuItem, "Take06ToolStripMenuItem")
        Me.Take06ToolStripMenuItem.Tag = ""
        '
        'TransferToolStripMenuItem
        '
        Me.TransferToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Transfer01ToolStripMenuItem, Me.ToolStripMenuItem1, Me.Transfer02ToolStripMenuItem})
        Me.TransferToolStripMenuItem.Name = "TransferToolStripMenuItem"
        resources.ApplyResources(Me.TransferToolStripMenuItem, "TransferToolStripMenuItem")
        '
        'Transfer01ToolStripMenuItem
        '
        Me.Transfer01ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Transfer01ToolStripMenuItem.Name = "Transfer01ToolStripMenuItem"
        resources.ApplyResources(Me.Transfer01ToolStripMenuItem, "Transfer01ToolStripMenuItem")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'Transfer02ToolStripMenuItem
        '
        Me.Transfer02ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Transfer02ToolStripMenuItem.Name = "Transfer02ToolStripMenuItem"
        resources.ApplyResources(Me.Transfer02ToolStripMenuItem, "Transfer02ToolStripMenuItem")
        '
        'ReportToolStripMenuItem
        '
        Me.ReportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Report01ToolStripMenuItem, Me.Report02ToolStripMenuItem, Me.Report03ToolStripMenuItem, Me.Report04ToolStripMenuItem, Me.Report05ToolStripMenuItem, Me.Report06ToolStripMenuItem, Me.report07ToolStripMenuItem, Me.Report08ToolStripMenuItem, Me.Report09ToolStripMenuItem})
        Me.ReportToolStripMenuItem.Name = "ReportToolStripMenuItem"
        resources.ApplyResources(Me.ReportToolStripMenuItem, "ReportToolStripMenuItem")
        '
        'Report01ToolStripMenuItem
        '
        Me.Report01ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Report01ToolStripMenuItem.Name = "Report01ToolStripMenuItem"
        resources.ApplyResources(Me.Report01ToolStripMenuItem, "Report01ToolStripMenuItem")
        '
        'Report02ToolStripMenuItem
        '
        Me.Report02ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Report02ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Report021ToolStripMenuItem, Me.Report022ToolStripMenuItem, Me.Report023ToolStripMenuItem, Me.Report024ToolStripMenuItem, Me.ToolStripMenuItem15})
        Me.Report02ToolStripMenuItem.Name = "Report02ToolStripMenuItem"
        resources.ApplyResources(Me.Report02ToolStripMenuItem, "Report02ToolStripMenuItem")
        '
        'Report021ToolStripMenuItem
        '
        Me.Report021ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Report021ToolStripMenuItem.Name = "Report021ToolStripMenuItem"
        resources.ApplyResources(Me.Report021ToolStripMenuItem, "Report021ToolStripMenuItem")
        '
        'Report022ToolStripMenuItem
        '
        Me.Report022ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Report022ToolStripMenuItem.Name = "Report022ToolStripMenuItem"
        resources.ApplyResources(Me.Report022ToolStripMenuItem, "Report022ToolStripMenuItem")
        '
        'Report023ToolStripMenuItem
        '
        Me.Report023ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Report023ToolStripMenuItem.Name = "Report023ToolStripMenuItem"
        resources.ApplyResources(Me.Report023ToolStripMenuItem, "Report023ToolStripMenuItem")
        '
        'Report024ToolStripMenuItem
        '
        Me.Report024ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Report024ToolStripMenuItem.Name = "Report024ToolStripMenuItem"
        resources.ApplyResources(Me.Report024ToolStripMenuItem, "Report024ToolStripMenuItem")
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        resources.ApplyResources(Me.ToolStripMenuItem15, "ToolStripMenuItem15")
        '
        'Report03ToolStripMenuItem
        '
        Me.Report03ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Report03ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Report031ToolStripMenuItem, Me.Report032ToolStripMenuItem, Me.Report033ToolStripMenuItem})
        Me.Report03ToolStripMenuItem.Name = "Report03ToolStripMenuItem"
        resources.ApplyResources(Me.Report03ToolStripMenuItem, "Report03ToolStripMenuItem")
        '
        'Report031ToolStripMenuItem
        '
        Me.Report031ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Report031ToolStripMenuItem.Name = "Report031ToolStripMenuItem"
        resources.ApplyResources(Me.Report031ToolStripMenuItem, "Report031ToolStripMenuItem")
        '
        'Report032ToolStripMenuItem
        '
        Me.Report032ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Report032ToolStripMenuItem.Name = "Report032ToolStripMenuItem"
        resources.ApplyResources(Me.Report032ToolStripMenuItem, "Report032ToolStripMenuItem")
        '
        'Report033ToolStripMenuItem
        '
        Me.Report033ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Report033ToolStripMenuItem.Name = "Report033ToolStripMenuItem"
        resources.ApplyResources(Me.Report033ToolStripMenuItem, "Report033ToolStripMenuItem")
        Me.Report033ToolStripMenuItem.Tag = ""
        '
        'Report04ToolStripMenuItem
        '
        Me.Report04ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Report04ToolStripMenuItem.Name = "Report04ToolStripMenuItem"
        resources.ApplyResources(Me.Report04ToolStripMenuItem, "Report04ToolStripMenuItem")
        '
        'Report05ToolStripMenuItem
        '
        Me.Report05ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Report05ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Report051ToolStripMenuItem, Me.ToolStripMenuItem14, Me.Report052ToolStripMenuItem, Me.Report053ToolStripMenuItem, Me.Report054ToolStripMenuItem, Me.Report055ToolStripMenuItem, Me.Report056ToolStripMenuItem, Me.Report057ToolStripMenuItem, Me.Report058ToolStripMenuItem, Me.Report059ToolStripMenuItem, Me.Report059ToolStripMenuItem1})
        Me.Report05ToolStripMenuItem.Name = "Report05ToolStripMenuItem"
        resources.ApplyResources(Me.Report05ToolStripMenuItem, "Report05ToolStripMenuItem")
        '
        'Report051ToolStripMenuItem
        '
        Me.Report051ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Report051ToolStripMenuItem.Name = "Report051ToolStripMenuItem"
        resources.ApplyResources(Me.Report051ToolStripMenuItem, "Report051ToolStripMenuItem")
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        resources.ApplyResources(Me.ToolStripMenuItem14, "ToolStripMenuItem14")
        '
        'Report052ToolStripMenuItem
        '
        Me.Report052ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Report052ToolStripMenuItem.Name = "Report052ToolStripMenuItem"
        resources.ApplyResources(Me.Report052ToolStripMenuItem, "Report052ToolStripMenuItem")
        '
        'Report053ToolStripMenuItem
        '
        Me.Report053ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Report053ToolStripMenuItem.Name = "Report053ToolStripMenuItem"
        resources.ApplyResources(Me.Report053ToolStripMenuItem, "Report053ToolStripMenuItem")
        '
        'Report054ToolStripMenuItem
        '
        Me.Report054ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Report054ToolStripMenuItem.Name = "Report054ToolStripMenuItem"
        resources.ApplyResources(Me.Report054ToolStripMenuItem, "Report054ToolStripMenuItem")
        '
        'Report055ToolStripMenuItem
        '
        Me.Report055ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Report055ToolStripMenuItem.Name = "Report055ToolStripMenuItem"
        resources.ApplyResources(Me.Report055ToolStripMenuItem, "Report055ToolStripMenuItem")
        '
        'Report056ToolStripMenuItem
        '
        Me.Report056ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Report056ToolStripMenuItem.Name = "Report056ToolStripMenuItem"
        resources.ApplyResources(Me.Report056ToolStripMenuItem, "Report056ToolStripMenuItem")
        '
        'Report057ToolStripMenuItem
        '
        Me.Report057ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Report057ToolStripMenuItem.Name = "Report057ToolStripMenuItem"
        resources.ApplyResources(Me.Report057ToolStripMenuItem, "Report057ToolStripMenuItem")
        '
        'Report058ToolStripMenuItem
        '
        Me.Report058ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Report058ToolStripMenuItem.Name = "Report058ToolStripMenuItem"
        resources.ApplyResources(Me.Report058ToolStripMenuItem, "Report058ToolStripMenuItem")
        '
        'Report059ToolStripMenuItem
        '
        Me.Report059ToolStripMenuItem.Name = "Report059ToolStripMenuItem"
        resources.ApplyResources(Me.Report059ToolStripMenuItem, "Report059ToolStripMenuItem")
        '
        'Report059ToolStripMenuItem1
        '
        Me.Report059ToolStripMenuItem1.Name = "Report059ToolStripMenuItem1"
        resources.ApplyResources(Me.Report059ToolStripMenuItem1, "Report059ToolStripMenuItem1")
        '
        'Report06ToolStripMenuItem
        '
        Me.Report06ToolStripMenuItem.Name = "Report06ToolStripMenuItem"
        resources.ApplyResources(Me.Report06ToolStripMenuItem, "Report06ToolStripMenuItem")
        '
        'report07ToolStripMenuItem
        '
        Me.report07ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.report07ToolStripMenuItem.Name = "report07ToolStripMenuItem"
        resources.ApplyResources(Me.report07ToolStripMenuItem, "report07ToolStripMenuItem")
        '
        'Report08ToolStripMenuItem
        '
        Me.Report08ToolStripMenuItem.Name = "Report08ToolStripMenuItem"
        resources.ApplyResources(Me.Report08ToolStripMenuItem, "Report08ToolStripMenuItem")
        '
        'Report09ToolStripMenuItem
        '
        Me.Report09ToolStripMenuItem.Name = "Report09ToolStripMenuItem"
        resources.ApplyResources(Me.Report09ToolStripMenuItem, "Report09ToolStripMenuItem")
        '
        'InquireToolStripMenuItem
        '
        Me.InquireToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Inquire01ToolStripMenuItem, Me.Inquire02ToolStripMenuItem, Me.Inquire05ToolStripMenuItem, Me.Inquire06ToolStripMenuItem, Me.Inquire07ToolStripMenuItem, Me.Inquire08ToolStripMenuItem, Me.Inquire09ToolStripMenuItem, Me.Inquire10ToolStripMenuItem, Me.Inquire11ToolStripMenuItem, Me.Inquire12ToolStripMenuItem, Me.Inquire13ToolStripMenuItem, Me.Inquire14ToolStripMenuItem, Me.Inquire15ToolStripMenuItem, Me.Inquire04ToolStripMenuItem, Me.Inquire03ToolStripMenuItem, Me.Inquire16ToolStripMenuItem, Me.Inquire17ToolStripMenuItem, Me.Inquire18ToolStripMenuItem, Me.Inquire19ToolStripMenuItem})
        Me.InquireToolStripMenuItem.Name = "InquireToolStripMenuItem"
        resources.ApplyResources(Me.InquireToolStripMenuItem, "InquireToolStripMenuItem")
        '
        'Inquire01ToolStripMenuItem
        '
        Me.Inquire01ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Inquire01ToolStripMenuItem.Name = "Inquire01ToolStripMenuItem"
        resources.ApplyResources(Me.Inquire01ToolStripMenuItem, "Inquire01ToolStripMenuItem")
        '
        'Inquire02ToolStripMenuItem
        '
        Me.Inquire02ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Inquire02ToolStripMenuItem.Name = "Inquire02ToolStripMenuItem"
        resources.ApplyResources(Me.Inquire02ToolStripMenuItem, "Inquire02ToolStripMenuItem")
        '
        'Inquire05ToolStripMenuItem
        '
        Me.Inquire05ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Inquire05ToolStripMenuItem.Name = "Inquire05ToolStripMenuItem"
        resources.ApplyResources(Me.Inquire05ToolStripMenuItem, "Inquire05ToolStripMenuItem")
        '
        'Inquire06ToolStripMenuItem
        '
        Me.Inquire06ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Inquire06ToolStripMenuItem.Name = "Inquire06ToolStripMenuItem"
        resources.ApplyResources(Me.Inquire06ToolStripMenuItem, "Inquire06ToolStripMenuItem")
        '
        'Inquire07ToolStripMenuItem
        '
        Me.Inquire07ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Inquire07ToolStripMenuItem.Name = "Inquire07ToolStripMenuItem"
        resources.ApplyResources(Me.Inquire07ToolStripMenuItem, "Inquire07ToolStripMenuItem")
        '
        'Inquire08ToolStripMenuItem
        '
        Me.Inquire08ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Inquire08ToolStripMenuItem.Name = "Inquire08ToolStripMenuItem"
        resources.ApplyResources(Me.Inquire08ToolStripMenuItem, "Inquire08ToolStripMenuItem")
        '
        'Inquire09ToolStripMenuItem
        '
        Me.Inquire09ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Inquire09ToolStripMenuItem.Name = "Inquire09ToolStripMenuItem"
        resources.ApplyResources(Me.Inquire09ToolStripMenuItem, "Inquire09ToolStripMenuItem")
        '
        'Inquire10ToolStripMenuItem
        '
        Me.Inquire10ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Inquire10ToolStripMenuItem.Name = "Inquire10ToolStripMenuItem"
        resources.ApplyResources(Me.Inquire10ToolStripMenuItem, "Inquire10ToolStripMenuItem")
        '
        'Inquire11ToolStripMenuItem
        '
        Me.Inquire11ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Inquire11ToolStripMenuItem.Name = "Inquire11ToolStripMenuItem"
        resources.ApplyResources(Me.Inquire11ToolStripMenuItem, "Inquire11ToolStripMenuItem")
        '
        'Inquire12ToolStripMenuItem
        '
        Me.Inquire12ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Inquire12ToolStripMenuItem.Name = "Inquire12ToolStripMenuItem"
        resources.ApplyResources(Me.Inquire12ToolStripMenuItem, "Inquire12ToolStripMenuItem")
        '
        'Inquire13ToolStripMenuItem
        '
        Me.Inquire13ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Inquire13ToolStripMenuItem.Name = "Inquire13ToolStripMenuItem"
        resources.ApplyResources(Me.Inquire13ToolStripMenuItem, "Inquire13ToolStripMenuItem")
        Me.Inquire13ToolStripMenuItem.Tag = ""
        '
        'Inquire14ToolStripMenuItem
        '
        Me.Inquire14ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Inquire14ToolStripMenuItem.Name = "Inquire14ToolStripMenuItem"
        resources.ApplyResources(Me.Inquire14ToolStripMenuItem, "Inquire14ToolStripMenuItem")
        '
        'Inquire15ToolStripMenuItem
        '
        Me.Inquire15ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Inquire15ToolStripMenuItem.Name = "Inquire15ToolStripMenuItem"
        resources.ApplyResources(Me.Inquire15ToolStripMenuItem, "Inquire15ToolStripMenuItem")
        '
        'Inquire04ToolStripMenuItem
        '
        Me.Inquire04ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Inquire04ToolStripMenuItem.Name = "Inquire04ToolStripMenuItem"
        resources.ApplyResources(Me.Inquire04ToolStripMenuItem, "Inquire04ToolStripMenuItem")
        '
        'Inquire03ToolStripMenuItem
        '
        Me.Inquire03ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Inquire03ToolStripMenuItem.Name = "Inquire03ToolStripMenuItem"
        resources.ApplyResources(Me.Inquire03ToolStripMenuItem, "Inquire03ToolStripMenuItem")
        '
        'Inquire16ToolStripMenuItem
        '
        Me.Inquire16ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Inquire16ToolStripMenuItem.Name = "Inquire16ToolStripMenuItem"
        resources.ApplyResources(Me.Inquire16ToolStripMenuItem, "Inquire16ToolStripMenuItem")
        '
        'Inquire17ToolStripMenuItem
        '
        Me.Inquire17ToolStripMenuItem.Name = "Inquire17ToolStripMenuItem"
        resources.ApplyResources(Me.Inquire17ToolStripMenuItem, "Inquire17ToolStripMenuItem")
        '
        'Inquire18ToolStripMenuItem
        '
        Me.Inquire18ToolStripMenuItem.Name = "Inquire18ToolStripMenuItem"
        resources.ApplyResources(Me.Inquire18ToolStripMenuItem, "Inquire18ToolStripMenuItem")
        '
        'Inquire19ToolStripMenuItem
        '
        Me.Inquire19ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Inquire19ToolStripMenuItem.Name = "Inquire19ToolStripMenuItem"
        resources.ApplyResources(Me.Inquire19ToolStripMenuItem, "Inquire19ToolStripMenuItem")
        '
        'KeyinToolStripMenuItem
        '
        Me.KeyinToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Keyin01ToolStripMenuItem, Me.Keyin02ToolStripMenuItem, Me.Keyin03ToolStripMenuItem, Me.ToolStripMenuItem12, Me.Keyin04ToolStripMenuItem, Me.ToolStripMenuItem13, Me.Keyin05ToolStripMenuItem, Me.Keyin06ToolStripMenuItem, Me.Keyin07ToolStripMenuItem, Me.Keyin08ToolStripMenuItem})
        Me.KeyinToolStripMenuItem.Name = "KeyinToolStripMenuItem"
        resources.ApplyResources(Me.KeyinToolStripMenuItem, "KeyinToolStripMenuItem")
        '
        'Keyin01ToolStripMenuItem
        '
        Me.Keyin01ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Keyin01ToolStripMenuItem.Name = "Keyin01ToolStripMenuItem"
        resources.ApplyResources(Me.Keyin01ToolStripMenuItem, "Keyin01ToolStripMenuItem")
        '
        'Keyin02ToolStripMenuItem
        '
        Me.Keyin02ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Keyin02ToolStripMenuItem.Name = "Keyin02ToolStripMenuItem"
        resources.ApplyResources(Me.Keyin02ToolStripMenuItem, "Keyin02ToolStripMenuItem")
        '
        'Keyin03ToolStripMenuItem
        '
        Me.Keyin03ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Keyin03ToolStripMenuItem.Name = "Keyin03ToolStripMenuItem"
        resources.ApplyResources(Me.Keyin03ToolStripMenuItem, "Keyin03ToolStripMenuItem")
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        resources.ApplyResources(Me.ToolStripMenuItem12, "ToolStripMenuItem12")
        '
        'Keyin04ToolStripMenuItem
        '
        Me.Keyin04ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Keyin04ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.Keyin04ToolStripMenuItem.Name = "Keyin04ToolStripMenuItem"
        resources.ApplyResources(Me.Keyin04ToolStripMenuItem, "Keyin04ToolStripMenuItem")
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        resources.ApplyResources(Me.ToolStripMenuItem13, "ToolStripMenuItem13")
        '
        'Keyin05ToolStripMenuItem
        '
        Me.Keyin05ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Keyin05ToolStripMenuItem.ForeColor = System.Drawing.Color.White
        Me.Keyin05ToolStripMenuItem.Name = "Keyin05ToolStripMenuItem"
        resources.ApplyResources(Me.Keyin05ToolStripMenuItem, "Keyin05ToolStripMenuItem")
        '
        'Keyin06ToolStripMenuItem
        '
        Me.Keyin06ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Keyin06ToolStripMenuItem.Name = "Keyin06ToolStripMenuItem"
        resources.ApplyResources(Me.Keyin06ToolStripMenuItem, "Keyin06ToolStripMenuItem")
        '
        'Keyin07ToolStripMenuItem
        '
        Me.Keyin07ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Keyin07ToolStripMenuItem.Name = "Keyin07ToolStripMenuItem"
        resources.ApplyResources(Me.Keyin07ToolStripMenuItem, "Keyin07ToolStripMenuItem")
        '
        'Keyin08ToolStripMenuItem
        '
        Me.Keyin08ToolStripMenuItem.Name = "Keyin08ToolStripMenuItem"
        resources.ApplyResources(Me.Keyin08ToolStripMenuItem, "Keyin08ToolStripMenuItem")
        '
        'SystemToolStripMenuItem
        '
        Me.SystemToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.System01ToolStripMenuItem, Me.System02ToolStripMenuItem, Me.System03ToolStripMenuItem, Me.System04ToolStripMenuItem, Me.System05ToolStripMenuItem, Me.System06ToolStripMenuItem, Me.System07ToolStripMenuItem, Me.System08ToolStripMenuItem1, Me.System09ToolStripMenuItem, Me.System10ToolStripMenuItem, Me.System11ToolStripMenuItem, Me.System12ToolStripMenuItem, Me.System12ToolStripMenuItem1})
        Me.SystemToolStripMenuItem.Name = "SystemToolStripMenuItem"
        resources.ApplyResources(Me.SystemToolStripMenuItem, "SystemToolStripMenuItem")
        '
        'System01ToolStripMenuItem
        '
        Me.System01ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.System01ToolStripMenuItem.Name = "System01ToolStripMenuItem"
        resources.ApplyResources(Me.System01ToolStripMenuItem, "System01ToolStripMenuItem")
        Me.System01ToolStripMenuItem.Tag = ""
        '
        'System02ToolStripMenuItem
        '
        Me.System02ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.System02ToolStripMenuItem.Name = "System02ToolStripMenuItem"
        resources.ApplyResources(Me.System02ToolStripMenuItem, "System02ToolStripMenuItem")
        '
        'System03ToolStripMenuItem
        '
        Me.System03ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.System03ToolStripMenuItem.Name = "System03ToolStripMenuItem"
        resources.ApplyResources(Me.System03ToolStripMenuItem, "System03ToolStripMenuItem")
        Me.System03ToolStripMenuItem.Tag = ""
        '
        'System04ToolStripMenuItem
        '
        Me.System04ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.System04ToolStripMenuItem.Name = "System04ToolStripMenuItem"
        resources.ApplyResources(Me.System04ToolStripMenuItem, "System04ToolStripMenuItem")
        '
        'System05ToolStripMenuItem
        '
        Me.System05ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.System05ToolStripMenuItem.Name = "System05ToolStripMenuItem"
        resources.ApplyResources(Me.System05ToolStripMenuItem, "System05ToolStripMenuItem")
        '
        'System06ToolStripMenuItem
        '
        Me.System06ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.System06ToolStripMenuItem.Name = "System06ToolStripMenuItem"
        resources.ApplyResources(Me.System06ToolStripMenuItem, "System06ToolStripMenuItem")
        '
        'System07ToolStripMenuItem
        '
        Me.System07ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.System07ToolStripMenuItem.Name = "System07ToolStripMenuItem"
        resources.ApplyResources(Me.System07ToolStripMenuItem, "System07ToolStripMenuItem")
        '
        'System08ToolStripMenuItem1
        '
        Me.System08ToolStripMenuItem1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.System08ToolStripMenuItem1.Name = "System08ToolStripMenuItem1"
        resources.ApplyResources(Me.System08ToolStripMenuItem1, "System08ToolStripMenuItem1")
        Me.System08ToolStripMenuItem1.Tag = ""
        '
        'System09ToolStripMenuItem
        '
        Me.System09ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.System09ToolStripMenuItem.Name = "System09ToolStripMenuItem"
        resources.ApplyResources(Me.System09ToolStripMenuItem, "System09ToolStripMenuItem")
        '
        'System10ToolStripMenuItem
        '
        Me.System10ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.System10ToolStripMenuItem.Name = "System10ToolStripMenuItem"
        resources.ApplyResources(Me.System10ToolStripMenuItem, "System10ToolStripMenuItem")
        '
        'System11ToolStripMenuItem
        '
        Me.System11ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.System11ToolStripMenuItem.Name = "System11ToolStripMenuItem"
        resources.ApplyResources(Me.System11ToolStripMenuItem, "System11ToolStripMenuItem")
        '
        'System12ToolStripMenuItem
        '
        Me.System12ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.System12ToolStripMenuItem.Name = "System12ToolStripMenuItem"
        resources.ApplyResources(Me.System12ToolStripMenuItem, "System12ToolStripMenuItem")
        '
        'System12ToolStripMenuItem1
        '
        Me.System12ToolStripMenuItem1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.System12ToolStripMenuItem1.Name = "System12ToolStripMenuItem1"
        resources.ApplyResources(Me.System12ToolStripMenuItem1, "System12ToolStripMenuItem1")
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Exit01ToolStripMenuItem})
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        resources.ApplyResources(Me.ExitToolStripMenuItem, "ExitToolStripMenuItem")
        '
        'Exit01ToolStripMenuItem
        '
        Me.Exit01ToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Exit01ToolStripMenuItem.Name = "Exit01ToolStripMenuItem"
        resources.ApplyResources(Me.Exit01ToolStripMenuItem, "Exit01ToolStripMenuItem")
        '
        'tmenu
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.mainMenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MainMenuStrip = Me.mainMenu
        Me.Name = "tmenu"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.mainMenu.ResumeLayout(False)
        Me.mainMenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
