-- REQUISICIONES catalog data: the rows the program needs to run (statuses, business units, departments/segments,
-- priorities, currencies, file types, units, categories, business lines), one user of each type 1-5
-- (password 1234, compared in plain text), and a few products, suppliers and supplier invoices to try it with.

USE REQUISDb;

INSERT INTO TipoGiroNegocio (idTipoGiroNegocio, Nombre) VALUES
 (1, 'RENVEMEX'), (2, 'BRAROTRA'), (3, 'TRM'), (4, 'EMPACADORA');

-- Ids and names as the program uses them (1 Michoacán, 2 Villita, 3 Jalisco, 4 TRM, 5 Empacadora).
INSERT INTO UnidadNegocio (id_unidadNegocio, nombre_unidadNegocio, idTipoGiroNegocio) VALUES
 (1, 'RENVEMEX URUAPAN', 1), (2, 'VILLITA FRESH FOOD', 2), (3, 'AGROEXPORT JALISCO', 1), (4, 'TRM', 3), (5, 'EMPACADORA', 4);

INSERT INTO Departamento (id_departamento, nombre_departamento, id_UnidadNegocio, segmento_Negocio, Alias) VALUES
 (1, 'DIRECCION', 1, '100', 'DIR'),
 (5, 'ALMACEN', 1, '105', 'ALM'),
 (14, 'MATERIAL EMPAQUE', 1, '114', 'MEM'),
 (8, 'COMPRAS', 1, '108', 'COM'),
 (17, 'PRODUCCION', 1, '117', 'PRO'),
 (23, 'COSECHA', 1, '123', 'COS'),
 (42, 'INOCUIDAD', 1, '142', 'INO'),
 (33, 'EMPAQUE', 1, '133', 'EMP'),
 (46, 'CALIDAD', 2, '246', 'CAL'),
 (48, 'PRODUCCION', 2, '248', 'PRV'),
 (3, 'CAMPO', 3, '303', 'CAM'),
 (60, 'Taller', 4, '460', 'TAL'),
 (61, 'OPERACIONES', 4, '461', 'OPE'),
 (53, 'EMPACADORA', 5, '553', 'EMC');

INSERT INTO Segmento_Negocio (id_SegmentoNegocio, no_SegmentoNegocio, id_UnidadNegocio, segmentoNegocio)
 SELECT id_departamento, CAST(segmento_Negocio AS INT), id_UnidadNegocio, nombre_departamento FROM Departamento;

-- 1 solicita (requester), 2 autoriza (its autorizante1), 3 compras (purchasing, autorizante2 of the requester),
-- 4 almacen (warehouse), 5 admin. All in RENVEMEX URUAPAN.
INSERT INTO Usuarios (id_usuario, nombre_usuario, "contraseña_usuario", nombre_completo, correo, firma_usuario,
  id_autorizante1, id_autorizante2, IdTipoUsuario, id_departamento, id_valida, monto_autorizado, id_unidadNegocio,
  CoordinadorAutorizante, CoordinadorAutorizante2) VALUES
 (1, 'solicita', '1234', 'SOLICITA PRUEBA', 'solicita@empresa.example', '/firmas/solicita.png', 2, 3, 1, 17, 3, 0, 1, 0, 0),
 (2, 'autoriza', '1234', 'AUTORIZA PRUEBA', 'autoriza@empresa.example', '/firmas/autoriza.png', 5, NULL, 2, 17, 3, 100000, 1, 0, 0),
 (3, 'compras', '1234', 'COMPRAS PRUEBA', 'compras@empresa.example', '/firmas/compras.png', 5, NULL, 3, 8, 3, 500000, 1, 0, 0),
 (4, 'almacen', '1234', 'ALMACEN PRUEBA', 'almacen@empresa.example', '/firmas/almacen.png', 2, 3, 4, 33, 3, 0, 1, 0, 0),
 (5, 'admin', '1234', 'ADMINISTRADOR PRUEBA', 'admin@empresa.example', '/firmas/admin.png', NULL, NULL, 5, 1, 3, 1000000, 1, 0, 0);

