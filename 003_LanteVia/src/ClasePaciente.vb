' Reads, checks and writes rows of the Paciente table, and keeps one patient's data in the
' EntidadPaciente property, which every method reads or fills. Each method sets the inherited
' comandoSql and listaParametros and passes them to a base-class helper: ObtenerRegistro,
' EjecutarEscalar, EjecutarComando, EjecutarConsulta or one of the transactional variants. It then
' turns the helper's result into a Boolean, a code or a message. A usual flow fills the entity,
' checks that the NIF and the clinical-history number are not taken, inserts or updates the row,
' and may then create a linked customer account through GesFacProMini. Fusionar moves a patient's
' rows in the listed tables, and optionally its account's rows, onto another patient in a fixed
' order of statements.
Imports System.Data.SqlClient

''' <summary>
''' Inherits ClassBD for the ccLanteVia connection and the shared fields comandoSql,
''' listaParametros, respEscalar, respComando, tResp and drRegistro. Every method overwrites these
''' fields before it uses them, so after a call they hold whatever the last method left there.
''' </summary>
Public Class ClasePaciente
    Inherits ClassBD

    ''' <summary>
    ''' The entity that all methods share. Callers set PacienteCp and the other properties before a
    ''' call, and several methods write results back into it, such as the new cp after an insert or
    ''' the account Id after CrearCuentaContable.
    ''' </summary>
    Public Property EntidadPaciente As ClassEntidadPaciente

    ''' <summary>
    ''' Filled only by BuscarPacientePorNombre when more than one active patient matches, so the
    ''' caller can offer a choice. It starts as Nothing from the constructor.
    ''' </summary>
    Public tVariosPacientes As DataTable

    ''' <summary>
    ''' Column list, parameter list and assignment list that the insert and update statements reuse.
    ''' They are set once in the constructor and never change afterwards.
    ''' </summary>
    Private ReadOnly campos, valores, camposValores As String

    Public Sub New()
        Me.EntidadPaciente = New ClassEntidadPaciente
        tVariosPacientes = Nothing

        campos = ""
        valores = ""
        camposValores = ""
        ' campos and valores must name the same columns in the same order, because INSERT pairs
        ' columns and values by position. InsertarPaciente adds its parameters in this same order,
        ' so keep all three in step when adding a column.
        campos = "HC, NIF, Nombre, Apellidos, Direccion, CPostal, Localidad, Provincia, Telefono, CorreoE, FechaN, Profesion, F_Ult_Act, Notas, Alerta1, Alerta2, Alerta3, Alerta4, Movil, Sexo, CorreoConsentimiento, AseguradoraId, MedicoId, TutorId, Antecedentes, Evolucion, CuentaId, Baja"
        valores = "@HC, @NIF, @Nombre, @Apellidos, @Direccion, @CPostal, @Localidad, @Provincia, @Telefono, @CorreoE, @FechaN, @Profesion, @F_Ult_Act, @Notas, @Alerta1, @Alerta2, @Alerta3, @Alerta4, @Movil, @Sexo, @CorreoConsentimiento, @AseguradoraId, @MedicoId, @TutorId, @Antecedentes, @Evolucion, @CuentaId, @Baja"
        ' The assignment list stops at TutorId, so ActualizarPaciente never writes Antecedentes,
        ' Evolucion, CuentaId or Baja. Those columns change only through other statements in this
        ' class, such as ActualizarCuentaContablePaciente and Fusionar.
        camposValores = "HC=@HC, NIF=@NIF, Nombre=@Nombre, Apellidos=@Apellidos, Direccion=@Direccion, CPostal=@CPostal, Localidad=@Localidad, Provincia=@Provincia, Telefono=@Telefono, CorreoE=@CorreoE, FechaN=@FechaN, Profesion=@Profesion, F_Ult_Act=@F_Ult_Act, Notas=@Notas, Alerta1=@Alerta1, Alerta2=@Alerta2, Alerta3=@Alerta3, Alerta4=@Alerta4, Movil=@Movil, Sexo=@Sexo, CorreoConsentimiento=@CorreoConsentimiento, AseguradoraId=@AseguradoraId, MedicoId=@MedicoId, TutorId=@TutorId"
    End Sub

    ''' <summary>
    ''' Returns the whole Paciente row for EntidadPaciente.PacienteCp, exactly as ObtenerRegistro
    ''' gives it. The entity itself is not filled here.
    ''' </summary>
    Public Function ObtenerDatosPaciente() As DataRow
        comandoSql = "SELECT * FROM Paciente WHERE cp=@cp"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@cp", EntidadPaciente.PacienteCp)

        Return ObtenerRegistro(ccLanteVia, comandoSql, listaParametros)
    End Function

    ''' <summary>
    ''' Returns True when a patient other than idEvitar already holds pDNI as NIF. idEvitar = -1
    ''' searches all patients, as for a new record. Any other value leaves out that cp, as when
    ''' editing patient 15, whose own NIF must not count as a duplicate. The scalar is the first
    ''' matching cp, so the result is True only when it is numeric and above zero. No match, a null
    ''' or a non-numeric value gives False.
    ''' </summary>
    Public Function ComprobarPacienteUnicoPorDNI(pDNI As String, idEvitar As Integer) As Boolean
        Dim resp As Boolean = False

        listaParametros = New Dictionary(Of String, Object)

        If idEvitar = -1 Then
            comandoSql = "SELECT cp FROM Paciente WHERE NIF=@pNIF"
        Else
            comandoSql = "SELECT cp FROM Paciente WHERE (cp<>@pCp) AND (NIF=@pNIF)"
            listaParametros.Add("@pCp", idEvitar)
        End If

        listaParametros.Add("@pNIF", pDNI)

        respEscalar = EjecutarEscalar(ccLanteVia, comandoSql, listaParametros)

        If respEscalar IsNot Nothing AndAlso IsNumeric(respEscalar) AndAlso CInt(respEscalar) > 0 Then
            ComprobarPacienteUnicoPorDNI = True
        Else
            ComprobarPacienteUnicoPorDNI = resp
        End If
    End Function

    'Alta de Paciente
    Public Function InsertarPaciente() As Boolean
        ' Inserts EntidadPaciente as a new active patient. F_Ult_Act gets today's short date
        ' string, and Baja is set to False whatever the entity holds.
        Dim resp As Boolean = False

        comandoSql = String.Format("INSERT INTO Paciente ({0}) VALUES ({1});", campos, valores)
        listaParametros = New Dictionary(Of String, Object)

        With listaParametros
            .Add("@HC", EntidadPaciente.PacienteHc)
            .Add("@NIF", EntidadPaciente.PacienteNif)
            .Add("@Nombre", EntidadPaciente.PacienteNombre)
            .Add("@Apellidos", EntidadPaciente.PacienteApellidos)
            .Add("@Direccion", EntidadPaciente.PacienteDireccion)
            .Add("@CPostal", EntidadPaciente.PacienteCpostal)
            .Add("@Localidad", EntidadPaciente.PacienteLocalidad)
            .Add("@Provincia", EntidadPaciente.PacienteProvincia)
            .Add("@Telefono", EntidadPaciente.PacienteTelefono)
            .Add("@CorreoE", EntidadPaciente.PacienteCorreoE)
            .Add("@FechaN", EntidadPaciente.PacienteFechaN)
            .Add("@Profesion", EntidadPaciente.PacienteProfesion)
            .Add("@F_Ult_Act", Now.ToShortDateString)
            .Add("@Notas", EntidadPaciente.PacienteNotas)
            .Add("@Alerta1", EntidadPaciente.PacienteAleta1)
            .Add("@Alerta2", EntidadPaciente.PacienteAleta2)
            .Add("@Alerta3", EntidadPaciente.PacienteAleta3)
            .Add("@Alerta4", EntidadPaciente.PacienteAleta4)
            .Add("@Movil", EntidadPaciente.PacienteMovil)
            .Add("@Sexo", EntidadPaciente.PacienteSexo)
            .Add("@CorreoConsentimiento", EntidadPaciente.PacienteCorreoConsentimiento)
            .Add("@AseguradoraId", EntidadPaciente.PacienteAseguradoraId)
            .Add("@MedicoId", EntidadPaciente.PacienteMedicoId)
            .Add("@TutorId", EntidadPaciente.PacienteTutorId)
            .Add("@Antecedentes", EntidadPaciente.PacienteAntecedentes)
            .Add("@Evolucion", EntidadPaciente.PacienteEvolucion)
            .Add("@CuentaId", EntidadPaciente.PacienteCuentaId)
            .Add("@Baja", False)
        End With

        ' Unlike the update calls, this call passes True as the last argument, and its positive
        ' result is read as the new cp. The cp is stored in PacienteCp so that later calls, such
        ' as CrearCuentaContable, work on the new row. A result of zero or less leaves PacienteCp
        ' untouched and returns False.
        respComando = EjecutarComando(ccLanteVia, comandoSql, listaParametros, True)

        If respComando > 0 Then
            EntidadPaciente.PacienteCp = respComando
            resp = True
        End If

        Return resp
    End Function

    'Actualizar Paciente
    Public Function ActualizarPaciente() As Boolean
        ' Rewrites the row for PacienteCp with the columns in camposValores and stamps F_Ult_Act
        ' with today's date. It returns True only when the command reports at least one changed
        ' row, so an unknown cp gives False.
        Dim resp As Boolean = False

        comandoSql = String.Format("UPDATE Paciente SET {0} WHERE cp=@cp", camposValores)
        listaParametros = New Dictionary(Of String, Object)

        With listaParametros
            .Add("@HC", EntidadPaciente.PacienteHc)
            .Add("@NIF", EntidadPaciente.PacienteNif)
            .Add("@Nombre", EntidadPaciente.PacienteNombre)
            .Add("@Apellidos", EntidadPaciente.PacienteApellidos)
            .Add("@Direccion", EntidadPaciente.PacienteDireccion)
            .Add("@CPostal", EntidadPaciente.PacienteCpostal)
            .Add("@Localidad", EntidadPaciente.PacienteLocalidad)
            .Add("@Provincia", EntidadPaciente.PacienteProvincia)
            .Add("@Telefono", EntidadPaciente.PacienteTelefono)
            .Add("@CorreoE", EntidadPaciente.PacienteCorreoE)
            .Add("@FechaN", EntidadPaciente.PacienteFechaN)
            .Add("@Profesion", EntidadPaciente.PacienteProfesion)
            .Add("@F_Ult_Act", Now.ToShortDateString)
            .Add("@Notas", EntidadPaciente.PacienteNotas)
            .Add("@Alerta1", EntidadPaciente.PacienteAleta1)
            .Add("@Alerta2", EntidadPaciente.PacienteAleta2)
            .Add("@Alerta3", EntidadPaciente.PacienteAleta3)
            .Add("@Alerta4", EntidadPaciente.PacienteAleta4)
            .Add("@Movil", EntidadPaciente.PacienteMovil)
            .Add("@Sexo", EntidadPaciente.PacienteSexo)
            .Add("@CorreoConsentimiento", EntidadPaciente.PacienteCorreoConsentimiento)
            .Add("@AseguradoraId", EntidadPaciente.PacienteAseguradoraId)
            .Add("@MedicoId", EntidadPaciente.PacienteMedicoId)
            .Add("@TutorId", EntidadPaciente.PacienteTutorId)
            .Add("@cp", EntidadPaciente.PacienteCp)
        End With

        respComando = EjecutarComando(ccLanteVia, comandoSql, listaParametros, False)

        If respComando > 0 Then resp = True

        Return resp
    End Function

    ''' <summary>
    ''' Fills EntidadPaciente with the billing fields of patient PacienteCp, and returns False when
    ''' no row is found. A column that holds DBNull leaves the entity's earlier value in place, so a
    ''' reused entity can keep data that does not come from this row.
    ''' </summary>
    Public Function ObtenerDatosPacienteFactura() As Boolean
        Dim resp As Boolean = False
        Dim drResp As DataRow = Nothing

        comandoSql = "SELECT NIF,Apellidos,Nombre,Direccion,CPostal,Localidad,Provincia,Telefono,FechaN,Movil,TutorId,CuentaId FROM Paciente WHERE cp=@cp"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@cp", EntidadPaciente.PacienteCp)
        drResp = ObtenerRegistro(ccLanteVia, comandoSql, listaParametros)

        If drResp IsNot Nothing Then
            If Not IsDBNull(drResp("NIF")) Then EntidadPaciente.PacienteNif = drResp("NIF")
            If Not IsDBNull(drResp("Apellidos")) Then EntidadPaciente.PacienteApellidos = drResp("Apellidos")
            If Not IsDBNull(drResp("Nombre")) Then EntidadPaciente.PacienteNombre = drResp("Nombre")
            If Not IsDBNull(drResp("Direccion")) Then EntidadPaciente.PacienteDireccion = drResp("Direccion")
            If Not IsDBNull(drResp("CPostal")) Then EntidadPaciente.PacienteCpostal = drResp("CPostal")
            If Not IsDBNull(drResp("Localidad")) Then EntidadPaciente.PacienteLocalidad = drResp("Localidad")
            If Not IsDBNull(drResp("Provincia")) Then EntidadPaciente.PacienteProvincia = drResp("Provincia")
            If Not IsDBNull(drResp("Telefono")) Then EntidadPaciente.PacienteTelefono = drResp("Telefono")
            EntidadPaciente.PacienteFechaN = drResp("FechaN")
            If Not IsDBNull(drResp("Movil")) Then EntidadPaciente.PacienteMovil = drResp("Movil")
            If Not IsDBNull(drResp("TutorId")) Then EntidadPaciente.PacienteTutorId = drResp("TutorId")
            If Not IsDBNull(drResp("CuentaId")) Then EntidadPaciente.PacienteCuentaId = drResp("CuentaId")
            resp = True
        End If
        Return resp
    End Function

    Public Function ActualizarDatosPacienteDesdeNuevaFactura() As Boolean
        'Actualizar paciente al finaliza una nueva factura
        comandoSql = "UPDATE Paciente SET NIF=@NIF,Nombre=@Nombre,Direccion=@Direccion,CPostal=@CPostal,Localidad=@Localidad,Provincia=@Provincia,Telefono=@Telefono,Movil=@Movil WHERE cp=@cp;"
        ' Writes back only the identity and contact columns that were edited on the invoice.
        ' Apellidos and every other column keep their stored values. The result is True when at
        ' least one row changed, so an unknown cp gives False.
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@NIF", EntidadPaciente.PacienteNif)
        listaParametros.Add("@Nombre", EntidadPaciente.PacienteNombre)
        listaParametros.Add("@Direccion", EntidadPaciente.PacienteDireccion)
        listaParametros.Add("@CPostal", EntidadPaciente.PacienteCpostal)
        listaParametros.Add("@Localidad", EntidadPaciente.PacienteLocalidad)
        listaParametros.Add("@Provincia", EntidadPaciente.PacienteProvincia)
        listaParametros.Add("@Telefono", EntidadPaciente.PacienteTelefono)
        listaParametros.Add("@Movil", EntidadPaciente.PacienteMovil)
        listaParametros.Add("@cp", EntidadPaciente.PacienteCp)

        respComando = EjecutarComando(ccLanteVia, comandoSql, listaParametros, False)

        If respComando > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Looks up an active patient from a PacienteNombre written as 'Surnames, Name'. For 'Surname
    ''' One, Name' the split gives two parts, trimmed to 'Surname One' and 'Name'. Text with no
    ''' comma, or with two commas, gives -1 without querying. Return codes: -1 for bad input or no
    ''' table, 0 for no match, 1 for one match loaded into the entity, 2 for several matches left in
    ''' tVariosPacientes.
    ''' </summary>
    Public Function BuscarPacientePorNombre() As Integer
        Dim resp As Integer
        Dim apellidos As String = ""
        Dim nombre As String = ""
        Dim listaDatos As String() = EntidadPaciente.PacienteNombre.Split(",")

        If listaDatos.Length <> 2 Then
            resp = -1
        Else
            apellidos = listaDatos(0).Trim
            nombre = listaDatos(1).Trim

            ' Baja = False limits the search to patients not flagged as removed, which leaves out
            ' patients merged away by Fusionar.
            comandoSql = "SELECT * FROM Paciente WHERE ((Baja=@Baja) AND (Nombre=@Nombre) AND (Apellidos=@Apellidos))"
            listaParametros = New Dictionary(Of String, Object)
            listaParametros.Add("@Baja", False)
            listaParametros.Add("@Nombre", nombre)
            listaParametros.Add("@Apellidos", apellidos)

            tResp = EjecutarConsulta(Nothing, comandoSql, Nothing, listaParametros, False, False)

            Using tResp
                If tResp IsNot Nothing Then
                    Select Case tResp.Rows.Count
                        Case 0
                            resp = 0
                        Case 1
                            ' On a single match, PacienteNombre is rebuilt in the same 'Apellidos,
                            ' Nombre' form the caller typed. The cp, NIF, phone numbers, birth
                            ' date and first alert are copied as well.
                            EntidadPaciente.PacienteCp = tResp.Rows(0)("cp")
                            EntidadPaciente.PacienteNif = tResp.Rows(0)("NIF")
                            EntidadPaciente.PacienteNombre = tResp.Rows(0)("Apellidos").ToString & ", " & tResp.Rows(0)("Nombre").ToString
                            EntidadPaciente.PacienteTelefono = tResp.Rows(0)("Telefono").ToString
                            EntidadPaciente.PacienteMovil = tResp.Rows(0)("Movil").ToString
                            ' AseguradoraId and MedicoId are copied only when they are above zero.
                            ' A zero keeps whatever the entity already held for that property.
                            If CInt(tResp.Rows(0)("AseguradoraId")) > 0 Then
                                EntidadPaciente.PacienteAseguradoraId = tResp.Rows(0)("AseguradoraId")
                            End If
                            If CInt(tResp.Rows(0)("MedicoId")) > 0 Then
                                EntidadPaciente.PacienteMedicoId = tResp.Rows(0)("MedicoId")
                            End If
                            EntidadPaciente.PacienteFechaN = tResp.Rows(0)("FechaN")
                            EntidadPaciente.PacienteAleta1 = tResp.Rows(0)("Alerta1")

                            resp = 1
                        Case Else
                            ' With several matches the rows are kept for the caller instead of
                            ' being loaded into the entity, and code 2 tells the caller to choose
                            ' one.
                            tVariosPacientes = New DataTable
                            tVariosPacientes = tResp
                            resp = 2
                    End Select
                Else
                    resp = -1
                End If
            End Using
        End If
        Return resp
    End Function


    ''' <summary>
    ''' Returns True when numeroHC is free. idEvitar = -1 counts all patients. Any other value
    ''' ignores the patient with that cp, so saving patient 15 with its own HC of 120 still passes.
    ''' A count of 1 or more gives False, and a null or non-numeric result counts as free and gives
    ''' True.
    ''' </summary>
    Public Function ComprobarNumeroHistoriaClinicaUnico(numeroHC As Integer, idEvitar As Integer) As Boolean
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@P_HC", numeroHC)

        If idEvitar = -1 Then
            comandoSql = "SELECT COUNT(cp) FROM Paciente WHERE HC=@P_HC"
        Else
            comandoSql = "SELECT COUNT(cp) FROM Paciente WHERE (HC=@P_HC) AND (cp<>@P_cp)"
            listaParametros.Add("@P_cp", idEvitar)
        End If

        respEscalar = EjecutarEscalar(ccLanteVia, comandoSql, listaParametros)

        If respEscalar IsNot Nothing Then
            If IsNumeric(respEscalar) Then
                If CInt(respEscalar) > 0 Then
                    Return False
                Else
                    Return True
                End If
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Proposes the next clinical-history number as the highest HC plus one. A maximum of 57 gives
    ''' 58, and a maximum of 0 gives 1. A Nothing or non-numeric scalar returns -1, so callers can
    ''' tell that no number was computed.
    ''' </summary>
    Public Function ObtenerNumeroHistoriaClinica() As Integer
        comandoSql = "SELECT MAX(HC) AS NUMHC FROM Paciente"

        respEscalar = EjecutarEscalar(ccLanteVia, comandoSql, Nothing)

        If respEscalar IsNot Nothing Then
            If IsNumeric(respEscalar) Then
                If CInt(respEscalar) = 0 Then
                    Return 1
                Else
                    Return CInt(respEscalar) + 1
                End If
            End If
        End If
        Return -1
    End Function

    ''' <summary>
    ''' Creates a GesFacProMini customer account from EntidadPaciente and links it to the patient.
    ''' It returns "OK", or a message in capitals naming the step that stopped it. PacienteCp must
    ''' already hold the saved patient's cp, because it becomes IdAppVinculada and the key of the
    ''' later update.
    ''' </summary>
    Public Function CrearCuentaContable() As String
        'Actualiza el numero de cuenta en la ficha del paciente
        Dim resp As String = ""
        Dim gestionClientes As New GesFacProMini.ClassClientes

        ' The customer's name joins Apellidos and Nombre with a space, and both the creation and
        ' modification dates get today's short date string.
        With gestionClientes.entidad
            .Nif = EntidadPaciente.PacienteNif
            .NombreRazon = EntidadPaciente.PacienteApellidos & " " & EntidadPaciente.PacienteNombre
            .Telefono = EntidadPaciente.PacienteTelefono
            .Movil = EntidadPaciente.PacienteMovil
            .Direccion = EntidadPaciente.PacienteDireccion
            .Localidad = EntidadPaciente.PacienteLocalidad
            .Postal = EntidadPaciente.PacienteCpostal
            .Provincia = EntidadPaciente.PacienteProvincia
            .FechaAlta = Now.ToShortDateString
            .FechaModificacion = Now.ToShortDateString
            .FormaPago = 1
            .IdUsuario = UsuarioApp.Id
            .IdAppVinculada = EntidadPaciente.PacienteCp  'Id del cliente en el programa principal
        End With

        'Esta condicion sirve para comprobar si la nueva ficha ya tiene creada una ficha de cliente con los datos del nuevo
        'No deben coincidir el nif no vacios o si estan vacios el Nombre y Direccion del cliente
        If String.IsNullOrEmpty(EntidadPaciente.PacienteNif) Then
            ' A duplicate returns its message at once, so no account is created and
            ' PacienteCuentaId keeps its earlier value.
            If gestionClientes.ComprobarExistenciaClienteSinNif() = True Then Return "LA CUENTA CONTABLE, ATENDIENDO A NOMBRE Y DIRECCIÓN, YA EXISTE"
        Else
            If gestionClientes.ComprobarExistenciaCuentaContable() = True Then Return "LA CUENTA CONTABLE, ATENDIENDO AL NIF, YA EXISTE"
        End If

        'Crea la cuenta contable
        If gestionClientes.CrearCuentaEnCreaGestion(0) = True Then
            ' The new account's Id is copied into the entity before it is saved to the patient
            ' row. If that save fails, the account still exists and the message says so. Calling
            ' this method again would then stop at the duplicate check.
            EntidadPaciente.PacienteCuentaId = gestionClientes.entidad.Id
            If ActualizarCuentaContablePaciente() Then
                resp = "OK"
            Else
                resp = "CUENTA CONTABLE CREADA. ERROR ACTUALIZANDO FICHA PACIENTE"
            End If
        Else
            resp = "ERROR AL CREAR CUENTA CONTABLE"
        End If
        Return resp
    End Function

    ''' <summary>
    ''' Stores PacienteCuentaId on the row of PacienteCp, and returns True when at least one row
    ''' changed.
    ''' </summary>
    Public Function ActualizarCuentaContablePaciente() As Boolean
        Dim resp As Boolean = False

        comandoSql = "UPDATE PACIENTE SET CuentaId=@pCuentaId WHERE cp=@pCp"
        listaParametros = New Dictionary(Of String, Object)
        listaParametros.Add("@pCuentaId", EntidadPaciente.PacienteCuentaId)
        listaParametros.Add("@pCp", EntidadPaciente.PacienteCp)

        If EjecutarComando(ccLanteVia, comandoSql, listaParametros, False) > 0 Then resp = True
        Return resp
    End Function

    ''' <summary>
    ''' Merges patient idPaciente into idPrevalece and, when both account ids are non-zero, merges
    ''' account idCuenta into idCuentaPrevalece. Every statement runs through
    ''' EjecutarComandoConTrasaccion, and a result of -1 returns False at once, so the later steps
    ''' do not run. The merged patient is flagged Baja instead of being deleted, and its account is
    ''' set inactive at the end.
    ''' </summary>
    Public Function Fusionar(idPaciente As Integer, idPrevalece As Integer, idCuenta As Integer, idCuentaPrevalece As Integer) As Boolean
        'Fusiona dos pacientes y sus correspondientes cuentas
        'EL PRIMERO ES EL QUE DEMINA Y EL SEGUNDO EL QUE PERMANECE

        'PACIENTE
        comandoSql = "UPDATE Agenda_Citacion SET cp=@idPrevalece WHERE ((cp=@idPaciente))"
        listaParametros = New Dictionary(Of String, Object) From {
            {"@idPrevalece", idPrevalece},
            {"@idPaciente", idPaciente}
        }

        ' The first statement of each group passes True as its fourth flag. The closing statement
        ' of each group passes True in the fifth and seventh positions. The last flag is False for
        ' patient tables and True for account tables. Keep this pattern when adding, removing or
        ' reordering steps.
        If EjecutarComandoConTrasaccion(comandoSql, False, listaParametros, True, False, True, False, False) = -1 Then
            Return False
        End If

        ' Waiting-list entries of the merged patient are deleted, not moved to the surviving
        ' patient.
        comandoSql = "DELETE * FROM Agenda_ListaEspera WHERE ((PacienteId=@idPaciente))"
        listaParametros = New Dictionary(Of String, Object) From {
            {"@idPaciente", idPaciente}
        }

        If EjecutarComandoConTrasaccion(comandoSql, False, listaParametros, False, False, True, False, False) = -1 Then
            Return False
        End If

        'ANTECEDENTES
        comandoSql = "SELECT * FROM Antecedentes WHERE ((PacienteId=@idPaciente))"
        listaParametros = New Dictionary(Of String, Object) From {
            {"@idPaciente", idPaciente}
        }

        ' ObtenerRegistroConConexion takes no SQL argument and works from the comandoSql and
        ' listaParametros just set, so those assignments must come right before it. drRegistro
        ' then holds the merged patient's history row, or Nothing when that patient has none.
        drRegistro = ObtenerRegistroConConexion(True)
        If drRegistro IsNot Nothing Then
            'HAY ANTECEDENTES
            comandoSql = "SELECT Id FROM Antecedentes WHERE ((PacienteId=@idPaciente))"
            ' The same @idPaciente name now carries idPrevalece, to find out whether the surviving
            ' patient already has a history row of its own.
            listaParametros = New Dictionary(Of String, Object) From {
                {"@idPaciente", idPrevalece}
            }

            respEscalar = EjecutarEscalarConConexion(comandoSql, listaParametros)

            ' By default the merged patient's row is moved. A non-null scalar equal to "ERROR"
            ' stops the merge. An Id above zero switches to appending the texts into the surviving
            ' patient's existing row.
            Dim accion As String = "TRASPASAR"
            If respEscalar IsNot Nothing Then
                If CStr(respEscalar) = "ERROR" Then Return False
                If CInt(respEscalar) > 0 Then accion = "FUSIONAR" 'Hay antecedentes para el paciente que hereda y prevalece
            End If

            Select Case accion
                Case "TRASPASAR"
                    comandoSql = "UPDATE Antecedentes SET PacienteId=@idPrevalece WHERE ((PacienteId=@idPaciente))"
                    listaParametros = New Dictionary(Of String, Object) From {
                        {"@idPrevalece", idPrevalece},
                        {"@idPaciente", idPaciente}
                    }

                    If EjecutarComandoConTrasaccion(comandoSql, False, listaParametros, False, False, True, False, False) = -1 Then
                        Return False
                    End If
                Case "FUSIONAR"
                    ' Each text field of the surviving row gets the merged patient's text appended
                    ' with the Access & operator, so 'A' followed by 'B' becomes 'AB', with no
                    ' separator added. The merged patient's own history row is not changed in this
                    ' branch.
                    comandoSql = "UPDATE Antecedentes Set Medicacion=[Medicacion] & @p1, Personales=[Personales] & @p2, Familiares=[Familiares] & @p3, Biologicos=[Biologicos] & @p4 WHERE ((Id=@p5))"
                    listaParametros = New Dictionary(Of String, Object) From {
                        {"@p1", drRegistro("Medicacion")},
                        {"@p2", drRegistro("Personales")},
                        {"@p3", drRegistro("Familiares")},
                        {"@p4", drRegistro("Biologicos")},
                        {"@p5", respEscalar}
                    }

                    If EjecutarComandoConTrasaccion(comandoSql, False, listaParametros, False, False, True, False, False) = -1 Then
                        Return False
                    End If
            End Select
        End If

        'BIOPSIAS
        comandoSql = "UPDATE Biopsias SET PacienteId=@idPrevalece WHERE ((PacienteId=@idPaciente))"
        listaParametros = New Dictionary(Of String, Object) From {
            {"@idPrevalece", idPrevalece},
            {"@idPaciente", idPaciente}
        }

        If EjecutarComandoConTrasaccion(comandoSql, False, listaParametros, False, False, True, False, False) = -1 Then
            Return False
        End If

        'ENFERMERIA NUEVO MODULO
        If nuevoModuloEnfermeria = True Then
            comandoSql = "UPDATE Enfermeria SET IdPaciente=@idPrevalece WHERE ((IdPaciente=@idPaciente))"
            listaParametros = New Dictionary(Of String, Object) From {
                {"@idPrevalece", idPrevalece},
                {"@idPaciente", idPaciente}
            }

            If EjecutarComandoConTrasaccion(comandoSql, False, listaParametros, False, False, True, False, False) = -1 Then
                Return False
            End If

            comandoSql = "UPDATE Enfermeria_Historico SET IdPaciente=@idPrevalece WHERE ((IdPaciente=@idPaciente))"
            listaParametros = New Dictionary(Of String, Object) From {
                {"@idPrevalece", idPrevalece},
                {"@idPaciente", idPaciente}
            }

            If EjecutarComandoConTrasaccion(comandoSql, False, listaParametros, False, False, True, False, False) = -1 Then
                Return False
            End If
        End If

        'GESTION DOCUMENTAL
        comandoSql = "UPDATE Gestion_Documental SET PacienteId=@idPrevalece WHERE ((PacienteId=@idPaciente))"
        listaParametros = New Dictionary(Of String, Object) From {
            {"@idPrevalece", idPrevalece},
            {"@idPaciente", idPaciente}
        }

        If EjecutarComandoConTrasaccion(comandoSql, False, listaParametros, False, False, True, False, False) = -1 Then
            Return False
        End If

        'IMAGENES
        comandoSql = "UPDATE Imagenes SET Cp=@idPrevalece WHERE ((Cp=@idPaciente))"
        listaParametros = New Dictionary(Of String, Object) From {
            {"@idPrevalece", idPrevalece},
            {"@idPaciente", idPaciente}
        }

        If EjecutarComandoConTrasaccion(comandoSql, False, listaParametros, False, False, True, False, False) = -1 Then
            Return False
        End If

        'PROCESOS
        comandoSql = "UPDATE Procesos SET PacienteId=@idPrevalece WHERE ((PacienteId=@idPaciente))"
        listaParametros = New Dictionary(Of String, Object) From {
            {"@idPrevalece", idPrevalece},
            {"@idPaciente", idPaciente}
        }

        If EjecutarComandoConTrasaccion(comandoSql, False, listaParametros, False, False, True, False, False) = -1 Then
            Return False
        End If

        'PACIENTE
        comandoSql = "UPDATE Paciente SET Baja=@baja WHERE ((cp=@idPaciente))"
        listaParametros = New Dictionary(Of String, Object) From {
            {"@baja", True},
            {"@cp", idPaciente}
        }

        If EjecutarComandoConTrasaccion(comandoSql, False, listaParametros, False, True, True, True, False) = -1 Then
            Return False
        End If

        ' If either account id is 0, the merge ends here and counts as a success. Account tables
        ' are changed only when both ids are known.
        If (idCuenta = 0) Or (idCuentaPrevalece = 0) Then Return True

        'BONOS
        comandoSql = "UPDATE BONOS SET IdCliente=@idCuentaPrevalece WHERE ((IdCliente=@idCuenta))"
        listaParametros = New Dictionary(Of String, Object) From {
            {"@idCuentaPrevalece", idCuentaPrevalece},
            {"@idCuenta", idCuenta}
        }

        If EjecutarComandoConTrasaccion(comandoSql, False, listaParametros, True, False, True, False, True) = -1 Then
            Return False
        End If

        'ALBARANES
        comandoSql = "UPDATE D_ALBARANES SET IdCliente=@idCuentaPrevalece WHERE ((IdCliente=@idCuenta))"
        listaParametros = New Dictionary(Of String, Object) From {
            {"@idCuentaPrevalece", idCuentaPrevalece},
            {"@idCuenta", idCuenta}
        }

        If EjecutarComandoConTrasaccion(comandoSql, False, listaParametros, False, False, True, False, True) = -1 Then
            Return False
        End If

        'FACTURAS
        comandoSql = "UPDATE D_FACTURAS SET IdCliente=@idCuentaPrevalece WHERE ((IdCliente=@idCuenta))"
        listaParametros = New Dictionary(Of String, Object) From {
            {"@idCuentaPrevalece", idCuentaPrevalece},
            {"@idCuenta", idCuenta}
        }

        If EjecutarComandoConTrasaccion(comandoSql, False, listaParametros, False, False, True, False, True) = -1 Then
            Return False
        End If

        'PRESUPUESTOS
        comandoSql = "UPDATE D_PRESUPUESTOS SET IdCliente=@idCuentaPrevalece WHERE ((IdCliente=@idCuenta))"
        listaParametros = New Dictionary(Of String, Object) From {
            {"@idCuentaPrevalece", idCuentaPrevalece},
            {"@idCuenta", idCuenta}
        }

        If EjecutarComandoConTrasaccion(comandoSql, False, listaParametros, False, False, True, False, True) = -1 Then
            Return False
        End If

        'TARGETAS_REGALO
        comandoSql = "UPDATE TARJETAS_REGALO SET IdCliente=@idCuentaPrevalece WHERE ((IdCliente=@idCuenta))"
        listaParametros = New Dictionary(Of String, Object) From {
            {"@idCuentaPrevalece", idCuentaPrevalece},
            {"@idCuenta", idCuenta}
        }

        If EjecutarComandoConTrasaccion(comandoSql, False, listaParametros, False, False, True, False, True) = -1 Then
            Return False
        End If

        'CUENTA
        comandoSql = "UPDATE CLIENTES SET Activo=@activo WHERE ((Id=@idCuenta))"
        listaParametros = New Dictionary(Of String, Object) From {
            {"@activo", False},
            {"@idCuenta", idCuenta}
        }

        If EjecutarComandoConTrasaccion(comandoSql, False, listaParametros, False, True, True, True, True) = -1 Then
            Return False
        End If

        ' Reached only when no executed statement returned -1.
        Return True
    End Function

End Class
