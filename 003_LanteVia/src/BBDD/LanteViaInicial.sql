-- LanteViaInicial: schema of the Access database this part opens (the .accdb files are SQLite databases made from this file at build time).
-- Each area appends its own section below.

-- == agenda ==
-- Appointment book: appointments, day records (lock, remarks, day template, extra interval), weekly templates,
-- holidays, waiting list, appointment confirmation legends. Views for the appointment list (V_CITAS), the waiting
-- list (V_LISTA_ESPERA) and the SMS reminders (V_SMS). Usuarios (Id, NombreCorto, Iniciales, EsMedico, TieneAgenda,
-- Activo) is the start area's table; the agenda also reads and writes Usuarios.IdSiguientePaciente (LONG).
CREATE TABLE Agenda_Citacion (
  IDCita INTEGER PRIMARY KEY AUTOINCREMENT,
  Fecha DATETIME,
  Hora VARCHAR(10),
  Nombre VARCHAR(100),
  cp LONG DEFAULT 0,
  Fila LONG DEFAULT 0,
  motivoC VARCHAR(25),
  C_Medico LONG DEFAULT 0,
  PrimeraVez INTEGER DEFAULT 0,
  EstadoFinal VARCHAR(10) DEFAULT '0',
  Telefono VARCHAR(40),
  Movil VARCHAR(15),
  ID_documento LONG DEFAULT 0,
  ColorLed INTEGER DEFAULT 0,
  TipoConsulta VARCHAR(50),
  Notas MEMO,
  Final INTEGER DEFAULT 0,
  estadoModoCitacion INTEGER DEFAULT 1,
  idUsuarioCita LONG DEFAULT 0,
  idUsuarioConfirma LONG DEFAULT 0,
  idUsuarioUltimo LONG DEFAULT 0,
  notaCorta VARCHAR(50),
  Actividad_Id LONG DEFAULT 0,
  AseguradoraId LONG DEFAULT 0,
  MedicoPreferidoId LONG DEFAULT 0,
  FechaAlta DATETIME,
  FechaModifica DATETIME,
  SMS INTEGER DEFAULT 0
);
CREATE INDEX Agenda_Citacion_Fecha ON Agenda_Citacion (Fecha, C_Medico);

CREATE TABLE AgendaDia (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  Fecha DATETIME,
  IdMedico LONG DEFAULT 0,
  Bloqueada YESNO DEFAULT 0,
  BloqueadaUsuario LONG DEFAULT 0,
  Observaciones MEMO,
  Plantilla YESNO DEFAULT 0,
  PlantillaDesde VARCHAR(5),
  PlantillaHasta VARCHAR(5),
  PlantillaIntervalo INTEGER DEFAULT 0,
  PlantillaHuecos INTEGER DEFAULT 0,
  SubPlantilla YESNO DEFAULT 0
);

CREATE TABLE Agenda_Plantillas (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  Intervalo INTEGER DEFAULT 15,
  Desde VARCHAR(5),
  Hasta VARCHAR(5),
  Operario LONG DEFAULT 0,
  Dias VARCHAR(20),
  Huecos INTEGER DEFAULT 0
);

-- Activo is never written by the template screen (its rows are inserted with Activo unset): a slot is active
-- unless set otherwise, so an unset value takes the default.
CREATE TABLE Agenda_Plantilla_Horas (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  Plantilla_Id LONG DEFAULT 0,
  Hora VARCHAR(10),
  Estado VARCHAR(20),
  Activo YESNO NOT NULL ON CONFLICT REPLACE DEFAULT 1
);

-- UsuarioId 0: a holiday for every agenda.
CREATE TABLE Agenda_Festivos (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  Fecha DATETIME,
  UsuarioId LONG DEFAULT 0
);

CREATE TABLE Agenda_ListaEspera (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  PacienteId LONG DEFAULT 0,
  Paciente VARCHAR(100),
  Telefono VARCHAR(40),
  Movil VARCHAR(15),
  Motivo VARCHAR(100),
  TitularId LONG DEFAULT 0,
  Notas MEMO
);

CREATE TABLE leyendasModoCitacion (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  Leyenda VARCHAR(50)
);
INSERT INTO leyendasModoCitacion (Id, Leyenda) VALUES (1, 'NO CONFIRMADA');
INSERT INTO leyendasModoCitacion (Id, Leyenda) VALUES (2, 'CONFIRMADA');