INSERT INTO status_requisicion (id_status, nombre_status, tipo_almacen, tipo_autorizante, tipo_solicitante, tipo_validante) VALUES
 (1, 'SOLICITADA', 0, 1, 1, 0),
 (2, 'EN REVISION', 0, 1, 1, 0),
 (3, 'AUTORIZADA', 0, 1, 1, 1),
 (4, 'VALIDADA', 1, 0, 0, 1),
 (5, 'EN TRANSITO', 1, 0, 0, 1),
 (6, 'EN ALMACEN', 1, 0, 0, 1),
 (7, 'ENTREGADA', 1, 0, 0, 1),
 (8, 'CONCRETADA', 1, 0, 0, 1);

INSERT INTO prioridad (id_prioridad, tipo_Prioridad) VALUES (1, 'NORMAL'), (2, 'URGENTE');

INSERT INTO moneda (id_moneda, nombre_moneda, simbologia) VALUES (1, 'PESO MEXICANO - MXN', 'MXN'), (2, 'DOLAR AMERICANO - USD', 'USD');

INSERT INTO TipoCambio (TasaCambio, fecha_tipoCambio) VALUES (17.5000, CURRENT_DATE);

INSERT INTO TipoArchivo (id_tipoArchivo, tipo_archivo) VALUES (1, 'COTIZACION'), (2, 'FACTURA'), (3, 'ORDEN DE COMPRA'), (4, 'OTRO');

INSERT INTO unidades (id_unidad, unidad_tipo) VALUES
 (1, 'PIEZA'), (2, 'CAJA'), (3, 'KILOGRAMO'), (4, 'LITRO'), (5, 'METRO'), (6, 'PAQUETE'), (7, 'SERVICIO');

-- Category 28 is packaging material ("Material Empaque"), which the program treats apart.
INSERT INTO Producto_Categorias (id_ProductoCategoria, Nombre, Descripcion) VALUES
 (1, 'PAPELERIA', 'Papeleria y oficina'),
 (2, 'HERRAMIENTAS', 'Herramientas'),
 (3, 'REFACCIONES', 'Refacciones y mantenimiento'),
 (4, 'LIMPIEZA', 'Articulos de limpieza'),
 (28, 'Material Empaque', 'Material de empaque');

INSERT INTO Producto_SubCategorias (id_ProductoSubCategoria, Nombre, Descripcion, id_categoriaProducto, ClaveCompras) VALUES
 (1, 'HOJAS', ' ', 1, 'PAP-HOJ'),
 (2, 'MANUALES', ' ', 2, 'HER-MAN'),
 (3, 'MOTOR', ' ', 3, 'REF-MOT'),
 (4, 'QUIMICOS', ' ', 4, 'LIM-QUI'),
 (5, 'CAJAS', ' ', 28, 'EMP-CAJ');

INSERT INTO productos (id_producto, prod_codigo, prod_nombre, prod_foto, prod_preciocompra, prod_stock, prod_stockminimo,
  prod_stockmaximo, prod_marca, id_unidad, id_proveedor, prod_modelo, prod_descripcion, prod_nuevo, id_categoriaProducto,
  id_SubCategoria, IdUsuarioCreo, idTipoGiroNegocio, tipoArticulo, clasificacion, CCODIGOPRODUCTO) VALUES
 (1, 'PAP-HOJ-001', 'HOJAS BLANCAS CARTA', '', 120, 10, '5', '50', 0, 6, 1, 'CARTA', 'PAQUETE 500 HOJAS', NULL, 1, 1, 5, 1, 'ARTICULO', 'GENERAL', 'PAP001'),
 (2, 'HER-MAN-001', 'DESARMADOR PLANO', '', 85, 4, '2', '10', 0, 1, 2, '1/4', 'DESARMADOR PLANO 1/4', NULL, 2, 2, 5, 1, 'ARTICULO', 'GENERAL', 'HER001'),
 (3, 'LIM-QUI-001', 'CLORO', '', 30, 20, '5', '40', 0, 4, 1, NULL, 'CLORO GALON', NULL, 4, 4, 5, 1, 'ARTICULO', 'GENERAL', 'LIM001'),
 (4, 'EMP-CAJ-001', 'CAJA DE CARTON AGUACATE', '', 12.5, 0, '100', '5000', 0, 1, 3, '10 KG', 'CAJA DE CARTON PARA 10 KG', NULL, 28, 5, 5, 1, 'ARTICULO', 'EMPAQUE', 'EMP001'),
 (5, 'PAP-HOJ-002', 'HOJAS BLANCAS OFICIO', '', 140, 0, '5', '50', 0, 6, 1, 'OFICIO', 'PAQUETE 500 HOJAS', NULL, 1, 1, 5, 2, 'ARTICULO', 'GENERAL', 'PAP002'),
 (6, 'REF-MOT-001', 'FILTRO DE ACEITE', '', 350, 2, '1', '6', 0, 1, 2, 'FA-100', 'FILTRO DE ACEITE MOTOR DIESEL', NULL, 3, 3, 5, 3, 'REFACCION', 'GENERAL', 'REF001'),
 (7, 'LIM-QUI-002', 'DETERGENTE', '', 45, 8, '2', '20', 0, 3, 1, NULL, 'DETERGENTE EN POLVO', NULL, 4, 4, 5, 4, 'ARTICULO', 'GENERAL', 'LIM002');

