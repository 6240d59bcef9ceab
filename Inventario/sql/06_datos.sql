-- The rows the program needs to start: the company, the parameter rows, the periods of the current year, one warehouse, the local currency
-- (screens that list warehouses select the first one),
-- and the user admin (password admin, kept as plain text as Usuarios.vb compares it) with a profile that opens every menu node.
-- Batches end with a line GO.

USE PELDAREX
GO

INSERT INTO Empresas (rut, dv, empresa, giro, nomcom, direccion, numero_resol, fecha_resol, numero_resol_cer, fecha_resol_cer,
                      numero_resol_bol, fecha_resol_bol, numero_resol_bol_cer, fecha_resol_bol_cer, bdempresa)
VALUES (76123456, '0', 'EMPRESA DE INVENTARIO LIMITADA', 'COMERCIALIZADORA', 'SANTIAGO', 'AV. PRINCIPAL 100',
        0, CONVERT(DATETIME, '01-01-2020', 105), 0, CONVERT(DATETIME, '01-01-2020', 105),
        0, CONVERT(DATETIME, '01-01-2020', 105), 0, CONVERT(DATETIME, '01-01-2020', 105), 'PELDAREX_76123456')
GO

INSERT INTO Usuarios (login, nombre, clave) VALUES ('admin', 'ADMINISTRADOR', 'admin')
GO

USE PELDAREX_76123456
GO

INSERT INTO Registro (rutemp, digemp, empresa, nombre_fantasia, giremp, giro, diremp, ciudad, idcomuna, regemp, codsuc,
                      fonemp1, faxemp1, emaemp, codigo_postal, codigo_actividad, codigosii, oficina_sii, nombre_rep,
                      rut_rep, dv_rep, rut_firmante, fecha_resol, numero_resol, fecha_resol_bol, numero_resol_bol,
                      observaciones, nombre_Acepta)
VALUES (76123456, '0', 'EMPRESA DE INVENTARIO LIMITADA', 'EMPRESA DE INVENTARIO', 'COMERCIALIZADORA', 'COMERCIALIZADORA',
        'AV. PRINCIPAL 100', 'SANTIAGO', 13101, 13, 0, '', '', '', '', 0, 0, 'SANTIAGO CENTRO', '', 0, '', '',
        CONVERT(DATETIME, '01-01-2020', 105), 0, CONVERT(DATETIME, '01-01-2020', 105), 0, '', '')
GO

INSERT INTO InvBodega (codbod, nombod) VALUES (1, 'BODEGA CENTRAL')
GO

-- Additional taxes a sales line can carry (SII code, name, rate in %).
INSERT INTO VenImpuestos (codigo, descripcion, valor) VALUES
    (24, 'LICORES, PISCOS Y DESTILADOS', 31.5), (25, 'VINOS', 20.5), (26, 'CERVEZAS Y BEBIDAS ALCOHOLICAS', 20.5),
    (27, 'BEBIDAS ANALCOHOLICAS Y MINERALES', 10), (271, 'BEBIDAS ANALCOHOLICAS AZUCARADAS', 18)
GO

INSERT INTO InvParametros (id, larfam, larsub, larart, manejaitem, conventa, cenxdetalle, modfecha, validaoc,
                           devolvercomponentes, costoauto, [año], fecha, coment, version, ctaexistencia,
                           max_desc_global, max_desc_lineal, moniva)
VALUES (1, '2', '3', '5', '0', '0', '0', '1', '0', '0', '0', CONVERT(VARCHAR(4), YEAR(GETDATE())),
        CONVERT(VARCHAR(10), GETDATE(), 105), '', '1.0', '', 0, 0, 0)
GO

-- directorio1/2: the folder the electronic-document files go to (Ventas > Parámetros de Ventas sets them);
-- referencia1..3: 0, no reference in the files.
INSERT INTO VenParametros (id, larfam, larsub, larart, [año], periodo, fecha, coment, version, conpedido,
                           default_sucursal, a_servidor, cotizacion_bloqueado, documento_bloqueado, NP_bloqueado, directorio1, directorio2,
                           referencia1, referencia2, referencia3)
