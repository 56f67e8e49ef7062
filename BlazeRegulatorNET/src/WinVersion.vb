' Asks Windows for its version through GetVersionEx and maps the answer to one WindowsVersion
' value. getOSVer fills an OSVERSIONINFOEX, then branches on platform id, then on major and minor
' version, and for some releases on product type, service-pack text or suite mask. A failed call,
' or any combination that no branch names, leaves the default first enum member.
Option Strict On

Public Module WinVersion

    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential, CharSet:=System.Runtime.InteropServices.CharSet.Auto)>
    Private Structure OSVERSIONINFOEX
        Dim dwOSVersionInfoSize As Integer
        Dim dwMajorVersion As Integer
        Dim dwMinorVersion As Integer
        Dim dwBuildNumber As Integer
        Dim dwPlatformId As Integer
        ''' <summary>
        ''' Marshaled as an inline buffer of 128 characters, so it counts toward the structure's
        ''' size instead of being a pointer.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, sizeconst:=128), VBFixedString(128)> Public szCSDVersion As String
        Dim wServicePackMajor As Short
        Dim wServicePackMinor As Short
        Dim wSuiteMask As Short
        Dim wProductType As Byte
        Dim wReserved As Byte
    End Structure

    Private Const VER_PLATFORM_WIN32s As Integer = 0
    Private Const VER_PLATFORM_WIN32_WINDOWS As Integer = 1
    Private Const VER_PLATFORM_WIN32_NT As Integer = 2
    Private Const VER_NT_WORKSTATION As Integer = 1
    Private Const VER_NT_SERVER As Integer = 3
    Private Const VER_SUITE_PERSONAL As Integer = &H200

    Private Declare Auto Function GetVersionEx Lib "kernel32.dll" (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)> ByRef osinfo As OSVERSIONINFOEX) As Integer

    ''' <summary>
    ''' Added to VER_SUITE_PERSONAL in getOSVer to form the second Home Edition mask.
    ''' </summary>
    Private VER_SUITE_SINGLEUSERTS As Integer = &H100 ' Windows XP Home Edition or Vista Home Basic  

    ''' <summary>
    ''' Undetermined_OS is the first member, so it is the value 0 that an unassigned WindowsVersion
    ''' variable holds.
    ''' </summary>
    Enum WindowsVersion
        Undetermined_OS
        Obsolete_OS
        Windows_98
        Windows_98_SE
        Windows_Me
        Windows_NT4_Workstation
        Windows_NT4_Server
        Windows_2000_Pro
        Windows_2000_Server
        Windows_XP_HomeEdition
        Windows_XP_Pro
        Windows_Net_Server
        Windows_Vista
    End Enum
    Public Function getOSVer() As WindowsVersion

        Dim ver As WindowsVersion
        Dim osinfo As New OSVERSIONINFOEX
        ' The size must be set before the call; Marshal.SizeOf measures the marshaled layout,
        ' which changes with the character set chosen.
        osinfo.dwOSVersionInfoSize = Runtime.InteropServices.Marshal.SizeOf(osinfo)

        Dim bRet As Integer

        bRet = GetVersionEx(osinfo)

        ' Only a return of exactly 1 is taken as success; any other value skips the mapping and
        ' returns Undetermined_OS.
        If bRet = 1 Then ' Call succeeded 

            Select Case osinfo.dwPlatformId
                Case VER_PLATFORM_WIN32s
                    ver = WindowsVersion.Obsolete_OS

                Case VER_PLATFORM_WIN32_WINDOWS
                    ' Minor versions other than 0, 10 and 90 match no case and leave
                    ' Undetermined_OS.
                    Select Case osinfo.dwMinorVersion
                        Case 0
                            ver = WindowsVersion.Obsolete_OS
                        Case 10
                            'Windows 98
                            If InStr(UCase(osinfo.szCSDVersion), "A") > 0 Then
                                ver = WindowsVersion.Windows_98_SE
                            Else
                                ver = WindowsVersion.Windows_98
                            End If
                        Case 90
                            ver = WindowsVersion.Windows_Me
                    End Select

                Case VER_PLATFORM_WIN32_NT
                    Select Case osinfo.dwMajorVersion
                        Case 3
                            ver = WindowsVersion.Obsolete_OS
                        Case 4
                            'NT 4 wProductType = VER_NT_WORKSTATION ? Pro : Server
                            If osinfo.wProductType = VER_NT_WORKSTATION Then
                                ver = WindowsVersion.Windows_NT4_Workstation
                            Else
                                ver = WindowsVersion.Windows_NT4_Server
                            End If
                        Case 5
                            Select Case osinfo.dwMinorVersion
                                Case 0
                                    Select Case osinfo.wProductType
                                        Case VER_NT_WORKSTATION
                                            ver = WindowsVersion.Windows_2000_Pro
                                        Case Else
                                            ver = WindowsVersion.Windows_2000_Server
                                    End Select
                                Case 1
                                    'XP & XP Pro can be distinguished by the wSuiteMask,
                                    'but these other options use the same value,
                                    'so detect Home Ed. first and assume XP Pro otherwise
                                    If osinfo.wSuiteMask = VER_SUITE_PERSONAL Or osinfo.wSuiteMask = (VER_SUITE_PERSONAL + VER_SUITE_SINGLEUSERTS) Then
                                        ver = WindowsVersion.Windows_XP_HomeEdition
                                    Else
                                        ver = WindowsVersion.Windows_XP_Pro
                                    End If
                                Case 2
                                    ver = WindowsVersion.Windows_Net_Server
                            End Select
                        ' Every minor version under major 6 maps to Windows_Vista; major versions
                        ' above 6 match no case and stay Undetermined_OS.
                        Case 6
                            ver = WindowsVersion.Windows_Vista
                    End Select
            End Select

        End If

        ' When no branch assigned ver, it still holds Undetermined_OS.
        Return ver

    End Function

End Module
