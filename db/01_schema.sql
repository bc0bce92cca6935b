-- REQUISICIONES database schema (MariaDB 10.11, lower_case_table_names=1, sql_mode=ANSI_QUOTES, utf8mb4).
-- Databases REQUISDb (main), BD_RenveMex, BD_AgroExport and BD_TRM with the tables the program reads and writes.
-- Booleans that SQL Server kept as bit (read by the program as Boolean) are TINYINT(1); flags the program
-- compares with numbers are INT. Re-runnable: every database is dropped and created again.

DROP DATABASE IF EXISTS REQUISDb;
DROP DATABASE IF EXISTS BD_RenveMex;
DROP DATABASE IF EXISTS BD_AgroExport;
DROP DATABASE IF EXISTS BD_TRM;
CREATE DATABASE REQUISDb CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
CREATE DATABASE BD_RenveMex CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
CREATE DATABASE BD_AgroExport CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;
CREATE DATABASE BD_TRM CHARACTER SET utf8mb4 COLLATE utf8mb4_general_ci;

USE REQUISDb;

CREATE TABLE UnidadNegocio (
  id_unidadNegocio INT PRIMARY KEY,
  nombre_unidadNegocio VARCHAR(100) NOT NULL,
  idTipoGiroNegocio INT NULL
);

CREATE TABLE TipoGiroNegocio (
  idTipoGiroNegocio INT PRIMARY KEY,
  Nombre VARCHAR(100) NOT NULL
);

-- A department is also the business segment of a requisition line: requisicion_detalle.id_segmentoNegocio
-- holds a department id and is looked up in Segmento_Negocio, so both tables share their ids.
CREATE TABLE Departamento (
  id_departamento INT PRIMARY KEY,
  nombre_departamento VARCHAR(100) NOT NULL,
  id_UnidadNegocio INT NOT NULL,
  segmento_Negocio VARCHAR(20) NULL,
  Alias VARCHAR(50) NULL
);

CREATE TABLE Segmento_Negocio (
  id_SegmentoNegocio INT PRIMARY KEY,
  no_SegmentoNegocio INT NULL,
  id_UnidadNegocio INT NOT NULL,
  segmentoNegocio VARCHAR(100) NOT NULL
);

-- Column order matters: Modulo.usuarioRegistrado reads SELECT * by position (0 id, 8 type, 9 department, 12 unit).
CREATE TABLE Usuarios (
  id_usuario INT AUTO_INCREMENT PRIMARY KEY,
  nombre_usuario VARCHAR(50) NOT NULL,
  "contraseña_usuario" VARCHAR(100) NOT NULL,
  nombre_completo VARCHAR(150) NOT NULL,
  correo VARCHAR(150) NULL,
  firma_usuario VARCHAR(255) NULL,
  id_autorizante1 INT NULL,
  id_autorizante2 INT NULL,
  IdTipoUsuario INT NOT NULL,
  id_departamento INT NULL,
  id_valida INT NULL,
  monto_autorizado DECIMAL(18,2) NULL,
  id_unidadNegocio INT NOT NULL,
  CoordinadorAutorizante INT NOT NULL DEFAULT 0,
  CoordinadorAutorizante2 INT NOT NULL DEFAULT 0
);

CREATE TABLE status_requisicion (
  id_status INT PRIMARY KEY,
  nombre_status VARCHAR(50) NOT NULL,
  tipo_almacen TINYINT(1) NOT NULL DEFAULT 0,
  tipo_autorizante TINYINT(1) NOT NULL DEFAULT 0,
  tipo_solicitante TINYINT(1) NOT NULL DEFAULT 0,
  tipo_validante TINYINT(1) NOT NULL DEFAULT 0
);

CREATE TABLE prioridad (
  id_prioridad INT PRIMARY KEY,
  tipo_Prioridad VARCHAR(50) NOT NULL
);

CREATE TABLE moneda (
  id_moneda INT PRIMARY KEY,
  nombre_moneda VARCHAR(50) NOT NULL,
  simbologia VARCHAR(10) NOT NULL
);

CREATE TABLE TipoCambio (
  id_tipoCambio INT AUTO_INCREMENT PRIMARY KEY,
  TasaCambio DECIMAL(18,4) NOT NULL,
  fecha_tipoCambio DATETIME NOT NULL
);

