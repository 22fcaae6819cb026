-- GesFacProMini: schema of the Access database this part opens (the .accdb files are SQLite databases made from this file at build time).
-- Each area appends its own section below.
-- == gesfac ==
-- Invoicing database (GesFacProMini.accdb, opened by ModuleMain.InicializarGesFacProMini): the
-- article catalogue of ClassAlmacen, the operators and client accounts LanteVia writes, and the
-- sales documents (invoices, quotes, delivery notes, vouchers, gift cards) with their lines.
CREATE TABLE CONFI_VERTICAL (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    GRUPO VARCHAR(100),
    CLAVE VARCHAR(255),
    VALOR1 VARCHAR(255)
);

CREATE TABLE OPERARIOS (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    Nombre VARCHAR(50),
    Nivel INTEGER DEFAULT 1,
    Clave VARCHAR(50),
    Acceso YESNO DEFAULT 0,
    Activo YESNO DEFAULT 0,
    IdUsuarioAppVinculada LONG DEFAULT 0
);

CREATE TABLE CLIENTES (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    Nif VARCHAR(20),
    NombreRazon VARCHAR(150),
    Telefono VARCHAR(50),
    Movil VARCHAR(50),
    Direccion VARCHAR(150),
    Localidad VARCHAR(100),
    Postal VARCHAR(10),
    Provincia VARCHAR(100),
    FechaAlta DATETIME,
    FechaModificacion DATETIME,
    FormaPago LONG DEFAULT 1,
    IdUsuario LONG DEFAULT 0,
    IdAppVinculada LONG DEFAULT 0,
    Activo YESNO DEFAULT 1
);

CREATE TABLE PROVEEDORES (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    Nif VARCHAR(20),
    NombreRazon VARCHAR(150)
);

CREATE TABLE FAMILIAS (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    Descripcion VARCHAR(100)
);

CREATE TABLE ALMACEN (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    Codigo VARCHAR(50),
    IdAlmacen LONG DEFAULT 1,
    Descripcion VARCHAR(255),
    Stock DOUBLE DEFAULT 0,
    IdFamilia LONG DEFAULT 0,
    IdSubFamilia LONG DEFAULT 0,
    PVP1 DOUBLE DEFAULT 0,
    PVP2 DOUBLE DEFAULT 0,
    PVP3 DOUBLE DEFAULT 0,
    PVP4 DOUBLE DEFAULT 0,
    PC DOUBLE DEFAULT 0,
    IgicVenta DOUBLE DEFAULT 0,
    IgicCompra DOUBLE DEFAULT 0,
    Detalles MEMO,
    Ubicacion VARCHAR(100),
    FechaModificacion DATETIME,
    Imagen VARCHAR(255),
    Web VARCHAR(255),
    Obsoleto YESNO DEFAULT 0,
    Similares MEMO,
    UltimoProveedor VARCHAR(150),
    ControlStock YESNO DEFAULT 0,
    StockMinimo DOUBLE DEFAULT 0,
    ComisionVenta DOUBLE DEFAULT 0,
    Tipo INTEGER DEFAULT 0,
    FechaUltimaCompra DATETIME,
    NumDocUltimaCompra VARCHAR(50),
    IdUltimaCompra LONG DEFAULT 0
);

CREATE TABLE CODIGOS_BARRA (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    IdArticulo LONG,
    Codigo VARCHAR(50),
    Obsoleto YESNO DEFAULT 0
);

CREATE TABLE REFERENCIAS_PROVEEDOR (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    IdArticulo LONG,
    IdProveedor LONG,
    Referencia VARCHAR(50),
    Obsoleto YESNO DEFAULT 0
);

CREATE TABLE COMPUESTOS (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    IdCompuesto LONG,
    IdArticulo LONG,
    Cantidad DOUBLE DEFAULT 1
);

CREATE TABLE D_FACTURAS (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    Numero LONG,
    Fecha DATETIME,
    IdCliente LONG,
    IdOperario LONG DEFAULT 0,
    IdUsuario LONG DEFAULT 0,
    Nif VARCHAR(20),
    NombreRazon VARCHAR(150),
    Telefono VARCHAR(50),
    Movil VARCHAR(50),
    Direccion VARCHAR(150),
    Localidad VARCHAR(100),
    Postal VARCHAR(10),
    Provincia VARCHAR(100),
    NotasPublicas MEMO,
    BaseImponible DOUBLE DEFAULT 0,
    Igic DOUBLE DEFAULT 0,
    Total DOUBLE DEFAULT 0,
    Origen VARCHAR(50)
);

CREATE TABLE D_FACTURAS_LINEAS (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    IdDocumento LONG,
    IdArticulo LONG DEFAULT 0,
    Codigo VARCHAR(50),
    Descripcion VARCHAR(255),
    Cantidad DOUBLE DEFAULT 1,
    Precio DOUBLE DEFAULT 0,
    Igic DOUBLE DEFAULT 0,
    Importe DOUBLE DEFAULT 0
);

