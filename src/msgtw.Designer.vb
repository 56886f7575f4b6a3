<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
Friend Class msgtw
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
    Friend Sub New()
        MyBase.New
    End Sub
    
    '<summary>
    '  傳回這個類別使用的快取的 ResourceManager 執行個體。
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ALDERIX.msgtw", GetType(msgtw).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '<summary>
    '  覆寫目前執行緒的 CurrentUICulture 屬性，對象是所有
    '  使用這個強型別資源類別的資源查閱。
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    Friend Shared ReadOnly Property cancelyesno() As String
        Get
            Return ResourceManager.GetString("cancelyesno", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property correctyesno() As String
        Get
            Return ResourceManager.GetString("correctyesno", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property delyesno() As String
        Get
            Return ResourceManager.GetString("delyesno", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property exityesno() As String
        Get
            Return ResourceManager.GetString("exityesno", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property goyesno() As String
        Get
            Return ResourceManager.GetString("goyesno", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property macha() As String
        Get
            Return ResourceManager.GetString("macha", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property machb() As String
        Get
            Return ResourceManager.GetString("machb", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property machc() As String
        Get
            Return ResourceManager.GetString("machc", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property machd() As String
        Get
            Return ResourceManager.GetString("machd", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property mache() As String
        Get
            Return ResourceManager.GetString("mache", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property machf() As String
        Get
            Return ResourceManager.GetString("machf", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property machg() As String
        Get
            Return ResourceManager.GetString("machg", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property machh() As String
        Get
            Return ResourceManager.GetString("machh", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property machi() As String
        Get
            Return ResourceManager.GetString("machi", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property machj() As String
        Get
            Return ResourceManager.GetString("machj", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgacount() As String
        Get
            Return ResourceManager.GetString("msgacount", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgbgift() As String
        Get
            Return ResourceManager.GetString("msgbgift", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgbranchnf() As String
        Get
            Return ResourceManager.GetString("msgbranchnf", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgcancel() As String
        Get
            Return ResourceManager.GetString("msgcancel", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgcantdel() As String
        Get
            Return ResourceManager.GetString("msgcantdel", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgcard() As String
        Get
            Return ResourceManager.GetString("msgcard", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgcardexist() As String
        Get
            Return ResourceManager.GetString("msgcardexist", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgcodeerror() As String
        Get
            Return ResourceManager.GetString("msgcodeerror", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgcome() As String
        Get
            Return ResourceManager.GetString("msgcome", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgcometick() As String
        Get
            Return ResourceManager.GetString("msgcometick", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgconnectnf() As String
        Get
            Return ResourceManager.GetString("msgconnectnf", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgdateerror() As String
        Get
            Return ResourceManager.GetString("msgdateerror", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgdel() As String
        Get
            Return ResourceManager.GetString("msgdel", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgdone() As String
        Get
            Return ResourceManager.GetString("msgdone", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgend() As String
        Get
            Return ResourceManager.GetString("msgend", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgerror() As String
        Get
            Return ResourceManager.GetString("msgerror", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgf1f8() As String
        Get
            Return ResourceManager.GetString("msgf1f8", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgfgift() As String
        Get
            Return ResourceManager.GetString("msgfgift", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgiderror() As String
        Get
            Return ResourceManager.GetString("msgiderror", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msginputerror() As String
        Get
            Return ResourceManager.GetString("msginputerror", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msginsertf8() As String
        Get
            Return ResourceManager.GetString("msginsertf8", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgkeymon() As String
        Get
            Return ResourceManager.GetString("msgkeymon", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msglocked() As String
        Get
            Return ResourceManager.GetString("msglocked", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgmachgift() As String
        Get
            Return ResourceManager.GetString("msgmachgift", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgmaker() As String
        Get
            Return ResourceManager.GetString("msgmaker", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgmaster() As String
        Get
            Return ResourceManager.GetString("msgmaster", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgmgift() As String
        Get
            Return ResourceManager.GetString("msgmgift", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgnotid() As String
        Get
            Return ResourceManager.GetString("msgnotid", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgnotvip() As String
        Get
            Return ResourceManager.GetString("msgnotvip", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgopenerror() As String
        Get
            Return ResourceManager.GetString("msgopenerror", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgpage() As String
        Get
            Return ResourceManager.GetString("msgpage", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgpaper() As String
        Get
            Return ResourceManager.GetString("msgpaper", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgpaperdone() As String
        Get
            Return ResourceManager.GetString("msgpaperdone", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgpreprint() As String
        Get
            Return ResourceManager.GetString("msgpreprint", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgprint() As String
        Get
            Return ResourceManager.GetString("msgprint", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgprintdate() As String
        Get
            Return ResourceManager.GetString("msgprintdate", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgreadernf() As String
        Get
            Return ResourceManager.GetString("msgreadernf", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgreaderready() As String
        Get
            Return ResourceManager.GetString("msgreaderready", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgregiftno() As String
        Get
            Return ResourceManager.GetString("msgregiftno", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgreid() As String
        Get
            Return ResourceManager.GetString("msgreid", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgreinsert() As String
        Get
            Return ResourceManager.GetString("msgreinsert", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgremachno() As String
        Get
            Return ResourceManager.GetString("msgremachno", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgremove() As String
        Get
            Return ResourceManager.GetString("msgremove", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgremovepaper() As String
        Get
            Return ResourceManager.GetString("msgremovepaper", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgrepeat() As String
        Get
            Return ResourceManager.GetString("msgrepeat", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgrestock() As String
        Get
            Return ResourceManager.GetString("msgrestock", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgrestticket() As String
        Get
            Return ResourceManager.GetString("msgrestticket", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgresupp() As String
        Get
            Return ResourceManager.GetString("msgresupp", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgsale() As String
        Get
            Return ResourceManager.GetString("msgsale", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgsave() As String
        Get
            Return ResourceManager.GetString("msgsave", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgseek() As String
        Get
            Return ResourceManager.GetString("msgseek", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgseekbarcode() As String
        Get
            Return ResourceManager.GetString("msgseekbarcode", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgseekbranch() As String
        Get
            Return ResourceManager.GetString("msgseekbranch", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgseekdate() As String
        Get
            Return ResourceManager.GetString("msgseekdate", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgseekerror() As String
        Get
            Return ResourceManager.GetString("msgseekerror", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgseekmachno() As String
        Get
            Return ResourceManager.GetString("msgseekmachno", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgseeksupp() As String
        Get
            Return ResourceManager.GetString("msgseeksupp", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgsgift() As String
        Get
            Return ResourceManager.GetString("msgsgift", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgstocklow() As String
        Get
            Return ResourceManager.GetString("msgstocklow", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgstockqty() As String
        Get
            Return ResourceManager.GetString("msgstockqty", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgsubtotal() As String
        Get
            Return ResourceManager.GetString("msgsubtotal", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgticket() As String
        Get
            Return ResourceManager.GetString("msgticket", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgticketlimit() As String
        Get
            Return ResourceManager.GetString("msgticketlimit", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgticketlow() As String
        Get
            Return ResourceManager.GetString("msgticketlow", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgtotal() As String
        Get
            Return ResourceManager.GetString("msgtotal", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgtsale() As String
        Get
            Return ResourceManager.GetString("msgtsale", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgunlocked() As String
        Get
            Return ResourceManager.GetString("msgunlocked", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgworkerror() As String
        Get
            Return ResourceManager.GetString("msgworkerror", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgworkmon() As String
        Get
            Return ResourceManager.GetString("msgworkmon", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property msgwrerror() As String
        Get
            Return ResourceManager.GetString("msgwrerror", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property saveyesno() As String
        Get
            Return ResourceManager.GetString("saveyesno", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property transyesno() As String
        Get
            Return ResourceManager.GetString("transyesno", resourceCulture)
        End Get
    End Property
End Class
