' Maps the running system, as reported by Environment.OSVersion, onto the OSVersionType
' enumeration. It checks the platform family first and then the major and minor version numbers.
' GetOSVersion gives a coarse answer that puts NT majors 3 and 4 together as WindowsNT.
' GetOSVersionEx separates those two majors and also detects Windows982nd from the build and
' service-pack text. Any combination that is not matched explicitly yields UNKNOWN.
Option Strict On
Option Explicit On

Module OSFuncs
    ''' <summary>
    ''' The values are grouped by family, with the 9x family below 10 and NT from 10 upward, so they
    ''' are not contiguous. Windows982nd, WindowsNT351 and WindowsNT40 are returned only by
    ''' GetOSVersionEx.
    ''' </summary>
    Public Enum OSVersionType
        UNKNOWN = 0
        Windows95 = 1
        Windows98 = 2
        Windows982nd = 3
        WindowsME = 4
        WindowsNT = 10
        WindowsNT351 = 11
        WindowsNT40 = 12
        Windows2000 = 20
        WindowsXP = 30
        WindowsServer = 40
    End Enum

    Public Function GetOSVersion() As OSVersionType
        Dim theOS As System.OperatingSystem = Environment.OSVersion
        With theOS
            ' The 9x family is told apart by minor version only, and only 0, 10 and 90 are
            ' recognised. Any other minor leaves the inner Select without a Return, so the
            ' function returns the enum's default value, 0, which is UNKNOWN.
            Select Case (.Platform)
                Case PlatformID.Win32Windows
                    Select Case (.Version.Minor)
                        Case 0
                            Return OSVersionType.Windows95
                        Case 10
                            Return OSVersionType.Windows98
                        Case 90
                            Return OSVersionType.WindowsME
                    End Select
                Case PlatformID.Win32NT
                    ' NT majors 3 and 4 both collapse to WindowsNT. Under major 5 only minors 0 to
                    ' 2 are mapped, and any higher minor also falls through to the default,
                    ' UNKNOWN.
                    Select Case (.Version.Major)
                        Case 3
                            Return OSVersionType.WindowsNT
                        Case 4
                            Return OSVersionType.WindowsNT
                        Case 5
                            Select Case (.Version.Minor)
                                Case 0
                                    Return OSVersionType.Windows2000
                                Case 1
                                    Return OSVersionType.WindowsXP
                                Case 2
                                    Return OSVersionType.WindowsServer
                            End Select
                        Case Else
                            Return OSVersionType.UNKNOWN
                    End Select
                Case Else
                    Return OSVersionType.UNKNOWN
            End Select
        End With
    End Function

    Public Function GetOSVersionEx() As OSVersionType
        Dim theOS As System.OperatingSystem = Environment.OSVersion
        With theOS
            Select Case (.Platform)
                Case PlatformID.Win32Windows
                    Select Case (.Version.Minor)
                        Case 0
                            Return OSVersionType.Windows95
                        Case 10
                            ' Concatenates the build number with the trimmed service-pack text and
                            ' compares the result to a fixed string. For example, build 1998 with
                            ' an empty service pack gives "1998", which does not match, so the
                            ' result is Windows98.
                            If (.Version.Build.ToString() & .ServicePack.Trim() = "2222A") Then
                                Return OSVersionType.Windows982nd
                            Else
                                Return OSVersionType.Windows98
                            End If
                        Case 90
                            Return OSVersionType.WindowsME
                    End Select
                Case PlatformID.Win32NT
                    Select Case (.Version.Major)
                        Case 3
                            Return OSVersionType.WindowsNT351
                        Case 4
                            Return OSVersionType.WindowsNT40
                        Case 5
                            Select Case (.Version.Minor)
                                Case 0
                                    Return OSVersionType.Windows2000
                                Case 1
                                    Return OSVersionType.WindowsXP
                                Case 2
                                    Return OSVersionType.WindowsServer
                            End Select
                        Case Else
                            Return OSVersionType.UNKNOWN
                    End Select
                Case Else
                    Return OSVersionType.UNKNOWN
            End Select
        End With
    End Function

End Module