-- Legacy next-patient record per doctor and agenda (ClaseAgenda.actualizarSiguientePaciente).
CREATE TABLE Agenda_Setup (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  cp LONG DEFAULT 0,
  c_medico LONG DEFAULT 0,
  c_agenda LONG DEFAULT 0
);

-- Listados > Citas and the appointment search (FormVistaH): appointments, not notes.
CREATE VIEW V_CITAS AS
SELECT c.Fecha AS FECHA, c.Hora AS HORA, u.NombreCorto AS TITULAR, c.Nombre AS PACIENTE, c.Telefono AS TELEFONO,
       c.Movil AS MOVIL, c.motivoC AS MOTIVO, c.C_Medico AS C_Medico
FROM Agenda_Citacion AS c LEFT JOIN Usuarios AS u ON u.Id = c.C_Medico
WHERE COALESCE(c.EstadoFinal, '') <> 'NOTA'
ORDER BY c.Fecha, c.Hora;

-- Waiting list (FormEspera): each entry with the short name of its agenda.
CREATE VIEW V_LISTA_ESPERA AS
SELECT e.Id, e.PacienteId, e.Paciente, e.Telefono, e.Movil, e.Motivo, e.TitularId, e.Notas, u.NombreCorto
FROM Agenda_ListaEspera AS e LEFT JOIN Usuarios AS u ON u.Id = e.TitularId;

-- SMS reminders (ClassSMS.ObtenerCitas, FormSmsRecordatorio): one row per appointment with its agenda, the
-- confirmation legend as ESTADO and the number of SMS sent.
CREATE VIEW V_SMS AS
SELECT c.IDCita, c.Fecha, c.Hora, COALESCE(u.NombreCorto, '') AS Agenda, c.cp, c.Nombre AS Paciente, c.Telefono, c.Movil, c.SMS,
       COALESCE(l.Leyenda, '') AS Estado, c.EstadoFinal, c.C_Medico
FROM (Agenda_Citacion AS c LEFT JOIN Usuarios AS u ON u.Id = c.C_Medico)
     LEFT JOIN leyendasModoCitacion AS l ON l.Id = c.estadoModoCitacion;
-- == clinical ==
-- Processes and their follow-up visits (FormProcesos, FormProceso, FormVisitaEvolucion).
CREATE TABLE Procesos (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    EspecialidadId LONG,
    PacienteId LONG,
    MedicoId LONG,
    UltimoMedicoId LONG,
    FechaAlta DATETIME,
    FechaModificacion DATETIME,
    Motivo MEMO,
    Exploracion MEMO,
    Pruebas MEMO,
    Diagnostico MEMO,
    Tratamiento MEMO
);
CREATE INDEX IX_Procesos_Paciente ON Procesos (PacienteId, EspecialidadId);
CREATE TABLE ProcesosVisitas (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    ProcesoId LONG,
    MedicoId LONG,
    UltimoMedicoId LONG,
    FechaVisita DATETIME,
    FechaModificacion DATETIME,
    Evolucion MEMO,
    Tratamiento MEMO
);
CREATE INDEX IX_ProcesosVisitas_Proceso ON ProcesosVisitas (ProcesoId);
CREATE VIEW V_PROCESOS AS
    SELECT p.Id, p.EspecialidadId, p.PacienteId, p.FechaAlta, p.Motivo, p.Exploracion, p.Pruebas, p.Diagnostico,
           p.Tratamiento, p.MedicoId, p.FechaModificacion, p.UltimoMedicoId,
           m.Nombre AS Medico, u.Nombre AS UltimoMedico
    FROM Procesos p
    LEFT JOIN Usuarios m ON m.Id = p.MedicoId
    LEFT JOIN Usuarios u ON u.Id = p.UltimoMedicoId;
CREATE VIEW V_PROCESOSVISITAS AS
    SELECT v.Id, v.ProcesoId, v.FechaVisita, v.Evolucion, v.Tratamiento, v.FechaModificacion, v.MedicoId,
           v.UltimoMedicoId, m.Nombre AS Medico, u.Nombre AS UltimoMedico
    FROM ProcesosVisitas v
    LEFT JOIN Usuarios m ON m.Id = v.MedicoId
    LEFT JOIN Usuarios u ON u.Id = v.UltimoMedicoId;

-- Single clinical history, one per patient and specialty (FormHCU, ClassHC).
CREATE TABLE HC (
    PacienteId LONG NOT NULL,
    EspecialidadId LONG NOT NULL,
    Reconocimiento MEMO,
    Tratamiento MEMO,
    FechaUltimoAcceso DATETIME,
    IdUltimoUsuario LONG,
    PRIMARY KEY (PacienteId, EspecialidadId)
);

