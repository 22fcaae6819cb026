''' <summary>
''' Un usuario del programa, tal como lo guarda la tabla USUARIOS (columnas en ClassUsuario).
''' UsuarioApp es el usuario que ha entrado con FormClave.
''' </summary>
Public Class ClassEntidadUsuario
    Public Property Id As Integer = 0
    Public Property Nombre As String = ""
    Public Property NombreCorto As String = ""
    Public Property Iniciales As String = ""
    Public Property Clave As String = ""
    Public Property EjecutarPrograma As Boolean = False
    Public Property EsMedico As Boolean = False
    Public Property NumColegiado As String = ""
    Public Property EsAdministrador As Boolean = False
    Public Property TieneAgenda As Boolean = False
    Public Property Genero As Boolean = False   'True = Hombre
    Public Property Activo As Boolean = False
    Public Property Tratamientos As String = ""
    Public Property AccesoFotos As Boolean = False
    Public Property EsATS As Boolean = False
    Public Property FichaId As Integer = 0
    Public Property Notas As String = ""
    Public Property Recetator As Boolean = False
    Public Property RecetatorEnPrograma As Boolean = False
    Public Property EspecialidadId As Integer = 0
    Public Property Especialidad As String = ""

    ''' <summary>
    ''' Las claves de los tratamientos (grupo TRATAMIENTOS de la configuración vertical) que tiene
    ''' el usuario, separadas por ";" o "," en Tratamientos.
    ''' </summary>
    Public ReadOnly Property TratamientosList As List(Of String)
        Get
            Dim lista As New List(Of String)
            If Not String.IsNullOrEmpty(Tratamientos) Then
                For Each t As String In Tratamientos.Split({";"c, ","c})
                    If t.Trim <> "" Then lista.Add(t.Trim)
                Next
            End If
            Return lista
        End Get
    End Property
End Class
