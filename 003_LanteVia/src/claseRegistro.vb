Imports System.Globalization
Imports System.Text

''' <summary>
''' Licencia de uso: cifra y descifra los valores que se guardan en la configuración vertical
''' (CLAVE PRIMARIA = fecha de la primera ejecución, CLAVE SECUNDARIA = código de activación, FFA =
''' fin del alquiler) y cuenta los días del periodo DEMO.
''' </summary>
Public Class claseRegistro
    Public Property DiasCaducidad As Integer = 91
    Public Property DiasAviso As Integer = 10

    Private ReadOnly semilla As String = "LanteVia.Registro"

    ''' <summary>
    ''' Devuelve el texto cifrado en cifras hexadecimales.
    ''' </summary>
    Public Function Encriptar(ByVal texto As String) As String
        Dim bytesTexto() As Byte = Encoding.UTF8.GetBytes(If(texto, ""))
        Dim bytesSemilla() As Byte = Encoding.UTF8.GetBytes(semilla)
        Dim resultado As New StringBuilder
        For i As Integer = 0 To bytesTexto.Length - 1
            Dim b As Integer = (CInt(bytesTexto(i)) + bytesSemilla(i Mod bytesSemilla.Length) + i * 7) Mod 256
            resultado.Append(b.ToString("X2"))
        Next
        Return resultado.ToString
    End Function

    ''' <summary>
    ''' Lo contrario de Encriptar. Un texto que no sale de Encriptar devuelve "".
    ''' </summary>
    Public Function Desencriptar(ByVal textoCifrado As String) As String
        Dim cifrado As String = If(textoCifrado, "").Trim
        If cifrado.Length = 0 Or cifrado.Length Mod 2 <> 0 Then Return ""
        Dim bytesSemilla() As Byte = Encoding.UTF8.GetBytes(semilla)
        Dim bytesTexto(cifrado.Length \ 2 - 1) As Byte
        For i As Integer = 0 To bytesTexto.Length - 1
            Dim b As Integer
            If Not Integer.TryParse(cifrado.Substring(i * 2, 2), NumberStyles.AllowHexSpecifier, CultureInfo.InvariantCulture, b) Then Return ""
            bytesTexto(i) = CByte(((b - bytesSemilla(i Mod bytesSemilla.Length) - i * 7) Mod 256 + 512) Mod 256)
        Next
        Try
            Return New UTF8Encoding(False, True).GetString(bytesTexto)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Días enteros desde la fecha dada (ddMMyyyyHHmmss o ddMMyyyy) hasta hoy; negativo si la
    ''' fecha es posterior a hoy. Una fecha que no se puede leer devuelve 0.
    ''' </summary>
    Public Function DiasTrascurridosDesdeFecha(ByVal fecha As String) As Integer
        Dim fechaInicio As Date
        If Date.TryParseExact(If(fecha, "").Trim, {"ddMMyyyyHHmmss", "ddMMyyyy"}, CultureInfo.InvariantCulture, DateTimeStyles.None, fechaInicio) Then
            Return CInt(DateDiff(DateInterval.Day, fechaInicio.Date, Now.Date))
        End If
        Return 0
    End Function
End Class