-- Older single-visit model (FormVisita, FormHistoricoVisitas).
CREATE TABLE VisitasG (
    C_VG INTEGER PRIMARY KEY AUTOINCREMENT,
    cp LONG,
    C_Medico LONG,
    fechaC DATETIME,
    TA VARCHAR(20),
    Peso VARCHAR(20),
    MotivoC MEMO,
    Reconocimiento MEMO,
    Diagnostico MEMO,
    Tratamiento MEMO,
    Ult_Rev DATETIME
);

-- Medicines catalogue (FormMedicamentos; FormReceta picks from it).
CREATE TABLE Medicamentos (
    Id_medicamento INTEGER PRIMARY KEY AUTOINCREMENT,
    [Nombre Comercial] VARCHAR(100) NOT NULL,
    RMO YESNO NOT NULL DEFAULT 0,
    [Modo de Empleo] MEMO
);

-- Predefined texts per window and field (FormOpciones).
CREATE TABLE Predefinidos (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    Ventana VARCHAR(100) NOT NULL,
    Campo VARCHAR(100) NOT NULL,
    Texto MEMO
);
CREATE INDEX IX_Predefinidos ON Predefinidos (Ventana, Campo);

-- Biopsy and test requests (FormBiopsia, FormSolicitudPrueba, FormBiopsias, ClaseLaboratorio).
CREATE TABLE Laboratorios (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    Nombre VARCHAR(30)
);
CREATE TABLE Pruebas (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    Prueba VARCHAR(30)
);
-- IdTipoPrueba 1 is a biopsy (FormBiopsia).
INSERT INTO Pruebas (Id, Prueba) VALUES (1, 'BIOPSIA');
CREATE TABLE Biopsias (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    PacienteId LONG,
    MedicoId LONG,
    LaboratorioId LONG,
    Fecha DATETIME,
    Datos MEMO,
    Material MEMO,
    Observaciones MEMO,
    IdTipoPrueba LONG DEFAULT 1,
    IdDocumento LONG DEFAULT 0,
    Envio DATETIME,
    Resultado DATETIME,
    PacienteInformado DATETIME
);
CREATE VIEW V_BIOPSIAS AS
    SELECT b.Id, b.Fecha, b.PacienteId, (pa.Apellidos || ', ' || pa.Nombre) AS Paciente, b.MedicoId, m.Nombre AS Medico,
           b.LaboratorioId, l.Nombre AS Laboratorio, b.IdTipoPrueba, b.Datos, b.Material, b.Observaciones,
           b.Envio, b.Resultado, b.PacienteInformado AS Informado, b.IdDocumento
    FROM Biopsias b
    LEFT JOIN Paciente pa ON pa.cp = b.PacienteId
    LEFT JOIN Usuarios m ON m.Id = b.MedicoId
    LEFT JOIN Laboratorios l ON l.Id = b.LaboratorioId;