VALUES (1, '2', '3', '5', YEAR(GETDATE()), YEAR(GETDATE()), CONVERT(VARCHAR(10), GETDATE(), 105), '', '1.0', '0',
        '0', '', '0', '0', '0', '/tmp/inventario/dte', '/tmp/inventario/dte', '0', '0', '0')
GO

INSERT INTO InvPeriodos ([año], mes01, mes02, mes03, mes04, mes05, mes06, mes07, mes08, mes09, mes10, mes11, mes12, loging, fecing, logmod, fecmod)
VALUES (CONVERT(VARCHAR(4), YEAR(GETDATE())), '1', '1', '1', '1', '1', '1', '1', '1', '1', '1', '1', '1', 'admin', GETDATE(), 'admin', GETDATE())
GO

INSERT INTO VenPeriodos ([año], mes01, mes02, mes03, mes04, mes05, mes06, mes07, mes08, mes09, mes10, mes11, mes12, loging, fecing, logmod, fecmod)
VALUES (YEAR(GETDATE()), 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 1, 'admin', GETDATE(), 'admin', GETDATE())
GO

INSERT INTO InvPerfiles (codigo, nombre,
    nodo001, nodo002, nodo003, nodo004, nodo005, nodo006, nodo007, nodo008, nodo009, nodo010, nodo011, nodo012,
    nodo013, nodo014, nodo015, nodo016, nodo017, nodo018, nodo019, nodo020, nodo021, nodo022, nodo023,
    nodo024, nodo025, nodo026, nodo027, nodo028, nodo029, nodo030, nodo031, nodo032, nodo033, nodo034,
    nodo035, nodo036, nodo037, nodo038, nodo039, nodo040, nodo041, nodo042, nodo043, nodo044, nodo045,
    nodo046, nodo047, nodo048, nodo049, nodo050, nodo051, nodo052, nodo053, nodo054, nodo055, nodo056,
    nodo057, nodo058, nodo059, nodo060, nodo061, nodo062, nodo063, nodo064, nodo065, nodo066, nodo067,
    nodo068, nodo069, nodo070, nodo071, nodo072, nodo073, nodo074, nodo075, nodo076, nodo077, nodo078,
    nodo079, nodo080, nodo081, nodo082, nodo083, nodo084, nodo085, nodo086, nodo087, nodo088, nodo089,
    nodo090, nodo091, nodo092, nodo093, nodo094, nodo095, nodo096, nodo097, nodo098, nodo099, nodo100,
    nodo101, nodo102, nodo103, nodo104, nodo105, nodo106, nodo107, nodo108, nodo109, nodo40, nodo41, nodo42,
    nodo43, nodo44, nodo45)
VALUES ('ADMIN', 'ADMINISTRADOR',
    '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',
    '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',
    '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',
    '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',
    '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',
    '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',
    '1',  '1',  '1',  '1',  '1',  '1',  '1')
GO

INSERT INTO VenPerfiles (codigo, nombre,
    nodo001, nodo002, nodo003, nodo004, nodo005, nodo006, nodo007, nodo008, nodo009, nodo010, nodo011, nodo012,
    nodo013, nodo014, nodo015, nodo016, nodo017, nodo018, nodo019, nodo020, nodo021, nodo022, nodo023,
    nodo024, nodo025, nodo026, nodo027, nodo028, nodo029, nodo030, nodo031, nodo032, nodo033, nodo034,
    nodo035, nodo036, nodo037, nodo038, nodo039, nodo040, nodo041, nodo042, nodo043, nodo044, nodo045,
    nodo046, nodo047, nodo048, nodo049, nodo050, nodo051, nodo052, nodo053, nodo054, nodo055, nodo056,
    nodo057, nodo058, nodo059, nodo060, nodo061, nodo062, nodo063, nodo064, nodo065, nodo066, nodo067,
    nodo068, nodo069, nodo070, nodo071, nodo072, nodo073, nodo074, nodo075, nodo076, nodo077, nodo078,
    nodo079, nodo080, nodo081, nodo082, nodo083, nodo084, nodo085, nodo086, nodo087, nodo088, nodo089,
    nodo090, nodo091, nodo092, nodo093, nodo094, nodo095, nodo096, nodo097, nodo098, nodo099, nodo100,
    nodo101, nodo102, nodo103, nodo104, nodo105, nodo106, nodo107, nodo108, nodo109, nodo110, nodo111,
    nodo112, nodo113, nodo114, nodo115, nodo116, nodo117, nodo118, nodo119, nodo120, nodo121, nodo122,
    nodo123, nodo124, nodo125, nodo126, nodo127, nodo128, nodo129, nodo130, nodo131)
