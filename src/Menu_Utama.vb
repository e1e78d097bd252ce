Imports Scripting
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Menu_Utama
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets any Handles clause in this class's partial files attach to the item's
    ''' events, and code elsewhere in the assembly can reach the item directly. If a new instance is
    ''' assigned to the field, Visual Basic detaches those handlers from the old item and attaches
    ''' them to the new one. Assigning Nothing leaves the handlers unattached.
    ''' </summary>
    Friend WithEvents ButtonItem93 As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' A RibbonBar is a DotNetBar container that groups items inside a ribbon panel. Which
    ''' ButtonItems sit in which bar is set through the bars' item collections, not by the order of
    ''' these declarations.
    ''' </summary>
    Friend WithEvents RibbonBar30 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItem94 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar31 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItem56 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar32 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItem95 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar33 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItem96 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar34 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItem97 As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' RibbonPanel11 holds the bars that are shown for one ribbon tab. Moving a bar to a different
    ''' panel changes the tab it appears under, but this field does not change.
    ''' </summary>
    Friend WithEvents RibbonPanel11 As DevComponents.DotNetBar.RibbonPanel
    ''' <summary>
    ''' In DotNetBar, a RibbonTabItem shows its linked RibbonPanel when the tab is selected. The tab
    ''' and panel numbers do not have to match, so RibbonTabItem9 beside RibbonPanel11 says nothing
    ''' about how they are linked.
    ''' </summary>
    Friend WithEvents RibbonTabItem9 As DevComponents.DotNetBar.RibbonTabItem
    ''' <summary>
    ''' These fields only hold references. Removing one without also removing every statement and
    ''' Handles clause that uses it stops the class from compiling.
    ''' </summary>
    Friend WithEvents ButtonItem167 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem178 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem179 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar38 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItem180 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonPanel12 As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents RibbonBar39 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents RibbonTabItem10 As DevComponents.DotNetBar.RibbonTabItem
    Friend WithEvents ButtonItem181 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem182 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem183 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem184 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar40 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItem185 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar41 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItem186 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem187 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem188 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem189 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar37 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItem160 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem161 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem162 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem163 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem164 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar36 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItem105 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem120 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem121 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem128 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem136 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar35 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItem145 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem146 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem99 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem103 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem254 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem255 As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' The number in each field name is not a position. RibbonBar58 and RibbonBar59 are declared
    ''' together here, but that does not mean they sit next to each other on the ribbon.
    ''' </summary>
    Friend WithEvents RibbonBar58 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItem196 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar59 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItem225 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem226 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem233 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem263 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem264 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem265 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem197 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem198 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem199 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem200 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem201 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem202 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar45 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonItem203 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem204 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem205 As DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' A LabelItem shows text among the ribbon items and is not a push button. Because it is
    ''' declared WithEvents, it can still have its events handled in the same way as the ButtonItems
    ''' above.
    ''' </summary>
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem

    ''' <summary>
    ''' A Dim at class level declares a Private field of this partial class, shared by all of the
    ''' form's partial files. It starts as Nothing. Comparing it with = "" gives True, but calling a
    ''' member such as Length on it throws NullReferenceException until a value is assigned.
    ''' </summary>
    Dim tulisan_header1 As String
    ''' <summary>
    ''' This field follows the same rules as tulisan_header1. To treat Nothing and an empty text
    ''' alike when reading it, use String.IsNullOrEmpty, which returns True for both and does not
    ''' throw.
    ''' </summary>
    Dim tulisan_jalan1 As String

End Class
