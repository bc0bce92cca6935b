-- REQUISICIONES stored procedures (MariaDB 10.11), called by the program through the SQL Server stand-in.
-- Parameter names are the SQL Server names without '@' (the stand-in places named arguments by name and passes
-- omitted ones as NULL). A table-valued parameter arrives as LONGTEXT holding a JSON array of rows, each row a JSON
-- array of the DataTable's column values in column order; it is read with JSON_TABLE.
-- Conventions of the managers (DbManager, RequisicionesManager, FacturasManager, ContpaqiManager):
--   write procedures return one row Result (1/0), SqlMessage, InsertedId;
--   read procedures return their rows, or on error one row Result = 0, SqlMessage.
-- TVP column orders: SHOP_GetRequisDetalle StatusSelected (id_status), unidadNegocioSelected (Id);
-- SHOP_OrderWithMissingMaterial partidas (Id); SHOP_InsertCtrlConceptoFactura ctrlConceptos (ConceptoXml_Id,
-- id_producto, id_detalle); SHOP_AsociarFacturaOrdenServicio detallesRequi (producto, cantidad, precio_unitario,
-- TotalMXN, TotalUSD); dashboard segmentosNegocio and status_requi (id). An empty or NULL TVP means "no filter".

USE REQUISDb;
DELIMITER //

