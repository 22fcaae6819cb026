''' <summary>
''' Turns text into Code 128 bar patterns and draws them, or builds a text form of the barcode for a
''' barcode font. The constructor fills m128, indexed by character code, with strings of ones and
''' zeros. CodigoBarraCerosYunos joins a start pattern, one pattern per character, the pattern
''' chosen by CalculaCheckSum and the pattern at 211. DibujaCodigoBarras then paints each 1 as a
''' black bar. CodigoBarraCaracteres uses only CalculaCheckSum and wraps the raw text in fixed start
''' and stop characters instead.
''' </summary>
Public Class ClaseCB128

    ''' <summary>
    ''' Only the indexes assigned in New hold patterns; every other slot stays Nothing, so looking
    ''' one up adds an empty string when concatenated.
    ''' </summary>
    Private m128(0 To 255) As String

    Sub New()
        ' CODE 128
        m128(32) = "11011001100" : m128(65) = "10100011000"
        m128(33) = "11001101100" : m128(66) = "10001011000"
        m128(34) = "11001100110" : m128(67) = "10001000110"
        m128(35) = "10010011000" : m128(68) = "10110001000"
        m128(36) = "10010001100" : m128(69) = "10001101000"
        m128(37) = "10001001100" : m128(70) = "10001100010"
        m128(38) = "10011001000" : m128(71) = "11010001000"
        m128(39) = "10011000100" : m128(72) = "11000101000"
        m128(40) = "10001100100" : m128(73) = "11000100010"
        m128(41) = "11001001000" : m128(74) = "10110111000"
        m128(42) = "11001000100" : m128(75) = "10110001110"
        m128(43) = "11000100100" : m128(76) = "10001101110"
        m128(44) = "10110011100" : m128(77) = "10111011000"
        m128(45) = "10011011100" : m128(78) = "10111000110"
        m128(46) = "10011001110" : m128(79) = "10001110110"
        m128(47) = "10111001100" : m128(80) = "11101110110"
        m128(48) = "10011101100" : m128(81) = "11010001110"
        m128(49) = "10011100110" : m128(82) = "11000101110"
        m128(50) = "11001110010" : m128(83) = "11011101000"
        m128(51) = "11001011100" : m128(84) = "11011100010"
        m128(52) = "11001001110" : m128(85) = "11011101110"
        m128(53) = "11011100100" : m128(86) = "11101011000"
        m128(54) = "11001110100" : m128(87) = "11101000110"
        m128(55) = "11101101110" : m128(88) = "11100010110"
        m128(56) = "11101001100" : m128(89) = "11101101000"
        m128(57) = "11100101100" : m128(90) = "11101100010"
        m128(58) = "11100100110" : m128(91) = "11100011010"
        m128(59) = "11101100100" : m128(92) = "11101111010"
        m128(60) = "11100110100" : m128(93) = "11001000010"
        m128(61) = "11100110010" : m128(94) = "11110001010"
        m128(62) = "11011011000" : m128(95) = "10100110000"
        m128(63) = "11011000110" : m128(96) = "10100001100"
        m128(64) = "11000110110" : m128(97) = "10010110000"
        m128(98) = "10010000110" : m128(121) = "11011011110"
        m128(99) = "10000101100" : m128(122) = "11011110110"
        m128(100) = "10000100110" : m128(123) = "11110110110"
        m128(101) = "10110010000" : m128(124) = "10101111000"
        m128(102) = "10110000100" : m128(125) = "10100011110"
        m128(103) = "10011010000" : m128(126) = "10001011110"
        m128(104) = "10011000010" : m128(200) = "10111101000"
        m128(105) = "10000110100" : m128(201) = "10111100010"
        m128(106) = "10000110010" : m128(202) = "11110101000"
        m128(107) = "11000010010" : m128(203) = "11110100010"
        m128(108) = "11001010000" : m128(204) = "10111011110"
        m128(109) = "11110111010" : m128(205) = "10111101110"
        m128(110) = "11000010100" : m128(206) = "11101011110"
        m128(111) = "10001111010" : m128(207) = "11110101110"
        m128(112) = "10100111100" : m128(208) = "11010000100"
        m128(113) = "10010111100" : m128(209) = "11010010000"
        m128(114) = "10010011110" : m128(210) = "11010011100"
        m128(115) = "10111100100" : m128(211) = "1100011101011"
        m128(116) = "10011110100"
        m128(117) = "10011110010"
        m128(118) = "11110100100"
        m128(119) = "11110010100"
        m128(120) = "11110010010"

    End Sub

    Public Function DibujaCodigoBarras(ByVal G As Graphics, ByVal CerosYunos As String, ByVal X As Integer, ByRef Y As Integer, ByVal AnchoRectangulo As Integer, ByVal AltoRectangulo As Integer)
        Dim W As Single
        ' Module width is the rectangle width divided by the pattern length, e.g. 220 pixels over
        ' 22 modules gives 10.
        W = AnchoRectangulo / CerosYunos.Length
        For z As Integer = 1 To Len(CerosYunos)
            ' Each character is parsed as a number; only "1" draws, and "0" leaves a gap of one
            ' module.
            If CDbl(Mid(CerosYunos, z, 1)) = 1 Then
                ' Because z starts at 1, every bar is shifted one module right: with W 10, module
                ' 1 is painted at X + 10 and module 3 at X + 30.
                G.FillRectangle(Brushes.Black, X + z * W, Y, W, AltoRectangulo)
            End If
        Next
        ' The constant 1 is always returned, and Y is not changed even though it is passed ByRef.
        DibujaCodigoBarras = 1
    End Function

    Public Function CodigoBarraCerosYunos(ByVal Cadena As String, ByVal tipoABC As String) As String
        Dim CadenaCodigo As String
        Dim tipoCodigo As String
        ' Matching ignores case; any value other than a, b or c returns an empty string before
        ' anything is encoded.
        Select Case tipoABC.ToLower
            Case "a"
                tipoCodigo = m128(208)
            Case "b"
                tipoCodigo = m128(209)
            Case "c"
                tipoCodigo = m128(210)
            Case Else
                Return ""
        End Select
        CadenaCodigo = tipoCodigo
        For k As Int16 = 1 To Cadena.Length
            ' Each character's Asc code indexes the table directly, so characters without an entry
            ' add nothing to the pattern.
            CadenaCodigo = CadenaCodigo + m128(Asc(Mid(Cadena, k, 1)))
        Next
        Dim checksum As Integer
        ' The returned value is already a table index, not a raw remainder.
        checksum = CalculaCheckSum(Cadena)
        CadenaCodigo = CadenaCodigo + m128(checksum)
        CadenaCodigo = CadenaCodigo + m128(211)
        Return CadenaCodigo

    End Function

    Private Function CalculaCheckSum(ByVal cadena As String) As Integer
        Dim vec(0 To 100) As String
        Dim X As Integer
        Dim suma As Int16
        Dim rest As Int16
        For t As Integer = 1 To cadena.Length
            vec(t) = Asc(Mid(cadena, t, 1))
        Next t
        ' Calcula CheckSum
        suma = 104
        ' Weighted sum, e.g. for "AB": 104 + (65 - 32) * 1 + (66 - 32) * 2 = 205.
        For X = 1 To cadena.Length
            suma = suma + (CInt(vec(X)) - 32) * X
        Next
        ' 205 Mod 103 = 102, which is not below 95, so 102 + 105 = 207; remainders 0 to 94 map to
        ' 32 to 126 instead.
        rest = suma Mod 103
        If rest < 95 Then
            rest = rest + 32
        Else
            rest = rest + 105
        End If
        Return rest
    End Function

    Public Function CodigoBarraCaracteres(ByVal cadena As String) As String

        ' The text itself is not translated here; it is only framed by these start and stop
        ' characters.
        Dim codigoInicial As String = "Ñ"
        Dim codigoFinal As String = "Ó"
        Dim CodigoCheckSum As String

        ' The Integer index is stored as a string, then Chr turns it back into the character with
        ' that code: "A" gives 137 Mod 103 = 34, plus 32 = 66, so the result is "ÑABÓ".
        CodigoCheckSum = CalculaCheckSum(cadena)
        CodigoCheckSum = Chr(CodigoCheckSum)
        Return codigoInicial + cadena + CodigoCheckSum + codigoFinal
    End Function


End Class
