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

-- == agenda ==
-- The doctor's weekly template (Monday to Friday, 09:00 to 14:00 every 15 minutes) and the national holidays
-- of the coming weeks for every agenda.
INSERT INTO Agenda_Plantillas (Id, Intervalo, Desde, Hasta, Operario, Dias, Huecos) VALUES (1, 15, '09:00', '14:00', 2, 'L,M,X,J,V', 0);
WITH RECURSIVE minutos(m) AS (SELECT 540 UNION ALL SELECT m + 15 FROM minutos WHERE m < 840)
INSERT INTO Agenda_Plantilla_Horas (Plantilla_Id, Hora, Estado) SELECT 1, printf('%02d:%02d', m / 60, m % 60), 'Disponible' FROM minutos;
INSERT INTO Agenda_Festivos (Fecha, UsuarioId) VALUES ('2026-12-25 00:00:00', 0);
INSERT INTO Agenda_Festivos (Fecha, UsuarioId) VALUES ('2027-01-01 00:00:00', 0);
INSERT INTO Agenda_Festivos (Fecha, UsuarioId) VALUES ('2027-01-06 00:00:00', 0);