-- ---------------------------------------------------------------- percentages of purchase lists
-- Received share of a list: ROUND(SUM(cantidad_recibida) * 90 / SUM(cantidad)) plus 10 once the invoice is
-- received (FacturaRecibida = 1); a line likewise. Lines reaching 100 go to status 6 (en almacen), or 7 when the
-- requester already took all of it (closing a complete list, estatus = 1, is frmRecepcionPedido's). The requisition takes the average of its lists.
-- Called after a pending quantity is cancelled (cantidad = cantidad_recibida); returns no rows.
DROP PROCEDURE IF EXISTS SHOP_CalculatePercentageListaCompra //
CREATE PROCEDURE SHOP_CalculatePercentageListaCompra(IN idListaCompraOriginal INT, IN idRequi INT)
BEGIN
  DECLARE v_req INT;
  SELECT COALESCE(idRequi, (SELECT id_requisicion FROM ListaCompra WHERE id_ListaCompra = idListaCompraOriginal)) INTO v_req;
  UPDATE requisicion_detalle d JOIN ListaCompra l ON l.id_ListaCompra = d.id_ListaCompra
     SET d.porcentaje = CASE WHEN d.cantidad > 0 THEN d.cantidad_recibida * 90 / d.cantidad ELSE 90 END + 10 * l.FacturaRecibida
   WHERE d.id_ListaCompra = idListaCompraOriginal;
  UPDATE requisicion_detalle
     SET status_partida = CASE WHEN cantidadEntrega_solicitante = cantidad_recibida THEN 7 ELSE 6 END,
         fecha_recepcion = COALESCE(fecha_recepcion, NOW())
   WHERE id_ListaCompra = idListaCompraOriginal AND porcentaje >= 100 AND status_partida >= 5;
  UPDATE ListaCompra l
     SET l.porcentaje = COALESCE((SELECT ROUND(SUM(d.cantidad_recibida) * 90 / NULLIF(SUM(d.cantidad), 0))
                                    FROM requisicion_detalle d WHERE d.id_ListaCompra = l.id_ListaCompra), 0) + 10 * l.FacturaRecibida
   WHERE l.id_ListaCompra = idListaCompraOriginal;
  UPDATE requisicion r
     SET r.porcentaje = COALESCE((SELECT AVG(l.porcentaje) FROM ListaCompra l WHERE l.id_requisicion = r.id_requi), 0)
   WHERE r.id_requi = v_req;
END //

-- Recomputes every list of a requisition: line amounts (importe = cantidad * precio_unitario), list totals and
-- percentages. Callers: frmEditarPartida (EXEC with idListaCompraOriginal, idRequi) and
-- RequisicionesManager.RecalculatePercentage (idRequi, idListaCompraOriginal; 0 as list when it has none).
DROP PROCEDURE IF EXISTS SHOP_FixPercentages //
CREATE PROCEDURE SHOP_FixPercentages(IN idRequi INT, IN idListaCompraOriginal INT)
BEGIN
  DECLARE v_req INT;
  DECLARE v_lista INT;
  DECLARE done INT DEFAULT 0;
  DECLARE cur CURSOR FOR SELECT id_ListaCompra FROM ListaCompra WHERE id_requisicion = v_req;
  DECLARE CONTINUE HANDLER FOR NOT FOUND SET done = 1;
  SET v_req = COALESCE(idRequi, (SELECT id_requisicion FROM ListaCompra WHERE id_ListaCompra = idListaCompraOriginal));
  IF v_req IS NULL OR NOT EXISTS (SELECT 1 FROM requisicion WHERE id_requi = v_req) THEN
    SELECT 0 AS Result, 'La requisicion no existe' AS SqlMessage, NULL AS InsertedId;
  ELSE
    UPDATE requisicion_detalle d LEFT JOIN archivos a ON a.id_ListaCompra = d.id_ListaCompra AND d.id_ListaCompra > 0 AND a.opc_principal = 1 AND a.id_tipoArchivo = 1
       LEFT JOIN TipoCambio t ON t.id_tipoCambio = a.id_tipoCambio
       SET d.importe = d.cantidad * COALESCE(d.precio_unitario, 0),
           d.importemx = d.cantidad * COALESCE(d.precio_unitario, 0) * IF(a.id_moneda = 2, COALESCE(t.TasaCambio, 1), 1)
     WHERE d.id_requi = v_req;
    UPDATE ListaCompra l
       SET l.monto_total = COALESCE((SELECT SUM(d.importe) FROM requisicion_detalle d WHERE d.id_ListaCompra = l.id_ListaCompra), 0)
     WHERE l.id_requisicion = v_req;
    UPDATE archivos a JOIN ListaCompra l ON l.id_ListaCompra = a.id_ListaCompra
       SET a.importe = l.monto_total
     WHERE l.id_requisicion = v_req AND a.opc_principal = 1 AND a.id_tipoArchivo = 1;
    UPDATE requisicion r
       SET r.monto_aprobado = COALESCE((SELECT SUM(l.monto_total) FROM ListaCompra l WHERE l.id_requisicion = r.id_requi), 0)
     WHERE r.id_requi = v_req AND r.status_requi >= 4;
    OPEN cur;
    l: LOOP
      FETCH cur INTO v_lista;
      IF done THEN LEAVE l; END IF;
      CALL SHOP_CalculatePercentageListaCompra(v_lista, v_req);
    END LOOP;
    CLOSE cur;
    SELECT 1 AS Result, 'Porcentajes recalculados' AS SqlMessage, v_req AS InsertedId;
  END IF;
END //

-- Dead code in the program (no caller): recomputes one list.
DROP PROCEDURE IF EXISTS SHOP_UpdateListaCompra //
CREATE PROCEDURE SHOP_UpdateListaCompra(IN id_ListaCompra INT)
BEGIN
  DECLARE v_req INT;
  SELECT id_requisicion INTO v_req FROM ListaCompra l WHERE l.id_ListaCompra = id_ListaCompra;
  IF v_req IS NULL THEN
    SELECT 0 AS Result, 'La lista de compra no existe' AS SqlMessage, NULL AS InsertedId;
  ELSE
    UPDATE ListaCompra l SET l.monto_total = COALESCE((SELECT SUM(d.importe) FROM requisicion_detalle d WHERE d.id_ListaCompra = l.id_ListaCompra), 0)
     WHERE l.id_ListaCompra = id_ListaCompra;
    CALL SHOP_CalculatePercentageListaCompra(id_ListaCompra, v_req);
    SELECT 1 AS Result, 'Lista actualizada' AS SqlMessage, id_ListaCompra AS InsertedId;
  END IF;
END //

-- ---------------------------------------------------------------- purchasing grid
-- Lines of finished requisitions that reached purchasing (status_partida >= 3), for the grids of frmMainValida
-- and frmMainAlmacen. Filters (each one only when given):
--   StatusSelected (TVP id_status): line status in the list; unidadNegocioSelected (TVP Id): requisition unit in the list;
--   typeDateSearch 1 = emission date, 2 = promised delivery date, 3 = either, between fechaInicio and fechaFin (whole days);
--   showAll = 0 keeps only requisitions verified by purchasing (IsVerified = 1); urgentes = 1 keeps priority 2 (URGENTE);
--   revision = 1 keeps lines in revision; search matches folio, folio-line, product, code, reason, requester, supplier.
DROP PROCEDURE IF EXISTS SHOP_GetRequisDetalle //
CREATE PROCEDURE SHOP_GetRequisDetalle(IN StatusSelected LONGTEXT, IN typeDateSearch INT, IN showAll TINYINT, IN search VARCHAR(500),
  IN urgentes TINYINT, IN unidadNegocioSelected LONGTEXT, IN fechaInicio DATETIME, IN fechaFin DATETIME, IN revision TINYINT)
BEGIN
  DECLARE v_status LONGTEXT DEFAULT COALESCE(NULLIF(TRIM(StatusSelected), ''), '[]');
  DECLARE v_units LONGTEXT DEFAULT COALESCE(NULLIF(TRIM(unidadNegocioSelected), ''), '[]');
  DECLARE v_search VARCHAR(502) DEFAULT CONCAT('%', COALESCE(TRIM(search), ''), '%');
  SELECT d.status_partida, un.nombre_unidadNegocio AS UnidadNegocio, us.id_unidadNegocio AS negocioSolicitante,
         us.nombre_completo AS Solicitante, uc.nombre_completo AS Creador,
         COALESCE(f.fecha_emision, r.fecha_solicita) AS FechaRequi, f.fecha_autorizacion AS FechaAuth,
         pr.tipo_Prioridad AS Prioridad, d.id_prioridad, d.cantidad AS Cantidad, p.prod_nombre AS Material, p.prod_modelo AS Modelo,
         u.unidad_tipo AS UnidadMedida, p.prod_codigo AS CodigoProducto, p.CCODIGOPRODUCTO AS CodigoContpaq,
         d.motivo AS Caracteristicas, p.prod_descripcion AS ProductoDescripcion, pc.Nombre AS Categoria,
         COALESCE(prov.ProviderName, provq.ProviderName) AS Proveedor, lc.fecha AS FechaEnvioProveedor,
         COALESCE(d.FechaEntrega, lc.fecha_entrega) AS FechaEntregaProveedor,
         DATEDIFF(COALESCE(d.FechaEntrega, lc.fecha_entrega), CURDATE()) AS DiasRespuesta, m.simbologia AS TipoMoneda,
         d.id_detalle, d.id_ListaCompra, d.id_requi, dep.nombre_departamento AS Departamento,
         CONCAT(dep.segmento_Negocio, ' - ', sn.segmentoNegocio) AS Segmento, NULLIF(d.id_ListaCompra, 0) AS orden_compra,
         d.FechaEntregaSolicitada, x.Folio AS facturaPartida, COALESCE(d.idOrdenServicio, 0) AS idOrdenServicio,
         d.modificacion, d.IsCompraSyncContpaq, CAST(NULL AS CHAR(50)) AS Consigna, r.IsVerified,
         d.IsRevision, d.RevisionTime, d.RevisionCommentary
    FROM requisicion_detalle d
    JOIN requisicion r ON r.id_requi = d.id_requi
    JOIN productos p ON p.id_producto = d.producto
    LEFT JOIN unidades u ON u.id_unidad = p.id_unidad
    LEFT JOIN Producto_Categorias pc ON pc.id_ProductoCategoria = p.id_categoriaProducto
    LEFT JOIN UnidadNegocio un ON un.id_unidadNegocio = r.id_unidadNegocio
    LEFT JOIN Usuarios us ON us.id_usuario = r.id_usuario
    LEFT JOIN Usuarios uc ON uc.id_usuario = COALESCE(r.IdUserCreated, r.id_usuario)
    LEFT JOIN prioridad pr ON pr.id_prioridad = d.id_prioridad
    LEFT JOIN Departamento dep ON dep.id_departamento = d.id_segmentoNegocio
    LEFT JOIN Segmento_Negocio sn ON sn.id_SegmentoNegocio = d.id_segmentoNegocio
    LEFT JOIN ListaCompra lc ON lc.id_ListaCompra = d.id_ListaCompra AND d.id_ListaCompra > 0
    LEFT JOIN archivos a ON a.id_archivo = (SELECT MAX(a2.id_archivo) FROM archivos a2 WHERE a2.id_ListaCompra = d.id_ListaCompra
                                             AND d.id_ListaCompra > 0 AND a2.opc_principal = 1 AND a2.id_tipoArchivo = 1)
    LEFT JOIN moneda m ON m.id_moneda = a.id_moneda
    LEFT JOIN BD_RenveMex.UTIL_Provider prov ON prov.Provider_ID = d.id_proveedor
    LEFT JOIN BD_RenveMex.UTIL_Provider provq ON provq.Provider_ID = a.id_proveedor
    LEFT JOIN BD_RenveMex.FIN_XML x ON x.Xml_Id = d.Xml_Id
    LEFT JOIN fechas_requisicion f ON f.id_fecha = (SELECT MAX(f2.id_fecha) FROM fechas_requisicion f2 WHERE f2.id_requi = r.id_requi)
   WHERE r.terminado = 1 AND d.status_partida >= 3
     AND (NOT EXISTS (SELECT 1 FROM JSON_TABLE(v_status, '$[*]' COLUMNS (id INT PATH '$[0]')) s)
          OR d.status_partida IN (SELECT s.id FROM JSON_TABLE(v_status, '$[*]' COLUMNS (id INT PATH '$[0]')) s))
     AND (NOT EXISTS (SELECT 1 FROM JSON_TABLE(v_units, '$[*]' COLUMNS (id INT PATH '$[0]')) n)
          OR r.id_unidadNegocio IN (SELECT n.id FROM JSON_TABLE(v_units, '$[*]' COLUMNS (id INT PATH '$[0]')) n))
     AND (COALESCE(typeDateSearch, 0) = 0 OR fechaInicio IS NULL OR fechaFin IS NULL
          OR ((typeDateSearch & 1) AND DATE(COALESCE(f.fecha_emision, r.fecha_solicita)) BETWEEN DATE(fechaInicio) AND DATE(fechaFin))
          OR ((typeDateSearch & 2) AND DATE(COALESCE(d.FechaEntrega, lc.fecha_entrega)) BETWEEN DATE(fechaInicio) AND DATE(fechaFin)))
     AND (COALESCE(showAll, 0) = 1 OR r.IsVerified = 1)
     AND (COALESCE(urgentes, 0) = 0 OR d.id_prioridad = 2)
     AND (COALESCE(revision, 0) = 0 OR d.IsRevision = 1)
     AND (COALESCE(TRIM(search), '') = ''
          OR CAST(d.id_requi AS CHAR) = TRIM(search) OR CONCAT(d.id_requi, '-', d.id_detalle) = TRIM(search)
          OR p.prod_nombre LIKE v_search OR p.prod_codigo LIKE v_search OR p.prod_descripcion LIKE v_search
          OR d.motivo LIKE v_search OR us.nombre_completo LIKE v_search
          OR COALESCE(prov.ProviderName, provq.ProviderName) LIKE v_search)
   ORDER BY d.id_requi DESC, d.id_detalle;
END //

-- Counters of the status labels: lines of finished requisitions per status, with the same date filter.
DROP PROCEDURE IF EXISTS SHOP_GetTotalRequisInStatus //
CREATE PROCEDURE SHOP_GetTotalRequisInStatus(IN typeDateSearch INT, IN fechaInicio DATETIME, IN fechaFin DATETIME)
BEGIN
  SELECT COALESCE(SUM(d.status_partida = 3), 0) AS Pendientes, COALESCE(SUM(d.status_partida = 4), 0) AS Cotizacion,
         COALESCE(SUM(d.status_partida = 5), 0) AS Transito, COALESCE(SUM(d.status_partida = 6), 0) AS Almacen,
         COALESCE(SUM(d.status_partida = 7), 0) AS Entregadas
    FROM requisicion_detalle d
    JOIN requisicion r ON r.id_requi = d.id_requi
    LEFT JOIN ListaCompra lc ON lc.id_ListaCompra = d.id_ListaCompra AND d.id_ListaCompra > 0
    LEFT JOIN fechas_requisicion f ON f.id_fecha = (SELECT MAX(f2.id_fecha) FROM fechas_requisicion f2 WHERE f2.id_requi = r.id_requi)
   WHERE r.terminado = 1
     AND (COALESCE(typeDateSearch, 0) = 0 OR fechaInicio IS NULL OR fechaFin IS NULL
          OR ((typeDateSearch & 1) AND DATE(COALESCE(f.fecha_emision, r.fecha_solicita)) BETWEEN DATE(fechaInicio) AND DATE(fechaFin))
          OR ((typeDateSearch & 2) AND DATE(COALESCE(d.FechaEntrega, lc.fecha_entrega)) BETWEEN DATE(fechaInicio) AND DATE(fechaFin)));
END //

-- Purchasing authorization ("Aut Compras") of the whole requisition of a line: IsVerified, who and when.
-- The requisition must be authorized (status_requi >= 3); unticking clears the authorization.
DROP PROCEDURE IF EXISTS SHOP_AuthorizeRequi //
CREATE PROCEDURE SHOP_AuthorizeRequi(IN id_detalle INT, IN isChecked TINYINT, IN usuarioId INT)
BEGIN
  DECLARE v_req INT;
  DECLARE v_status INT;
  SELECT r.id_requi, r.status_requi INTO v_req, v_status
    FROM requisicion_detalle d JOIN requisicion r ON r.id_requi = d.id_requi WHERE d.id_detalle = id_detalle;
  IF v_req IS NULL THEN
    SELECT 0 AS Result, 'La partida no existe' AS SqlMessage, NULL AS InsertedId;
  ELSEIF v_status < 3 THEN
    SELECT 0 AS Result, 'La requisicion aun no esta autorizada' AS SqlMessage, v_req AS InsertedId;
  ELSE
    UPDATE requisicion SET IsVerified = IF(COALESCE(isChecked, 0) <> 0, 1, 0),
           IdUserAuthCompras = IF(COALESCE(isChecked, 0) <> 0, usuarioId, NULL)
     WHERE id_requi = v_req;
    UPDATE fechas_requisicion SET fecha_compras = IF(COALESCE(isChecked, 0) <> 0, NOW(), NULL)
     WHERE id_requi = v_req AND id_requiDetalle IS NULL;
    SELECT 1 AS Result, IF(COALESCE(isChecked, 0) <> 0, 'Requisicion autorizada por compras', 'Autorizacion retirada') AS SqlMessage, v_req AS InsertedId;
  END IF;
END //

-- Re-quote a line in transit or later: it leaves its purchase list and goes back to pending (status 3) without
-- price, supplier or promised date; the list's amount and percentages are recomputed. Refused once something of it
-- was received.
DROP PROCEDURE IF EXISTS SHOP_Requotation //
CREATE PROCEDURE SHOP_Requotation(IN id_detalle INT)
BEGIN
  DECLARE v_lista INT;
  DECLARE v_req INT;
  DECLARE v_recibida DECIMAL(18,2);
  SELECT d.id_ListaCompra, d.id_requi, d.cantidad_recibida INTO v_lista, v_req, v_recibida
    FROM requisicion_detalle d WHERE d.id_detalle = id_detalle;
  IF v_req IS NULL THEN
    SELECT 0 AS Result, 'La partida no existe' AS SqlMessage, NULL AS InsertedId;
  ELSEIF v_recibida > 0 THEN
    SELECT 0 AS Result, 'La partida ya tiene material recibido' AS SqlMessage, id_detalle AS InsertedId;
  ELSE
    UPDATE requisicion_detalle d SET d.status_partida = 3, d.id_ListaCompra = 0, d.precio_unitario = 0, d.importe = 0,
           d.importemx = NULL, d.id_proveedor = NULL, d.FechaEntrega = NULL, d.porcentaje = 0, d.Xml_Id = NULL,
           d.fecha_modificacion = NOW()
     WHERE d.id_detalle = id_detalle;
    IF v_lista > 0 THEN
      UPDATE ListaCompra l SET l.monto_total = COALESCE((SELECT SUM(x.importe) FROM requisicion_detalle x WHERE x.id_ListaCompra = v_lista), 0)
       WHERE l.id_ListaCompra = v_lista;
      CALL SHOP_CalculatePercentageListaCompra(v_lista, v_req);
    END IF;
    SELECT 1 AS Result, 'Partida enviada a recotizar' AS SqlMessage, id_detalle AS InsertedId;
  END IF;
END //

-- Deletes a line with its files and dates; its list's amount and percentages are recomputed.
DROP PROCEDURE IF EXISTS SHOP_DeletePartida //
CREATE PROCEDURE SHOP_DeletePartida(IN id_detalle INT)
BEGIN
  DECLARE v_lista INT;
  DECLARE v_req INT;
  SELECT d.id_ListaCompra, d.id_requi INTO v_lista, v_req FROM requisicion_detalle d WHERE d.id_detalle = id_detalle;
  IF v_req IS NULL THEN
    SELECT 0 AS Result, 'La partida no existe' AS SqlMessage, NULL AS InsertedId;
  ELSE
    DELETE FROM Archivos_RequisicionDetalle WHERE Archivos_RequisicionDetalle.id_detalle = id_detalle;
    DELETE FROM fechas_requisicion WHERE id_requiDetalle = id_detalle OR fechas_requisicion.id_detalle = id_detalle;
    DELETE FROM requisicion_detalle WHERE requisicion_detalle.id_detalle = id_detalle;
    IF v_lista > 0 THEN
      UPDATE ListaCompra l SET l.monto_total = COALESCE((SELECT SUM(x.importe) FROM requisicion_detalle x WHERE x.id_ListaCompra = v_lista), 0)
       WHERE l.id_ListaCompra = v_lista;
      CALL SHOP_CalculatePercentageListaCompra(v_lista, v_req);
    END IF;
    SELECT 1 AS Result, 'Partida eliminada' AS SqlMessage, id_detalle AS InsertedId;
  END IF;
END //

-- A line goes into revision (grey row, "En revision" filter) with the reason, or out of it.
DROP PROCEDURE IF EXISTS SHOP_MoveRevision //
CREATE PROCEDURE SHOP_MoveRevision(IN idDetalle INT, IN Motivo VARCHAR(500), IN IdUserCreated INT)
BEGIN
  UPDATE requisicion_detalle SET IsRevision = 1, RevisionCommentary = Motivo, RevisionTime = NOW(), IdUserRevision = IdUserCreated
   WHERE id_detalle = idDetalle;
END //

DROP PROCEDURE IF EXISTS SHOP_RemoveRevision //
CREATE PROCEDURE SHOP_RemoveRevision(IN id_Detalle INT, IN IdUserModified INT)
BEGIN
  UPDATE requisicion_detalle d SET d.IsRevision = 0, d.RevisionTime = NULL, d.IdUserRevision = IdUserModified
   WHERE d.id_detalle = id_Detalle;
END //

-- ---------------------------------------------------------------- printing
-- One row per line of a requisition (id_requi) or of the lines billed on an invoice (xml_id), with the header,
-- the names and signature files of requester, authorizer, purchasing and creator.
DROP PROCEDURE IF EXISTS SHOP_GetPrintInfo //
CREATE PROCEDURE SHOP_GetPrintInfo(IN id_requi INT, IN xml_id INT)
BEGIN
  SELECT r.status_requi AS Estatus, r.id_requi, CONCAT(dep.segmento_Negocio, ' - ', sn.segmentoNegocio) AS Segmento,
         f.fecha_autorizacion AS FechaAuth, un.nombre_unidadNegocio AS UnidadNegocio, r.observacion_solicita,
         d.cantidad AS Cantidad, p.prod_nombre AS Material, u.unidad_tipo AS UnidadMedida, d.motivo AS Motivo,
         us.nombre_completo AS Solicitante, ua.nombre_completo AS Gerente, ucp.nombre_completo AS Compras, ucr.nombre_completo AS Creador,
         us.firma_usuario AS FirmaSolicitante, ua.firma_usuario AS FirmaGerente, ucp.firma_usuario AS FirmaCompras, ucr.firma_usuario AS FirmaCreador
    FROM requisicion_detalle d
    JOIN requisicion r ON r.id_requi = d.id_requi
    JOIN productos p ON p.id_producto = d.producto
    LEFT JOIN unidades u ON u.id_unidad = p.id_unidad
    LEFT JOIN UnidadNegocio un ON un.id_unidadNegocio = r.id_unidadNegocio
    LEFT JOIN Departamento dep ON dep.id_departamento = d.id_segmentoNegocio
    LEFT JOIN Segmento_Negocio sn ON sn.id_SegmentoNegocio = d.id_segmentoNegocio
    LEFT JOIN Usuarios us ON us.id_usuario = r.id_usuario
    LEFT JOIN Usuarios ua ON ua.id_usuario = r.id_autorizante
    LEFT JOIN Usuarios ucp ON ucp.id_usuario = COALESCE(r.IdUserAuthCompras, r.id_validacion)
    LEFT JOIN Usuarios ucr ON ucr.id_usuario = COALESCE(r.IdUserCreated, r.id_usuario)
    LEFT JOIN fechas_requisicion f ON f.id_fecha = (SELECT MAX(f2.id_fecha) FROM fechas_requisicion f2 WHERE f2.id_requi = r.id_requi)
   WHERE (id_requi IS NOT NULL AND d.id_requi = id_requi) OR (xml_id IS NOT NULL AND d.Xml_Id = xml_id)
   ORDER BY r.id_requi, d.id_detalle;
END //

-- The lines billed on an invoice, as SHOP_GetPrintInfo.
DROP PROCEDURE IF EXISTS SHOP_GetListaCompra //
CREATE PROCEDURE SHOP_GetListaCompra(IN xml_id INT)
BEGIN
  CALL SHOP_GetPrintInfo(NULL, xml_id);
END //

-- Purchase order of a list: one row per line.
DROP PROCEDURE IF EXISTS SHOP_GetPurchaseOrder //
CREATE PROCEDURE SHOP_GetPurchaseOrder(IN idLista INT)
BEGIN
  SELECT un.nombre_unidadNegocio AS "UNIDAD DE NEGOCIO", l.id_ListaCompra AS "FOLIO / OC2", r.id_requi AS "FOLIO / REQUI",
         dep.nombre_departamento AS "DEPARTAMENTO", COALESCE(f.fecha_emision, r.fecha_solicita) AS "FECHA REQUISICIÓN",
         p.prod_nombre AS "MATERIAL", d.cantidad AS "CANTIDAD SOLICITADA", u.unidad_tipo AS "UM MEDIDA",
         COALESCE(d.FechaEntrega, l.fecha_entrega, d.FechaEntregaSolicitada, l.fecha, NOW()) AS "FECHA PROGRAMADA DE ENTREGA",
         d.precio_unitario AS "PRECIO UNITARIO", d.importe AS "IMPORTE"
    FROM ListaCompra l
    JOIN requisicion r ON r.id_requi = l.id_requisicion
    JOIN requisicion_detalle d ON d.id_ListaCompra = l.id_ListaCompra
    JOIN productos p ON p.id_producto = d.producto
    LEFT JOIN unidades u ON u.id_unidad = p.id_unidad
    LEFT JOIN UnidadNegocio un ON un.id_unidadNegocio = r.id_unidadNegocio
    LEFT JOIN Departamento dep ON dep.id_departamento = d.id_segmentoNegocio
    LEFT JOIN fechas_requisicion f ON f.id_fecha = (SELECT MAX(f2.id_fecha) FROM fechas_requisicion f2 WHERE f2.id_requi = r.id_requi)
   WHERE l.id_ListaCompra = idLista
   ORDER BY d.id_detalle;
END //

-- ---------------------------------------------------------------- packaging material (direct purchase)
-- Finishes a packaging-material requisition typed by the warehouse: it is authorized and validated at once, its
-- lines (status 1, list 0) go into a new purchase list in transit (status 5) with the supplier, priority and
-- warehouse code, and the main quotation record (archivos type 1, principal) carries supplier, currency, exchange
-- rate and promised date. Each line gets its dates row (id_requi and id_requiDetalle), where reception stamps
-- fecha_concretada.
DROP PROCEDURE IF EXISTS SHOP_RequiMaterialEmpaque //
CREATE PROCEDURE SHOP_RequiMaterialEmpaque(IN idRequi INT, IN IdUsuario INT, IN moneda INT, IN tipoCambio DOUBLE,
  IN IdProveedor INT, IN IdPrioridad INT, IN CodigoAlmacen VARCHAR(30))
BEGIN
  DECLARE v_lista INT;
  DECLARE v_tc INT;
  DECLARE v_total DECIMAL(18,2);
  DECLARE v_entrega DATETIME;
  DECLARE v_rate DOUBLE DEFAULT IF(COALESCE(moneda, 1) = 1, 1, COALESCE(NULLIF(tipoCambio, 0), 1));
  DECLARE EXIT HANDLER FOR SQLEXCEPTION
  BEGIN
    GET DIAGNOSTICS CONDITION 1 @msg = MESSAGE_TEXT;
    ROLLBACK;
    SELECT 0 AS Result, @msg AS SqlMessage, NULL AS InsertedId;
  END;
  IF NOT EXISTS (SELECT 1 FROM requisicion WHERE id_requi = idRequi) THEN
    SELECT 0 AS Result, 'La requisicion no existe' AS SqlMessage, NULL AS InsertedId;
  ELSEIF NOT EXISTS (SELECT 1 FROM requisicion_detalle WHERE id_requi = idRequi) THEN
    SELECT 0 AS Result, 'La requisicion no tiene partidas' AS SqlMessage, NULL AS InsertedId;
  ELSE
    START TRANSACTION;
    SELECT SUM(cantidad * COALESCE(precio_unitario, 0)), MAX(FechaEntrega) INTO v_total, v_entrega
      FROM requisicion_detalle WHERE id_requi = idRequi;
    SET v_entrega = COALESCE(v_entrega, NOW());
    INSERT INTO ListaCompra (id_requisicion, monto_total, fecha, fecha_entrega, status_lista, estatus, porcentaje, CCODIGOALMACEN)
    VALUES (idRequi, v_total, NOW(), v_entrega, 5, 0, 0, CodigoAlmacen);
    SET v_lista = LAST_INSERT_ID();
    -- A peso purchase's rate-1 row is dated back so that purchasing never takes it as the day's dollar rate.
    INSERT INTO TipoCambio (TasaCambio, fecha_tipoCambio) VALUES (v_rate, IF(COALESCE(moneda, 1) = 1, '1900-01-01', NOW()));
    SET v_tc = LAST_INSERT_ID();
    INSERT INTO archivos (nombre_archivo, ruta_archivo, id_requi, id_ListaCompra, id_tipoArchivo, terminado_archivos, opc_principal,
                          id_proveedor, importe, importemx, id_moneda, id_tipoCambio, fecha_entrega)
    VALUES ('MATERIAL EMPAQUE', NULL, idRequi, v_lista, 1, 1, 1, IdProveedor, v_total, v_total * v_rate, moneda, v_tc, v_entrega);
    UPDATE requisicion_detalle SET id_ListaCompra = v_lista, status_partida = 5, terminado_detalle = 1, id_proveedor = IdProveedor,
           id_prioridad = IdPrioridad, importe = cantidad * COALESCE(precio_unitario, 0),
           importemx = cantidad * COALESCE(precio_unitario, 0) * v_rate
     WHERE id_requi = idRequi;
    UPDATE requisicion r SET r.terminado = 1, r.status_requi = 4, r.check_autoriza = 1, r.check_valida = 1, r.IsVerified = 1,
           r.id_autorizante = IdUsuario, r.id_validacion = IdUsuario, r.IdUserAuthCompras = IdUsuario,
           r.IdUserCreated = COALESCE(r.IdUserCreated, IdUsuario), r.id_proveedor = IdProveedor, r.id_prioridad = IdPrioridad,
           r.id_unidadNegocio = COALESCE(r.id_unidadNegocio, (SELECT id_unidadNegocio FROM Usuarios WHERE id_usuario = IdUsuario)),
           r.monto_aprobado = v_total, r.llena_full = 1,
           r.observacion_solicita = COALESCE(NULLIF(r.observacion_solicita, ''), 'MATERIAL EMPAQUE')
     WHERE r.id_requi = idRequi;
    DELETE FROM fechas_requisicion WHERE id_requi = idRequi;
    INSERT INTO fechas_requisicion (id_requi, id_requiDetalle, fecha_emision, fecha_revision, fecha_autorizacion, fecha_validacion, fecha_compras, entrega_estimada)
    SELECT idRequi, id_detalle, NOW(), NOW(), NOW(), NOW(), NOW(), v_entrega FROM requisicion_detalle WHERE id_requi = idRequi;
    COMMIT;
    SELECT 1 AS Result, 'Requisicion de material de empaque guardada' AS SqlMessage, v_lista AS InsertedId;
  END IF;
END //

-- Saves an edited packaging-material requisition: new lines join its purchase list, supplier, priority, currency
-- and warehouse are updated, amounts recomputed.
DROP PROCEDURE IF EXISTS SHOP_SavePartidasLista //
CREATE PROCEDURE SHOP_SavePartidasLista(IN idRequi INT, IN IdUsuario INT, IN moneda INT, IN tipoCambio DOUBLE,
  IN IdProveedor INT, IN IdPrioridad INT, IN CodigoAlmacen VARCHAR(30))
BEGIN
  DECLARE v_lista INT;
  DECLARE v_tc INT;
  DECLARE v_rate DOUBLE DEFAULT IF(COALESCE(moneda, 1) = 1, 1, COALESCE(NULLIF(tipoCambio, 0), 1));
  DECLARE EXIT HANDLER FOR SQLEXCEPTION
  BEGIN
    GET DIAGNOSTICS CONDITION 1 @msg = MESSAGE_TEXT;
    ROLLBACK;
    SELECT 0 AS Result, @msg AS SqlMessage, NULL AS InsertedId;
  END;
  SELECT MIN(id_ListaCompra) INTO v_lista FROM ListaCompra WHERE id_requisicion = idRequi;
  IF v_lista IS NULL THEN
    CALL SHOP_RequiMaterialEmpaque(idRequi, IdUsuario, moneda, tipoCambio, IdProveedor, IdPrioridad, CodigoAlmacen);
  ELSE
    START TRANSACTION;
    UPDATE requisicion_detalle SET id_ListaCompra = v_lista, status_partida = GREATEST(status_partida, 5), terminado_detalle = 1
     WHERE id_requi = idRequi AND id_ListaCompra = 0;
    UPDATE requisicion_detalle SET id_proveedor = IdProveedor, id_prioridad = IdPrioridad,
           importe = cantidad * COALESCE(precio_unitario, 0), importemx = cantidad * COALESCE(precio_unitario, 0) * v_rate,
           fecha_modificacion = NOW()
     WHERE id_requi = idRequi;
    INSERT INTO TipoCambio (TasaCambio, fecha_tipoCambio) VALUES (v_rate, IF(COALESCE(moneda, 1) = 1, '1900-01-01', NOW()));
    SET v_tc = LAST_INSERT_ID();
    UPDATE ListaCompra l SET l.monto_total = COALESCE((SELECT SUM(importe) FROM requisicion_detalle WHERE id_ListaCompra = v_lista), 0),
           l.fecha_entrega = COALESCE((SELECT MAX(FechaEntrega) FROM requisicion_detalle WHERE id_ListaCompra = v_lista), l.fecha_entrega),
           l.CCODIGOALMACEN = COALESCE(CodigoAlmacen, l.CCODIGOALMACEN)
     WHERE l.id_ListaCompra = v_lista;
    UPDATE archivos a JOIN ListaCompra l ON l.id_ListaCompra = a.id_ListaCompra
       SET a.id_proveedor = IdProveedor, a.id_moneda = moneda, a.id_tipoCambio = v_tc, a.importe = l.monto_total,
           a.importemx = l.monto_total * v_rate, a.fecha_entrega = l.fecha_entrega
     WHERE a.id_ListaCompra = v_lista AND a.opc_principal = 1 AND a.id_tipoArchivo = 1;
    UPDATE requisicion SET id_proveedor = IdProveedor, id_prioridad = IdPrioridad,
           monto_aprobado = (SELECT monto_total FROM ListaCompra WHERE id_ListaCompra = v_lista)
     WHERE id_requi = idRequi;
    CALL SHOP_CalculatePercentageListaCompra(v_lista, idRequi);
    COMMIT;
    SELECT 1 AS Result, 'Partidas guardadas' AS SqlMessage, v_lista AS InsertedId;
  END IF;
END //

-- New purchase list for the missing quantity of the selected lines (TVP partidas: Id = id_detalle), one per
-- requisition (status_lista 4; its lines at status 4, to be quoted). A line with nothing received moves into it whole;
-- a partly received line is closed at its received quantity and a copy with the missing quantity goes into it.
-- The old lists' percentages are recomputed. Returns the new lists.
DROP PROCEDURE IF EXISTS SHOP_OrderWithMissingMaterial //
CREATE PROCEDURE SHOP_OrderWithMissingMaterial(IN partidas LONGTEXT)
BEGIN
  DECLARE v_req INT;
  DECLARE v_old INT;
  DECLARE v_new INT;
  DECLARE done INT DEFAULT 0;
  DECLARE cur CURSOR FOR
    SELECT DISTINCT d.id_requi FROM requisicion_detalle d
     WHERE d.id_detalle IN (SELECT j.id FROM JSON_TABLE(COALESCE(partidas, '[]'), '$[*]' COLUMNS (id INT PATH '$[0]')) j)
       AND d.cantidad_recibida < d.cantidad;
  DECLARE CONTINUE HANDLER FOR NOT FOUND SET done = 1;
  CREATE OR REPLACE TEMPORARY TABLE tmp_missing (id_ListaCompra INT, id_requi INT);
  OPEN cur;
  l: LOOP
    FETCH cur INTO v_req;
    IF done THEN LEAVE l; END IF;
    INSERT INTO ListaCompra (id_requisicion, monto_total, fecha, status_lista) VALUES (v_req, 0, NOW(), 4);
    SET v_new = LAST_INSERT_ID();
    CREATE OR REPLACE TEMPORARY TABLE tmp_old AS
      SELECT DISTINCT d.id_ListaCompra FROM requisicion_detalle d
       WHERE d.id_requi = v_req AND d.cantidad_recibida < d.cantidad
         AND d.id_detalle IN (SELECT j.id FROM JSON_TABLE(COALESCE(partidas, '[]'), '$[*]' COLUMNS (id INT PATH '$[0]')) j);
    UPDATE requisicion_detalle d SET d.id_ListaCompra = v_new, d.status_partida = 4, d.precio_unitario = 0, d.importe = 0,
           d.importemx = NULL, d.id_proveedor = NULL, d.FechaEntrega = NULL, d.porcentaje = 0, d.Xml_Id = NULL, d.fecha_modificacion = NOW()
     WHERE d.id_requi = v_req AND d.cantidad_recibida = 0 AND d.cantidad > 0
       AND d.id_detalle IN (SELECT j.id FROM JSON_TABLE(COALESCE(partidas, '[]'), '$[*]' COLUMNS (id INT PATH '$[0]')) j);
    INSERT INTO requisicion_detalle (id_requi, producto, cantidad, CantidadOriginal, precio_unitario, importe, motivo, Descripcion,
           terminado_detalle, id_ListaCompra, id_segmentoNegocio, status_partida, id_prioridad, FechaEntregaSolicitada, IdEco, idOrdenServicio)
    SELECT d.id_requi, d.producto, d.cantidad - d.cantidad_recibida, d.cantidad - d.cantidad_recibida, 0, 0, d.motivo, d.Descripcion,
           1, v_new, d.id_segmentoNegocio, 4, d.id_prioridad, d.FechaEntregaSolicitada, d.IdEco, d.idOrdenServicio
      FROM requisicion_detalle d
     WHERE d.id_requi = v_req AND d.id_ListaCompra <> v_new AND d.cantidad_recibida < d.cantidad
       AND d.id_detalle IN (SELECT j.id FROM JSON_TABLE(COALESCE(partidas, '[]'), '$[*]' COLUMNS (id INT PATH '$[0]')) j);
    UPDATE requisicion_detalle d SET d.cantidad = d.cantidad_recibida, d.importe = d.cantidad_recibida * COALESCE(d.precio_unitario, 0),
           d.fecha_recepcion = NOW(), d.fecha_modificacion = NOW()
     WHERE d.id_requi = v_req AND d.id_ListaCompra <> v_new AND d.cantidad_recibida < d.cantidad
       AND d.id_detalle IN (SELECT j.id FROM JSON_TABLE(COALESCE(partidas, '[]'), '$[*]' COLUMNS (id INT PATH '$[0]')) j);
    INSERT INTO tmp_missing VALUES (v_new, v_req);
    BEGIN
      DECLARE done2 INT DEFAULT 0;
      DECLARE cur2 CURSOR FOR SELECT id_ListaCompra FROM tmp_old WHERE id_ListaCompra > 0;
      DECLARE CONTINUE HANDLER FOR NOT FOUND SET done2 = 1;
      OPEN cur2;
      l2: LOOP
        FETCH cur2 INTO v_old;
        IF done2 THEN LEAVE l2; END IF;
        UPDATE ListaCompra l SET l.monto_total = COALESCE((SELECT SUM(x.importe) FROM requisicion_detalle x WHERE x.id_ListaCompra = v_old), 0)
         WHERE l.id_ListaCompra = v_old;
        CALL SHOP_CalculatePercentageListaCompra(v_old, v_req);
      END LOOP;
      CLOSE cur2;
    END;
  END LOOP;
  CLOSE cur;
  IF (SELECT COUNT(*) FROM tmp_missing) = 0 THEN
    SELECT 0 AS Result, 'Ninguna partida seleccionada tiene material faltante' AS SqlMessage;
  ELSE
    SELECT id_ListaCompra, id_requi FROM tmp_missing;
  END IF;
  DROP TEMPORARY TABLE IF EXISTS tmp_missing;
  DROP TEMPORARY TABLE IF EXISTS tmp_old;
END //

-- ---------------------------------------------------------------- requisitions, products
-- Deletes a requisition that has not reached a purchase list, with its lines, dates and files.
DROP PROCEDURE IF EXISTS DeleteRequisition //
CREATE PROCEDURE DeleteRequisition(IN id_requi INT)
BEGIN
  IF NOT EXISTS (SELECT 1 FROM requisicion r WHERE r.id_requi = id_requi) THEN
    SELECT 0 AS Result, 'La requisicion no existe' AS SqlMessage;
  ELSEIF EXISTS (SELECT 1 FROM requisicion_detalle d WHERE d.id_requi = id_requi AND d.id_ListaCompra > 0)
      OR EXISTS (SELECT 1 FROM ListaCompra l WHERE l.id_requisicion = id_requi) THEN
    SELECT 0 AS Result, 'La requisicion ya esta en proceso de compra y no se puede eliminar' AS SqlMessage;
  ELSE
    DELETE FROM Archivos_RequisicionDetalle WHERE id_detalle IN (SELECT d.id_detalle FROM requisicion_detalle d WHERE d.id_requi = id_requi);
    DELETE FROM fechas_requisicion WHERE fechas_requisicion.id_requi = id_requi
        OR id_requiDetalle IN (SELECT d.id_detalle FROM requisicion_detalle d WHERE d.id_requi = id_requi);
    DELETE FROM archivos WHERE archivos.id_requi = id_requi;
    DELETE FROM requisicion_detalle WHERE requisicion_detalle.id_requi = id_requi;
    DELETE FROM requisicion WHERE requisicion.id_requi = id_requi;
    SELECT 1 AS Result, 'Requisicion eliminada' AS SqlMessage;
  END IF;
END //

-- Replaces a product (an unverified new one) by another in every requisition line, and disables the old one.
DROP PROCEDURE IF EXISTS ChangeRequiProduct //
CREATE PROCEDURE ChangeRequiProduct(IN id_producto INT, IN id_productoNew INT)
BEGIN
  IF NOT EXISTS (SELECT 1 FROM productos p WHERE p.id_producto = id_productoNew AND p.IsDisabled = 0) THEN
    SELECT 0 AS Result, 'El producto nuevo no existe' AS SqlMessage, NULL AS InsertedId;
  ELSEIF id_producto = id_productoNew THEN
    SELECT 0 AS Result, 'Es el mismo producto' AS SqlMessage, NULL AS InsertedId;
  ELSE
    UPDATE requisicion_detalle SET producto = id_productoNew WHERE producto = id_producto;
    UPDATE productos p SET p.IsDisabled = 1 WHERE p.id_producto = id_producto;
    SELECT 1 AS Result, 'Producto reemplazado' AS SqlMessage, id_productoNew AS InsertedId;
  END IF;
END //

-- Product catalog for frmBuscarProducto. Business-line filters (any combination; none = all lines):
-- materialEmpaqueAgro = packaging (category 28) of RENVEMEX, articulosEmpaque = other RENVEMEX articles,
-- articulosAlimentos = BRAROTRA, articulosEmpacadora = EMPACADORA. vertodos = 0 limits the list to 50 rows.
DROP PROCEDURE IF EXISTS SHOP_GetProductos //
CREATE PROCEDURE SHOP_GetProductos(IN vertodos TINYINT, IN search VARCHAR(255), IN searchCode VARCHAR(100),
  IN materialEmpaqueAgro TINYINT, IN articulosEmpaque TINYINT, IN articulosAlimentos TINYINT, IN articulosEmpacadora TINYINT)
BEGIN
  DECLARE v_lim BIGINT UNSIGNED DEFAULT IF(COALESCE(vertodos, 0) <> 0, 18446744073709551615, 50);
  DECLARE v_any INT DEFAULT COALESCE(materialEmpaqueAgro, 0) + COALESCE(articulosEmpaque, 0) + COALESCE(articulosAlimentos, 0) + COALESCE(articulosEmpacadora, 0);
  SELECT p.id_producto AS ID, p.prod_foto AS RUTA, p.prod_codigo AS CODIGO, p.CCODIGOPRODUCTO AS CODIGO_CONTPAQ,
         p.prod_nombre AS NOMBRE, p.prod_modelo AS MODELOPRESENTACION, p.prod_descripcion AS DESCRIPCIONDETALLADA,
         c.Nombre AS CATEGORIA, u.unidad_tipo AS UNIDAD, t.Nombre AS GIRO, IF(p.prod_nuevo IS NOT NULL, 'SI', 'NO') AS ProductoNuevo
    FROM productos p
    LEFT JOIN Producto_Categorias c ON c.id_ProductoCategoria = p.id_categoriaProducto
    LEFT JOIN unidades u ON u.id_unidad = p.id_unidad
    LEFT JOIN TipoGiroNegocio t ON t.idTipoGiroNegocio = p.idTipoGiroNegocio
   WHERE p.IsDisabled = 0
     AND (COALESCE(search, '') = '' OR p.prod_nombre LIKE CONCAT('%', search, '%') OR p.prod_descripcion LIKE CONCAT('%', search, '%')
          OR p.prod_modelo LIKE CONCAT('%', search, '%'))
     AND (COALESCE(searchCode, '') = '' OR p.prod_codigo LIKE CONCAT('%', searchCode, '%') OR p.CCODIGOPRODUCTO LIKE CONCAT('%', searchCode, '%'))
     AND (v_any = 0
          OR (materialEmpaqueAgro AND p.idTipoGiroNegocio = 1 AND p.id_categoriaProducto = 28)
          OR (articulosEmpaque AND p.idTipoGiroNegocio = 1 AND COALESCE(p.id_categoriaProducto, 0) <> 28)
          OR (articulosAlimentos AND p.idTipoGiroNegocio = 2)
          OR (articulosEmpacadora AND p.idTipoGiroNegocio = 4))
   ORDER BY p.prod_nombre
   LIMIT v_lim;
END //

-- CONTPAQi product sync stand-in: products of the unit's business line without a CONTPAQi code take their own
-- code as CCODIGOPRODUCTO. Returns the products synced (none: empty result).
DROP PROCEDURE IF EXISTS SHOP_SynProductosComercial //
CREATE PROCEDURE SHOP_SynProductosComercial(IN idUnidadNegocio INT)
BEGIN
  CREATE OR REPLACE TEMPORARY TABLE tmp_sync AS
    SELECT p.id_producto FROM productos p JOIN UnidadNegocio un ON un.idTipoGiroNegocio = p.idTipoGiroNegocio
     WHERE un.id_unidadNegocio = idUnidadNegocio AND p.IsDisabled = 0 AND COALESCE(p.CCODIGOPRODUCTO, '') = '' AND p.prod_codigo IS NOT NULL;
  UPDATE productos SET CCODIGOPRODUCTO = prod_codigo WHERE id_producto IN (SELECT id_producto FROM tmp_sync);
  SELECT p.id_producto, p.prod_codigo, p.CCODIGOPRODUCTO, p.prod_nombre FROM productos p WHERE p.id_producto IN (SELECT id_producto FROM tmp_sync);
  DROP TEMPORARY TABLE IF EXISTS tmp_sync;
END //

-- ---------------------------------------------------------------- suppliers
-- Stand-in for BD_RenveMex, another system's database: reads its suppliers (UTIL_Provider).
DROP PROCEDURE IF EXISTS FIN_GetProviders_Requi //
CREATE PROCEDURE FIN_GetProviders_Requi(IN idUnidadNegocio INT, IN Provider_ID INT, IN Search VARCHAR(255))
BEGIN
  SELECT p.Provider_ID, p.ProviderName, p.RFC, p.Address, p.City, p.ContactName, p.Phone, p.RespondTime, p.EvaluationQuality, p.EvaluationPrice
    FROM BD_RenveMex.UTIL_Provider p
   WHERE p.IsDisabled = 0 AND (Provider_ID IS NULL OR p.Provider_ID = Provider_ID)
     AND (COALESCE(Search, '') = '' OR p.ProviderName LIKE CONCAT('%', Search, '%') OR p.RFC LIKE CONCAT('%', Search, '%'))
   ORDER BY p.ProviderName;
END //

-- Stand-in for BD_RenveMex, another system's database: adds a supplier to UTIL_Provider.
DROP PROCEDURE IF EXISTS FIN_InsertProvider_Requi //
CREATE PROCEDURE FIN_InsertProvider_Requi(IN ProviderName VARCHAR(255), IN RFC VARCHAR(20), IN Address VARCHAR(255), IN City VARCHAR(100),
  IN ContactName VARCHAR(150), IN RespondTime DOUBLE, IN EvaluationPrice DOUBLE, IN EvaluationQuality DOUBLE, IN IdUserCreated INT)
BEGIN
  IF COALESCE(TRIM(ProviderName), '') = '' THEN
    SELECT 0 AS Result, 'Falta el nombre del proveedor' AS SqlMessage, NULL AS InsertedId;
  ELSE
    INSERT INTO BD_RenveMex.UTIL_Provider (ProviderName, RFC, Address, City, ContactName, RespondTime, EvaluationPrice, EvaluationQuality, IdUserCreated)
    VALUES (ProviderName, RFC, Address, City, ContactName, RespondTime, EvaluationPrice, EvaluationQuality, IdUserCreated);
    SELECT 1 AS Result, 'Proveedor registrado' AS SqlMessage, LAST_INSERT_ID() AS InsertedId;
  END IF;
END //

-- Stand-in for BD_RenveMex, another system's database: changes a supplier of UTIL_Provider.
DROP PROCEDURE IF EXISTS FIN_UpdateProvider_Requi //
CREATE PROCEDURE FIN_UpdateProvider_Requi(IN Provider_ID INT, IN ProviderName VARCHAR(255), IN RFC VARCHAR(20), IN Address VARCHAR(255),
  IN City VARCHAR(100), IN ContactName VARCHAR(150), IN RespondTime DOUBLE, IN EvaluationPrice DOUBLE, IN EvaluationQuality DOUBLE, IN IdUserModified INT)
BEGIN
  IF NOT EXISTS (SELECT 1 FROM BD_RenveMex.UTIL_Provider p WHERE p.Provider_ID = Provider_ID) THEN
    SELECT 0 AS Result, 'El proveedor no existe' AS SqlMessage, NULL AS InsertedId;
  ELSE
    UPDATE BD_RenveMex.UTIL_Provider p SET p.ProviderName = ProviderName, p.RFC = RFC, p.Address = Address, p.City = City,
           p.ContactName = ContactName, p.RespondTime = RespondTime, p.EvaluationPrice = EvaluationPrice,
           p.EvaluationQuality = EvaluationQuality, p.IdUserModified = IdUserModified
     WHERE p.Provider_ID = Provider_ID;
    SELECT 1 AS Result, 'Proveedor actualizado' AS SqlMessage, Provider_ID AS InsertedId;
  END IF;
END //

-- Stand-in for BD_RenveMex, another system's database: disables a supplier of UTIL_Provider.
DROP PROCEDURE IF EXISTS FIN_DisableProvider_Requi //
CREATE PROCEDURE FIN_DisableProvider_Requi(IN Provider_ID INT, IN IdUserModified INT)
BEGIN
  IF NOT EXISTS (SELECT 1 FROM BD_RenveMex.UTIL_Provider p WHERE p.Provider_ID = Provider_ID) THEN
    SELECT 0 AS Result, 'El proveedor no existe' AS SqlMessage, NULL AS InsertedId;
  ELSE
    UPDATE BD_RenveMex.UTIL_Provider p SET p.IsDisabled = 1, p.IdUserModified = IdUserModified WHERE p.Provider_ID = Provider_ID;
    SELECT 1 AS Result, 'Proveedor eliminado' AS SqlMessage, Provider_ID AS InsertedId;
  END IF;
END //

-- Lines bought from a supplier (no caller in the program).
DROP PROCEDURE IF EXISTS SHOP_ProvidersHistory //
CREATE PROCEDURE SHOP_ProvidersHistory(IN Provider_ID INT, IN Search VARCHAR(255))
BEGIN
  SELECT d.id_requi, d.id_ListaCompra, d.id_detalle, p.prod_nombre, d.cantidad, d.precio_unitario, d.importe, l.fecha, l.fecha_entrega
    FROM requisicion_detalle d JOIN productos p ON p.id_producto = d.producto
    LEFT JOIN ListaCompra l ON l.id_ListaCompra = d.id_ListaCompra
   WHERE d.id_proveedor = Provider_ID AND (COALESCE(Search, '') = '' OR p.prod_nombre LIKE CONCAT('%', Search, '%'))
   ORDER BY d.id_detalle DESC;
END //

-- ---------------------------------------------------------------- invoices
-- Stand-in for BD_RenveMex, another system's database: reads its supplier invoices (FIN_XML).
-- Supplier invoices (BD_RenveMex.FIN_XML) that can be linked to a purchase list (those not linked to it yet).
DROP PROCEDURE IF EXISTS FIN_GetFacturas_Requi //
CREATE PROCEDURE FIN_GetFacturas_Requi(IN Search VARCHAR(255), IN IdListaCompra INT)
BEGIN
  SELECT x.Xml_Id, x.DateFactura, x.ProviderName, x.ProviderRFC, x.Folio, COALESCE(NULLIF(x.TotalMXN, 0), x.TotalUSD) AS Total,
         x.Moneda, x.Empresa, x.UUID, x.GroupFile_ID,
         (SELECT GROUP_CONCAT(DISTINCT l.id_requisicion) FROM REQUISDb.SHOP_FacturasAndOrdenCompra f
            JOIN REQUISDb.ListaCompra l ON l.id_ListaCompra = f.id_ListaCompra WHERE f.Xml_Id = x.Xml_Id) AS Requi
    FROM BD_RenveMex.FIN_XML x
   WHERE (IdListaCompra IS NULL OR NOT EXISTS (SELECT 1 FROM REQUISDb.SHOP_FacturasAndOrdenCompra f WHERE f.Xml_Id = x.Xml_Id AND f.id_ListaCompra = IdListaCompra))
     AND (COALESCE(Search, '') = '' OR x.Folio LIKE CONCAT('%', Search, '%') OR x.ProviderName LIKE CONCAT('%', Search, '%')
          OR x.ProviderRFC LIKE CONCAT('%', Search, '%') OR x.UUID LIKE CONCAT('%', Search, '%'))
   ORDER BY x.DateFactura DESC, x.Xml_Id DESC;
END //

-- Stand-in for BD_RenveMex, another system's database: reads its supplier invoices (FIN_XML).
-- External / service invoices (unit 4): every invoice, same columns.
DROP PROCEDURE IF EXISTS FIN_GetFacturasExterno //
CREATE PROCEDURE FIN_GetFacturasExterno(IN Search VARCHAR(255))
BEGIN
  CALL FIN_GetFacturas_Requi(Search, NULL);
END //

-- Stand-in for BD_RenveMex, another system's database: checks the invoice in its FIN_XML (the link itself is REQUISDb's).
-- Links an invoice to a purchase list.
DROP PROCEDURE IF EXISTS FIN_MultipleFacturaRelate //
CREATE PROCEDURE FIN_MultipleFacturaRelate(IN Xml_Id INT, IN id_ListaCompra INT, IN IdUserCreated INT)
BEGIN
  IF NOT EXISTS (SELECT 1 FROM BD_RenveMex.FIN_XML x WHERE x.Xml_Id = Xml_Id) THEN
    SELECT 0 AS Result, 'La factura no existe' AS SqlMessage, NULL AS InsertedId;
  ELSEIF NOT EXISTS (SELECT 1 FROM ListaCompra l WHERE l.id_ListaCompra = id_ListaCompra) THEN
    SELECT 0 AS Result, 'La lista de compra no existe' AS SqlMessage, NULL AS InsertedId;
  ELSEIF EXISTS (SELECT 1 FROM SHOP_FacturasAndOrdenCompra f WHERE f.Xml_Id = Xml_Id AND f.id_ListaCompra = id_ListaCompra) THEN
    SELECT 0 AS Result, 'La factura ya esta asociada a esta orden de compra' AS SqlMessage, NULL AS InsertedId;
  ELSE
    INSERT INTO SHOP_FacturasAndOrdenCompra (Xml_Id, id_ListaCompra, IdUserCreated) VALUES (Xml_Id, id_ListaCompra, IdUserCreated);
    UPDATE ListaCompra l SET l.Xml_Id = Xml_Id WHERE l.id_ListaCompra = id_ListaCompra;
    SELECT 1 AS Result, 'Factura asociada' AS SqlMessage, LAST_INSERT_ID() AS InsertedId;
  END IF;
