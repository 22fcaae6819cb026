-- LanteViaDemo: schema of the Access database this part opens (the .accdb files are SQLite databases made from this file at build time).
-- Each area appends its own section below.
-- The demo practice: applied after LanteViaInicial.sql.

-- == start ==
-- The demo practice: company data with a CIF (the licence check needs one), an administrator, a doctor and two
-- insurers. Logins: ADMIN / admin (administrator), DRA. LOPEZ / demo (doctor with agenda).
UPDATE CONFI_VERTICAL SET VALOR1 = 'Clínica Demostración S.L.' WHERE CLAVE = 'EMPRESA';
UPDATE CONFI_VERTICAL SET VALOR1 = 'B00000000' WHERE CLAVE = 'CIF';
UPDATE CONFI_VERTICAL SET VALOR1 = 'Calle Mayor, 1' WHERE CLAVE = 'DIRECCION';
UPDATE CONFI_VERTICAL SET VALOR1 = 'Villaejemplo' WHERE CLAVE = 'LOCALIDAD';
UPDATE CONFI_VERTICAL SET VALOR1 = 'Madrid' WHERE CLAVE = 'PROVINCIA';
UPDATE CONFI_VERTICAL SET VALOR1 = '28000' WHERE CLAVE = 'CP';
UPDATE CONFI_VERTICAL SET VALOR1 = '910000000' WHERE CLAVE = 'TELEFONO';
UPDATE CONFI_VERTICAL SET VALOR1 = 'demo@clinica.example' WHERE CLAVE = 'CORREO ELECTRONICO';

UPDATE Usuarios SET Nombre = 'Administrador', NombreCorto = 'ADMIN', Iniciales = 'ADM', Clave = 'admin',
  EjecutarPrograma = 1, EsMedico = 0, EsAdministrador = 1, TieneAgenda = 0, Genero = 1, Activo = 1, AccesoFotos = 1,
  Tratamientos = '', Notas = ''
  WHERE Id = 1;
UPDATE Usuarios SET Nombre = 'Marta López Ruiz', NombreCorto = 'DRA. LOPEZ', Iniciales = 'MLR', Clave = 'demo',
  EjecutarPrograma = 1, EsMedico = 1, NumColegiado = '280000000', EsAdministrador = 0, TieneAgenda = 1, Genero = 0,
  Activo = 1, AccesoFotos = 1, Recetator = 0, RecetatorEnPrograma = 0, EspecialidadId = 1, Tratamientos = '', Notas = ''
  WHERE Id = 2;

INSERT INTO Aseguradoras (Aseguradora) VALUES ('PRIVADO');
INSERT INTO Aseguradoras (Aseguradora) VALUES ('SEGUROS EJEMPLO');

-- == clinical ==
-- A laboratory, test types, nursing reasons and a few medicines (one for the
-- official prescription).
INSERT INTO Laboratorios (Nombre) VALUES ('LABORATORIO CENTRAL');
INSERT INTO Pruebas (Prueba) VALUES ('ANALITICA DE SANGRE');
INSERT INTO Enfermeria_Motivos (Motivo) VALUES ('CURA');
INSERT INTO Enfermeria_Motivos (Motivo) VALUES ('TOMA DE TENSION');
INSERT INTO Medicamentos ([Nombre Comercial], RMO, [Modo de Empleo]) VALUES ('PARACETAMOL 1 G COMPRIMIDOS', 0, '1 comprimido cada 8 horas');
INSERT INTO Medicamentos ([Nombre Comercial], RMO, [Modo de Empleo]) VALUES ('AMOXICILINA 500 MG CAPSULAS', 1, '1 cápsula cada 8 horas durante 7 días');
-- == patients ==
-- Demo patients: adults, a minor whose tutor is his mother (cp 3), a history, a consent text with its parameters.
INSERT INTO Paciente (HC, NIF, Nombre, Apellidos, Direccion, CPostal, Localidad, Provincia, Telefono, CorreoE, FechaN, Profesion, F_Ult_Act, Notas, Alerta1, Alerta2, Alerta3, Alerta4, Movil, Sexo, CorreoConsentimiento, AseguradoraId, MedicoId, TutorId, Antecedentes, Evolucion, CuentaId, Baja)
  VALUES (1, '00000001R', 'JUAN', 'GARCÍA PÉREZ', 'CALLE ALTA, 3', '28001', 'VILLAEJEMPLO', 'MADRID', '910000001', 'juan@correo.example', '1970-05-12 00:00:00', 'PROFESOR', '2026-01-10 00:00:00', '', 'ALÉRGICO A LA PENICILINA', '', '', '', '600000001', 'H', 1, 1, 2, 0, '', '', 0, 0);