-- Specialties (FormEspecialidades, the users' specialty, processes and histories per specialty).
CREATE TABLE Especialidades (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    Descripcion VARCHAR(30)
);

-- Nursing (FormEnfermeriaHistorico, FormEnfermeriaVisita, FormEnfermeriaMotivos, ClassEnfermeria).
CREATE TABLE Enfermeria (
    IdPaciente LONG PRIMARY KEY,
    Observaciones MEMO
);
CREATE TABLE Enfermeria_Motivos (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    Motivo VARCHAR(250)
);
CREATE TABLE Enfermeria_Historico (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    IdPaciente LONG,
    Fecha DATETIME,
    IdMotivo LONG,
    Motivo VARCHAR(250),
    Nota MEMO,
    Extra1 MEMO,
    Extra2 MEMO,
    Extra3 MEMO,
    Extra4 MEMO,
    Extra5 MEMO,
    Extra6 MEMO,
    IdOperario LONG
);
CREATE INDEX IX_Enfermeria_Historico_Paciente ON Enfermeria_Historico (IdPaciente);

-- == start ==
-- Settings, stations, users and insurers (Sub Main, ClaseSetup, ClassUsuario, FormClave, FormUsuarios, FormConfiVertical,
-- FormConfiHorizontal, FormAseguradoras) and the views of the Listados menu. A fresh database has no CLAVE PRIMARIA:
-- the first start asks for the company data (or loads the demo database) and stores it.
CREATE TABLE CONFI_VERTICAL (
  ID INTEGER PRIMARY KEY AUTOINCREMENT,
  GRUPO VARCHAR(50),
  CLAVE VARCHAR(100),
  VALOR1 VARCHAR(250),
  VALOR2 VARCHAR(50),
  COMENTARIO VARCHAR(255),
  TIPO VARCHAR(20),
  POR_DEFECTO VARCHAR(250)
);
CREATE INDEX CONFI_VERTICAL_CLAVE ON CONFI_VERTICAL (CLAVE);
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('DATOS EMPRESA', 'EMPRESA', '', '', 'Nombre o razón social', 'TEXT', '');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('DATOS EMPRESA', 'CIF', '', '', 'CIF o NIF. Su cambio anula la activación', 'TEXT', '');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('DATOS EMPRESA', 'DIRECCION', '', '', 'Dirección', 'TEXT', '');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('DATOS EMPRESA', 'LOCALIDAD', '', '', 'Localidad', 'TEXT', '');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('DATOS EMPRESA', 'PROVINCIA', '', '', 'Provincia', 'TEXT', '');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('DATOS EMPRESA', 'CP', '', '', 'Código postal', 'TEXT', '');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('DATOS EMPRESA', 'TELEFONO', '', '', 'Teléfono', 'TEXT', '');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('DATOS EMPRESA', 'CORREO ELECTRONICO', '', '', 'Correo electrónico', 'TEXT', '');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('INICIO', 'CREAGESTION', '0', '', 'Enlace con el programa de facturación (0/1)', 'BOOLEAN', '0');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('APLICACION', 'USO DE HC', '0', '', 'Pacientes con historia clínica única (0/1)', 'BOOLEAN', '0');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('AGENDA', 'CREAR COLUMNA NOTAS', '0', '', 'Columna de notas en la agenda (0/1)', 'BOOLEAN', '0');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('AGENDA', 'CREAR COLUMNA NOTASCORTAS', '0', '', 'Columna de notas cortas en la agenda (0/1)', 'BOOLEAN', '0');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('AGENDA', 'UN UNICO PACIENTE EN CONSULTA', '1', '', 'Un único paciente en consulta (0/1)', 'BOOLEAN', '1');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('APLICACION', 'HISTORIA CLINICA UNICA', '0', '', 'Historia clínica única (0/1)', 'BOOLEAN', '0');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('RECETAS', 'RECETA SIN MEMBRETE', '1', '', 'Receta sin membrete (0/1)', 'BOOLEAN', '1');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('APLICACION', 'INFO ECONOMICA', '0', '', 'Información económica (0/1)', 'BOOLEAN', '0');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('PACIENTES', 'DNI OBLIGATORIO', '0', '', 'DNI obligatorio en la ficha (0/1)', 'BOOLEAN', '0');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('ENFERMERIA', 'EXTRA_ENFERMERIA_1', '', '', 'Dato extra 1 de enfermería', 'TEXT', '');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('ENFERMERIA', 'EXTRA_ENFERMERIA_2', '', '', 'Dato extra 2 de enfermería', 'TEXT', '');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('ENFERMERIA', 'EXTRA_ENFERMERIA_3', '', '', 'Dato extra 3 de enfermería', 'TEXT', '');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('ENFERMERIA', 'EXTRA_ENFERMERIA_4', '', '', 'Dato extra 4 de enfermería', 'TEXT', '');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('ENFERMERIA', 'EXTRA_ENFERMERIA_5', '', '', 'Dato extra 5 de enfermería', 'TEXT', '');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('ENFERMERIA', 'EXTRA_ENFERMERIA_6', '', '', 'Dato extra 6 de enfermería', 'TEXT', '');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('APLICACION', 'WEBSERVICE', 'False', '', 'Menús de actividades (True/False)', 'TEXT', 'False');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('APLICACION', 'OCULTAR MENU VACIAR BASE DATOS', '0', '', 'Oculta Restablecer base de datos (0/1)', 'BOOLEAN', '0');

-- One row per station slot; NombrePC 'LIBRE' is a free slot (LimiteOrdenadores = 15).
CREATE TABLE CONFI_HORIZONTAL (
  Estacion INTEGER PRIMARY KEY,
  NombrePC VARCHAR(50) DEFAULT 'LIBRE',
  NombrePCpreferidoUDP VARCHAR(255),
  ImpresoraRecetas VARCHAR(255),
  XrecetasNombre LONG DEFAULT 0,
  YrecetasNombre LONG DEFAULT 0,
  Xrecetas LONG DEFAULT 0,
  Yrecetas LONG DEFAULT 0,
  UsarMensajeria YESNO DEFAULT 0,
  Servidor YESNO DEFAULT 0,
  SesionIniciada YESNO DEFAULT 0,
  IP VARCHAR(50)
);
INSERT INTO CONFI_HORIZONTAL (Estacion, NombrePC) VALUES (1, 'LIBRE');
INSERT INTO CONFI_HORIZONTAL (Estacion, NombrePC) VALUES (2, 'LIBRE');
INSERT INTO CONFI_HORIZONTAL (Estacion, NombrePC) VALUES (3, 'LIBRE');
INSERT INTO CONFI_HORIZONTAL (Estacion, NombrePC) VALUES (4, 'LIBRE');
INSERT INTO CONFI_HORIZONTAL (Estacion, NombrePC) VALUES (5, 'LIBRE');
INSERT INTO CONFI_HORIZONTAL (Estacion, NombrePC) VALUES (6, 'LIBRE');
INSERT INTO CONFI_HORIZONTAL (Estacion, NombrePC) VALUES (7, 'LIBRE');
INSERT INTO CONFI_HORIZONTAL (Estacion, NombrePC) VALUES (8, 'LIBRE');
INSERT INTO CONFI_HORIZONTAL (Estacion, NombrePC) VALUES (9, 'LIBRE');
INSERT INTO CONFI_HORIZONTAL (Estacion, NombrePC) VALUES (10, 'LIBRE');
INSERT INTO CONFI_HORIZONTAL (Estacion, NombrePC) VALUES (11, 'LIBRE');
INSERT INTO CONFI_HORIZONTAL (Estacion, NombrePC) VALUES (12, 'LIBRE');
INSERT INTO CONFI_HORIZONTAL (Estacion, NombrePC) VALUES (13, 'LIBRE');
INSERT INTO CONFI_HORIZONTAL (Estacion, NombrePC) VALUES (14, 'LIBRE');
INSERT INTO CONFI_HORIZONTAL (Estacion, NombrePC) VALUES (15, 'LIBRE');

-- One row per user slot; Nombre 'LIBRE' is a free slot (LimiteUsuarios = 15). A new user takes the first free Id.
CREATE TABLE Usuarios (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  Nombre VARCHAR(100) DEFAULT 'LIBRE',
  NombreCorto VARCHAR(10) DEFAULT '',
  Iniciales VARCHAR(5) DEFAULT '',
  Clave VARCHAR(50) DEFAULT '',
  EjecutarPrograma YESNO DEFAULT 0,
  EsMedico YESNO DEFAULT 0,
  NumColegiado VARCHAR(50) DEFAULT '',
  EsAdministrador YESNO DEFAULT 0,
  TieneAgenda YESNO DEFAULT 0,
  Genero YESNO DEFAULT 0,
  Activo YESNO DEFAULT 0,
  Tratamientos MEMO,
  AccesoFotos YESNO DEFAULT 0,
  IdSiguientePaciente LONG DEFAULT 0,
  EsATS YESNO DEFAULT 0,
  FichaId LONG DEFAULT 0,
  Notas MEMO,
  Recetator YESNO DEFAULT 0,
  RecetatorEnPrograma YESNO DEFAULT 0,
  EspecialidadId LONG DEFAULT 0
);
INSERT INTO Usuarios (Id, Nombre) VALUES (1, 'LIBRE');
INSERT INTO Usuarios (Id, Nombre) VALUES (2, 'LIBRE');
INSERT INTO Usuarios (Id, Nombre) VALUES (3, 'LIBRE');
INSERT INTO Usuarios (Id, Nombre) VALUES (4, 'LIBRE');
INSERT INTO Usuarios (Id, Nombre) VALUES (5, 'LIBRE');
INSERT INTO Usuarios (Id, Nombre) VALUES (6, 'LIBRE');
INSERT INTO Usuarios (Id, Nombre) VALUES (7, 'LIBRE');
INSERT INTO Usuarios (Id, Nombre) VALUES (8, 'LIBRE');
INSERT INTO Usuarios (Id, Nombre) VALUES (9, 'LIBRE');
INSERT INTO Usuarios (Id, Nombre) VALUES (10, 'LIBRE');
INSERT INTO Usuarios (Id, Nombre) VALUES (11, 'LIBRE');
INSERT INTO Usuarios (Id, Nombre) VALUES (12, 'LIBRE');
INSERT INTO Usuarios (Id, Nombre) VALUES (13, 'LIBRE');
INSERT INTO Usuarios (Id, Nombre) VALUES (14, 'LIBRE');
INSERT INTO Usuarios (Id, Nombre) VALUES (15, 'LIBRE');

-- User groups (ClassUsuario.CargarGrupos, the notes' recipients).
CREATE TABLE Operarios_Grupos (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  Grupo VARCHAR(50)
);

-- The user detail form selects the first specialty when a doctor has none.
INSERT INTO Especialidades (Descripcion) VALUES ('MEDICINA GENERAL');

-- Insurers offered by the patient record (dicAseguradoras).
CREATE TABLE Aseguradoras (
  AseguradoraId INTEGER PRIMARY KEY AUTOINCREMENT,
  Aseguradora VARCHAR(100)
);

-- Listados (FormVistaH); column names in lower case as the listings look them up.
CREATE VIEW V_PACIENTES_CORREO AS
  SELECT p.cp AS cp, p.Nombre AS nombre, p.Apellidos AS apellidos, p.CorreoE AS correoe, p.Sexo AS sexo
  FROM Paciente AS p
  WHERE p.CorreoConsentimiento <> 0 AND p.CorreoE IS NOT NULL AND p.CorreoE <> '';
CREATE VIEW V_PACIENTES_POR_PATOLOGIAS AS
  SELECT pr.Id AS id, pr.PacienteId AS pacienteid, pr.EspecialidadId AS especialidadid, e.Descripcion AS descripcion,
         (pa.Apellidos || ', ' || pa.Nombre) AS paciente, pa.FechaN AS fechan, pa.NIF AS nif,
         pa.Alerta1 AS alerta1, pa.Alerta2 AS alerta2, pa.Alerta3 AS alerta3, pa.Alerta4 AS alerta4,
         pr.FechaAlta AS fecha, pr.Diagnostico AS diagnostico, pr.Tratamiento AS tratamiento
  FROM (Procesos AS pr LEFT JOIN Paciente AS pa ON pa.cp = pr.PacienteId)
       LEFT JOIN Especialidades AS e ON e.Id = pr.EspecialidadId;
-- == notes ==
-- Internal notes between users (ClassNotas, FormNotas, FormNota): the note with its sender and optional patient, one
-- Notas_Receptores row per receiver (a note to oneself has none). V_NOTAS_RECEPTOR's Activa is off when the sender
-- or the receiver has deactivated the note. Its presence turns the notes module on (ModuleLanteVia, "Notas", "Id").
CREATE TABLE Notas (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  Alta DATETIME,
  Actualizacion DATETIME,
  IdEmisor LONG DEFAULT 0,
  IdPaciente LONG DEFAULT 0,
  Paciente VARCHAR(50),
  Asunto VARCHAR(250),
  LeidoEmisor YESNO,
  Nota MEMO,
  Activa YESNO
);
CREATE TABLE Notas_Receptores (
  IdNota LONG,
  IdReceptor LONG,
  Leido YESNO,
  Activa YESNO
);
CREATE INDEX Notas_Receptores_Nota ON Notas_Receptores (IdNota, IdReceptor);
CREATE VIEW V_NOTAS_EMISOR AS
SELECT n.Id, n.Alta, n.Actualizacion, n.IdEmisor, n.IdPaciente, n.Paciente, n.Asunto, n.Nota, n.LeidoEmisor, n.Activa
FROM Notas AS n;
CREATE VIEW V_NOTAS_RECEPTOR AS
SELECT n.Id, n.Alta, n.Actualizacion, n.IdEmisor, n.IdPaciente, n.Paciente, n.Asunto, n.Nota, r.IdReceptor, r.Leido,
       CASE WHEN n.Activa = 0 THEN n.Activa ELSE r.Activa END AS Activa
FROM Notas AS n INNER JOIN Notas_Receptores AS r ON r.IdNota = n.Id;
-- notes: a user's group (Operarios_Grupos.Id), read by ClassNotas.ObtenerListaUsuariosGrupo when a note goes to a group.
ALTER TABLE Usuarios ADD COLUMN IdGrupo LONG DEFAULT 0;

-- == patients ==
-- Patients (ClasePaciente, FormPacientes, FormPaciente, FormPacientesFusionar, FormPacienteAlertas, FormEvolucion),
-- their history (FormAntecedentes), documents (FormGestionDocumental, FormGesDocDetalle, FormGesDocTipos), images
-- (FormImagenes, Listados > Fotos por patología), consent texts (FormConsentimientosTxt, FormGenerarConsentimientoTxt)
-- and treatment sheets (FormATS: column 1 Id, column 2 cp, then one section per column, "_" shown as a space).
-- Every text column defaults to '' because FormPaciente.CargarDatos converts each one with CStr.
CREATE TABLE Paciente (
  cp INTEGER PRIMARY KEY AUTOINCREMENT,
  HC LONG DEFAULT 0,
  NIF VARCHAR(20) DEFAULT '',
  Nombre VARCHAR(50) DEFAULT '',
  Apellidos VARCHAR(100) DEFAULT '',
  Direccion VARCHAR(150) DEFAULT '',
  CPostal VARCHAR(10) DEFAULT '',
  Localidad VARCHAR(50) DEFAULT '',
  Provincia VARCHAR(50) DEFAULT '',
  Telefono VARCHAR(50) DEFAULT '',
  CorreoE VARCHAR(100) DEFAULT '',
  FechaN DATETIME,
  Profesion VARCHAR(50) DEFAULT '',
  F_Ult_Act DATETIME,
  Notas MEMO DEFAULT '',
  Alerta1 VARCHAR(255) DEFAULT '',
  Alerta2 VARCHAR(255) DEFAULT '',
  Alerta3 VARCHAR(255) DEFAULT '',
  Alerta4 VARCHAR(255) DEFAULT '',
  Movil VARCHAR(50) DEFAULT '',
  Sexo VARCHAR(1) DEFAULT 'M',
  CorreoConsentimiento YESNO DEFAULT 0,
  AseguradoraId LONG DEFAULT 0,
  MedicoId LONG DEFAULT 0,
  TutorId LONG DEFAULT 0,
  Antecedentes MEMO DEFAULT '',
  Evolucion MEMO DEFAULT '',
  CuentaId LONG DEFAULT 0,
  Baja YESNO DEFAULT 0
);
CREATE INDEX Paciente_Apellidos ON Paciente (Apellidos, Nombre);
CREATE INDEX Paciente_NIF ON Paciente (NIF);

CREATE TABLE Antecedentes (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  PacienteId LONG DEFAULT 0,
  Medicacion MEMO DEFAULT '',
  Personales MEMO DEFAULT '',
  Familiares MEMO DEFAULT '',
  Biologicos MEMO DEFAULT ''
);
CREATE INDEX Antecedentes_PacienteId ON Antecedentes (PacienteId);

-- Documents: the file is <datos>Documentos\doc_<Paciente without spaces>_<PacienteId>_<Id><Extension>.
CREATE TABLE Gestion_Documental_Tipos (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  Tipo VARCHAR(30)
);
INSERT INTO Gestion_Documental_Tipos (Tipo) VALUES ('CONSENTIMIENTO');
INSERT INTO Gestion_Documental_Tipos (Tipo) VALUES ('INFORME');
INSERT INTO Gestion_Documental_Tipos (Tipo) VALUES ('ANALÍTICA');
INSERT INTO Gestion_Documental_Tipos (Tipo) VALUES ('OTROS');
CREATE TABLE Gestion_Documental (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  PacienteId LONG DEFAULT 0,
  TipoId LONG DEFAULT 0,
  Fecha DATETIME,
  Nota MEMO DEFAULT '',
  Extension VARCHAR(10) DEFAULT ''
);
CREATE INDEX Gestion_Documental_PacienteId ON Gestion_Documental (PacienteId);
CREATE VIEW V_GESTION_DOCUMENTAL AS
  SELECT g.Id AS Id, g.Fecha AS Fecha, g.TipoId AS TipoId, COALESCE(t.Tipo, '') AS Tipo, g.Nota AS Nota,
         g.Extension AS Extension, g.PacienteId AS PacienteId,
         (COALESCE(p.Apellidos, '') || ' ' || COALESCE(p.Nombre, '')) AS Paciente
  FROM (Gestion_Documental AS g LEFT JOIN Gestion_Documental_Tipos AS t ON t.Id = g.TipoId)
       LEFT JOIN Paciente AS p ON p.cp = g.PacienteId;

-- Images: the file is <datos>Imagenes\img_<Id_Imagen><Extension>. Tabla is the screen's table (VisitasG,
-- ProcesosVisitas, Procesos, a treatment key...), VisitaId the visit or process (0 none).
CREATE TABLE Imagenes (
  Id_Imagen INTEGER PRIMARY KEY AUTOINCREMENT,
  Cp LONG DEFAULT 0,
  Tabla VARCHAR(50) DEFAULT '',
  VisitaId LONG DEFAULT 0,
  EspecialidadId LONG DEFAULT 0,
  Fecha DATETIME,
  Descripcion VARCHAR(100) DEFAULT '',
  Observaciones MEMO DEFAULT '',
  Extension VARCHAR(10) DEFAULT ''
);
CREATE INDEX Imagenes_Cp ON Imagenes (Cp, Tabla);
CREATE VIEW V_FOTOS_POR_PATOLOGIA AS
  SELECT i.Id_Imagen AS Id_Imagen, i.Cp AS cp, (COALESCE(p.Apellidos, '') || ', ' || COALESCE(p.Nombre, '')) AS paciente,
         i.Tabla AS tabla, i.EspecialidadId AS especialidadid, COALESCE(e.Descripcion, '') AS descripcion,
         i.Fecha AS fecha, i.Observaciones AS observaciones
  FROM (Imagenes AS i LEFT JOIN Paciente AS p ON p.cp = i.Cp)
       LEFT JOIN Especialidades AS e ON e.Id = i.EspecialidadId;

-- Consent texts; the text names its parameters in brackets ([DOCTOR], [ZONA], [COMPLICACIONES]).
CREATE TABLE CONSENTIMIENTOS_TXT (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  TITULO VARCHAR(150),
  CONTENIDO MEMO
);
CREATE TABLE CONSENTIMIENTO_TXT_PARAMETROS (
  ID INTEGER PRIMARY KEY AUTOINCREMENT,
  PARAMETRO VARCHAR(50)
);
INSERT INTO CONSENTIMIENTO_TXT_PARAMETROS (PARAMETRO) VALUES ('DOCTOR');
INSERT INTO CONSENTIMIENTO_TXT_PARAMETROS (PARAMETRO) VALUES ('ZONA');
INSERT INTO CONSENTIMIENTO_TXT_PARAMETROS (PARAMETRO) VALUES ('COMPLICACIONES');
CREATE TABLE CONSENTIMIENTOS_TXT_RELACION_PARAMETROS (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  CONSENTIMIENTO_ID LONG,
  PARAMETRO_ID LONG
);

-- Treatment sheets, one row per patient (cp).
CREATE TABLE T_ATS (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  cp LONG DEFAULT 0,
  Resumen MEMO DEFAULT '',
  Curas MEMO DEFAULT '',
  Tratamientos MEMO DEFAULT '',
  Observaciones MEMO DEFAULT ''
);
CREATE TABLE T_ESTETICA (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  cp LONG DEFAULT 0,
  Resumen MEMO DEFAULT '',
  Tratamientos MEMO DEFAULT '',
  Productos MEMO DEFAULT '',
  Observaciones MEMO DEFAULT ''
);
CREATE TABLE [T_LASER ALEJANDRITA] (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  cp LONG DEFAULT 0,
  Resumen MEMO DEFAULT '',
  Fototipo MEMO DEFAULT '',
  Zonas_Tratadas MEMO DEFAULT '',
  Parametros MEMO DEFAULT '',
  Observaciones MEMO DEFAULT ''
);
CREATE TABLE [T_LASER NEODIMIO] (
  Id INTEGER PRIMARY KEY AUTOINCREMENT,
  cp LONG DEFAULT 0,
  Resumen MEMO DEFAULT '',
  Fototipo MEMO DEFAULT '',
  Zonas_Tratadas MEMO DEFAULT '',
  Parametros MEMO DEFAULT '',
  Observaciones MEMO DEFAULT ''
);

-- Treatment sheets offered (group TRATAMIENTOS: CLAVE = FormPaciente's key, VALOR1 = caption, VALOR2 = in use) and
-- the consent button of the patient record (CONSIN).
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('TRATAMIENTOS', 'T_ATS', 'Enfermería', '1', 'Hoja de enfermería (T_ATS)', 'TEXT', '');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('TRATAMIENTOS', 'T_ESTETICA', 'Estética', '1', 'Hoja de estética (T_ESTETICA)', 'TEXT', '');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('TRATAMIENTOS', 'T_ALEJANDRITA', 'Láser alejandrita', '1', 'Hoja de láser alejandrita', 'TEXT', '');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('TRATAMIENTOS', 'T_NEODIMIO', 'Láser neodimio', '1', 'Hoja de láser neodimio', 'TEXT', '');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1, VALOR2, COMENTARIO, TIPO, POR_DEFECTO) VALUES ('PACIENTES', 'CONSIN', '1', '', 'Consentimientos (PDF) en la ficha del paciente (0/1)', 'BOOLEAN', '0');