END //

-- Unlinks every invoice of a purchase list; percentages lose the invoice share.
DROP PROCEDURE IF EXISTS SHOP_RemoveFactura //
CREATE PROCEDURE SHOP_RemoveFactura(IN id_ListaCompra INT)
BEGIN
  DECLARE v_req INT;
  SELECT l.id_requisicion INTO v_req FROM ListaCompra l WHERE l.id_ListaCompra = id_ListaCompra;
  IF v_req IS NULL THEN
    SELECT 0 AS Result, 'La lista de compra no existe' AS SqlMessage, NULL AS InsertedId;
  ELSE
    DELETE FROM SHOP_FacturasAndOrdenCompra WHERE SHOP_FacturasAndOrdenCompra.id_ListaCompra = id_ListaCompra;
    UPDATE requisicion_detalle d SET d.Xml_Id = NULL WHERE d.id_ListaCompra = id_ListaCompra;
    UPDATE ListaCompra l SET l.Xml_Id = NULL, l.FacturaRecibida = 0 WHERE l.id_ListaCompra = id_ListaCompra;
    CALL SHOP_CalculatePercentageListaCompra(id_ListaCompra, v_req);
    SELECT 1 AS Result, 'Factura removida' AS SqlMessage, id_ListaCompra AS InsertedId;
  END IF;
