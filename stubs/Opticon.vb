' A plain stand-in for Opticon.csp2, the barcode collector's SDK. The collector's memory is the
' text file named by the environment variable VALVONIA_COLLECTOR: the first line is the device id,
' then one scan a line as "yyyy-MM-dd HH:mm:ss,barcode" (the barcode is everything after the
' first comma).
Imports System.IO
Imports System.Globalization

Namespace Opticon
    Public Class csp2

        Public Structure BarCodeDataPacket
            Public strBarData As String
            Public dtTimestamp As Date
        End Structure

        Private Shared FileName As String
        Private Shared Scans As New List(Of String)

        ''' <summary>
        ''' The port is ignored in this stub, whereas the Opticon SDK opens that serial port; here
        ''' only the collector file has to exist.
        ''' </summary>
        Public Shared Function Init(ByVal port As Integer) As Integer
            FileName = Environment.GetEnvironmentVariable("VALVONIA_COLLECTOR")
            If FileName = "" OrElse Not File.Exists(FileName) Then Return -1
            Return 0
        End Function

        Public Shared Function Restore() As Integer
            Return 0
        End Function

        Public Shared Function WakeUp() As Integer
            Return 0
        End Function

        Public Shared Function Interrogate() As Integer
            Return 0
        End Function

        Public Shared Function GetDeviceId(ByRef id As String) As Integer
            Dim lines() As String = File.ReadAllLines(FileName)
            If lines.Length = 0 Then Return -1
            id = lines(0)
            Return 0
        End Function

        Public Shared Function GetSwVersion(ByVal sw As System.Text.StringBuilder, ByVal len As Integer) As Integer
            Return 0
        End Function

        Public Shared Function GetParam(ByVal n As Integer, ByRef value() As Byte, ByVal len As Integer) As Integer
            Return 0
        End Function

        Public Shared Function SetParam(ByVal n As Integer, ByVal value() As Byte, ByVal len As Integer) As Integer
            Return 0
        End Function

        ''' <summary>
        ''' The time is ignored in this stub, whereas the Opticon SDK sets the collector's clock.
        ''' </summary>
        Public Shared Function SetTime(ByVal t As Date) As Integer
            Return 0
        End Function

        Public Shared Function ReadData() As Integer
            Scans.Clear()
            Dim lines() As String = File.ReadAllLines(FileName)
            For i As Integer = 1 To lines.Length - 1
                If lines(i) <> "" Then Scans.Add(lines(i))
            Next
            Return Scans.Count
        End Function

        Public Shared Function GetPacket(ByRef packet As BarCodeDataPacket, ByVal index As Integer) As Integer
            If index < 0 OrElse index >= Scans.Count Then Return -1
            Dim line As String = Scans(index)
            Dim comma As Integer = line.IndexOf(",")
            If comma < 0 Then Return -1
            If Not Date.TryParseExact(line.Substring(0, comma), "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture, DateTimeStyles.None, packet.dtTimestamp) Then Return -1
            packet.strBarData = line.Substring(comma + 1)
            Return 1
        End Function

        Public Shared Function ClearData() As Integer
            Dim id As String = ""
            GetDeviceId(id)
            File.WriteAllText(FileName, id & Environment.NewLine)
            Scans.Clear()
            Return 0
        End Function

    End Class
End Namespace
