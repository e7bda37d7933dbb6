' Declares late-bound COM interfaces for shell folder objects, called through IDispatch by DispId.
' A Folder gives its title, finds a contained item by name with ParseName, and returns a column's
' text for an item with GetDetailsOf. The FolderItem that ParseName returns can be passed back as
' that item.
Option Strict On
Option Explicit On

Imports BPFrame
Imports System.Reflection
Imports System.Runtime.InteropServices


Namespace Global.Shell32
    
    <ComImport(),  _
     DefaultMember("Title"),  _
     Guid("BBCBDE60-C3FF-11CE-8350-444553540000"),  _
     InterfaceType(ComInterfaceType.InterfaceIsIDispatch)>  _
    Public Interface Folder
        
        <DispId(0)>  _
        ReadOnly Property Title() As <MarshalAs(UnmanagedType.BStr)> String
        
        <DispId(1610743813)>  _
        Function ParseName(<[In](), MarshalAs(UnmanagedType.BStr)> ByVal bName As String) As <MarshalAs(UnmanagedType.Interface)> FolderItem
        
        ''' <summary>
        ''' The item is marshalled as a VARIANT, so any object, including a FolderItem, can be
        ''' passed.
        ''' </summary>
        <DispId(1610743817)>  _
        Function GetDetailsOf(<[In](), MarshalAs(UnmanagedType.Struct)> ByVal vItem As Object, <[In]()> ByVal iColumn As Integer) As <MarshalAs(UnmanagedType.BStr)> String
    End Interface
    
    <ComImport(),  _
     DefaultMember("Name"),  _
     Guid("FAC32C80-CBE4-11CE-8350-444553540000"),  _
     InterfaceType(ComInterfaceType.InterfaceIsIDispatch)>  _
    Public Interface FolderItem
        
        <DispId(0)>  _
        Property Name() As <MarshalAs(UnmanagedType.BStr)> String
    End Interface
End Namespace