CREATE TABLE TipoArchivo (
  id_tipoArchivo INT PRIMARY KEY,
  tipo_archivo VARCHAR(50) NOT NULL
);

CREATE TABLE unidades (
  id_unidad INT PRIMARY KEY,
  unidad_tipo VARCHAR(50) NOT NULL
);

CREATE TABLE Producto_Categorias (
  id_ProductoCategoria INT AUTO_INCREMENT PRIMARY KEY,
  Nombre VARCHAR(100) NOT NULL,
  Descripcion VARCHAR(255) NULL,
  IsDisabled INT NOT NULL DEFAULT 0
);

CREATE TABLE Producto_SubCategorias (
  id_ProductoSubCategoria INT AUTO_INCREMENT PRIMARY KEY,
  Nombre VARCHAR(100) NOT NULL,
  Descripcion VARCHAR(255) NULL,
  id_categoriaProducto INT NOT NULL,
  ClaveCompras VARCHAR(20) NULL,
  IsDisabled INT NOT NULL DEFAULT 0
);

-- prod_nuevo is 0 (not NULL) while a new product waits for purchasing to verify it (NULL once validated).
CREATE TABLE productos (
  id_producto INT AUTO_INCREMENT PRIMARY KEY,
  prod_codigo VARCHAR(50) NULL,
  prod_nombre VARCHAR(255) NOT NULL,
  prod_foto VARCHAR(255) NULL DEFAULT '',
  prod_preciocompra DECIMAL(18,4) NULL,
  prod_stock INT NULL,
  prod_stockminimo VARCHAR(20) NULL,
  prod_stockmaximo VARCHAR(20) NULL,
  prod_marca INT NULL,
  id_unidad INT NULL,
  id_proveedor INT NULL,
  prod_modelo VARCHAR(255) NULL,
  prod_descripcion VARCHAR(1000) NULL,
  prod_nuevo INT NULL,
  id_categoriaProducto INT NULL,
  id_SubCategoria INT NULL,
  IdUsuarioCreo INT NULL,
  IdUserValido INT NULL,
  idTipoGiroNegocio INT NULL,
  tipoArticulo VARCHAR(50) NULL,
  clasificacion VARCHAR(50) NULL,
  CCODIGOPRODUCTO VARCHAR(50) NULL,
  IsDisabled INT NOT NULL DEFAULT 0,
  "TimeSpan" DATETIME NULL DEFAULT CURRENT_TIMESTAMP
);

-- Requisition header (its dates other than fecha_solicita live in fechas_requisicion: the live forms select
-- fecha_revision/fecha_autorizacion/fecha_validacion unqualified from requisicion JOIN fechas_requisicion).
-- status_requi: 1 solicitada, 2 en revision (rechazada), 3 autorizada, 4 validada,
-- 5 en transito, 6 en almacen, 7 entregada, 8 concretada.
CREATE TABLE requisicion (
  id_requi INT AUTO_INCREMENT PRIMARY KEY,
  consecutivo INT NOT NULL DEFAULT 0,
  id_usuario INT NOT NULL,
  status_requi INT NOT NULL DEFAULT 1,
  requi_leida INT NOT NULL DEFAULT 0,
  fecha_solicita DATETIME NULL DEFAULT CURRENT_TIMESTAMP,
  observacion_solicita VARCHAR(500) NULL,
  observacion_autoriza VARCHAR(500) NULL,
  id_autorizante INT NULL,
  UserCordinador INT NULL,
  IdUserAuthCompras INT NULL,
  id_validacion INT NULL,
  id_proveedor INT NULL,
  monto_aprobado DECIMAL(18,2) NULL DEFAULT 0,
  terminado INT NOT NULL DEFAULT 0,
  check_autoriza INT NOT NULL DEFAULT 0,
  check_valida TINYINT(1) NOT NULL DEFAULT 0,
  check_almacen INT NOT NULL DEFAULT 0,
  calificada_solicita INT NOT NULL DEFAULT 0,
  calificada_valida INT NOT NULL DEFAULT 0,
  enviado INT NOT NULL DEFAULT 0,
  flag_autorizado TINYINT(1) NOT NULL DEFAULT 0,
  llena_full INT NOT NULL DEFAULT 0,
  id_almacen INT NULL,
  id_origen VARCHAR(50) NULL,
  id_prioridad INT NULL,
  id_unidadNegocio INT NULL,
  IdUserCreated INT NULL,
  IsEditable TINYINT(1) NOT NULL DEFAULT 0,
  IsVerified TINYINT(1) NOT NULL DEFAULT 0,
  porcentaje DECIMAL(9,2) NOT NULL DEFAULT 0
);