END //

-- Stand-in for BD_RenveMex, another system's database: reads its stored files (UTIL_File).
-- File of a stored document group (invoice PDF or XML).
DROP PROCEDURE IF EXISTS UTIL_GetFiles_Requi //
CREATE PROCEDURE UTIL_GetFiles_Requi(IN GroupFile_ID INT, IN Extension VARCHAR(10))
BEGIN
  SELECT f.File_ID, f.GroupFile_ID, f.FileName, f.Extension FROM BD_RenveMex.UTIL_File f
   WHERE f.GroupFile_ID = GroupFile_ID AND f.IsActual = 1
     AND (COALESCE(Extension, '') = '' OR f.Extension = Extension OR f.Extension = CONCAT('.', Extension) OR CONCAT('.', f.Extension) = Extension)
   ORDER BY f.File_ID DESC;
END //

-- Concepts of an invoice with the product (and line) each one is mapped to.
DROP PROCEDURE IF EXISTS SHOP_GetConceptosFactura //
CREATE PROCEDURE SHOP_GetConceptosFactura(IN Xml_Id INT)
BEGIN
  SELECT c.ConceptoXml_Id, c.NombreProductoSat, c.Cantidad, c.ValorUnitario, c.TotalMXN, c.TotalUSD,
         m.ctrlProductoConcepto_Id, m.id_producto, m.id_detalle
    FROM BD_RenveMex.FIN_ConceptosXml c
    LEFT JOIN SHOP_CtrlProductoConcepto m ON m.ConceptoXml_Id = c.ConceptoXml_Id
   WHERE c.Xml_Id = Xml_Id
   ORDER BY c.ConceptoXml_Id;