USE BD_RenveMex;

INSERT INTO UTIL_Provider (Provider_ID, ProviderName, RFC, Address, City, ContactName, Phone, RespondTime, EvaluationPrice, EvaluationQuality) VALUES
 (1, 'PAPELERIA DEL CENTRO SA DE CV', 'PCE010101AAA', 'AV. MORELOS 100', 'URUAPAN', 'JUAN PEREZ', '4520000001', 2, 8, 9),
 (2, 'FERRETERIA LA LLAVE SA DE CV', 'FLL020202BBB', 'CALLE HIDALGO 20', 'URUAPAN', 'MARIA LOPEZ', '4520000002', 3, 7, 8),
 (3, 'EMPAQUES DE MICHOACAN SA DE CV', 'EMI030303CCC', 'CARRETERA URUAPAN KM 5', 'URUAPAN', 'PEDRO GARCIA', '4520000003', 5, 9, 9);

INSERT INTO TCambio (Fecha, Moneda, TipoCambio) VALUES (CURRENT_DATE, 'USD', 17.5000);

-- Two supplier invoices (CFDI) waiting to be linked to a purchase list, with their PDF (FileName inside the
-- FacturasPath folder, where scripts/services.sh puts blank ones). Folios are numeric: frmAsociarOrden takes one as Integer.
INSERT INTO UTIL_File (GroupFile_ID, FileName, Extension, IsActual) VALUES
 (1, 'FAC-100.pdf', '.pdf', 1), (1, 'FAC-100.xml', '.xml', 1),
 (2, 'FAC-200.pdf', '.pdf', 1), (2, 'FAC-200.xml', '.xml', 1);

INSERT INTO FIN_XML (Xml_Id, UUID, Folio, DateFactura, Provider_ID, ProviderName, ProviderRFC, Empresa, Moneda, TotalMXN, TotalUSD, GroupFile_ID) VALUES
 (1, '11111111-1111-1111-1111-111111111111', '100', CURRENT_DATE, 1, 'PAPELERIA DEL CENTRO SA DE CV', 'PCE010101AAA', 'RENVEMEX URUAPAN', 'MXN', 1392.00, 0, 1),
 (2, '22222222-2222-2222-2222-222222222222', '200', CURRENT_DATE, 3, 'EMPAQUES DE MICHOACAN SA DE CV', 'EMI030303CCC', 'RENVEMEX URUAPAN', 'MXN', 14500.00, 0, 2);

INSERT INTO FIN_ConceptosXml (Xml_Id, NombreProductoSat, Cantidad, ValorUnitario, TotalMXN, TotalUSD) VALUES
 (1, 'HOJAS BLANCAS CARTA', 10, 120, 1392.00, 0),
 (2, 'CAJA DE CARTON', 1000, 12.5, 14500.00, 0);

USE BD_AgroExport;

INSERT INTO UTIL_Provider (Provider_ID, ProviderName) VALUES
 (1, 'PAPELERIA DEL CENTRO SA DE CV'), (2, 'FERRETERIA LA LLAVE SA DE CV'), (3, 'EMPAQUES DE MICHOACAN SA DE CV');

USE BD_TRM;

INSERT INTO TRM_Eco (idEco, Eco) VALUES (1, 'ECO-01'), (2, 'ECO-02');

INSERT INTO TRM_OrdenServicio (Taller, idEco, Servicio, ReporteFallas) VALUES
 ('Taller', 1, 'SERVICIO PREVENTIVO', 'CAMBIO DE ACEITE Y FILTROS');