-- Requisition line. status_partida: 1 solicitada, 2 en revision, 3 pendiente (autorizada), 4 en cotizacion
-- (in a purchase list), 5 en transito, 6 en almacen, 7 entregada. id_segmentoNegocio holds a department id.
CREATE TABLE requisicion_detalle (
  id_detalle INT AUTO_INCREMENT PRIMARY KEY,
  id_requi INT NOT NULL,
  producto INT NOT NULL,
  cantidad DECIMAL(18,2) NOT NULL DEFAULT 0,
  CantidadOriginal DECIMAL(18,2) NULL,
  precio_unitario DECIMAL(18,4) NULL DEFAULT 0,
  importe DECIMAL(18,2) NULL DEFAULT 0,
  importemx DECIMAL(18,2) NULL,
  motivo VARCHAR(500) NULL,
  Descripcion VARCHAR(500) NULL DEFAULT '',
  terminado_detalle INT NOT NULL DEFAULT 0,
  recibido INT NOT NULL DEFAULT 0,
  id_ListaCompra INT NOT NULL DEFAULT 0,
  cantidad_recibida DECIMAL(18,2) NOT NULL DEFAULT 0,
  cantidadEntrega_solicitante DECIMAL(18,2) NOT NULL DEFAULT 0,
  precio_unitario_almacen DECIMAL(18,4) NULL DEFAULT 0,
  porcentaje DECIMAL(9,2) NOT NULL DEFAULT 0,
  id_segmentoNegocio INT NULL,
  id_departamento INT NULL,
  status_partida INT NOT NULL DEFAULT 1,
  id_prioridad INT NULL DEFAULT 1,
  id_proveedor INT NULL,
  FechaEntrega DATETIME NULL,
  FechaEntregaSolicitada DATETIME NULL,
  fecha_modificacion DATETIME NULL,
  fecha_recepcion DATETIME NULL,
  modificacion INT NOT NULL DEFAULT 0,
  IsCompraSyncContpaq TINYINT(1) NOT NULL DEFAULT 0,
  Xml_Id INT NULL,
  IdEco INT NULL,
  idOrdenServicio INT NULL,
  IsRevision TINYINT(1) NOT NULL DEFAULT 0,
  RevisionCommentary VARCHAR(500) NULL DEFAULT '',
  RevisionTime DATETIME NULL,
  IdUserRevision INT NULL
);

-- Dates of a requisition (id_requi) or of one of its lines (id_requiDetalle).
CREATE TABLE fechas_requisicion (
  id_fecha INT AUTO_INCREMENT PRIMARY KEY,
  id_requi INT NULL,
  id_requiDetalle INT NULL,
  id_detalle INT NULL,
  fecha_emision DATETIME NULL,
  fecha_revision DATETIME NULL,
  fecha_autorizacion DATETIME NULL,
  fecha_validacion DATETIME NULL,
  fecha_compras DATETIME NULL,
  entrega_estimada DATETIME NULL,
  fecha_concretada DATETIME NULL,
  fecha_recepcion DATETIME NULL,
  fecha_entrega DATETIME NULL,
  fecha_entrega_solicitante DATETIME NULL
);

-- Written once by frmNuevaRequisicion (a misspelt twin of fechas_requisicion kept so that insert works).
CREATE TABLE fecha_requisicion (
  id_fecha INT AUTO_INCREMENT PRIMARY KEY,
  fecha_emision DATETIME NULL,
  fecha_revision DATETIME NULL
);