END //

-- Saves the concept -> product/line mapping (TVP ctrlConceptos: ConceptoXml_Id, id_producto, id_detalle).
DROP PROCEDURE IF EXISTS SHOP_InsertCtrlConceptoFactura //
CREATE PROCEDURE SHOP_InsertCtrlConceptoFactura(IN ctrlConceptos LONGTEXT)
BEGIN
  DECLARE EXIT HANDLER FOR SQLEXCEPTION
  BEGIN
    GET DIAGNOSTICS CONDITION 1 @msg = MESSAGE_TEXT;
    ROLLBACK;
    SELECT 0 AS Result, @msg AS SqlMessage, NULL AS InsertedId;
  END;
  START TRANSACTION;
  DELETE FROM SHOP_CtrlProductoConcepto WHERE ConceptoXml_Id IN
    (SELECT j.c FROM JSON_TABLE(COALESCE(ctrlConceptos, '[]'), '$[*]' COLUMNS (c INT PATH '$[0]')) j);
  INSERT INTO SHOP_CtrlProductoConcepto (ConceptoXml_Id, id_producto, id_detalle)
    SELECT j.c, j.p, j.d FROM JSON_TABLE(COALESCE(ctrlConceptos, '[]'), '$[*]' COLUMNS (c INT PATH '$[0]', p INT PATH '$[1]', d INT PATH '$[2]')) j
     WHERE j.c IS NOT NULL;
  COMMIT;
  SELECT 1 AS Result, 'Conceptos asociados' AS SqlMessage, LAST_INSERT_ID() AS InsertedId;
