Option Explicit On
Imports System.Runtime.InteropServices


''' <summary>
''' Walks the network resources through the WNet API and collects the names of servers in
''' computerNames.
''' </summary>
Module NetEnum

    'Various constants.

    Private Const FORMAT_MESSAGE_ALLOCATE_BUFFER As Short = &H100s
    Private Const FORMAT_MESSAGE_FROM_SYSTEM As Short = &H1000s
    Private Const LANG_NEUTRAL As Short = &H0S
    Private Const SUBLANG_DEFAULT As Short = &H1S

    Private Const GMEM_FIXED As Short = &H0S
    Private Const GMEM_ZEROINIT As Short = &H40S

    ''' <summary>
    ''' With GMEM_FIXED, GlobalAlloc returns a direct pointer, and GMEM_ZEROINIT zero-fills the
    ''' block.
    ''' </summary>
    Private Const GPTR As Short = (GMEM_FIXED Or GMEM_ZEROINIT)

    Private Const LEVEL_NETWORK As Short = &H1S
    Private Const LEVEL_DOMAIN As Short = &H2S
    Private Const LEVEL_SERVER As Short = &H3S
    Private Const LEVEL_SHARE As Short = &H4S
    Private Const LEVEL_DIRECTORY As Short = &H5S
    Private Const LEVEL_FILE As Short = &H6S

    Private Const RESOURCE_CONNECTED As Short = &H1S
    Private Const RESOURCE_GLOBALNET As Short = &H2S
    Private Const RESOURCE_REMEMBERED As Short = &H3S

    Private Const RESOURCETYPE_ANY As Short = &H0S
    Private Const RESOURCETYPE_DISK As Short = &H1S
    Private Const RESOURCETYPE_PRINT As Short = &H2S
    Private Const RESOURCETYPE_UNKNOWN As Short = &HFFFFS

    Private Const RESOURCEUSAGE_CONNECTABLE As Short = &H1S
    Private Const RESOURCEUSAGE_CONTAINER As Short = &H2S
    Private Const RESOURCEUSAGE_RESERVED As Integer = &H80000000

    Private Const RESOURCEDISPLAYTYPE_GENERIC As Short = &H0S
    Private Const RESOURCEDISPLAYTYPE_DOMAIN As Short = &H1S
    Private Const RESOURCEDISPLAYTYPE_SERVER As Short = &H2S
    Private Const RESOURCEDISPLAYTYPE_SHARE As Short = &H3S
    Private Const RESOURCEDISPLAYTYPE_FILE As Short = &H4S
    Private Const RESOURCEDISPLAYTYPE_GROUP As Short = &H5S
    Private Const RESOURCEDISPLAYTYPE_NETWORK As Short = &H6S
    Private Const RESOURCEDISPLAYTYPE_ROOT As Short = &H7S
    Private Const RESOURCEDISPLAYTYPE_ADMINSHARE As Short = &H8S
    Private Const RESOURCEDISPLAYTYPE_DIRECTORY As Short = &H9S

    'Set this property to "True" to terminate an ongoing network enumeration.

    Public fStop As Boolean


    'Win32 - structures

    Private Structure NETRESOURCE
        ''' <summary>
        ''' Every field is a 32-bit Integer, and the lp fields hold addresses of ANSI strings. This
        ''' layout matches the Win32 structure only in a 32-bit process.
        ''' </summary>
        Dim dwScope As Integer
        Dim dwType As Integer
        Dim dwDisplayType As Integer
        Dim dwUsage As Integer
        Dim lpLocalName As Integer
        Dim lpRemoteName As Integer
        Dim lpComment As Integer
        Dim lpProvider As Integer
    End Structure
    Private Declare Function GetLastError Lib "kernel32" () As Integer
    Private Declare Function FormatMessage Lib "kernel32" Alias "FormatMessageA" (ByVal dwFlags As Integer, ByRef lpSource As Object, ByVal dwMessageId As Integer, ByVal dwLanguageId As Integer, ByVal lpBuffer As String, ByVal nSize As Integer, ByRef Arguments As Integer) As Integer

    Private Declare Function CopyString2Pointer Lib "kernel32" Alias "lstrcpyA" (ByVal NewString As Integer, ByVal OldString As String) As Integer

    Private Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef hpvDest As NETRESOURCE, ByVal hpvSource As Integer, ByVal cbCopy As Integer)

    Private Declare Function GlobalAlloc Lib "kernel32" (ByVal wFlags As Integer, ByVal dwBytes As Integer) As Integer
    Private Declare Function GlobalFree Lib "kernel32" (ByVal hMem As Integer) As Integer


    'Win32 - network

    Private Declare Function WNetGetLastError Lib "mpr.dll" Alias "WNetGetLastErrorA" (ByRef lpError As Integer, ByVal lpErrorBuf As String, ByVal nErrorBufSize As Integer, ByVal lpNameBuf As String, ByVal nNameBufSize As Integer) As Integer
    Private Declare Function WNetOpenEnum Lib "mpr.dll" Alias "WNetOpenEnumA" (ByVal dwScope As Integer, ByVal dwType As Integer, ByVal dwUsage As Integer, ByRef lpNetResource As NETRESOURCE, ByRef lphEnum As Integer) As Integer
    Private Declare Function WNetOpenEnumRoot Lib "mpr.dll" Alias "WNetOpenEnumA" (ByVal dwScope As Integer, ByVal dwType As Integer, ByVal dwUsage As Integer, ByVal lpNetResource As IntPtr, ByRef lphEnum As Integer) As Integer
    Private Declare Function WNetEnumResource Lib "mpr.dll" Alias "WNetEnumResourceA" (ByVal hEnum As Integer, ByRef lpcCount As Integer, ByVal lpBuffer As Integer, ByRef lpBufferSize As Integer) As Integer
    Private Declare Function WNetCloseEnum Lib "mpr.dll" (ByVal hEnum As Integer) As Integer


    Private Declare Function CopyPointer2String Lib "kernel32" Alias "lstrcpyA" (ByVal NewString As String, ByVal OldString As Integer) As Integer


    ''' <summary>
    ''' Starts at the root of the global network and recurses through it. computerNames is not
    ''' cleared here, so a second call appends the same names again.
    ''' </summary>
    Public Sub StartEnum()
        Dim fInit As Boolean
        Dim lngEnumHandle As Integer
        Dim nrInit As NETRESOURCE
        Dim lngRet As Integer


        fInit = True
        lngEnumHandle = GetNetworkHandle(nrInit, fInit)

        ' A zero handle means WNetOpenEnum failed.
        If lngEnumHandle = 0 Then
            MsgBox("Network not found!")
        Else
            RecurseNetworkLevels(lngEnumHandle)
            WNetCloseEnum(lngEnumHandle)
        End If


    End Sub

    Private Sub RecurseNetworkLevels(ByVal lngEnumHandle As Integer)
        Dim lngRet As Integer
        Dim lngBufferSize As Integer
        Dim lngBuffer As Integer
        Dim nrBuffer As NETRESOURCE
        Dim lngEntriesRead As Integer
        Dim lngPointer As Integer
        Dim n As Integer
        Dim lngQuestion As Integer
        Dim aNR() As NETRESOURCE
        Dim lngLevelHandle As Integer = lngEnumHandle

        'Size of the buffer.

        lngBufferSize = 1023 * Len(nrBuffer)


        'Set this to (-1) to specify reading as many entries at once as possible.

        lngEntriesRead = -1

        ' fStop is checked only on entry to each level, so a level already in progress finishes
        ' its loop.
        If fStop Then
            Exit Sub
        End If

        ' On ERROR_MORE_DATA (234) the buffer is freed and its size doubled before the retry. A
        ' 32-byte NETRESOURCE gives 32736 bytes at first, then 65472.
        Do
            'Allocate .

            lngBuffer = GlobalAlloc(GPTR, lngBufferSize)

            'Enumerate the resources. Here we recursively collect all the resources visible 
            'at the scope that was specified when starting the enumeration, i.e. Current User,
            'Desktop, Entire Network, etc.

            lngRet = WNetEnumResource(lngEnumHandle, lngEntriesRead, lngBuffer, lngBufferSize)

            'ERROR_MORE_DATA = 234

            If lngRet = 234 Then
                'The buffer was too small, double its size and try again.

                If lngBuffer <> 0 Then
                    GlobalFree(lngBuffer)
                End If

                lngBufferSize = lngBufferSize * 2
            End If

        Loop While lngRet = 234

        ' Any other nonzero result, including the end-of-list code, frees the buffer and ends this
        ' level. Further batches are read by calling this sub again on the same handle.
        If lngRet = 0 Then

            'Everything went fine, lngEntriesRead indicates the number of entries.

            lngPointer = lngBuffer

            ReDim aNR(lngEntriesRead - 1)

            For n = 1 To lngEntriesRead

                ' The entries are copied out by value, but their string pointers still point into
                ' lngBuffer. The buffer therefore has to stay allocated until the names are read
                ' below.
                CopyMemory(nrBuffer, lngPointer, Len(nrBuffer))
                aNR(n - 1) = nrBuffer
                lngPointer = lngPointer + Len(nrBuffer)
            Next

        Else

            'Something went wrong.

            Dim strError As String
            strError = Space(255)
            lngRet = FormatMessage(FORMAT_MESSAGE_FROM_SYSTEM, 0, lngRet, 0, strError, 255, 0)

            If lngBuffer <> 0 Then
                GlobalFree(lngBuffer)
            End If

            Exit Sub
        End If

        If lngEntriesRead > 0 Then

            'We now check which of the resources are containers. If a resource is a container 
            'we enumerate it too. Therefor this sub is recursive.

            For n = 0 To lngEntriesRead - 1

                ' computerNames grows by one for each server. Index 0 from its declaration stays
                ' empty, so names start at index 1.
                If strType(aNR(n).dwDisplayType) = "Server" Then
                    ReDim Preserve computerNames(UBound(computerNames) + 1)
                    computerNames(UBound(computerNames)) = PointerToString(aNR(n).lpRemoteName)
                End If

                'check if the container flag RESOURCEUSAGE_CONTAINER flag is present.

                If (aNR(n).dwUsage And RESOURCEUSAGE_CONTAINER) = RESOURCEUSAGE_CONTAINER Then

                    'This is a container.

                    lngEnumHandle = GetNetworkHandle(aNR(n), False)

                    ' Each container gets its own handle, which is closed after its subtree has
                    ' been walked.
                    If lngEnumHandle <> 0 Then
                        RecurseNetworkLevels(lngEnumHandle)
                        WNetCloseEnum(lngEnumHandle)
                    End If

                End If

            Next

            ' The buffer is freed only here, after PointerToString has read every name from it.
            If lngBuffer <> 0 Then
                GlobalFree(lngBuffer)
            End If

            ' Read the next batch from the same handle.
            RecurseNetworkLevels(lngLevelHandle)

        End If
    End Sub

    Private Sub ProcessEntry(ByRef nr As NETRESOURCE)

        'Here you can analyze the net resource data contained in the NETRESOURCE structure
        'and do something with the information, for instance printing the information or 
        'adding nodes to a TreeView control. 

        If (strType(nr.dwDisplayType)) = "Server" Then
        End If
    End Sub


    'Convert a null terminated string pointed to by an Integer pointer to a String.

    Private Function PointerToString(ByRef p As Integer) As String

        ' lstrcpyA copies up to the terminating null, and the unused tail of the 255-character
        ' buffer is trimmed off.
        Dim strString As String
        strString = New String(Chr(0), 255)
        CopyPointer2String(strString, p)
        PointerToString = strString.TrimEnd(Chr(0))
    End Function


    ''' <summary>
    ''' Group, Root and any unknown display type all map to "Generic". Callers test only for
    ''' "Server".
    ''' </summary>
    Private Function strType(ByRef lngType As Integer) As String

        Select Case lngType

            Case RESOURCEDISPLAYTYPE_GENERIC

                strType = "Generic"

            Case RESOURCEDISPLAYTYPE_DOMAIN

                strType = "Domain"

            Case RESOURCEDISPLAYTYPE_SERVER

                strType = "Server"

            Case RESOURCEDISPLAYTYPE_SHARE

                strType = "Share"

            Case RESOURCEDISPLAYTYPE_FILE

                strType = "File"

            Case RESOURCEDISPLAYTYPE_GROUP

                strType = "Generic"

            Case RESOURCEDISPLAYTYPE_NETWORK

                strType = "Network"

            Case RESOURCEDISPLAYTYPE_ROOT

                strType = "Generic"

            Case RESOURCEDISPLAYTYPE_ADMINSHARE

                strType = "AdminShare"

            Case RESOURCEDISPLAYTYPE_DIRECTORY

                strType = "Directory"

            Case Else

                strType = "Generic"

        End Select
    End Function

    ''' <summary>
    ''' Opens an enumeration of disk resources of every usage across the global network. fInit
    ''' starts at the root with no NETRESOURCE, otherwise it lists the children of nrInit. Every
    ''' failure returns 0.
    ''' </summary>
    Private Function GetNetworkHandle(ByRef nrInit As NETRESOURCE, Optional ByRef fInit As Boolean = False) As Integer

        Dim lngHandle As Integer
        Dim lngRet As Integer
        'String constants used for the enumeration of network resources.

        Dim strHLS As String
        Dim strHU As String
        Dim strPN As String

        Dim strError As String

        If fInit Then
            lngRet = WNetOpenEnumRoot(RESOURCE_GLOBALNET, RESOURCETYPE_DISK, 0, IntPtr.Zero, lngHandle)
        Else
            lngRet = WNetOpenEnum(RESOURCE_GLOBALNET, RESOURCETYPE_DISK, 0, nrInit, lngHandle)
        End If

        Select Case lngRet
            Case 0
                GetNetworkHandle = lngHandle
            Case Else
                ' 1208 is ERROR_EXTENDED_ERROR, whose provider-specific text comes from
                ' WNetGetLastError instead of FormatMessage.
                If lngRet = 1208 Then

                    strHLS = New String(" ", CType(255, Integer))
                    strHU = New String(" ", CType(255, Integer))
                    strPN = New String(" ", CType(255, Integer))

                    WNetGetLastError(lngRet, strHLS, 255, strHU, 255)

                    If strHU.Trim.Length > 0 Then
                    End If
                Else


                    strError = New String(" ", CType(255, Integer))
                    strError = Space(255)
                    lngRet = FormatMessage(FORMAT_MESSAGE_FROM_SYSTEM, 0, lngRet, 0, strError, 255, 0)

                End If

                GetNetworkHandle = 0

        End Select

    End Function


    ''' <summary>
    ''' Starts with one empty element at index 0, and server names are appended after it.
    ''' </summary>
    Public computerNames(0) As String
    Public computerIPS(0) As String
End Module