-- Purchase list (orden de compra). status_lista 4 en cotizacion, 5 autorizada/en transito; estatus 1 = delivered complete.
CREATE TABLE ListaCompra (
  id_ListaCompra INT AUTO_INCREMENT PRIMARY KEY,
  id_requisicion INT NOT NULL,
  monto_total DECIMAL(18,2) NOT NULL DEFAULT 0,
  fecha DATETIME NULL,
  fecha_entrega DATETIME NULL,
  status_lista INT NOT NULL DEFAULT 4,
  estatus INT NOT NULL DEFAULT 0,
  porcentaje DECIMAL(9,2) NOT NULL DEFAULT 0,
  FacturaRecibida INT NOT NULL DEFAULT 0,
  IsCompraSyncContpaq TINYINT(1) NOT NULL DEFAULT 0,
  CCODIGOALMACEN VARCHAR(30) NULL,
  Xml_Id INT NULL
);

-- Files of a requisition: quotations (type 1), invoices (type 2) and others; opc_principal = 1 marks the chosen quotation.
-- Column order matters: id_archivo, nombre_archivo, ruta_archivo are read by position.
CREATE TABLE archivos (
  id_archivo INT AUTO_INCREMENT PRIMARY KEY,
  nombre_archivo VARCHAR(255) NULL,
  ruta_archivo VARCHAR(500) NULL,
  id_requi INT NULL,
  id_ListaCompra INT NULL,
  id_tipoArchivo INT NULL,
  terminado_archivos INT NOT NULL DEFAULT 0,
  opc_principal INT NOT NULL DEFAULT 0,
  id_proveedor INT NULL,
  importe DECIMAL(18,2) NULL,
  importemx DECIMAL(18,2) NULL,
  id_moneda INT NULL,
  id_tipoCambio INT NULL,
  fecha_entrega DATETIME NULL,
  monto_estimado DECIMAL(18,2) NULL,
  entrega_estimada DATETIME NULL,
  no_factura VARCHAR(50) NULL
);

CREATE TABLE Archivos_RequisicionDetalle (
  id_archivoDetalle INT AUTO_INCREMENT PRIMARY KEY,
  id_detalle INT NOT NULL,
  nombre_archivo VARCHAR(255) NULL,
  ruta_archivo VARCHAR(500) NULL
);

CREATE TABLE cotizacion_detalle (
  id_cotizacionDetalle INT AUTO_INCREMENT PRIMARY KEY,
  id_listaCompra INT NULL,
  id_archivo INT NULL,
  id_detalle INT NULL,
  precio_temporal DECIMAL(18,4) NULL,
  importe_temporal DECIMAL(18,2) NULL,
  FechaEntrega DATETIME NULL,
  Descripcion VARCHAR(500) NULL
);

-- Quantities received per line and delivered to the requester.
CREATE TABLE HistorialEntrega (
  id_historialEntrega INT AUTO_INCREMENT PRIMARY KEY,
  id_DetalleRequsicion INT NOT NULL,
  id_lista INT NULL,
  historial_Cantidad DECIMAL(18,2) NOT NULL DEFAULT 0,
  historial_fecha DATETIME NULL DEFAULT CURRENT_TIMESTAMP,
  Comentarios VARCHAR(500) NULL
);

CREATE TABLE HistorialRecibaSolicitante (
  id_HistorialEntrega INT AUTO_INCREMENT PRIMARY KEY,
  id_DetalleRequsicion INT NOT NULL,
  id_Lista INT NULL,
  Historial_Cantidad DECIMAL(18,2) NOT NULL DEFAULT 0,
  Historial_Fecha DATETIME NULL DEFAULT CURRENT_TIMESTAMP,
  Comentarios VARCHAR(500) NULL,
  Ruta_Archivo VARCHAR(500) NULL
);

-- Invoices (BD_RenveMex.FIN_XML) linked to purchase lists.
CREATE TABLE SHOP_FacturasAndOrdenCompra (
  id INT AUTO_INCREMENT PRIMARY KEY,
  Xml_Id INT NOT NULL,
  id_ListaCompra INT NOT NULL,
  IdUserCreated INT NULL,
  DateCreated DATETIME NULL DEFAULT CURRENT_TIMESTAMP
);

-- Invoice concept <-> product mapping (SHOP_InsertCtrlConceptoFactura / SHOP_GetConceptosFactura).
CREATE TABLE SHOP_CtrlProductoConcepto (
  ctrlProductoConcepto_Id INT AUTO_INCREMENT PRIMARY KEY,
  ConceptoXml_Id INT NOT NULL,
  id_producto INT NULL,
  id_detalle INT NULL
);

