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
