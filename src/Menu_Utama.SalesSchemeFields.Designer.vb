Partial Class Menu_Utama
    Inherits System.Windows.Forms.Form

    Friend WithEvents ButtonItem102 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem101 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem100 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem104 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem147 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem107 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem111 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem122 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem110 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem109 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem108 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem112 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem148 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem114 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem118 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem123 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem117 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem116 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem115 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem119 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem149 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem125 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem130 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem131 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem126 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem129 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem127 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem150 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem133 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem135 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem134 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem151 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem141 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem138 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem139 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem140 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem168 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem169 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem170 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem172 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem171 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem173 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem174 As DevComponents.DotNetBar.ButtonItem
End Class