VALUES ('ADMIN', 'ADMINISTRADOR',
    '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',
    '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',
    '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',
    '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',
    '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',
    '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',
    '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',  '1',
    '1',  '1',  '1',  '1',  '1')
GO

INSERT INTO Usuarios (login, nomusu, cargo, codcen, perfil, perfilven, clave)
VALUES ('admin', 'ADMINISTRADOR', 'ADMINISTRADOR', '0', 'ADMIN', 'ADMIN', 'admin')
GO

-- folio: the last number authorised (numbers 1 to 1000); a type named FACTORING takes its number from FrmNumeroFactoring.
INSERT INTO VenDocumentos (grudoc, coddoc, nombre, codsii, folio) VALUES (10, 33, 'FACTURA ELECTRONICA', 33, 1000)
INSERT INTO VenDocumentos (grudoc, coddoc, nombre, codsii, folio) VALUES (10, 34, 'FACTURA EXENTA ELECTRONICA', 34, 1000)
INSERT INTO VenDocumentos (grudoc, coddoc, nombre, codsii, folio) VALUES (10, 39, 'BOLETA ELECTRONICA', 39, 1000)
INSERT INTO VenDocumentos (grudoc, coddoc, nombre, codsii, folio) VALUES (10, 61, 'NOTA DE CREDITO ELECTRONICA', 61, 1000)
INSERT INTO VenDocumentos (grudoc, coddoc, nombre, codsii, folio) VALUES (10, 90, 'CESION FACTORING', 0, 1000)
INSERT INTO VenDocumentos (grudoc, coddoc, nombre, codsii, folio) VALUES (50, 52, 'GUIA DE DESPACHO ELECTRONICA', 52, 1000)
GO

INSERT INTO conParametros (largo_cla, largo_sub, largo_cta) VALUES (2, 2, 3)
GO

-- A small chart of accounts of the current year: the accounts marked for items (marcaItem) are the
-- ones ayuPlandeCuentaItem offers.
IF NOT EXISTS (SELECT 1 FROM conPlanCuentas WHERE Periodo = YEAR(GETDATE()))
    INSERT INTO conPlanCuentas (Cuenta, descripcion, Naturaleza, Clase, Subclase, imputacion, Periodo, marcaItem)
    SELECT '1', 'ACTIVO', 1, 0, 0, 0, YEAR(GETDATE()), 0
    UNION ALL SELECT '101', 'ACTIVO CIRCULANTE', 1, 1, 0, 0, YEAR(GETDATE()), 0
    UNION ALL SELECT '10101', 'EXISTENCIAS', 1, 1, 1, 0, YEAR(GETDATE()), 0
    UNION ALL SELECT '10101001', 'MERCADERIAS', 1, 1, 1, 1, YEAR(GETDATE()), 1
    UNION ALL SELECT '10101002', 'MATERIAS PRIMAS', 1, 1, 1, 2, YEAR(GETDATE()), 1
    UNION ALL SELECT '10101003', 'PRODUCTOS TERMINADOS', 1, 1, 1, 3, YEAR(GETDATE()), 1
    UNION ALL SELECT '3', 'RESULTADO PERDIDA', 3, 0, 0, 0, YEAR(GETDATE()), 0
    UNION ALL SELECT '301', 'COSTOS DE EXPLOTACION', 3, 1, 0, 0, YEAR(GETDATE()), 0
    UNION ALL SELECT '30101', 'COSTO DE VENTAS', 3, 1, 1, 0, YEAR(GETDATE()), 0
    UNION ALL SELECT '30101001', 'COSTO DE VENTAS', 3, 1, 1, 1, YEAR(GETDATE()), 1
GO

INSERT INTO ConMonedas (codmon, nommon, sigmon, mandec) VALUES (1, 'PESO CHILENO', '$', 0)
GO
