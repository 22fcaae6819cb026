-- LanteViaInicial: schema of the Access database this part opens (the .accdb files are SQLite databases made from this file at build time).
-- Each area appends its own section below.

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