INSERT INTO Paciente (HC, NIF, Nombre, Apellidos, Direccion, CPostal, Localidad, Provincia, Telefono, CorreoE, FechaN, Profesion, F_Ult_Act, Notas, Alerta1, Alerta2, Alerta3, Alerta4, Movil, Sexo, CorreoConsentimiento, AseguradoraId, MedicoId, TutorId, Antecedentes, Evolucion, CuentaId, Baja)
  VALUES (2, '00000002W', 'ANA', 'MARTÍN SÁNCHEZ', 'PLAZA NUEVA, 7', '28002', 'VILLAEJEMPLO', 'MADRID', '', '', '1985-11-30 00:00:00', 'ABOGADA', '2026-01-10 00:00:00', '', '', '', '', '', '600000002', 'M', 0, 2, 2, 0, '', '', 0, 0);
INSERT INTO Paciente (HC, NIF, Nombre, Apellidos, Direccion, CPostal, Localidad, Provincia, Telefono, CorreoE, FechaN, Profesion, F_Ult_Act, Notas, Alerta1, Alerta2, Alerta3, Alerta4, Movil, Sexo, CorreoConsentimiento, AseguradoraId, MedicoId, TutorId, Antecedentes, Evolucion, CuentaId, Baja)
  VALUES (3, '00000003A', 'LUCÍA', 'RUIZ GÓMEZ', 'CALLE BAJA, 12', '28003', 'VILLAEJEMPLO', 'MADRID', '910000003', '', '1980-02-20 00:00:00', 'ENFERMERA', '2026-01-10 00:00:00', '', '', '', '', '', '600000003', 'M', 0, 1, 2, 0, '', '', 0, 0);
INSERT INTO Paciente (HC, NIF, Nombre, Apellidos, Direccion, CPostal, Localidad, Provincia, Telefono, CorreoE, FechaN, Profesion, F_Ult_Act, Notas, Alerta1, Alerta2, Alerta3, Alerta4, Movil, Sexo, CorreoConsentimiento, AseguradoraId, MedicoId, TutorId, Antecedentes, Evolucion, CuentaId, Baja)
  VALUES (4, '', 'PABLO', 'LÓPEZ RUIZ', 'CALLE BAJA, 12', '28003', 'VILLAEJEMPLO', 'MADRID', '910000003', '', '2016-09-01 00:00:00', 'ESTUDIANTE', '2026-01-10 00:00:00', '', '', '', '', '', '600000003', 'H', 0, 1, 2, 3, '', '', 0, 0);
INSERT INTO Antecedentes (PacienteId, Medicacion, Personales, Familiares, Biologicos)
  VALUES (1, 'ENALAPRIL 10 MG', 'HIPERTENSIÓN', 'PADRE DIABÉTICO', '');
INSERT INTO CONSENTIMIENTOS_TXT (TITULO, CONTENIDO)
  VALUES ('EXTIRPACIÓN DE LESIÓN CUTÁNEA', 'Que he sido informado por [DOCTOR] de la extirpación de la lesión de la zona [ZONA], de sus riesgos habituales (dolor, sangrado, infección, cicatriz) y de las alternativas. [COMPLICACIONES]');
INSERT INTO CONSENTIMIENTOS_TXT_RELACION_PARAMETROS (CONSENTIMIENTO_ID, PARAMETRO_ID) VALUES (1, 1);
INSERT INTO CONSENTIMIENTOS_TXT_RELACION_PARAMETROS (CONSENTIMIENTO_ID, PARAMETRO_ID) VALUES (1, 2);
INSERT INTO CONSENTIMIENTOS_TXT_RELACION_PARAMETROS (CONSENTIMIENTO_ID, PARAMETRO_ID) VALUES (1, 3);

-- == agenda ==
-- The doctor's weekly template (Monday to Friday, 09:00 to 14:00 every 15 minutes) and the national holidays
-- of the coming weeks for every agenda.
INSERT INTO Agenda_Plantillas (Id, Intervalo, Desde, Hasta, Operario, Dias, Huecos) VALUES (1, 15, '09:00', '14:00', 2, 'L,M,X,J,V', 0);
WITH RECURSIVE minutos(m) AS (SELECT 540 UNION ALL SELECT m + 15 FROM minutos WHERE m < 840)
INSERT INTO Agenda_Plantilla_Horas (Plantilla_Id, Hora, Estado) SELECT 1, printf('%02d:%02d', m / 60, m % 60), 'Disponible' FROM minutos;
INSERT INTO Agenda_Festivos (Fecha, UsuarioId) VALUES ('2026-12-25 00:00:00', 0);
INSERT INTO Agenda_Festivos (Fecha, UsuarioId) VALUES ('2027-01-01 00:00:00', 0);
INSERT INTO Agenda_Festivos (Fecha, UsuarioId) VALUES ('2027-01-06 00:00:00', 0);