END //

-- Invoice date and warehouse of a purchase list (CONTPAQi posting).
DROP PROCEDURE IF EXISTS SHOP_GetFacturaLista //
CREATE PROCEDURE SHOP_GetFacturaLista(IN idListaCompra INT)
BEGIN
  SELECT x.DateFactura, l.CCODIGOALMACEN
    FROM ListaCompra l
    LEFT JOIN BD_RenveMex.FIN_XML x ON x.Xml_Id = COALESCE(l.Xml_Id,
         (SELECT MAX(f.Xml_Id) FROM SHOP_FacturasAndOrdenCompra f WHERE f.id_ListaCompra = l.id_ListaCompra))
   WHERE l.id_ListaCompra = idListaCompra;
END //

-- A service invoice of the workshop (TRM) becomes a finished requisition for a service order: one line per concept
-- (TVP detallesRequi, type dbo.HelperRequiDetalle: producto, cantidad, precio_unitario, TotalMXN, TotalUSD), received
-- and delivered, in a purchase list carrying the invoice. Result 1 on success.
DROP PROCEDURE IF EXISTS SHOP_AsociarFacturaOrdenServicio //
CREATE PROCEDURE SHOP_AsociarFacturaOrdenServicio(IN idOrdenServicio INT, IN idUsuario INT, IN xml_id INT, IN idUnidadNegocio INT,
  IN idSegmento INT, IN detallesRequi LONGTEXT)
