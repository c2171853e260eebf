Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' The licence held by this installation. It is kept in a file beside the INI file, one field a
''' line, each encrypted with Crypto.encrypt. Without a readable licence for this machine the
''' program runs as DEMO.
''' </summary>
Public Module Licence
    Public Enum cModules
        DBEngine = &H1
        [ReadOnly] = &H10
    End Enum

    Public Enum LicFlags
        OPNsupport = &H40
    End Enum

    Public Structure LicenceStructure
        Dim Demo As Boolean
        Dim KeyCode As String
        Dim ReleaseCode As String
        Dim TypedReleaseCode As String
        Dim ExpiryDate As Date
        Dim Modules As Integer
        Dim HDDSerialNo As String
        Dim Expired As String
    End Structure
    Public LicenceInfo As LicenceStructure

    <DllImport("kernel32.dll")> _
    Private Function GetVolumeInformation(ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As System.Text.StringBuilder, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As UInteger, ByRef lpMaximumComponentLength As UInteger, ByRef lpFileSystemFlags As UInteger, ByVal lpFileSystemNameBuffer As System.Text.StringBuilder, ByVal nFileSystemNameSize As Integer) As Boolean
    End Function

    Private Function LicenceFileName() As String
        Return System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData).ToString & "\" & My.Application.Info.CompanyName.ToString & "\" & My.Application.Info.AssemblyName.ToString & "\" & My.Application.Info.AssemblyName.ToString & ".LIC"
    End Function

    ' The serial number of the system volume; where the Windows call is not there (Mono on other
    ' systems) the machine id stands for it.
    Public Function GetVolumeSerialNo() As String
        Try
            Dim serial As UInteger
            GetVolumeInformation(Path.GetPathRoot(Environment.SystemDirectory), Nothing, 0, serial, 0, 0, Nothing, 0)
            Return Hex(serial)
        Catch ex As Exception
            If File.Exists("/etc/machine-id") Then Return File.ReadAllText("/etc/machine-id").Trim
            Return Environment.MachineName
        End Try
    End Function

    ' The 16-bit date field of a release code counts days from 1 January 2000.
    Public Function Int2Date(ByVal value As Integer) As Date
        Return New Date(2000, 1, 1).AddDays(value And &HFFFF)
    End Function

    Public Function ReadLicence() As Boolean
        Try
            If Not File.Exists(LicenceFileName) Then Return False
            Dim f() As String = File.ReadAllLines(LicenceFileName)
            For i As Integer = 0 To f.Length - 1
                f(i) = decrypt(f(i))
            Next
            If f.Length < 6 OrElse f(5) <> GetVolumeSerialNo() Then Return False
            With LicenceInfo
                .Demo = False
                .KeyCode = f(0)
                .ReleaseCode = f(1)
                .TypedReleaseCode = f(2)
                .ExpiryDate = Date.ParseExact(f(3), "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
                .Modules = CInt(f(4))
                .HDDSerialNo = f(5)
                .Expired = IIf(DateDiff(DateInterval.Day, Now, .ExpiryDate) < 0, "1", "0")
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function WriteLicence(ByVal info As LicenceStructure) As Boolean
        Try
            With info
                File.WriteAllLines(LicenceFileName, New String() {encrypt(.KeyCode), encrypt(.ReleaseCode), encrypt(.TypedReleaseCode), _
                    encrypt(Format(.ExpiryDate, "yyyy-MM-dd")), encrypt(.Modules.ToString), encrypt(.HDDSerialNo)})
            End With
            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot write licence file")
            Return False
        End Try
    End Function
End Module
