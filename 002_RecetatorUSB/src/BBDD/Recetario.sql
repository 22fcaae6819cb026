-- Recetario: schema of the Access database this part opens (the .accdb files are SQLite databases made from this file at build time).
-- Each area appends its own section below.
-- == recetator ==
-- Settings (confi_vertical: one row per key, numbers as text), patients, medicine templates
-- (Recetas), printed prescriptions and specialties (column names cased as the grids look them up:
-- Mono's DataGridView finds columns by exact name). The rows are those of a fresh install:
-- the keys the reset of FrmConfiguracion writes, with their fresh values, plus the start-up keys.
CREATE TABLE confi_vertical (
    id INTEGER PRIMARY KEY AUTOINCREMENT,
    tipo VARCHAR(50),
    grupo VARCHAR(100),
    clave VARCHAR(255),
    valor1 VARCHAR(255),
    valor2 VARCHAR(255),
    comentario MEMO,
    por_defecto VARCHAR(255)
);

CREATE TABLE Pacientes (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    Nombre VARCHAR(50),
    Nacimiento VARCHAR(10),
    NIF VARCHAR(10),
    Telefonos VARCHAR(40),
    Direccion VARCHAR(50)
);

CREATE TABLE Recetas (
    id INTEGER PRIMARY KEY AUTOINCREMENT,
    medicamento VARCHAR(100),
    numEnvases VARCHAR(2),
    duraciontratamiento VARCHAR(12),
    psologia VARCHAR(14),
    unidades VARCHAR(2),
    pauta VARCHAR(6),
    numerodeordendedispensacion VARCHAR(2),
    informacionalfarmaceutico VARCHAR(50),
    instruccionesPaciente VARCHAR(100),
    fechaprescripcion VARCHAR(10),
    fechaprevistadispensacion VARCHAR(10),
    diagnostico VARCHAR(45)
);

CREATE TABLE Recetas_Impresas (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    nombrepaciente VARCHAR(50),
    NifPaciente VARCHAR(10),
    Nacimiento VARCHAR(10),
    NombreMedicamento MEMO,
    psologia VARCHAR(14),
    unidades VARCHAR(2),
    pauta VARCHAR(6),
    fechaprescripcion VARCHAR(10),
    instruccionesAlPaciente MEMO
);

CREATE TABLE Especialidades (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    Especialidad VARCHAR(50),
    Contador INTEGER
);

INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'INICIO', 'PAIS', '');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'INICIO', 'BBDD ACTIVA', '1');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'INICIO', 'CLAVE ACCESO CONFIGURACION', '1234');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'INICIO', 'MODO MEDICO ODONTOLOGO PODOLOGO', '1');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'INICIO', 'USUARIO FICTICIO', '');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'INICIO', 'FUE', '');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'RECETAS', 'CONTADOR DE RECETAS', '1');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1, comentario) VALUES ('TEXTO', 'RECETAS', 'NUMERO DE LOTE', '', '');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'RECETAS', 'PERMITIR IMPRIMIR RECETAS EN BLANCO', '');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'RECETAS', 'MODO RECETATOR SOLO', '');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'COLEGIADO', 'NUMERO COLEGIADO NACIONAL', '');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'COLEGIADO', 'NUMERO DE COLEGIADO', '');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'COLEGIADO', 'NOMBRE COMPLETO COLEGIADO', '');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'COLEGIADO', 'NIF COLEGIADO', '');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'COLEGIADO', 'ESPECIALIDAD COLEGIADO', '');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'COLEGIADO', 'DIRECCION COLEGIADO', '');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'COLEGIADO', 'MUNICIPIO COLEGIADO', '');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'COLEGIADO', 'TIPO VIA COLEGIADO', '');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'COLEGIADO', 'CODIGO POSTAL COLEGIADO', '');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'PACIENTES', 'RUTA BASE DE DATOS PACIENTE', '');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'PACIENTES', 'NOMBRE BASE DE DATOS PACIENTE', 'Recetario.accdb');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'PACIENTES', 'NOMBRE DE LA TABLA PACIENTES', 'pacientes');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'PACIENTES', 'NOMBRE DEL CAMPO ID', 'id');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'PACIENTES', 'NOMBRE DEL CAMPO PACIENTE', 'nombre');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'PACIENTES', 'NOMBRE DEL CAMPO DNI', 'nif');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'PACIENTES', 'NOMBRE DEL CAMPO FECHA NACIMIENTO', 'nacimiento');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'PACIENTES', 'NOMBRE DEL CAMPO TELEFONO', 'telefonos');
INSERT INTO confi_vertical (tipo, grupo, clave, valor1) VALUES ('TEXTO', 'PACIENTES', 'NOMBRE DEL CAMPO DIRECCION', 'direccion');