BEGIN
  DECLARE v_req INT;
  DECLARE v_lista INT;
  DECLARE v_prov INT;
  DECLARE v_total DECIMAL(18,2);
  DECLARE EXIT HANDLER FOR SQLEXCEPTION
  BEGIN
    GET DIAGNOSTICS CONDITION 1 @msg = MESSAGE_TEXT;
    ROLLBACK;
    SELECT 0 AS Result, @msg AS SqlMessage;
  END;
  IF NOT EXISTS (SELECT 1 FROM BD_RenveMex.FIN_XML x WHERE x.Xml_Id = xml_id) THEN
    SELECT 0 AS Result, 'La factura no existe' AS SqlMessage;
  ELSEIF EXISTS (SELECT 1 FROM SHOP_FacturasAndOrdenCompra f WHERE f.Xml_Id = xml_id) THEN
    SELECT 0 AS Result, 'La factura ya esta asociada' AS SqlMessage;
  ELSEIF NOT EXISTS (SELECT 1 FROM JSON_TABLE(COALESCE(detallesRequi, '[]'), '$[*]' COLUMNS (p INT PATH '$[0]')) j WHERE j.p IS NOT NULL) THEN
    SELECT 0 AS Result, 'La factura no tiene conceptos' AS SqlMessage;
  ELSE
    START TRANSACTION;
    SELECT x.Provider_ID INTO v_prov FROM BD_RenveMex.FIN_XML x WHERE x.Xml_Id = xml_id;
    INSERT INTO requisicion (id_usuario, status_requi, terminado, requi_leida, observacion_solicita, id_autorizante, id_validacion,
           IdUserCreated, IdUserAuthCompras, id_proveedor, check_autoriza, check_valida, check_almacen, IsVerified, llena_full,
           id_unidadNegocio, id_prioridad, porcentaje)
    VALUES (idUsuario, 7, 1, 1, CONCAT('ORDEN DE SERVICIO ', idOrdenServicio), idUsuario, idUsuario, idUsuario, idUsuario, v_prov,
            1, 1, 1, 1, 1, idUnidadNegocio, 1, 100);
    SET v_req = LAST_INSERT_ID();
    INSERT INTO requisicion_detalle (id_requi, producto, cantidad, CantidadOriginal, precio_unitario, importe, importemx, motivo,
           terminado_detalle, recibido, id_ListaCompra, cantidad_recibida, cantidadEntrega_solicitante, precio_unitario_almacen,
           porcentaje, id_segmentoNegocio, status_partida, id_prioridad, id_proveedor, fecha_recepcion, Xml_Id, idOrdenServicio)
    SELECT v_req, j.p, j.c, j.c, j.pu, COALESCE(j.mxn, j.c * j.pu), j.mxn, CONCAT('ORDEN DE SERVICIO ', idOrdenServicio),
           1, 1, 0, j.c, j.c, j.pu, 100, idSegmento, 7, 1, v_prov, NOW(), xml_id, idOrdenServicio
      FROM JSON_TABLE(detallesRequi, '$[*]' COLUMNS (p INT PATH '$[0]', c DECIMAL(18,2) PATH '$[1]', pu DECIMAL(18,4) PATH '$[2]',
                                                     mxn DECIMAL(18,2) PATH '$[3]', usd DECIMAL(18,2) PATH '$[4]')) j
     WHERE j.p IS NOT NULL;
    SELECT SUM(importe) INTO v_total FROM requisicion_detalle WHERE id_requi = v_req;
    INSERT INTO ListaCompra (id_requisicion, monto_total, fecha, fecha_entrega, status_lista, estatus, porcentaje, FacturaRecibida, Xml_Id)
    VALUES (v_req, v_total, NOW(), NOW(), 5, 1, 100, 1, xml_id);
    SET v_lista = LAST_INSERT_ID();
    UPDATE requisicion_detalle SET id_ListaCompra = v_lista WHERE id_requi = v_req;
    UPDATE requisicion SET monto_aprobado = v_total WHERE id_requi = v_req;
    INSERT INTO archivos (nombre_archivo, id_requi, id_ListaCompra, id_tipoArchivo, terminado_archivos, opc_principal, id_proveedor,
                          importe, id_moneda, fecha_entrega)
    VALUES (CONCAT('FACTURA ', xml_id), v_req, v_lista, 1, 1, 1, v_prov, v_total, 1, NOW());
    INSERT INTO SHOP_FacturasAndOrdenCompra (Xml_Id, id_ListaCompra, IdUserCreated) VALUES (xml_id, v_lista, idUsuario);
    INSERT INTO fechas_requisicion (id_requi, fecha_emision, fecha_revision, fecha_autorizacion, fecha_validacion, fecha_concretada, fecha_entrega)
    VALUES (v_req, NOW(), NOW(), NOW(), NOW(), NOW(), NOW());
    COMMIT;
    SELECT 1 AS Result, CONCAT('Factura asociada a la orden de servicio ', idOrdenServicio, ', requisicion ', v_req) AS SqlMessage;
  END IF;
END //

-- ---------------------------------------------------------------- mail queue
DROP PROCEDURE IF EXISTS SHOP_InsertEmailFailed //
CREATE PROCEDURE SHOP_InsertEmailFailed(IN EmailAddress VARCHAR(500), IN Subject VARCHAR(500), IN Body LONGTEXT, IN ErrorMessage VARCHAR(2000))
BEGIN
  INSERT INTO FailedEmails (EmailAddress, Subject, Body, ErrorMessage, AttemptedOn, Status)
  VALUES (EmailAddress, Subject, Body, ErrorMessage, NOW(), 0);
  SELECT 1 AS Result, 'Correo en cola' AS SqlMessage, LAST_INSERT_ID() AS InsertedId;
END //

DROP PROCEDURE IF EXISTS SHOP_GetEmailFailed //
CREATE PROCEDURE SHOP_GetEmailFailed()
BEGIN
  SELECT Id, EmailAddress, Subject, Body, ErrorMessage, AttemptedOn FROM FailedEmails WHERE Status = 0 ORDER BY Id;
END //

-- ---------------------------------------------------------------- dashboard
-- Period filters: requisitions (finished) emitted between fechaInicio and fechaFin (whole days), of the unit when
-- given, whose lines belong to the segments of the TVP segmentosNegocio (id) when it has rows, in the statuses of
-- the TVP status_requi (id) when it has rows. A requisition counts once per segment of its lines.
DROP PROCEDURE IF EXISTS SHOP_GetRequisByDpt //
CREATE PROCEDURE SHOP_GetRequisByDpt(IN fechaInicio DATETIME, IN fechaFin DATETIME, IN id_unidadNegocio INT,
  IN segmentosNegocio LONGTEXT, IN status_requi LONGTEXT)
BEGIN
  DECLARE v_seg LONGTEXT DEFAULT COALESCE(NULLIF(TRIM(segmentosNegocio), ''), '[]');
  DECLARE v_st LONGTEXT DEFAULT COALESCE(NULLIF(TRIM(status_requi), ''), '[]');
  SELECT sn.id_SegmentoNegocio, sn.segmentoNegocio, COUNT(DISTINCT r.id_requi) AS Requisiciones,
         COUNT(DISTINCT IF(r.status_requi >= 7, r.id_requi, NULL)) AS Entregadas
    FROM requisicion r
    JOIN requisicion_detalle d ON d.id_requi = r.id_requi
    JOIN Segmento_Negocio sn ON sn.id_SegmentoNegocio = d.id_segmentoNegocio
   WHERE r.terminado = 1
     AND (fechaInicio IS NULL OR DATE(r.fecha_solicita) >= DATE(fechaInicio)) AND (fechaFin IS NULL OR DATE(r.fecha_solicita) <= DATE(fechaFin))
     AND (id_unidadNegocio IS NULL OR id_unidadNegocio = 0 OR r.id_unidadNegocio = id_unidadNegocio)
     AND (NOT EXISTS (SELECT 1 FROM JSON_TABLE(v_seg, '$[*]' COLUMNS (id INT PATH '$[0]')) s)
          OR d.id_segmentoNegocio IN (SELECT s.id FROM JSON_TABLE(v_seg, '$[*]' COLUMNS (id INT PATH '$[0]')) s))
     AND (NOT EXISTS (SELECT 1 FROM JSON_TABLE(v_st, '$[*]' COLUMNS (id INT PATH '$[0]')) t)
          OR r.status_requi IN (SELECT t.id FROM JSON_TABLE(v_st, '$[*]' COLUMNS (id INT PATH '$[0]')) t))
   GROUP BY sn.id_SegmentoNegocio, sn.segmentoNegocio
   ORDER BY sn.segmentoNegocio;
END //

-- Share (whole percent) of the period's requisitions in each status.
DROP PROCEDURE IF EXISTS SHOP_GetTotalRequisPercentage //
CREATE PROCEDURE SHOP_GetTotalRequisPercentage(IN fechaInicio DATETIME, IN fechaFin DATETIME, IN id_unidadNegocio INT,
  IN segmentosNegocio LONGTEXT, IN status_requi LONGTEXT)
BEGIN
  DECLARE v_seg LONGTEXT DEFAULT COALESCE(NULLIF(TRIM(segmentosNegocio), ''), '[]');
  DECLARE v_st LONGTEXT DEFAULT COALESCE(NULLIF(TRIM(status_requi), ''), '[]');
  CREATE OR REPLACE TEMPORARY TABLE tmp_req AS
    SELECT DISTINCT r.id_requi, r.status_requi FROM requisicion r JOIN requisicion_detalle d ON d.id_requi = r.id_requi
     WHERE r.terminado = 1
       AND (fechaInicio IS NULL OR DATE(r.fecha_solicita) >= DATE(fechaInicio)) AND (fechaFin IS NULL OR DATE(r.fecha_solicita) <= DATE(fechaFin))
       AND (id_unidadNegocio IS NULL OR id_unidadNegocio = 0 OR r.id_unidadNegocio = id_unidadNegocio)
       AND (NOT EXISTS (SELECT 1 FROM JSON_TABLE(v_seg, '$[*]' COLUMNS (id INT PATH '$[0]')) s)
            OR d.id_segmentoNegocio IN (SELECT s.id FROM JSON_TABLE(v_seg, '$[*]' COLUMNS (id INT PATH '$[0]')) s));
  SELECT s.id_status, s.nombre_status,
         CAST(ROUND(100 * (SELECT COUNT(*) FROM tmp_req t WHERE t.status_requi = s.id_status) / GREATEST((SELECT COUNT(*) FROM tmp_req), 1)) AS INT) AS Percentage
    FROM status_requisicion s
   WHERE NOT EXISTS (SELECT 1 FROM JSON_TABLE(v_st, '$[*]' COLUMNS (id INT PATH '$[0]')) j)
      OR s.id_status IN (SELECT j.id FROM JSON_TABLE(v_st, '$[*]' COLUMNS (id INT PATH '$[0]')) j)
   ORDER BY s.id_status;
  DROP TEMPORARY TABLE IF EXISTS tmp_req;