CREATE TABLE D_PRESUPUESTOS (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    Numero LONG,
    Fecha DATETIME,
    IdCliente LONG,
    IdOperario LONG DEFAULT 0,
    IdUsuario LONG DEFAULT 0,
    Nif VARCHAR(20),
    NombreRazon VARCHAR(150),
    Telefono VARCHAR(50),
    Movil VARCHAR(50),
    Direccion VARCHAR(150),
    Localidad VARCHAR(100),
    Postal VARCHAR(10),
    Provincia VARCHAR(100),
    NotasPublicas MEMO,
    BaseImponible DOUBLE DEFAULT 0,
    Igic DOUBLE DEFAULT 0,
    Total DOUBLE DEFAULT 0,
    Origen VARCHAR(50)
);

CREATE TABLE D_PRESUPUESTOS_LINEAS (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    IdDocumento LONG,
    IdArticulo LONG DEFAULT 0,
    Codigo VARCHAR(50),
    Descripcion VARCHAR(255),
    Cantidad DOUBLE DEFAULT 1,
    Precio DOUBLE DEFAULT 0,
    Igic DOUBLE DEFAULT 0,
    Importe DOUBLE DEFAULT 0
);

CREATE TABLE D_ALBARANES (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    Numero LONG,
    Fecha DATETIME,
    IdCliente LONG,
    IdFactura LONG DEFAULT 0,
    Total DOUBLE DEFAULT 0
);

CREATE TABLE D_COMPRAS (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    NumDocumento VARCHAR(50),
    Fecha DATETIME,
    IdProveedor LONG,
    Total DOUBLE DEFAULT 0
);

CREATE TABLE D_COMPRAS_LINEAS (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    IdDocumento LONG,
    IdArticulo LONG,
    Descripcion VARCHAR(255),
    Cantidad DOUBLE DEFAULT 1,
    Precio DOUBLE DEFAULT 0,
    Importe DOUBLE DEFAULT 0
);

CREATE TABLE BONOS (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    IdCliente LONG,
    IdFactura LONG,
    Fecha DATETIME,
    Descripcion VARCHAR(255),
    Sesiones LONG DEFAULT 0,
    SesionesConsumidas LONG DEFAULT 0,
    Importe DOUBLE DEFAULT 0
);

CREATE TABLE TARJETAS_REGALO (
    Id INTEGER PRIMARY KEY AUTOINCREMENT,
    IdCliente LONG,
    IdFactura LONG,
    Fecha DATETIME,
    Codigo VARCHAR(50),
    Importe DOUBLE DEFAULT 0,
    Saldo DOUBLE DEFAULT 0
);

CREATE VIEW V_REFERENCIAS_PROVEEDOR AS
    SELECT R.Id, R.IdArticulo, R.IdProveedor, P.NombreRazon AS Proveedor, R.Referencia, R.Obsoleto
    FROM REFERENCIAS_PROVEEDOR R LEFT JOIN PROVEEDORES P ON P.Id = R.IdProveedor;

CREATE VIEW V_COMPUESTOS AS
    SELECT C.Id, C.IdCompuesto, C.IdArticulo, A.Codigo, A.Descripcion, C.Cantidad, A.Stock
    FROM COMPUESTOS C LEFT JOIN ALMACEN A ON A.Id = C.IdArticulo;

CREATE VIEW V_MOVIMIENTOS_ARTICULOS_VENTAS AS
    SELECT L.Id, L.IdArticulo, F.Fecha, F.Numero, F.IdCliente, F.NombreRazon, L.Cantidad, L.Precio, L.Importe
    FROM D_FACTURAS_LINEAS L INNER JOIN D_FACTURAS F ON F.Id = L.IdDocumento;

CREATE VIEW V_MOVIMIENTOS_ARTICULOS_COMPRAS AS
    SELECT L.Id, L.IdArticulo, C.Fecha, C.NumDocumento, C.IdProveedor, P.NombreRazon AS Proveedor, L.Cantidad, L.Precio, L.Importe
    FROM (D_COMPRAS_LINEAS L INNER JOIN D_COMPRAS C ON C.Id = L.IdDocumento) LEFT JOIN PROVEEDORES P ON P.Id = C.IdProveedor;

CREATE VIEW V_ARTICULOS_BAJO_MINIMO AS
    SELECT Id, Codigo, Descripcion, Stock, StockMinimo FROM ALMACEN
    WHERE Obsoleto = 0 AND ControlStock <> 0 AND Stock < StockMinimo;

CREATE VIEW V_ARTICULOS_BAJA AS
    SELECT Id, Codigo, Descripcion, Stock, FechaModificacion FROM ALMACEN
    WHERE Obsoleto <> 0;

-- Rows of a fresh invoicing database: both sales modules on, and the 15 free operator slots that
-- match the linked program's 15 user slots (its user synchronisation updates them by Id).
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1) VALUES ('MODULOS', 'USO DE BONOS', '1');
INSERT INTO CONFI_VERTICAL (GRUPO, CLAVE, VALOR1) VALUES ('MODULOS', 'USO DE TARJETAS REGALO', '1');
WITH RECURSIVE n(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM n WHERE i < 15)
INSERT INTO OPERARIOS (Id, Nombre, Nivel, Acceso, Activo, IdUsuarioAppVinculada) SELECT i, 'LIBRE', 1, 0, 0, i FROM n;
