' Finds and selects ListView items through a native LVM_FINDITEM message, and reports sub-item
' rectangles from the managed ListView. LVFnd fills an LVFINDINFO with the caller's flags and
' text, sends it to the control's window handle, and selects and focuses the matching item.
Imports System.Runtime.InteropServices

Namespace LVFind
Public Class LVFindItem
    ''' <summary>
    ''' Both overloads pass lParam ByRef, so the structure is marshalled as a pointer to a copy, as
    ''' list-view messages expect.
    ''' </summary>
    Private Declare Function SendMessage Lib "user32.dll" (ByVal inWindow As IntPtr, ByVal inMsg As UInteger, ByVal wParam As Integer, ByRef lParam As LVFINDINFO) As Integer
    Private Declare Function SendMessage Lib "user32.dll" (ByVal inWindow As IntPtr, ByVal inMsg As UInteger, ByVal wParam As Integer, ByRef lParam As RECT) As Integer

    Private Const LVM_FIRST As Int32 = &H1000
    Private Const LVM_GETSUBITEMRECT As Int32 = LVM_FIRST + 56
    Private Const LVM_FINDITEM As Int32 = LVM_FIRST + 83

    ' GetSubItemRect rectangle types
    Public Const LVIR_BOUNDS As Integer = 0
    Public Const LVIR_ICON As Integer = 1
    Public Const LVIR_LABEL As Integer = 2
    Public Const LVIR_SELECTBOUNDS As Integer = 3

    ' LVFnd find flags
    Public Const LVFI_PARAM As Integer = &H1
    Public Const LVFI_STRING As Integer = &H2
    Public Const LVFI_PARTIAL As Integer = &H8
    Public Const LVFI_WRAP As Integer = &H20
    Public Const LVFI_NEARESTXY As Integer = &H40

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Private Structure LVFINDINFO
        Public flags As UInteger
        ''' <summary>
        ''' With CharSet.Auto this marshals as a Unicode string on current Windows, so the message
        ''' must be the matching wide-character form.
        ''' </summary>
        <MarshalAs(UnmanagedType.LPTStr)> Public psz As String
        Public lParam As IntPtr
        Public pt As POINT
        Public vkDirection As UInteger
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Private Structure POINT
        Public x As Integer
        Public y As Integer
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Private Structure RECT
        Public left As Integer
        Public top As Integer
        Public right As Integer
        Public bottom As Integer
    End Structure

    ''' <summary>
    ''' The default LVFI_PARTIAL matches an item whose text begins with ss, for example "Ab" matches
    ''' "Abc".
    ''' </summary>
    Public Sub LVFnd(ByRef lv As System.Windows.Forms.ListView, ByVal ss As String, Optional ByVal flag As Integer = LVFI_PARTIAL)
        Dim iRet As Integer, lvFind As New LVFINDINFO
        lvFind.flags = flag : lvFind.psz = ss
        ' A wParam of -1 starts the search from the first item, and a return of -1 means no match.
        iRet = SendMessage(lv.Handle, LVM_FINDITEM, -1, lvFind)
        ' Both colon-joined statements belong to the single-line If, so nothing changes when no
        ' item matched.
        If iRet > -1 Then lv.Items(iRet).Selected = True : lv.Items(iRet).Focused = True
    End Sub


    Public Function GetSubItemRect(ByRef lv As System.Windows.Forms.ListView, ByVal iItem As Integer, ByVal sItem As Integer, Optional ByVal flag As Integer = LVIR_BOUNDS) As System.Drawing.Rectangle
        ' user32's LVM_GETSUBITEMRECT is not there under Mono: the ListView gives the same rectangle, in
        ' the list view's client coordinates (sub-item 0 with LVIR_LABEL is the item's label only). An
        ' index out of range is reported as an all-zero Rectangle that callers can test for.
        If iItem < 0 OrElse iItem >= lv.Items.Count OrElse sItem < 0 OrElse sItem >= lv.Items(iItem).SubItems.Count Then Return New Rectangle(0, 0, 0, 0)
        If sItem = 0 And flag = LVIR_LABEL Then Return lv.Items(iItem).GetBounds(System.Windows.Forms.ItemBoundsPortion.Label)
        ' Any flag other than the sub-item-0 label case returns the same whole Bounds, so
        ' LVIR_ICON and LVIR_SELECTBOUNDS give no different result.
        Return lv.Items(iItem).SubItems(sItem).Bounds
    End Function

End Class
End Namespace
