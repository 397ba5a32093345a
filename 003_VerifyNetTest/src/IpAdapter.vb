' Declares managed structures whose fields mirror native network-adapter records, so they can be
' marshaled to and from unmanaged code. Inline fixed-size strings and arrays keep each structure's
' size fixed, and the IntPtr fields carry raw addresses.
Imports System
Imports System.Runtime.InteropServices

Public Structure IPAddrString
    Public NextPointer As IntPtr
    ''' <summary>
    ''' ByValTStr embeds a 16-character buffer in the structure; a longer string is cut to fit,
    ''' leaving room for the terminator.
    ''' </summary>
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=16)> _
    Public IPAddressString As String
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=16)> _
    Public IPMaskString As String
    Public Context As Int32
End Structure

Public Structure IPAdapterInfo
    Public NextPointer As IntPtr
    Public ComboIndex As Int32
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> _
    Public AdapterName As String
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=132)> _
    Public Description As String
    Public AddressLength As Int32
    <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8)> _
    Public Address As Byte()
    Public Index As Int32
    Public Type As Int32
    Public DhcpEnabled As Int32
    Public CurrentIPAddress As IntPtr
    Public IPAddressList As IPAddrString
    Public GatewayList As IPAddrString
    Public DhcpServer As IPAddrString
    Public HaveWins As Boolean
    Public PrimaryWinsServer As IPAddrString
    Public SecondaryWinsServer As IPAddrString
    Public LeaseObtained As Int32
    Public LeaseExpires As Int32
End Structure


''' <summary>
''' CharSet.Auto makes Name use the platform's default character width. The two structures above
''' have no CharSet, so their strings marshal as ANSI.
''' </summary>
<StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
Public Structure IPAdapterIndexMap
    Public Index As Int32
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=128)> _
    Public Name As String
End Structure

<StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
Public Structure IPInterfaceInfo
    Public NumAdapters As Int32
    Public Adapter As IPAdapterIndexMap
End Structure
