' Shared helpers: resource lookups by name that return an empty string or Nothing instead of
' throwing, hexadecimal handle formatting, and a mapping from Environment.OSVersion to the OSType
' enum declared at the end.
Imports System.Environment
Imports System.Runtime.InteropServices

Module modMain

    ''' <summary>
    ''' GetObject returns Nothing for an unknown name, so ToString throws and the Catch turns that
    ''' into an empty string; any other stored object comes back as its ToString text.
    ''' </summary>
    Public Function GetResourceString(ByVal resName As String) As String

        Try
            Return My.Resources.ResourceManager.GetObject(resName).ToString
        Catch
            Return ""
        End Try


    End Function

    ''' <summary>
    ''' An unknown name yields Nothing through the cast, and a resource that is not a Bitmap makes
    ''' the cast throw, which also returns Nothing.
    ''' </summary>
    Public Function GetResourceImage(ByVal resName As String) As System.Drawing.Bitmap
        Try
            Return CType(My.Resources.ResourceManager.GetObject(resName), Drawing.Bitmap)
        Catch
            Return Nothing
        End Try

    End Function

    Public Function FormatHandle(ByVal intHandle As Integer) As String

        Dim hHandle As String
        hHandle = Hex(intHandle).ToLower

        ' Pads the lowercase hex text with zeros to twice the byte size of an Integer, which is 8
        ' digits: 255 gives "ff" and then "000000ff", while -1 already has 8 digits and gets no
        ' padding.
        Return New String("0"c, Marshal.SizeOf(intHandle) * 2 - hHandle.Length) + hHandle

    End Function

#Region "os"
    ''' <summary>
    ''' Win9x versions are told apart by their minor number and NT versions by major and then minor.
    ''' Any combination not listed here, including NT majors above 5 or an unlisted NT 3 or 5 minor,
    ''' falls through to Unknown at the end.
    ''' </summary>
    Public Function GetOperatingSystem() As OSType
        Dim os As OperatingSystem = Environment.OSVersion
        Select Case os.Platform
            Case PlatformID.Win32Windows
                Select Case os.Version.Minor
                    Case 0
                        Return OSType.Win95
                    Case 10
                        ' Minor 10 with build 2222 maps to Win98_2ndEd, and any other build maps
                        ' to Win98.
                        If os.Version.Build = 2222 Then
                            Return OSType.Win98_2ndEd
                        Else
                            Return OSType.Win98
                        End If
                    Case 90
                        Return OSType.WinME
                End Select

            Case PlatformID.Win32NT
                Select Case os.Version.Major
                    Case 3
                        Select Case os.Version.Minor
                            Case 0
                                Return OSType.WinNT3
                            Case 1
                                Return OSType.WinNT3_1
                            Case 5
                                Return OSType.WinNT3_5
                            Case 51
                                Return OSType.WinNT3_51
                        End Select

                    Case 4
                        Return OSType.WinNT4_0
                    Case 5
                        Select Case os.Version.Minor
                            Case 0
                                Return OSType.Win2K
                            Case 1
                                Return OSType.WinXP
                            Case 2
                                Return OSType.Win2K3
                        End Select
                    Case Else
                        Return modMain.OSType.Unknown
                End Select

            Case PlatformID.Win32S
                Return OSType.Win3_1
            Case PlatformID.WinCE
                Return OSType.WinCE
        End Select
        os = Nothing
        Return OSType.Unknown
    End Function
    ''' <summary>
    ''' Members take implicit values 0 to 16 in declaration order, so WinXP is 0 and Unknown is 16;
    ''' inserting a member renumbers every member after it.
    ''' </summary>
    Public Enum OSType As Integer
        WinXP
        WinNT
        Win2K
        Win95
        WinME
        Win98
        Win98_2ndEd
        WinNT3
        WinNT3_1
        WinNT3_5
        WinNT3_51
        WinNT4_0
        Win32s
        Win2K3
        Win3_1
        WinCE
        Unknown
    End Enum
#End Region

End Module
