' Stand-in for the Access database engine behind System.Data.OleDb (see OleDbConnection.vb).
' This part turns the Access SQL that the programs send into SQLite SQL, only for what their code
' uses: parameter markers (? and @name, bound by position whatever the name), SELECT @@IDENTITY,
' DELETE * FROM, SELECT [DISTINCT] TOP n, the True/False literals, & concatenation (a Null operand
' counts as empty text, as in Access) and "AUTOINCREMENT/COUNTER PRIMARY KEY" in CREATE TABLE.
' [bracketed names], TEXT(n), MEMO, YESNO, LONG, DOUBLE, CURRENCY and DATETIME are SQLite as they are.
Namespace Global.System.Data.OleDb

    Friend NotInheritable Class TraductorSqlAccess

        Private Enum TipoPieza
            Espacio
            Palabra
            Cadena
            Nombre
            Marcador
            Identidad
            Simbolo
        End Enum

        Private Class Pieza
            Public Tipo As TipoPieza
            Public Texto As String
            Public Antes As String = ""
            Public Despues As String = ""
            Sub New(ByVal t As TipoPieza, ByVal s As String)
                Tipo = t
                Texto = s
            End Sub
        End Class

        ''' <summary>
        ''' Devuelve el SQL para SQLite; cantidadMarcadores recibe el número de marcadores, que se
        ''' renombran @p0, @p1... en el orden en que aparecen.
        ''' </summary>
        Public Shared Function Traducir(ByVal sql As String, ByRef cantidadMarcadores As Integer) As String

            Dim piezas As List(Of Pieza) = Trocear(If(sql, ""))
            cantidadMarcadores = 0

            ' Marcadores, @@IDENTITY y literales lógicos.
            For Each p As Pieza In piezas
                Select Case p.Tipo
                    Case TipoPieza.Marcador
                        p.Texto = "@p" & cantidadMarcadores.ToString()
                        cantidadMarcadores += 1
                    Case TipoPieza.Identidad
                        p.Texto = "last_insert_rowid()"
                    Case TipoPieza.Palabra
                        ' True becomes 1 and False 0, while Access gives -1 for True, so the two
                        ' differ where the literal is used as a number (SELECT True gives 1 here).
                        If String.Equals(p.Texto, "True", StringComparison.OrdinalIgnoreCase) Then
                            p.Texto = "1"
                        ElseIf String.Equals(p.Texto, "False", StringComparison.OrdinalIgnoreCase) Then
                            p.Texto = "0"
                        End If
                End Select
            Next

            Dim utiles As New List(Of Integer)
            For i As Integer = 0 To piezas.Count - 1
                If piezas(i).Tipo <> TipoPieza.Espacio Then utiles.Add(i)
            Next

            Dim limite As String = Nothing
            Dim esCreate As Boolean = utiles.Count > 0 AndAlso EsPalabra(piezas(utiles(0)), "CREATE")

            For k As Integer = 0 To utiles.Count - 1
                Dim p As Pieza = piezas(utiles(k))

                ' DELETE * FROM -> DELETE FROM
                If EsPalabra(p, "DELETE") AndAlso k + 2 < utiles.Count AndAlso piezas(utiles(k + 1)).Texto = "*" AndAlso EsPalabra(piezas(utiles(k + 2)), "FROM") Then
                    piezas(utiles(k + 1)).Texto = ""
                End If

                ' SELECT [DISTINCT] TOP n -> LIMIT n al final (solo la primera SELECT).
                If limite Is Nothing AndAlso EsPalabra(p, "SELECT") Then
                    Dim j As Integer = k + 1
                    If j < utiles.Count AndAlso EsPalabra(piezas(utiles(j)), "DISTINCT") Then j += 1
                    If j + 1 < utiles.Count AndAlso EsPalabra(piezas(utiles(j)), "TOP") AndAlso IsNumeric(piezas(utiles(j + 1)).Texto) Then
                        limite = piezas(utiles(j + 1)).Texto
                        piezas(utiles(j)).Texto = ""
                        piezas(utiles(j + 1)).Texto = ""
                    End If
                End If

                ' CREATE TABLE: AUTOINCREMENT/COUNTER PRIMARY KEY -> INTEGER PRIMARY KEY AUTOINCREMENT
                If esCreate AndAlso (EsPalabra(p, "AUTOINCREMENT") OrElse EsPalabra(p, "COUNTER")) AndAlso k + 2 < utiles.Count AndAlso
                   EsPalabra(piezas(utiles(k + 1)), "PRIMARY") AndAlso EsPalabra(piezas(utiles(k + 2)), "KEY") Then
                    p.Texto = "INTEGER"
                    piezas(utiles(k + 2)).Texto = "KEY AUTOINCREMENT"
                End If

                ' a & b -> IFNULL(a,'') || IFNULL(b,'')
                If p.Tipo = TipoPieza.Simbolo AndAlso p.Texto = "&" AndAlso k > 0 AndAlso k + 1 < utiles.Count Then
                    p.Texto = "||"
                    Dim ini As Integer = OperandoIzquierdo(piezas, utiles, k - 1)
                    Envolver(piezas, utiles(ini), utiles(k - 1))
                    Dim fin As Integer = OperandoDerecho(piezas, utiles, k + 1)
                    Envolver(piezas, utiles(k + 1), utiles(fin))
                End If
            Next

            Dim sb As New Text.StringBuilder()
            For Each p As Pieza In piezas
                sb.Append(p.Antes).Append(p.Texto).Append(p.Despues)
            Next
            Dim resultado As String = sb.ToString()

            If limite IsNot Nothing Then
                resultado = resultado.TrimEnd()
                Dim conPuntoYComa As Boolean = resultado.EndsWith(";")
                If conPuntoYComa Then resultado = resultado.Substring(0, resultado.Length - 1)
                resultado &= " LIMIT " & limite & If(conPuntoYComa, ";", "")
            End If

            Return resultado

        End Function

        Private Shared Function EsPalabra(ByVal p As Pieza, ByVal palabra As String) As Boolean
            Return p.Tipo = TipoPieza.Palabra AndAlso String.Equals(p.Texto, palabra, StringComparison.OrdinalIgnoreCase)
        End Function

        Private Shared Sub Envolver(ByVal piezas As List(Of Pieza), ByVal desde As Integer, ByVal hasta As Integer)
            If piezas(desde).Antes.EndsWith("IFNULL(") AndAlso piezas(hasta).Despues.StartsWith(",'')") Then Return
            piezas(desde).Antes &= "IFNULL("
            piezas(hasta).Despues = ",'')" & piezas(hasta).Despues
        End Sub

        ' Índice (en utiles) donde empieza el operando que acaba en k.
        Private Shared Function OperandoIzquierdo(ByVal piezas As List(Of Pieza), ByVal utiles As List(Of Integer), ByVal k As Integer) As Integer
            If piezas(utiles(k)).Texto = ")" Then
                Dim nivel As Integer = 0
                For j As Integer = k To 0 Step -1
                    Dim t As String = piezas(utiles(j)).Texto
                    If t = ")" Then nivel += 1
                    If t = "(" Then nivel -= 1
                    If nivel = 0 Then
                        If j > 0 AndAlso piezas(utiles(j - 1)).Tipo = TipoPieza.Palabra Then Return j - 1
                        Return j
                    End If
                Next
            End If
            ' Tabla.Campo
            While k >= 2 AndAlso piezas(utiles(k - 1)).Texto = "." AndAlso piezas(utiles(k - 2)).Tipo <> TipoPieza.Simbolo
                k -= 2
            End While
            Return k
        End Function

        ' Índice (en utiles) donde acaba el operando que empieza en k.
        Private Shared Function OperandoDerecho(ByVal piezas As List(Of Pieza), ByVal utiles As List(Of Integer), ByVal k As Integer) As Integer
            Dim j As Integer = k
            ' Tabla.Campo
            While j + 2 < utiles.Count AndAlso piezas(utiles(j + 1)).Texto = "." AndAlso piezas(utiles(j + 2)).Tipo <> TipoPieza.Simbolo
                j += 2
            End While
            If piezas(utiles(j)).Tipo = TipoPieza.Palabra AndAlso j + 1 < utiles.Count AndAlso piezas(utiles(j + 1)).Texto = "(" Then j += 1
            If piezas(utiles(j)).Texto = "(" Then
                Dim nivel As Integer = 0
                For m As Integer = j To utiles.Count - 1
                    Dim t As String = piezas(utiles(m)).Texto
                    If t = "(" Then nivel += 1
                    If t = ")" Then nivel -= 1
                    If nivel = 0 Then Return m
                Next
            End If
            Return j
        End Function

        Private Shared Function Trocear(ByVal sql As String) As List(Of Pieza)

            Dim piezas As New List(Of Pieza)
            Dim i As Integer = 0
            Dim n As Integer = sql.Length

            While i < n
                Dim c As Char = sql(i)
                Dim inicio As Integer = i

                If Char.IsWhiteSpace(c) Then
                    While i < n AndAlso Char.IsWhiteSpace(sql(i))
                        i += 1
                    End While
                    piezas.Add(New Pieza(TipoPieza.Espacio, sql.Substring(inicio, i - inicio)))

                ElseIf c = "'"c OrElse c = """"c Then
                    i += 1
                    While i < n
                        If sql(i) = c Then
                            If i + 1 < n AndAlso sql(i + 1) = c Then
                                i += 2
                                Continue While
                            End If
                            i += 1
                            Exit While
                        End If
                        i += 1
                    End While
                    piezas.Add(New Pieza(TipoPieza.Cadena, sql.Substring(inicio, i - inicio)))

                ElseIf c = "["c Then
                    While i < n AndAlso sql(i) <> "]"c
                        i += 1
                    End While
                    i = Math.Min(i + 1, n)
                    piezas.Add(New Pieza(TipoPieza.Nombre, sql.Substring(inicio, i - inicio)))

                ElseIf c = "?"c Then
                    i += 1
                    piezas.Add(New Pieza(TipoPieza.Marcador, "?"))

                ElseIf c = "@"c Then
                    If i + 1 < n AndAlso sql(i + 1) = "@"c Then
                        i += 2
                        While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c)
                            i += 1
                        End While
                        piezas.Add(New Pieza(TipoPieza.Identidad, sql.Substring(inicio, i - inicio)))
                    Else
                        i += 1
                        While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c)
                            i += 1
                        End While
                        piezas.Add(New Pieza(TipoPieza.Marcador, sql.Substring(inicio, i - inicio)))
                    End If

                ElseIf Char.IsLetterOrDigit(c) OrElse c = "_"c Then
                    While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c OrElse sql(i) = "$"c)
                        i += 1
                    End While
                    piezas.Add(New Pieza(TipoPieza.Palabra, sql.Substring(inicio, i - inicio)))

                Else
                    ' An Access #date# literal comes through as plain # symbols passed unchanged,
                    ' which SQLite does not read as a date literal.
                    i += 1
                    piezas.Add(New Pieza(TipoPieza.Simbolo, c.ToString()))
                End If
            End While

            Return piezas

        End Function

    End Class

End Namespace