-- Mail queue (SHOP_InsertEmailFailed / SHOP_GetEmailFailed); Status 1 = sent.
CREATE TABLE FailedEmails (
  Id INT AUTO_INCREMENT PRIMARY KEY,
  EmailAddress VARCHAR(500) NULL,
  Subject VARCHAR(500) NULL,
  Body LONGTEXT NULL,
  ErrorMessage VARCHAR(2000) NULL,
  AttemptedOn DATETIME NULL DEFAULT CURRENT_TIMESTAMP,
  Status INT NOT NULL DEFAULT 0
);

USE BD_RenveMex;

CREATE TABLE UTIL_Provider (
  Provider_ID INT AUTO_INCREMENT PRIMARY KEY,
  ProviderName VARCHAR(255) NOT NULL,
  RFC VARCHAR(20) NULL,
  Address VARCHAR(255) NULL,
  City VARCHAR(100) NULL,
  ContactName VARCHAR(150) NULL,
  Phone VARCHAR(50) NULL,
  RespondTime DOUBLE NULL,
  EvaluationPrice DOUBLE NULL,
  EvaluationQuality DOUBLE NULL,
  IsDisabled TINYINT(1) NOT NULL DEFAULT 0,
  IdUserCreated INT NULL,
  IdUserModified INT NULL
);

-- Supplier invoices (CFDI).
CREATE TABLE FIN_XML (
  Xml_Id INT AUTO_INCREMENT PRIMARY KEY,
  UUID VARCHAR(40) NULL,
  Folio VARCHAR(50) NULL,
  DateFactura DATETIME NULL,
  Provider_ID INT NULL,
  ProviderName VARCHAR(255) NULL,
  ProviderRFC VARCHAR(20) NULL,
  Empresa VARCHAR(255) NULL,
  Moneda VARCHAR(10) NULL,
  TotalMXN DECIMAL(18,2) NULL,
  TotalUSD DECIMAL(18,2) NULL,
  GroupFile_ID INT NULL
);

CREATE TABLE FIN_ConceptosXml (
  ConceptoXml_Id INT AUTO_INCREMENT PRIMARY KEY,
  Xml_Id INT NOT NULL,
  NombreProductoSat VARCHAR(500) NULL,
  Cantidad DECIMAL(18,2) NULL,
  ValorUnitario DECIMAL(18,4) NULL,
  TotalMXN DECIMAL(18,2) NULL,
  TotalUSD DECIMAL(18,2) NULL
);

CREATE TABLE TCambio (
  Id_Tipo INT AUTO_INCREMENT PRIMARY KEY,
  Fecha DATETIME NOT NULL,
  Moneda VARCHAR(10) NOT NULL,
  TipoCambio DECIMAL(18,4) NOT NULL
);

-- Stored files (invoice PDF/XML) grouped by GroupFile_ID; FileName is a path the program opens.
CREATE TABLE UTIL_File (
  File_ID INT AUTO_INCREMENT PRIMARY KEY,
  GroupFile_ID INT NOT NULL,
  FileName VARCHAR(500) NOT NULL,
  Extension VARCHAR(10) NOT NULL,
  IsActual INT NOT NULL DEFAULT 1
);

USE BD_AgroExport;

CREATE TABLE UTIL_Provider (
  Provider_ID INT AUTO_INCREMENT PRIMARY KEY,
  ProviderName VARCHAR(255) NOT NULL
);

USE BD_TRM;

CREATE TABLE TRM_Eco (
  idEco INT AUTO_INCREMENT PRIMARY KEY,
  Eco VARCHAR(50) NOT NULL
);

-- Workshop service orders listed by TRM_GetOrdenesServicio.
CREATE TABLE TRM_OrdenServicio (
  idOrdenServicio INT AUTO_INCREMENT PRIMARY KEY,
  Taller VARCHAR(100) NULL,
  idEco INT NULL,
  Servicio VARCHAR(255) NULL,
  ReporteFallas VARCHAR(1000) NULL,
  "TimeSpan" DATETIME NULL DEFAULT CURRENT_TIMESTAMP
);