END //

-- Delivery gauge over the lines in purchase (status >= 3) of the period's requisitions: delivered (6-7), pending
-- (3-5), to deliver to the requester (6), delivered on time (received by the promised date), and delivered with
-- the reception inside the period.
DROP PROCEDURE IF EXISTS SHOP_GetRequisDelivery //
CREATE PROCEDURE SHOP_GetRequisDelivery(IN fechaInicio DATETIME, IN fechaFin DATETIME, IN id_unidadNegocio INT, IN segmentosNegocio LONGTEXT)
BEGIN
  DECLARE v_seg LONGTEXT DEFAULT COALESCE(NULLIF(TRIM(segmentosNegocio), ''), '[]');
  SELECT COALESCE(SUM(d.status_partida >= 6), 0) AS TotalRequisDelivered,
         COALESCE(SUM(d.status_partida BETWEEN 3 AND 5), 0) AS TotalRequisPending,
         COALESCE(SUM(d.status_partida = 6), 0) AS TotalRequisToDeliver,
         COALESCE(SUM(d.status_partida >= 6 AND d.fecha_recepcion IS NOT NULL
                      AND DATE(d.fecha_recepcion) <= DATE(COALESCE(d.FechaEntrega, l.fecha_entrega, d.fecha_recepcion))), 0) AS TotalRequisOnTime,
         COALESCE(SUM(d.status_partida >= 6 AND (fechaInicio IS NULL OR DATE(d.fecha_recepcion) >= DATE(fechaInicio))
                      AND (fechaFin IS NULL OR DATE(d.fecha_recepcion) <= DATE(fechaFin))), 0) AS TotalRequisDelivered_OfThePeriod
    FROM requisicion r
    JOIN requisicion_detalle d ON d.id_requi = r.id_requi
    LEFT JOIN ListaCompra l ON l.id_ListaCompra = d.id_ListaCompra AND d.id_ListaCompra > 0
   WHERE r.terminado = 1 AND d.status_partida >= 3
     AND (fechaInicio IS NULL OR DATE(r.fecha_solicita) >= DATE(fechaInicio)) AND (fechaFin IS NULL OR DATE(r.fecha_solicita) <= DATE(fechaFin))
     AND (id_unidadNegocio IS NULL OR id_unidadNegocio = 0 OR r.id_unidadNegocio = id_unidadNegocio)
     AND (NOT EXISTS (SELECT 1 FROM JSON_TABLE(v_seg, '$[*]' COLUMNS (id INT PATH '$[0]')) s)
          OR d.id_segmentoNegocio IN (SELECT s.id FROM JSON_TABLE(v_seg, '$[*]' COLUMNS (id INT PATH '$[0]')) s));
END //

-- Cost (MXN, whole pesos) of the lines bought (in transit or later) per segment in the period.
DROP PROCEDURE IF EXISTS SHOP_GetRequisCost //
CREATE PROCEDURE SHOP_GetRequisCost(IN fechaInicio DATETIME, IN fechaFin DATETIME, IN id_unidadNegocio INT, IN segmentosNegocio LONGTEXT)
BEGIN
  DECLARE v_seg LONGTEXT DEFAULT COALESCE(NULLIF(TRIM(segmentosNegocio), ''), '[]');
  SELECT sn.id_SegmentoNegocio, sn.segmentoNegocio, CAST(ROUND(SUM(COALESCE(d.importemx, d.importe, 0))) AS INT) AS Costo
    FROM requisicion r
    JOIN requisicion_detalle d ON d.id_requi = r.id_requi
    JOIN Segmento_Negocio sn ON sn.id_SegmentoNegocio = d.id_segmentoNegocio
   WHERE r.terminado = 1 AND d.status_partida >= 5
     AND (fechaInicio IS NULL OR DATE(r.fecha_solicita) >= DATE(fechaInicio)) AND (fechaFin IS NULL OR DATE(r.fecha_solicita) <= DATE(fechaFin))
     AND (id_unidadNegocio IS NULL OR id_unidadNegocio = 0 OR r.id_unidadNegocio = id_unidadNegocio)
     AND (NOT EXISTS (SELECT 1 FROM JSON_TABLE(v_seg, '$[*]' COLUMNS (id INT PATH '$[0]')) s)
          OR d.id_segmentoNegocio IN (SELECT s.id FROM JSON_TABLE(v_seg, '$[*]' COLUMNS (id INT PATH '$[0]')) s))
   GROUP BY sn.id_SegmentoNegocio, sn.segmentoNegocio
   ORDER BY sn.segmentoNegocio;
END //

DROP PROCEDURE IF EXISTS SHOP_GetUnidadNegocio //
CREATE PROCEDURE SHOP_GetUnidadNegocio()
BEGIN
  SELECT id_unidadNegocio, nombre_unidadNegocio FROM UnidadNegocio ORDER BY id_unidadNegocio;
END //

DROP PROCEDURE IF EXISTS SHOP_GetSegmentoNegocio //
CREATE PROCEDURE SHOP_GetSegmentoNegocio()
BEGIN
  SELECT id_SegmentoNegocio, no_SegmentoNegocio, id_UnidadNegocio, segmentoNegocio FROM Segmento_Negocio ORDER BY id_UnidadNegocio, no_SegmentoNegocio;
END //

DROP PROCEDURE IF EXISTS SHOP_GetStatusRequis //
CREATE PROCEDURE SHOP_GetStatusRequis()
BEGIN
  SELECT id_status, nombre_status, tipo_almacen, tipo_autorizante, tipo_solicitante, tipo_validante FROM status_requisicion ORDER BY id_status;
END //

-- ---------------------------------------------------------------- CONTPAQi (Comercial) stand-ins
-- No CONTPAQi company database here: currencies and warehouses are the fixed ones of the company, the supplier's
-- code in CONTPAQi is its Provider_ID.
-- Stand-in for CONTPAQi Comercial, the accounting program's company database: its currencies.
DROP PROCEDURE IF EXISTS PAQ_GetMonedas //
CREATE PROCEDURE PAQ_GetMonedas(IN IdUnidadNegocio INT)
BEGIN
  SELECT id_moneda AS CIDMONEDA, nombre_moneda AS CNOMBREMONEDA FROM moneda ORDER BY id_moneda;
END //

-- Stand-in for CONTPAQi Comercial, the accounting program's company database: its warehouses.
DROP PROCEDURE IF EXISTS PAQ_GetAlmacenes //
CREATE PROCEDURE PAQ_GetAlmacenes(IN IdUnidadNegocio INT)
BEGIN
  SELECT '1' AS CCODIGOALMACEN, 'ALMACEN GENERAL' AS CNOMBREALMACEN
  UNION ALL SELECT '2', 'ALMACEN MATERIAL EMPAQUE';
END //

-- Stand-in for CONTPAQi Comercial, the accounting program's company database: a supplier's code.
DROP PROCEDURE IF EXISTS PAQ_GetCodigoProveedor //
CREATE PROCEDURE PAQ_GetCodigoProveedor(IN IdProveedor INT, IN IdUnidadNegocio INT)
BEGIN
  SELECT CONCAT('P', LPAD(p.Provider_ID, 5, '0')) AS CCODIGOCLIENTE, p.ProviderName AS CRAZONSOCIAL, 1 AS CIDMONEDA
    FROM BD_RenveMex.UTIL_Provider p WHERE p.Provider_ID = IdProveedor;
END //

-- Stand-in for CONTPAQi Comercial, the accounting program's company database: the series of its last purchase document.
DROP PROCEDURE IF EXISTS PAQ_GetLastSerie //
CREATE PROCEDURE PAQ_GetLastSerie(IN IdProveedor INT, IN IdUnidadNegocio INT)
BEGIN
  SELECT 'OC' AS CSERIEDOCUMENTO;
END //

DELIMITER ;

USE BD_TRM;
DELIMITER //

-- Stand-in for BD_TRM, the workshop system's database: its service orders.
-- Workshop service orders. frmAsociarOrden hides the grid columns 1 to 17 by position, so the visible data
-- (Taller, Eco, Servicio, ReporteFallas, TimeSpan) comes after 18 columns of identifiers and unused fields.
DROP PROCEDURE IF EXISTS TRM_GetOrdenesServicio //
CREATE PROCEDURE TRM_GetOrdenesServicio(IN search VARCHAR(255))
BEGIN
  SELECT o.idOrdenServicio, 4 AS Id_UnidadNegocio, o.idEco, CAST(NULL AS CHAR(1)) AS c3, CAST(NULL AS CHAR(1)) AS c4, CAST(NULL AS CHAR(1)) AS c5, CAST(NULL AS CHAR(1)) AS c6, CAST(NULL AS CHAR(1)) AS c7, CAST(NULL AS CHAR(1)) AS c8,
         CAST(NULL AS CHAR(1)) AS c9, CAST(NULL AS CHAR(1)) AS c10, CAST(NULL AS CHAR(1)) AS c11, CAST(NULL AS CHAR(1)) AS c12, CAST(NULL AS CHAR(1)) AS c13, CAST(NULL AS CHAR(1)) AS c14, CAST(NULL AS CHAR(1)) AS c15, CAST(NULL AS CHAR(1)) AS c16, CAST(NULL AS CHAR(1)) AS c17,
         o.Taller, e.Eco, o.Servicio, o.ReporteFallas, o."TimeSpan"
    FROM TRM_OrdenServicio o LEFT JOIN TRM_Eco e ON e.idEco = o.idEco
   WHERE COALESCE(search, '') = '' OR CAST(o.idOrdenServicio AS CHAR) = search OR e.Eco LIKE CONCAT('%', search, '%')
      OR o.Servicio LIKE CONCAT('%', search, '%') OR o.ReporteFallas LIKE CONCAT('%', search, '%')
   ORDER BY o.idOrdenServicio DESC;
END //

DELIMITER ;
