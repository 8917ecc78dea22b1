''' <summary>
''' Decides whether the program runs licensed or in demo mode, either through a shared SQL Server
''' database or through a locally attached hardware key, and records the outcome in its public
''' fields. The database path reads a license key that SetNetLicense stored in tblConfig and accepts
''' it only if it was refreshed within the last ten minutes. It then keeps one seat row per host in
''' tblLicenses, so a client holds a seat only while it keeps checking in. Both paths pass the
''' serial to GetNumberOfLicenses, which maps product, major version and serial prefix to a seat
''' count. The shared helpers split dotted version strings into numeric parts.
''' </summary>
Public Class Licensing
    Public IsDemo As Boolean = True
    Public NumLicenses As Integer = 0
    Public NumLicensesUsed As Integer = 0
    Public Product As String = "PRODUCT"
    Public Version As String = "0"
    Public SerialNumber As String = "DEMO"
    Public HostName As String = ""

    Private Const LicenseExpirationSeconds As Integer = 600

    Public Sub CheckNetLicense(ByRef cn As SqlClient.SqlConnection, _
                                ByVal productName As String, _
                                ByVal versionName As String)
        Product = productName
        Version = versionName
        ' Any exception ends the check and keeps the values set so far, so IsDemo stays True
        ' unless the insert step was reached.
        Try
            Dim bErr As Boolean = True
            Dim cm As SqlClient.SqlCommand
            Dim rs As SqlClient.SqlDataReader
            Dim i As Integer = 0
            HostName = GetIPAddresses()
            ' datediff with n counts minutes. A NULL LicenseTime falls back to the year 2000, so
            ' an unset time always counts as stale.
            Dim sSQL As String = "select LicenseKey, " & _
                                    "datediff(n,ISNULL(LicenseTime, '01-01-2000'),current_timestamp) as LicenseLastUpdate" & _
                                    " from tblconfig;"
            cm = New SqlClient.SqlCommand(sSQL, cn)
            rs = cm.ExecuteReader
            If rs.Read Then
                If Val(rs("LicenseLastUpdate")) < 10 Then
                    SerialNumber = rs("LicenseKey") & ""
                    NumLicenses = GetNumberOfLicenses(productName, versionName, SerialNumber)
                End If
            End If
            ' The reader is closed before another command runs on the same connection.
            rs.Close()

            ' The first delete frees seats whose host has not checked in for ten minutes. The
            ' second removes this host's own row, so a repeated check does not count it twice.
            ' ExecuteScalar returns the count because the deletes yield no result set.
            sSQL = "DELETE FROM tblLicenses WHERE datediff(n,ISNULL(LastCheckIn, '01-01-2000'),current_timestamp) >= 10;" & _
                   "DELETE FROM tblLicenses WHERE Host Like @Host;" & _
                   "SELECT Count(*) as NumUsedLicenses FROM tblLicenses;"
            cm = New SqlClient.SqlCommand(sSQL, cn)
            cm.Parameters.Add("@Host", HostName)
            NumLicensesUsed = cm.ExecuteScalar

            ' With 5 seats and 4 other live hosts, a row is inserted and the program is licensed.
            ' With 5 other live hosts, it stays in demo mode.
            If NumLicenses > 0 And NumLicensesUsed < NumLicenses Then
                sSQL = "INSERT INTO tblLicenses (Host, LastCheckIn) VALUES " & _
                                                    "(@Host, current_timestamp);"
                cm = New SqlClient.SqlCommand(sSQL, cn)
                cm.Parameters.Add("@Host", HostName)
                cm.ExecuteNonQuery()
                IsDemo = False
            End If


        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Every tblConfig row gets the current SerialNumber and a fresh time. CheckNetLicense ignores
    ''' the key once ten minutes pass, so it must be called again to stay in effect.
    ''' </summary>
    Public Sub SetNetLicense(ByRef cn As SqlClient.SqlConnection)
        Try
            Dim sSQL As String = "UPDATE tblConfig SET " & _
                                    "LicenseKey=@LicenseKey, LicenseTime=current_timestamp;"
            Dim cm As New SqlClient.SqlCommand(sSQL, cn)
            cm.Parameters.Add("@LicenseKey", SerialNumber)
            cm.ExecuteNonQuery()
        Catch ex As Exception
            ' The original error is kept as the inner exception.
            Throw New Exception("There was an exception in SetNetLicense in the Licensing module", ex)
        End Try
    End Sub

    Public Sub CheckLocalLicense(ByVal productName As String, ByVal versionName As String)
        Product = productName
        Version = versionName
        Try
            SetArgs()
            Dim bHasp As Boolean = CheckHasp()
            SetArgs()
            Dim IsN As Boolean
            Dim bMemory As Boolean = HasMemory()
            IsN = IsHASP4Net()

            Dim bErr As Boolean = True
            Dim i As Integer = 0

            If bHasp Then
                ' IsDemo is cleared once CheckHasp returns true, before the serial is read or
                ' counted.
                IsDemo = False

                SetArgs()

                'We need some sort of procedure to make the first request
                'to make sure that the password is correct
                Service = 50
                p1 = 0
                p2 = 6

                hasp(Service, SeedCode, LptNum, Passw1, Passw2, p1, p2, p3, p4)

                If p3 = -3 Then Throw New Exception("Incorrect Password")
                If p3 <> 0 Then
                    Throw New Exception("Read Block failed. Error code = " & p3.ToString)
                End If

                SetArgs()
                p2 = 6 'size to read
                ReadHaspBlock(Service, MemoHaspBuffer, p2)
                Dim s As String = MemoHaspBuffer.txt
                ' The serial is the first eight characters of the block text. Shorter text makes
                ' Substring throw, which the Catch absorbs, leaving NumLicenses unchanged.
                SerialNumber = s.Substring(0, 8)
                NumLicenses = GetNumberOfLicenses(productName, versionName, SerialNumber)
                If NumLicenses > 0 Then
                    IsDemo = False
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Shared Function GetNumberOfLicenses(ByVal product As String, ByVal version As String, ByVal serial As String) As Integer
        Dim n As Integer = 0
        Dim iMajorVersion As Integer

        ' The major version is the text before the first dot: "1.4" gives 1 and "2" gives 2.
        If version.IndexOf(".") >= 0 Then
            iMajorVersion = Val(version.Substring(0, version.IndexOf(".")))
        Else
            iMajorVersion = Val(version)
        End If

        ' Lowercasing makes product and serial matching case-insensitive.
        product = product.ToLower
        serial = serial.ToLower

        Select Case product
            Case "its"
                Select Case iMajorVersion
                    Case 1
                        ' A later matching prefix overwrites an earlier count. Any product,
                        ' version or serial not listed returns 0.
                        If serial.StartsWith("its,v1,5") Then n = 5
                        If serial.StartsWith("00000000") Then n = 5
                        If serial.StartsWith("28361064") Then n = 1
                        If serial.StartsWith("87945166") Then n = 5
                        If serial.StartsWith("48965133") Then n = 1
                        If serial.StartsWith("92641984") Then n = 10
                    Case 2
                End Select

        End Select

        Return n
    End Function

    Public Shared Function GetAllowedMajorVersionFromLicenseKey(ByVal product As String, ByVal serial As String) As Integer
        ' The demo key is always allowed major version 1. Any other serial gets 1 only if it has
        ' seats under the version 1 rules, and 0 otherwise.
        If serial = "DEMO" Then Return 1
        If GetNumberOfLicenses(product, "1", serial) > 0 Then Return 1
        Return 0
    End Function

    Public Shared Function GetMajorPartOfVersion(ByVal version As String) As Integer
        Dim n As Integer = version.IndexOf(".")
        ' A dot at index 0 is not treated as a separator, so the whole string goes to Val.
        If n > 0 Then
            Return Val(version.Substring(0, n))
        Else
            Return Val(version)
        End If
    End Function

    ''' <summary>
    ''' "2.15.3" drops "2." and returns 15. A string with no dot returns 0.
    ''' </summary>
    Public Shared Function GetMinorPartOfVersion(ByVal version As String) As Integer
        Dim n As Integer = version.IndexOf(".")
        If n > 0 Then
            version = version.Remove(0, n + 1)
        Else
            Return 0
        End If
        n = version.IndexOf(".")
        If n > 0 Then
            Return Val(version.Substring(0, n))
        Else
            Return Val(version)
        End If
    End Function

    ''' <summary>
    ''' "2.15.3" returns 3, and "2.15" returns 0.
    ''' </summary>
    Public Shared Function GetRevisionPartOfVersion(ByVal version As String) As Integer
        Dim n As Integer = version.IndexOf(".")
        If n > 0 Then
            version = version.Remove(0, n + 1)
        Else
            Return 0
        End If
        n = version.IndexOf(".")
        If n > 0 Then
            version = version.Remove(0, n + 1)
        Else
            Return 0
        End If
        n = version.IndexOf(".")
        If n > 0 Then
            Return Val(version.Substring(0, n))
        Else
            Return Val(version)
        End If
    End Function

    ''' <summary>
    ''' The host's addresses are joined with commas and used as the Host key in tblLicenses. str
    ''' starts as Nothing, which the &amp; operator treats as empty, and Trim drops the leading
    ''' comma, so addresses A and B give "A,B".
    ''' </summary>
    Private Function GetIPAddresses() As String
        Dim sHostName As String = System.Net.Dns.GetHostName()
        Dim host As System.Net.IPHostEntry = System.Net.Dns.GetHostByName(sHostName)
        Dim addr() As System.Net.IPAddress = host.AddressList
        Dim i As Integer
        Dim str As String

        For i = 0 To addr.Length - 1
            str &= "," & addr(i).ToString
        Next
        str = str.Trim(","c)

        Return str
    End Function
End Class
