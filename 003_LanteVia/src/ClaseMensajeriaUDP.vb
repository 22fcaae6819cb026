''' <summary>
''' Builds a map from workstation name to a display colour for the messaging stations listed in
''' CONFI_HORIZONTAL. RetornarMensajeriaPuestos fills the map through ObtenerPuestos, which uses the
''' comandoSql and tResp members from ClassBD. It then returns the class's own dictionary instance.
''' </summary>
Public Class ClaseMensajeriaUDP

    Inherits ClassBD

    Public Class PuestoMensajeria
        Public Property NombrePC As String
        Public Property Color As String
    End Class

    Private ReadOnly mensajeriaPuestos As New Dictionary(Of String, PuestoMensajeria)

    Private ReadOnly mColores As New List(Of String) From {
            "Red", "Blue", "DarkOrange", "YellowGreen", "Coral", "Magenta", "Green", "DarkKhaki", "Crimson", "SteelBlue", "DarkViolet", "DarkSeaGreen", "Chocolate", "LightSeaGreen", "Tomato", "Olive"
            }

    Public Function RetornarMensajeriaPuestos() As Dictionary(Of String, PuestoMensajeria)
        ObtenerPuestos()
        Return mensajeriaPuestos
    End Function

    Private Sub ObtenerPuestos()
        comandoSql = "SELECT NombrePC FROM CONFI_HORIZONTAL WHERE (UsarMensajeria=True) AND (NombrePC<>'LIBRE') ORDER BY Estacion"
        tResp = EjecutarConsulta(Nothing, comandoSql, Nothing, Nothing, False, False)
        If Not (tResp Is Nothing) Then
            Dim contador = 0
            For Each rowItem As DataRow In tResp.Rows
                Dim nombre As String = ""
                Dim color As String = ""
                If Not IsDBNull(rowItem("NombrePC")) Then nombre = CType(rowItem("NombrePC"), String)
                ' Colours follow row position in Estacion order and are not reused. The third row
                ' gets DarkOrange, and the seventeenth and later rows get Black. A row with an
                ' empty name is skipped but still uses up a colour.
                If contador < mColores.Count Then color = mColores.Item(contador)
                If String.IsNullOrEmpty(color) Then color = "Black"
                If (nombre.Length > 0) Then
                    Dim e As New PuestoMensajeria
                    e.NombrePC = nombre
                    e.Color = color
                    mensajeriaPuestos.Add(nombre, e)
                End If
                contador += 1
            Next
        End If
    End Sub

End Class
