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
  Plantilla_ID LONG DEFAULT 0,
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
