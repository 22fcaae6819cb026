' Reads disk information through WMI (Windows Management Instrumentation) and returns it as
' readable text. One method reads a single logical drive by letter and the other reads every
' physical disk. Neither method picks out a serial number: each returns every property the WMI
' class exposes, one per line.
Imports System.Management

Public Class ClassSerial
    Public Function GetHDSerialNo(ByVal strDrive As String) As String
        'Esta forma puede dar error al llamarla desde AnyDesk
        Dim objHD As New ManagementObject("Win32_LogicalDisk.DeviceID=""" & strDrive & ":""")
        ' Get loads the object's properties and throws a ManagementException when no logical disk
        ' matches the DeviceID.
        objHD.Get()
        Dim objHDPores As PropertyDataCollection = objHD.Properties
        Dim resp As String = ""
        For Each Pro As PropertyData In objHDPores
            ' Each property starts on a new line, so the result begins with a CRLF; a null value
            ' prints as an empty string.
            resp += String.Format("{0}PROPIEDAD: {1} - VALOR: {2}", vbCrLf, Pro.Name, Pro.Value)
        Next

        Return resp
    End Function

    Public Function GetHDSerialNo1() As String
        Dim busquedabase As New ManagementObjectSearcher("select * from Win32_DiskDrive")
        Dim resp As String = ""
        For Each objSerie As ManagementObject In busquedabase.[Get]
            For Each Pro As PropertyData In objSerie.Properties
                resp += String.Format("{0}PROPIEDAD: {1} - VALOR: {2}", vbCrLf, Pro.Name, Pro.Value)
            Next
            ' The separator marks where one physical disk's properties end; it follows the last
            ' property of each disk without a line break.
            resp += "#############################################"
        Next
        Return resp
    End Function
End Class
