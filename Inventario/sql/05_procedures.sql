-- Stored procedures of the company database PELDAREX_76123456 (PELDAREX.dbo.sp_info_empresa is in 03_peldarex.sql).
-- Batches end with a line GO.

USE PELDAREX_76123456
GO

-- ===================== Articles =====================

CREATE PROCEDURE sp_invArticulo_Leer
    @tipo INT,
    @codbus VARCHAR(30),
    @constock INT = 0,
    @bodega INT = 0
AS
BEGIN
    SET NOCOUNT ON
    SELECT TOP 1 a.codfam, a.codsub, a.codart, a.codbar, a.nomart, a.nomart2, a.coment, a.monori,
           a.margenEstatico, a.precio, a.comision, a.codalt, a.codbus, a.coduni, a.codunipro, a.medalt,
           a.stomin, a.stomax, a.stogen, a.faccon, a.costo, a.salini, a.saldo, a.proced,
           a.ubiinv1, a.ubiinv2, a.ubiinv3, a.ubiinv4, a.ubiinv5, a.ubiinv6, a.imp_adi,
           ISNULL(u.abruni, '') AS abruni,
           ISNULL(f.controlstock, 0) AS controlstock, ISNULL(f.validastock, 0) AS validastock,
           ISNULL(f.validastockNP, 0) AS validastocknp,
           a.activo, a.preciovar, a.balanza, a.compuesto, a.fechaing, a.editadesc, a.fechacosto,
           a.impbase, a.impvariable, ISNULL(f.exento, 0) AS exento, a.sistema, a.talla, a.color,
           a.caracteristica, a.factorUniAlt, a.codbarType, a.exento AS exentoArt,
           CASE WHEN ISNULL(f.exento, 0) = 1 OR a.exento = 1 THEN 1 ELSE 0 END AS selExento,
           a.restringido, a.preferente, a.estadorestringido, a.ultimoPrecioCompra,
           ISNULL((SELECT SUM(s.saltot) FROM InvStock s WHERE s.codbus = a.codbus AND s.codbod = @bodega), 0) AS stockBodega
    FROM InvArticulos a
    LEFT JOIN InvUnidadMedida u ON u.coduni = a.coduni
    LEFT JOIN InvFamilia f ON f.codfam = a.codfam
    WHERE a.codbus = @codbus
       OR (@tipo = 1 AND (a.codalt = @codbus OR a.codbar = @codbus))
END
GO

CREATE PROCEDURE sp_invArticulos
    @tipo INT = 1,
    @codbus VARCHAR(30) = '',
    @codalt VARCHAR(30) = '',
    @nomart VARCHAR(100) = '',
    @nomfam VARCHAR(100) = '',
    @nomsub VARCHAR(100) = '',
    @codfam VARCHAR(50) = '',
    @codsub VARCHAR(50) = '',
    @codbod VARCHAR(10) = '',
    @exacta INT = 0,
    @compuestos INT = 0,
    @facturables INT = 0,
    @balanza INT = 0,
    @origen INT = 0,
    @sistema VARCHAR(100) = '', -- the calling program ("Ven"/"Inv"), not a filter
    @activo INT = 2
AS
BEGIN
    SET NOCOUNT ON
    SET @codbus = ISNULL(@codbus, '')
    SET @codalt = ISNULL(@codalt, '')
    SET @nomart = ISNULL(@nomart, '')
    SET @nomfam = ISNULL(@nomfam, '')
    SET @nomsub = ISNULL(@nomsub, '')
    SET @codfam = ISNULL(@codfam, '')
    SET @codsub = ISNULL(@codsub, '')
    SET @codbod = ISNULL(@codbod, '')
    SET @sistema = ISNULL(@sistema, '')
    SELECT TOP 500 a.codbus, a.codalt, a.nomart, ISNULL(f.nomfam, '') AS nomfam, ISNULL(s.nomsub, '') AS nomsub,
           CASE WHEN ISNULL(a.sistema, '') = '' THEN 'N/A' ELSE a.sistema END AS sistema,
           ISNULL(f.controlstock, 0) AS controlstock,
           ISNULL((SELECT SUM(t.saltot) FROM InvStock t WHERE t.codbus = a.codbus
                   AND (@codbod = '' OR @codbod = '0' OR CONVERT(VARCHAR(10), t.codbod) = @codbod)), 0) AS saltot,
           a.stogen, a.medalt, a.codart, a.codfam, a.codsub, ISNULL(u.abruni, '') AS abruni,
           ISNULL(f.exento, 0) AS exento, a.coduni
    FROM InvArticulos a
    LEFT JOIN InvFamilia f ON f.codfam = a.codfam
    LEFT JOIN InvSubFamilia s ON s.codfam = a.codfam AND s.codsub = a.codsub
    LEFT JOIN InvUnidadMedida u ON u.coduni = a.coduni
    WHERE (@codbus = '' OR a.codbus LIKE '%' + @codbus + '%')
      AND (@codalt = '' OR a.codalt LIKE '%' + @codalt + '%')
      AND (@nomart = '' OR a.nomart LIKE '%' + @nomart + '%')
      AND (@nomfam = '' OR f.nomfam LIKE '%' + @nomfam + '%')
      AND (@nomsub = '' OR s.nomsub LIKE '%' + @nomsub + '%')
      AND (@codfam = '' OR a.codfam = @codfam)
      AND (@codsub = '' OR a.codsub = @codsub)
      AND (@compuestos = 0 OR a.compuesto = 1)
      AND (@facturables = 0 OR ISNULL(f.facturable, 0) = 1)
      AND (@activo = 2 OR a.activo = @activo)
    ORDER BY a.codbus
END
GO

CREATE PROCEDURE sp_invBusca_Articulo
    @codbus VARCHAR(30)
AS
BEGIN
    SET NOCOUNT ON
    SELECT TOP 1 coddoc, numinv FROM invDetalle WHERE codbus = @codbus
    UNION ALL
    SELECT TOP 1 coddoc, numinv FROM venDetalle WHERE codbus = @codbus
END
GO

CREATE PROCEDURE sp_InvArticulo_Uso
    @codbus VARCHAR(30)
AS
BEGIN
    SET NOCOUNT ON
    SELECT (SELECT COUNT(*) FROM venDetalle WHERE codbus = @codbus) AS TOTVEN,
           (SELECT COUNT(*) FROM cotNotaPedidoDetalle WHERE cod_articulo = @codbus)
         + (SELECT COUNT(*) FROM cotCotizacionDetalle WHERE cod_articulo = @codbus) AS TOTCOT,
           (SELECT COUNT(*) FROM invDetalle WHERE codbus = @codbus) AS TOTINV
END
GO

CREATE PROCEDURE sp_invColor_Ins
    @codigo INT, @descripcion VARCHAR(100), @nuevo INT = 1
AS
BEGIN
    SET NOCOUNT ON
    IF EXISTS (SELECT 1 FROM invColores WHERE codigo = @codigo)
        UPDATE invColores SET descripcion = @descripcion WHERE codigo = @codigo
    ELSE
        INSERT INTO invColores (codigo, descripcion) VALUES (@codigo, @descripcion)
END
GO

CREATE PROCEDURE sp_invTalla_Ins
    @codigo INT, @descripcion VARCHAR(100), @nuevo INT = 1
AS
BEGIN
    SET NOCOUNT ON
    IF EXISTS (SELECT 1 FROM invTallas WHERE codigo = @codigo)
        UPDATE invTallas SET descripcion = @descripcion WHERE codigo = @codigo
    ELSE
        INSERT INTO invTallas (codigo, descripcion) VALUES (@codigo, @descripcion)
END
GO

CREATE PROCEDURE sp_invCaracteristica_Ins
    @codigo INT, @descripcion VARCHAR(100), @nuevo INT = 1
AS
BEGIN
    SET NOCOUNT ON
    IF EXISTS (SELECT 1 FROM invCaracteristicas WHERE codigo = @codigo)
        UPDATE invCaracteristicas SET descripcion = @descripcion WHERE codigo = @codigo
    ELSE
        INSERT INTO invCaracteristicas (codigo, descripcion) VALUES (@codigo, @descripcion)
END
GO

CREATE PROCEDURE sp_inv_grillaArticulos
    @bodega VARCHAR(10) = '',
    @listaprecio VARCHAR(10) = '',
    @caracteristica VARCHAR(100) = '',
    @familia VARCHAR(50) = '',
    @subfamilia VARCHAR(50) = '',
    @codbus VARCHAR(30) = '',
    @codbar VARCHAR(50) = '',
    @nomart VARCHAR(100) = '',
    @tipo VARCHAR(10) = ''
AS
BEGIN
    SET NOCOUNT ON
    SELECT TOP 500 a.codbus, a.codbar, a.codalt, a.nomart, a.codfam, ISNULL(f.nomfam, '') AS nomfam,
           a.codsub, ISNULL(s.nomsub, '') AS nomsub, a.caracteristica, a.talla, a.color, a.marca,
           ISNULL(u.abruni, '') AS abruni, a.costo,
           ISNULL((SELECT l.prelis FROM VenListaDetalle l WHERE l.codbus = a.codbus
                   AND CONVERT(VARCHAR(10), l.codlis) = @listaprecio), a.precio) AS precio,
           ISNULL((SELECT SUM(t.saltot) FROM InvStock t WHERE t.codbus = a.codbus
                   AND (@bodega = '' OR @bodega = '0' OR CONVERT(VARCHAR(10), t.codbod) = @bodega)), 0) AS stock,
           a.stogen, a.activo
    FROM InvArticulos a
    LEFT JOIN InvFamilia f ON f.codfam = a.codfam
    LEFT JOIN InvSubFamilia s ON s.codfam = a.codfam AND s.codsub = a.codsub
    LEFT JOIN InvUnidadMedida u ON u.coduni = a.coduni
    WHERE (@caracteristica = '' OR a.caracteristica = @caracteristica)
      AND (@familia = '' OR a.codfam = @familia)
      AND (@subfamilia = '' OR a.codsub = @subfamilia)
      AND (@codbus = '' OR a.codbus LIKE '%' + @codbus + '%')
      AND (@codbar = '' OR a.codbar LIKE '%' + @codbar + '%')
      AND (@nomart = '' OR a.nomart LIKE '%' + @nomart + '%')
    ORDER BY a.codbus
END
GO

-- ===================== Stock taking =====================

CREATE PROCEDURE sp_invPreToma_Ins
    @codtoma INT,
    @fecha DATETIME,
    @usuario VARCHAR(20),
    @codbod INT,
    @codsuc INT,
    @codbus VARCHAR(30),
    @stockfisico DECIMAL(18,4),
    @cierre INT,
    @nueva INT,
    @idlinea INT,
    @stockAlt DECIMAL(18,4) = 0,
    @numlin INT = 0,
    @tipoToma INT = 0
AS
BEGIN
    SET NOCOUNT ON
    IF @nueva = 0 AND EXISTS (SELECT 1 FROM invPreToma WHERE idPreToma = @codtoma AND idlinea = @idlinea)
        UPDATE invPreToma
        SET fecha = @fecha, usuario = @usuario, codbod = @codbod, codsuc = @codsuc, codbus = @codbus,
            stockfisico = @stockfisico, cierre = @cierre, stockAlt = @stockAlt, numlin = @numlin, tipoToma = @tipoToma
        WHERE idPreToma = @codtoma AND idlinea = @idlinea
    ELSE
        INSERT INTO invPreToma (idPreToma, fecha, usuario, codbod, codsuc, codbus, stockfisico, cierre, idlinea, stockAlt, numlin, tipoToma)
        VALUES (@codtoma, @fecha, @usuario, @codbod, @codsuc, @codbus, @stockfisico, @cierre, @idlinea, @stockAlt, @numlin, @tipoToma)
    IF @cierre = 1
        UPDATE invPreToma SET cierre = 1 WHERE idPreToma = @codtoma
END
GO

CREATE PROCEDURE sp_invRevisaEnc
    @codtoma INT
AS
BEGIN
    SET NOCOUNT ON
    SELECT COUNT(*) AS toma FROM invTomaEncabezado WHERE codtoma = @codtoma
END
GO

CREATE PROCEDURE sp_invGrabaEnc
    @existe INT,
    @codtoma INT,
    @fecha DATETIME,
    @codbod INT,
    @glosa VARCHAR(255)
AS
BEGIN
    IF EXISTS (SELECT 1 FROM invTomaEncabezado WHERE codtoma = @codtoma)
        UPDATE invTomaEncabezado SET fecha = @fecha, codbod = @codbod, glosa = @glosa, fecmod = GETDATE()
        WHERE codtoma = @codtoma
    ELSE
        INSERT INTO invTomaEncabezado (codtoma, fecha, codbod, glosa, fecing, fecmod)
        VALUES (@codtoma, @fecha, @codbod, @glosa, GETDATE(), GETDATE())
END
GO

-- Lots and series of an article (ClsLotesSeries): with no document, each received or transferred
-- lot that still has a balance, its balance in cantidad; with a document, that document's rows.
CREATE PROCEDURE sp_invLotesSeries
    @codbus VARCHAR(30),
    @coddoc INT = 0,
    @numinv BIGINT = 0
AS
BEGIN
    SET NOCOUNT ON
    SELECT codbus, CASE WHEN @numinv = 0 THEN saldo ELSE cantidad END AS cantidad, serie, lote, fechaVencimiento, idlinea, numlinDoc
    FROM invLotesSeries
    WHERE codbus = @codbus
      AND ((@numinv = 0 AND coddoc IN (1, 3, 4) AND saldo > 0) OR (@numinv <> 0 AND coddoc = @coddoc AND numinv = @numinv))
    ORDER BY fechaVencimiento, idlinea
END
GO

-- Lots of an article in a count's warehouse: @consaldo 0 each received or transferred lot with its
-- balance (cantidad); @consaldo 1 the lots the count's closing took (consumption @numdocconsumo) or
-- added (internal receipt @numdocdevolucion), with the document as text.
CREATE PROCEDURE sp_invCierreTomaLotes_Sel
    @codbus VARCHAR(30),
    @numlindoc INT = 0,
    @codbod INT = 0,
    @consaldo INT = 0,
    @numdocconsumo BIGINT = 0,
    @numdocdevolucion BIGINT = 0,
    @numdoc BIGINT = 0
AS
BEGIN
    SET NOCOUNT ON
    SELECT codbus, CASE WHEN @consaldo = 0 THEN saldo ELSE cantidad END AS cantidad, saldo, serie, lote, fechaVencimiento,
           idlinea, numlinDoc, CONVERT(VARCHAR(10), coddoc) AS codDoc, numinv AS numDoc
    FROM invLotesSeries
    WHERE codbus = @codbus
      AND (@codbod = 0 OR codbod = @codbod)
      AND (@numlindoc = 0 OR numlinDoc = @numlindoc)
      AND ((@consaldo = 0 AND coddoc IN (1, 3, 4) AND saldo > 0)
        OR (@consaldo <> 0 AND ((coddoc = 2 AND numinv = @numdocconsumo) OR (coddoc = 4 AND numinv = @numdocdevolucion))))
    ORDER BY fechaVencimiento, idlinea
END
GO

-- ===================== Costing =====================

CREATE PROCEDURE sp_InvCalculo_Costo
    @mes INT,
    @ano INT
AS
BEGIN
    SET NOCOUNT ON
    SELECT d.codbus, d.codbod, d.coddoc, d.numinv, d.numlin, d.fecdoc, d.cantidad, d.preuni, d.costo,
           CASE WHEN d.coddoc IN (1, 4) THEN 1 WHEN d.coddoc = 2 THEN -1 ELSE 0 END AS signo
    FROM invDetalle d
    WHERE d.coddoc IN (1, 2, 3, 4)
      AND YEAR(d.fecdoc) = @ano AND MONTH(d.fecdoc) <= @mes
    ORDER BY d.codbus, d.fecdoc, d.coddoc, d.numinv, d.numlin
END
GO

CREATE PROCEDURE sp_InvCalculo_Stock_Nuevo
    @agno INT,
    @codbus VARCHAR(30)
AS
BEGIN
    SET NOCOUNT ON
    DELETE InvStock WHERE codbus = @codbus
    INSERT INTO InvStock (codbus, codbod, salini, saltot, stofis)
    SELECT @codbus, b.codbod, 0,
           ISNULL((SELECT SUM(d.cantidad) FROM invDetalle d WHERE d.codbus = @codbus AND d.codbod = b.codbod AND d.coddoc IN (1, 4) AND YEAR(d.fecdoc) <= @agno), 0)
         - ISNULL((SELECT SUM(d.cantidad) FROM invDetalle d WHERE d.codbus = @codbus AND d.codbod = b.codbod AND d.coddoc IN (2, 3) AND YEAR(d.fecdoc) <= @agno), 0)
         + ISNULL((SELECT SUM(d.cantidad) FROM invDetalle d INNER JOIN invEncabezado e ON e.coddoc = d.coddoc AND e.numinv = d.numinv
                   WHERE d.codbus = @codbus AND e.boddes = b.codbod AND d.coddoc = 3 AND YEAR(d.fecdoc) <= @agno), 0),
           0
    FROM InvBodega b
    UPDATE InvStock SET stofis = saltot WHERE codbus = @codbus
    UPDATE InvArticulos SET stogen = ISNULL((SELECT SUM(saltot) FROM InvStock WHERE codbus = @codbus), 0)
    WHERE codbus = @codbus
END
GO

CREATE PROCEDURE sp_InvCalculo_Total_Linea_Cantidad
    @agno INT,
    @codbus VARCHAR(30)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE invDetalle SET pretot = cantidad * preuni
    WHERE codbus = @codbus AND YEAR(fecdoc) = @agno
END
GO

CREATE PROCEDURE sp_InvRescataCostoReferencia
    @tipo INT,
    @numero BIGINT,
    @articulo VARCHAR(30)
AS
BEGIN
    SET NOCOUNT ON
    SELECT TOP 1 CASE WHEN costo <> 0 THEN costo ELSE preuni END AS costo
    FROM invDetalle
    WHERE coddoc = @tipo AND numinv = @numero AND codbus = @articulo
    ORDER BY numlin
END
GO

CREATE PROCEDURE sp_inv_grillaImportacion
    @fecini VARCHAR(30) = '',
    @fecfin VARCHAR(30) = '',
    @rut VARCHAR(20) = '',
    @din VARCHAR(20) = '',
    @estado VARCHAR(10) = ''
AS
BEGIN
    SET NOCOUNT ON
    SELECT e.nimport, e.din, e.rut, ISNULL(c.nomcte, '') AS nomcte, e.fechaemision, e.fechaentrega,
           e.moneda, e.paridad, e.estado, e.numrecepcion, e.pagado, e.glosa
    FROM invImportEnc e
    LEFT JOIN conCtacte c ON c.rutcte = e.rut
    WHERE (@fecini = '' OR e.fechaemision >= CONVERT(DATETIME, @fecini, 105))
      AND (@fecfin = '' OR e.fechaemision < DATEADD(day, 1, CONVERT(DATETIME, @fecfin, 105)))
      AND (@rut = '' OR @rut = '0' OR CONVERT(VARCHAR(20), e.rut) = @rut)
      AND (@din = '' OR @din = '0' OR CONVERT(VARCHAR(20), e.din) = @din)
      AND (@estado = '' OR @estado = '-1' OR CONVERT(VARCHAR(10), e.estado) = @estado)
    ORDER BY e.nimport DESC
END
GO

-- ===================== Price lists =====================

CREATE PROCEDURE sp_invPreciorango
    @codlis INT,
    @codbus VARCHAR(30),
    @cantidad DECIMAL(18,4)
AS
BEGIN
    SET NOCOUNT ON
    SELECT TOP 1 CASE
             WHEN Rf7 > 0 AND @cantidad >= Rf7 THEN Valor7
             WHEN Rf6 > 0 AND @cantidad >= Rf6 THEN Valor6
             WHEN Rf5 > 0 AND @cantidad >= Rf5 THEN Valor5
             WHEN Rf4 > 0 AND @cantidad >= Rf4 THEN Valor4
             WHEN Rf3 > 0 AND @cantidad >= Rf3 THEN Valor3
             WHEN Rf2 > 0 AND @cantidad >= Rf2 THEN Valor2
             ELSE Valor1 END AS precio
    FROM invListaDetalleRango
    WHERE codlis = @codlis AND codbus = @codbus
END
GO

CREATE PROCEDURE sp_invUltimaCompra
    @codbus VARCHAR(30)
AS
BEGIN
    SET NOCOUNT ON
    SELECT TOP 1 preuni AS precioentrada, fecdoc, numinv
    FROM invDetalle
    WHERE codbus = @codbus AND coddoc = 1
    ORDER BY fecdoc DESC, numinv DESC
END
GO

CREATE PROCEDURE Sp_invListaDetalleRango_Ins
    @codlis INT, @codbus VARCHAR(30),
    @rf1 INT = 0, @valor1 DECIMAL(18,4) = 0,
    @rf2 INT = 0, @valor2 DECIMAL(18,4) = 0,
    @rf3 INT = 0, @valor3 DECIMAL(18,4) = 0,
    @rf4 INT = 0, @valor4 DECIMAL(18,4) = 0,
    @rf5 INT = 0, @valor5 DECIMAL(18,4) = 0,
    @rf6 INT = 0, @valor6 DECIMAL(18,4) = 0,
    @rf7 INT = 0, @valor7 DECIMAL(18,4) = 0
AS
BEGIN
    DELETE invListaDetalleRango WHERE codlis = @codlis AND codbus = @codbus
    INSERT INTO invListaDetalleRango (codlis, codbus, Rf1, Valor1, Rf2, Valor2, Rf3, Valor3, Rf4, Valor4, Rf5, Valor5, Rf6, Valor6, Rf7, Valor7)
    VALUES (@codlis, @codbus, @rf1, @valor1, @rf2, @valor2, @rf3, @valor3, @rf4, @valor4, @rf5, @valor5, @rf6, @valor6, @rf7, @valor7)
END
GO

CREATE PROCEDURE sp_InvBusca_Familia
    @codfam VARCHAR(50)
AS
BEGIN
    SET NOCOUNT ON
    SELECT TOP 1 codbus FROM InvArticulos WHERE codfam = @codfam
END
GO

CREATE PROCEDURE sp_InvBusca_SubFamilia
    @codfam VARCHAR(50),
    @codsub VARCHAR(50)
AS
BEGIN
    SET NOCOUNT ON
    SELECT TOP 1 codbus FROM InvArticulos WHERE codfam = @codfam AND codsub = @codsub
END
GO

-- ===================== Usage counts =====================

CREATE PROCEDURE sp_invBodega_uso
    @codbod INT
AS
BEGIN
    SET NOCOUNT ON
    SELECT (SELECT COUNT(*) FROM venDetalle WHERE codbod = @codbod) AS TOTVEN,
           (SELECT COUNT(*) FROM cotNotaPedidoDetalle WHERE codbod = @codbod)
         + (SELECT COUNT(*) FROM cotCotizacionDetalle WHERE codbod = @codbod) AS TOTCOT,
           (SELECT COUNT(*) FROM invEncabezado WHERE codbod = @codbod OR boddes = @codbod)
         + (SELECT COUNT(*) FROM InvStock WHERE codbod = @codbod AND saltot <> 0) AS TOTINV
END
GO

CREATE PROCEDURE sp_InvUnidad_uso
    @coduni INT
AS
BEGIN
    SET NOCOUNT ON
    -- Sales and quote lines use the unit of their article.
    SELECT (SELECT COUNT(*) FROM venDetalle d INNER JOIN InvArticulos a ON a.codbus = d.codbus WHERE a.coduni = @coduni) AS TOTVEN,
           (SELECT COUNT(*) FROM cotNotaPedidoDetalle d INNER JOIN InvArticulos a ON a.codbus = d.cod_articulo WHERE a.coduni = @coduni)
         + (SELECT COUNT(*) FROM cotCotizacionDetalle d INNER JOIN InvArticulos a ON a.codbus = d.cod_articulo WHERE a.coduni = @coduni) AS TOTCOT,
           (SELECT COUNT(*) FROM InvArticulos WHERE coduni = @coduni OR codunipro = @coduni) AS TOTINV
END
GO

CREATE PROCEDURE sp_conUnidadNegocio_uso
    @idunineg INT
AS
BEGIN
    SET NOCOUNT ON
    SELECT (SELECT COUNT(*) FROM venDetalle WHERE codcen = @idunineg) AS TOTVEN, 0 AS TOTCOT,
           (SELECT COUNT(*) FROM invEncabezado WHERE codcen = @idunineg)
         + (SELECT COUNT(*) FROM invDetalle WHERE codcen = @idunineg) AS TOTINV
END
GO

CREATE PROCEDURE sp_conMoneda_uso
    @codmon INT
AS
BEGIN
    SET NOCOUNT ON
    SELECT (SELECT COUNT(*) FROM venParidades WHERE codmon = @codmon) AS TOTVEN,
           (SELECT COUNT(*) FROM conParidades WHERE codmon = @codmon) AS TOTCOT,
           (SELECT COUNT(*) FROM invEncabezado WHERE codmon = @codmon)
         + (SELECT COUNT(*) FROM InvArticulos WHERE monori = @codmon) AS TOTINV
END
GO

CREATE PROCEDURE sp_venPago_uso
    @codpag INT
AS
BEGIN
    SET NOCOUNT ON
    SELECT (SELECT COUNT(*) FROM conCtacte WHERE codpag = CONVERT(VARCHAR(50), @codpag)) AS TOTVEN,
           0 AS TOTCOT,
           (SELECT COUNT(*) FROM invEncabezado WHERE codpag = @codpag) AS TOTINV
END
GO

CREATE PROCEDURE sp_venVendedores_uso
    @codven INT
AS
BEGIN
    SET NOCOUNT ON
    SELECT (SELECT COUNT(*) FROM conCtacte WHERE codven = @codven) AS TOTVEN,
           (SELECT COUNT(*) FROM cotNotaPedido WHERE codven = @codven) AS TOTCOT,
           0 AS TOTINV
END
GO

CREATE PROCEDURE sp_conCuentaCorriente_existe
    @rutcte INT
AS
BEGIN
    SET NOCOUNT ON
    SELECT (SELECT COUNT(*) FROM venEncabezado WHERE rutcte = @rutcte) AS TOTVEN,
           (SELECT COUNT(*) FROM cotNotaPedido WHERE cliente = @rutcte) AS TOTCOT,
           (SELECT COUNT(*) FROM invEncabezado WHERE rutcte = @rutcte) AS TOTINV
END
GO

-- ===================== Users and permissions =====================
-- Column order matters: login, nomusu, cargo, codcen, perfil, then the node flags (callers read by position).

CREATE PROCEDURE sp_InvPermisos_Modulo
    @login VARCHAR(20)
AS
BEGIN
    SET NOCOUNT ON
    SELECT u.login, u.nomusu, u.cargo, u.codcen, u.perfil,
           p.nodo001, p.nodo002, p.nodo003, p.nodo004, p.nodo005, p.nodo006, p.nodo007, p.nodo008, p.nodo009, p.nodo010,
           p.nodo011, p.nodo012, p.nodo013, p.nodo014, p.nodo015, p.nodo016, p.nodo017, p.nodo018, p.nodo019,
           p.nodo020, p.nodo021, p.nodo022, p.nodo023, p.nodo024, p.nodo025, p.nodo026, p.nodo027, p.nodo028,
           p.nodo029, p.nodo030, p.nodo031, p.nodo032, p.nodo033, p.nodo034, p.nodo035, p.nodo036, p.nodo037,
           p.nodo038, p.nodo039, p.nodo040, p.nodo041, p.nodo042, p.nodo043, p.nodo044, p.nodo045, p.nodo046,
           p.nodo047, p.nodo048, p.nodo049, p.nodo050, p.nodo051, p.nodo052, p.nodo053, p.nodo054, p.nodo055,
           p.nodo056, p.nodo057, p.nodo058, p.nodo059, p.nodo060, p.nodo061, p.nodo062, p.nodo063, p.nodo064,
           p.nodo065, p.nodo066, p.nodo067, p.nodo068, p.nodo069, p.nodo070, p.nodo071, p.nodo072, p.nodo073,
           p.nodo074, p.nodo075, p.nodo076, p.nodo077, p.nodo078, p.nodo079, p.nodo080, p.nodo081, p.nodo082,
           p.nodo083, p.nodo084, p.nodo085, p.nodo086, p.nodo087, p.nodo088, p.nodo089, p.nodo090, p.nodo091,
           p.nodo092, p.nodo093, p.nodo094, p.nodo095, p.nodo096, p.nodo097, p.nodo098, p.nodo099, p.nodo100,
           p.nodo101, p.nodo102, p.nodo103, p.nodo104, p.nodo105, p.nodo106, p.nodo107, p.nodo108, p.nodo109,
           p.nodo40, p.nodo41, p.nodo42, p.nodo43, p.nodo44, p.nodo45
    FROM Usuarios u
    INNER JOIN InvPerfiles p ON p.codigo = u.perfil
    WHERE u.login = @login
END
GO

CREATE PROCEDURE sp_VenPermisos_Modulo
    @login VARCHAR(20)
AS
BEGIN
    SET NOCOUNT ON
    SELECT u.login, u.nomusu, u.cargo, u.codcen, u.perfil,
           p.nodo001, p.nodo002, p.nodo003, p.nodo004, p.nodo005, p.nodo006, p.nodo007, p.nodo008, p.nodo009, p.nodo010,
           p.nodo011, p.nodo012, p.nodo013, p.nodo014, p.nodo015, p.nodo016, p.nodo017, p.nodo018, p.nodo019,
           p.nodo020, p.nodo021, p.nodo022, p.nodo023, p.nodo024, p.nodo025, p.nodo026, p.nodo027, p.nodo028,
           p.nodo029, p.nodo030, p.nodo031, p.nodo032, p.nodo033, p.nodo034, p.nodo035, p.nodo036, p.nodo037,
           p.nodo038, p.nodo039, p.nodo040, p.nodo041, p.nodo042, p.nodo043, p.nodo044, p.nodo045, p.nodo046,
           p.nodo047, p.nodo048, p.nodo049, p.nodo050, p.nodo051, p.nodo052, p.nodo053, p.nodo054, p.nodo055,
           p.nodo056, p.nodo057, p.nodo058, p.nodo059, p.nodo060, p.nodo061, p.nodo062, p.nodo063, p.nodo064,
           p.nodo065, p.nodo066, p.nodo067, p.nodo068, p.nodo069, p.nodo070, p.nodo071, p.nodo072, p.nodo073,
           p.nodo074, p.nodo075, p.nodo076, p.nodo077, p.nodo078, p.nodo079, p.nodo080, p.nodo081, p.nodo082,
           p.nodo083, p.nodo084, p.nodo085, p.nodo086, p.nodo087, p.nodo088, p.nodo089, p.nodo090, p.nodo091,
           p.nodo092, p.nodo093, p.nodo094, p.nodo095, p.nodo096, p.nodo097, p.nodo098, p.nodo099, p.nodo100,
           p.nodo101, p.nodo102, p.nodo103, p.nodo104, p.nodo105, p.nodo106, p.nodo107, p.nodo108, p.nodo109,
           p.nodo110, p.nodo111, p.nodo112, p.nodo113, p.nodo114, p.nodo115, p.nodo116, p.nodo117, p.nodo118,
           p.nodo119, p.nodo120, p.nodo121, p.nodo122, p.nodo123, p.nodo124, p.nodo125, p.nodo126, p.nodo127,
           p.nodo128, p.nodo129, p.nodo130, p.nodo131
    FROM Usuarios u
    INNER JOIN VenPerfiles p ON p.codigo = (CASE WHEN ISNULL(u.perfilven, '') = '' THEN u.perfil ELSE u.perfilven END)
    WHERE u.login = @login
END
GO

CREATE PROCEDURE sp_InvPerfiles_Sel_All
AS
BEGIN
    SET NOCOUNT ON
    SELECT codigo AS Codigo, nombre AS Nombre FROM InvPerfiles ORDER BY codigo
END
GO
-- ===================== Sales: price lists, locals, vendors, payment terms =====================

CREATE PROCEDURE Sp_VenListaDetalle_Sel
    @codlis INT,
    @codbus VARCHAR(30),
    @tipo INT = 2
AS
BEGIN
    SET NOCOUNT ON
    SELECT a.codbus, a.nomart, ISNULL(l.prelis, 0) AS prelis
    FROM InvArticulos a
    LEFT JOIN VenListaDetalle l ON l.codbus = a.codbus AND l.codlis = @codlis
    WHERE a.codbus = @codbus
END
GO

CREATE PROCEDURE Sp_VenActualiza_Precio
    @codlis INT,
    @codbus VARCHAR(30),
    @prelis DECIMAL(18,4),
    @tipo INT = 2
AS
BEGIN
    -- In a range list the price is the first range's (Valor1).
    IF EXISTS (SELECT 1 FROM InvListaEncabezadoRango WHERE codlis = @codlis)
    BEGIN
        IF EXISTS (SELECT 1 FROM invListaDetalleRango WHERE codlis = @codlis AND codbus = @codbus)
            UPDATE invListaDetalleRango SET Valor1 = @prelis WHERE codlis = @codlis AND codbus = @codbus
        ELSE
            INSERT INTO invListaDetalleRango (codlis, codbus, Valor1) VALUES (@codlis, @codbus, @prelis)
    END
    ELSE IF EXISTS (SELECT 1 FROM VenListaDetalle WHERE codlis = @codlis AND codbus = @codbus)
        UPDATE VenListaDetalle SET prelis = @prelis WHERE codlis = @codlis AND codbus = @codbus
    ELSE
        INSERT INTO VenListaDetalle (codlis, codbus, prelis, glosa, tipo) VALUES (@codlis, @codbus, @prelis, '', @tipo)
END
GO

CREATE PROCEDURE Sp_venListaEncabezado_Ins
    @codlis INT,
    @nomlis VARCHAR(100),
    @fecini DATETIME,
    @fecfin DATETIME,
    @tipo INT = 2
AS
BEGIN
    IF EXISTS (SELECT 1 FROM VenListaEncabezado WHERE codlis = @codlis)
        UPDATE VenListaEncabezado SET nomlis = @nomlis, fecini = @fecini, fecfin = @fecfin, tipo = @tipo WHERE codlis = @codlis
    ELSE
        INSERT INTO VenListaEncabezado (codlis, nomlis, fecini, fecfin, tipo) VALUES (@codlis, @nomlis, @fecini, @fecfin, @tipo)
    -- Kept in InvListaEncabezado as well, with the range lists, where ClsListaPrecio.Folio finds the last code.
    DELETE InvListaEncabezado WHERE codlis = @codlis
    INSERT INTO InvListaEncabezado (codlis, nomlis, fecini, fecfin, fecing, fecmod) VALUES (@codlis, @nomlis, @fecini, @fecfin, GETDATE(), GETDATE())
END
GO

CREATE PROCEDURE Sp_venListaEncabezadoRango_Ins
    @codlis INT,
    @nomlis VARCHAR(100),
    @fecini DATETIME,
    @fecfin DATETIME,
    @tipo INT = 2,
    @rf INT = 0,
    @valor INT = 0,
    @login VARCHAR(20) = ''
AS
BEGIN
    IF EXISTS (SELECT 1 FROM InvListaEncabezadoRango WHERE codlis = @codlis)
        UPDATE InvListaEncabezadoRango
        SET nomlis = @nomlis, fecini = @fecini, fecfin = @fecfin, tipo = @tipo, rf = @rf, valor = @valor,
            logmod = @login, fecmod = GETDATE()
        WHERE codlis = @codlis
    ELSE
        INSERT INTO InvListaEncabezadoRango (codlis, nomlis, fecini, fecfin, tipo, rf, valor, loging, fecing, logmod, fecmod)
        VALUES (@codlis, @nomlis, @fecini, @fecfin, @tipo, @rf, @valor, @login, GETDATE(), @login, GETDATE())
    -- InvListaEncabezado keeps every inventory list, where ClsListaPrecio.Folio finds the last code.
    DELETE InvListaEncabezado WHERE codlis = @codlis
    INSERT INTO InvListaEncabezado (codlis, nomlis, fecini, fecfin, loging, fecing, logmod, fecmod)
    SELECT codlis, nomlis, fecini, fecfin, loging, fecing, logmod, fecmod FROM InvListaEncabezadoRango WHERE codlis = @codlis
END
GO

CREATE PROCEDURE Sp_VenListaDetalle_Ins
    @codlis INT,
    @codbus VARCHAR(30),
    @prelis DECIMAL(18,4),
    @glosa VARCHAR(100) = '',
    @tipo INT = 2
AS
BEGIN
    DELETE VenListaDetalle WHERE codlis = @codlis AND codbus = @codbus
    INSERT INTO VenListaDetalle (codlis, codbus, prelis, glosa, tipo) VALUES (@codlis, @codbus, @prelis, @glosa, @tipo)
END
GO

CREATE PROCEDURE Sp_VenListaEncabezado_Del
    @codlis INT,
    @tipo INT = 2
AS
BEGIN
    DELETE VenListaDetalle WHERE codlis = @codlis
    DELETE VenListaEncabezado WHERE codlis = @codlis
    DELETE invListaDetalleRango WHERE codlis = @codlis
    DELETE InvListaEncabezadoRango WHERE codlis = @codlis
    DELETE InvListaEncabezado WHERE codlis = @codlis
END
GO

CREATE PROCEDURE sp_VenInforme_ListaPrecio
    @codlist INT,
    @tipo INT = 2
AS
BEGIN
    SET NOCOUNT ON
    SELECT a.codbus, a.nomart, a.codfam, a.codsub, a.codart, a.codbar,
           ISNULL(r.Rf1, 0) AS rf1, ISNULL(r.Rf2, 0) AS rf2, ISNULL(r.Rf3, 0) AS rf3, ISNULL(r.Rf4, 0) AS rf4,
           ISNULL(r.Rf5, 0) AS rf5, ISNULL(r.Rf6, 0) AS rf6, ISNULL(r.Rf7, 0) AS rf7,
           ISNULL(r.Valor1, ISNULL(l.prelis, 0)) AS valor1, ISNULL(r.Valor2, 0) AS valor2, ISNULL(r.Valor3, 0) AS valor3,
           ISNULL(r.Valor4, 0) AS valor4, ISNULL(r.Valor5, 0) AS valor5, ISNULL(r.Valor6, 0) AS valor6,
           ISNULL(r.Valor7, 0) AS valor7,
           ISNULL(f.nomfam, '') AS nomfam, ISNULL(s.nomsub, '') AS nomsub
    FROM InvArticulos a
    LEFT JOIN invListaDetalleRango r ON r.codbus = a.codbus AND r.codlis = @codlist
    LEFT JOIN VenListaDetalle l ON l.codbus = a.codbus AND l.codlis = @codlist
    LEFT JOIN InvFamilia f ON f.codfam = a.codfam
    LEFT JOIN InvSubFamilia s ON s.codfam = a.codfam AND s.codsub = a.codsub
    WHERE r.codlis IS NOT NULL OR l.codlis IS NOT NULL
    ORDER BY a.codfam, a.codsub, a.codbus
END
GO

CREATE PROCEDURE sp_VenLocal_Sel
    @codloc INT
AS
BEGIN
    SET NOCOUNT ON
    SELECT codloc, nomloc, emaloc FROM VenLocales WHERE codloc = @codloc
END
GO

CREATE PROCEDURE sp_Local_Ins
    @codloc INT, @nomloc VARCHAR(100), @encargado VARCHAR(100) = ''
AS
BEGIN
    INSERT INTO VenLocales (codloc, nomloc, emaloc) VALUES (@codloc, @nomloc, @encargado)
END
GO

CREATE PROCEDURE sp_Local_Up
    @codloc INT, @nomloc VARCHAR(100), @encargado VARCHAR(100) = ''
AS
BEGIN
    UPDATE VenLocales SET nomloc = @nomloc, emaloc = @encargado WHERE codloc = @codloc
END
GO

CREATE PROCEDURE sp_Local_Del
    @codloc INT
AS
BEGIN
    DELETE VenLocales WHERE codloc = @codloc
END
GO

CREATE PROCEDURE sp_venLocal_Ins
    @codloc INT, @nomloc VARCHAR(100), @encargado VARCHAR(100) = ''
AS
BEGIN
    INSERT INTO VenLocales (codloc, nomloc, emaloc) VALUES (@codloc, @nomloc, @encargado)
END
GO

CREATE PROCEDURE sp_venLocal_Up
    @codloc INT, @nomloc VARCHAR(100), @encargado VARCHAR(100) = ''
AS
BEGIN
    UPDATE VenLocales SET nomloc = @nomloc, emaloc = @encargado WHERE codloc = @codloc
END
GO

CREATE PROCEDURE sp_venLocal_Del
    @codloc INT
AS
BEGIN
    DELETE VenLocales WHERE codloc = @codloc
END
GO

CREATE PROCEDURE sp_Vendedores_Sel
    @codven INT
AS
BEGIN
    SET NOCOUNT ON
    SELECT codven, nomven, comision, codloc, cargo, fono1, fono2, celu, fax, email
    FROM VenVendedores
    WHERE codven = @codven
END
GO

CREATE PROCEDURE sp_Vendedores_Ins
    @codven INT, @nomven VARCHAR(100), @comision DECIMAL(18,4) = 0, @codloc INT = 0,
    @cargo VARCHAR(100) = '', @fono1 VARCHAR(50) = '', @fono2 VARCHAR(50) = '', @celu VARCHAR(50) = '',
    @fax VARCHAR(50) = '', @email VARCHAR(100) = ''
AS
BEGIN
    INSERT INTO VenVendedores (codven, nomven, comision, codloc, cargo, fono1, fono2, celu, fax, email)
    VALUES (@codven, @nomven, @comision, @codloc, @cargo, @fono1, @fono2, @celu, @fax, @email)
END
GO

CREATE PROCEDURE sp_Vendedores_Up
    @codven INT, @nomven VARCHAR(100), @comision DECIMAL(18,4) = 0, @codloc INT = NULL,
    @cargo VARCHAR(100) = NULL, @fono1 VARCHAR(50) = NULL, @fono2 VARCHAR(50) = NULL, @celu VARCHAR(50) = NULL,
    @fax VARCHAR(50) = NULL, @email VARCHAR(100) = NULL
AS
BEGIN
    UPDATE VenVendedores
    SET nomven = @nomven, comision = @comision, codloc = ISNULL(@codloc, codloc), cargo = ISNULL(@cargo, cargo),
        fono1 = ISNULL(@fono1, fono1), fono2 = ISNULL(@fono2, fono2), celu = ISNULL(@celu, celu),
        fax = ISNULL(@fax, fax), email = ISNULL(@email, email)
    WHERE codven = @codven
END
GO

CREATE PROCEDURE sp_Vendedores_Del
    @codven INT
AS
BEGIN
    DELETE VenVendedores WHERE codven = @codven
END
GO

CREATE PROCEDURE sp_venVendedores_Sel
    @codven INT
AS
BEGIN
    SET NOCOUNT ON
    SELECT codven, nomven, comision, codloc FROM VenVendedores WHERE codven = @codven
END
GO

CREATE PROCEDURE sp_venVendedores_Ins
    @codven INT, @nomven VARCHAR(100), @comision DECIMAL(18,4) = 0, @codloc INT = 0
AS
BEGIN
    INSERT INTO VenVendedores (codven, nomven, comision, codloc) VALUES (@codven, @nomven, @comision, @codloc)
END
GO

CREATE PROCEDURE sp_venVendedores_Up
    @codven INT, @nomven VARCHAR(100), @comision DECIMAL(18,4) = 0, @codloc INT = 0
AS
BEGIN
    UPDATE VenVendedores SET nomven = @nomven, comision = @comision, codloc = @codloc WHERE codven = @codven
END
GO

CREATE PROCEDURE sp_venVendedores_Del
    @codven INT
AS
BEGIN
    DELETE VenVendedores WHERE codven = @codven
END
GO

CREATE PROCEDURE sp_VenCondicionPago_Sel
    @codpag INT = 0,
    @nompag VARCHAR(100) = ''
AS
BEGIN
    SET NOCOUNT ON
    SELECT codpag, nompag FROM VenCondicionPago
    WHERE (ISNULL(@codpag, 0) = 0 OR codpag = @codpag)
      AND (ISNULL(@nompag, '') = '' OR nompag LIKE '%' + @nompag + '%')
    ORDER BY codpag
END
GO

-- ===================== Customers, geography, company =====================

-- FrmClientes and FrmProveedores call these three with the same arguments (0, 99999999, 1), so the
-- lists hold every account in the RUT range, whatever its type.
CREATE PROCEDURE sp_ConCuentaCorriente_Extendido
    @rutini INT = 0, @rutfin INT = 99999999, @tipo INT = 1
AS
BEGIN
    SET NOCOUNT ON
    SELECT c.rutcte, c.digcte, c.nomcte, c.gircte, c.dircte, ISNULL(m.descripcion, '') AS comuna, c.ciudad,
           c.foncte1, c.foncte2, c.faxcte1, c.emacte, c.codpag, c.plapag, c.maxcred, c.status, c.coment
    FROM conCtacte c
    LEFT JOIN PriComuna m ON m.IdComuna = c.comcte
    WHERE c.rutcte BETWEEN @rutini AND @rutfin
    ORDER BY c.nomcte
END
GO

CREATE PROCEDURE sp_ConCuentaCorriente_Contactos
    @rutini INT = 0, @rutfin INT = 99999999, @tipo INT = 1
AS
BEGIN
    SET NOCOUNT ON
    SELECT c.rutcte, c.digcte, c.nomcte, k.codsuc, k.codcon, k.nomcon, k.carcon, k.dircon, k.emacon,
           k.foncon1, k.foncon2, k.faxcon1, k.coment
    FROM conCtacte c
    INNER JOIN conContactos k ON k.rutcte = c.rutcte
    WHERE c.rutcte BETWEEN @rutini AND @rutfin
    ORDER BY c.nomcte, k.codcon
END
GO

CREATE PROCEDURE sp_ConCuentaCorriente_Despachos
    @rutini INT = 0, @rutfin INT = 99999999, @tipo INT = 1
AS
BEGIN
    SET NOCOUNT ON
    -- Branches and the dispatch addresses that FrmDirDespacho keeps (codsuc 0).
    SELECT c.rutcte, c.digcte, c.nomcte, s.codsuc, s.nomsuc, s.dirsuc, s.dirdes, s.ciudad, s.fonsuc, s.faxsuc
    FROM conCtacte c
    INNER JOIN ConSucursales s ON s.rutcte = c.rutcte
    WHERE c.rutcte BETWEEN @rutini AND @rutfin
    UNION ALL
    SELECT c.rutcte, c.digcte, c.nomcte, 0, 'DESPACHO', '', d.dirdes, ISNULL(ci.Ciudad, ''), '', ''
    FROM conCtacte c
    INNER JOIN conDirecciones d ON d.rutcte = c.rutcte
    LEFT JOIN Ciudad ci ON ci.Id = d.ciudes
    WHERE c.rutcte BETWEEN @rutini AND @rutfin
    ORDER BY 3, 1, 4
END
GO

CREATE PROCEDURE sp_solRegCiuCom_Sel
    @idcomuna INT
AS
BEGIN
    SET NOCOUNT ON
    SELECT r.Id AS Id_Region, r.Region, ci.Id AS Id_Ciudad, ci.Ciudad, c.Id AS Id_Comuna, c.Comuna
    FROM Comuna c
    LEFT JOIN Ciudad ci ON ci.Id = c.Id_ciudad
    LEFT JOIN Region r ON r.Id = c.Id_region
    WHERE c.Id = @idcomuna
END
GO

CREATE PROCEDURE sp_Registro_Sel
    @rut VARCHAR(20) = NULL
AS
BEGIN
    SET NOCOUNT ON
    SELECT TOP 1 r.idcomuna, r.empresa, r.rutemp, r.digemp, r.diremp, r.regemp, r.ciudad, r.fonemp1, r.faxemp1,
           r.emaemp, r.giremp, ISNULL(c.descripcion, '') AS Comuna, r.imagen1, r.codigo_postal, r.codigo_actividad,
           r.nombre_rep, r.rut_rep, r.dv_rep, r.giro, r.oficina_sii, r.fecha_resol, r.numero_resol, r.observaciones,
           r.nombre_fantasia, r.rut_firmante, r.fecha_resol_bol, r.numero_resol_bol, r.nombre_Acepta,
           r.codigosii, r.codsuc
    FROM Registro r
    LEFT JOIN PriComuna c ON c.IdComuna = r.idcomuna
    WHERE ISNULL(@rut, '') = '' OR CONVERT(VARCHAR(20), r.rutemp) = @rut
END
GO

-- ===================== Reports =====================
-- Inventory documents: coddoc 1 entrada, 2 consumo, 3 traspaso, 4 devolucion, 6 orden de compra, 8 solicitud (grudoc 1).

CREATE PROCEDURE sp_invConsumoListar
    @tipo INT = 0, @coduninegi INT = 0, @coduninegf INT = 999999, @fecini DATETIME, @fecfin DATETIME,
    @numdoci BIGINT = 0, @numdocf BIGINT = 999999999, @codbusi VARCHAR(100) = '', @codbusf VARCHAR(100) = 'ZZZZZZZZZZ',
    @codsubi VARCHAR(50) = '', @codsubf VARCHAR(50) = 'ZZZZZZZZZZ', @codfami VARCHAR(50) = '', @codfamf VARCHAR(50) = 'ZZZZZZZZZZ',
    @codbodi INT = 0, @codbodf INT = 9999, @itemini INT = 0, @itemfin INT = 999999
AS
BEGIN
    -- @tipo: 2 consumos, 4 devoluciones, 0 both (FrmInformeConsumos). Rows come by article, the report's group.
    SET NOCOUNT ON
    SELECT CASE e.coddoc WHEN 2 THEN 'CONSUMO' ELSE 'DEVOLUCION' END AS Tipo, e.numinv AS Numero, e.fecdoc AS Fecha,
           d.codbod AS [Cod. Bodega], ISNULL(b.nombod, '') AS [Des. Bodega],
           e.codcen AS [Cod. U.Negocio], ISNULL(n.descripcion, '') AS [Des. U. Negocio],
           d.codbus AS Codigo, a.nomart AS Descripcion, ISNULL(u.abruni, '') AS UM, d.cantidad AS Cantidad,
           d.costo AS Costo, d.cantidad * d.costo AS [Total costo], e.glosa AS Referencia, e.docref1 AS [Num. Ref.],
           d.item AS [Item de gasto], a.codfam AS [Cod. Familia], a.codsub AS [Cod. SubFamilia], a.codart AS [Cod. Articulo],
           1 AS grudoc, e.coddoc, ISNULL(i.descripcion, '') AS [Des. Item]
    FROM invDetalle d
    INNER JOIN invEncabezado e ON e.coddoc = d.coddoc AND e.numinv = d.numinv
    INNER JOIN InvArticulos a ON a.codbus = d.codbus
    LEFT JOIN InvBodega b ON b.codbod = d.codbod
    LEFT JOIN conUnidadNegocio n ON n.idunineg = e.codcen
    LEFT JOIN InvUnidadMedida u ON u.coduni = a.coduni
    LEFT JOIN ConItem i ON i.codigo = d.item
    WHERE ((@tipo = 0 AND e.coddoc IN (2, 4)) OR (@tipo IN (2, 4) AND e.coddoc = @tipo))
      AND e.codcen BETWEEN @coduninegi AND @coduninegf
      AND e.fecdoc >= @fecini AND e.fecdoc < DATEADD(day, 1, @fecfin)
      AND e.numinv BETWEEN @numdoci AND @numdocf
      AND d.codbus BETWEEN @codbusi AND @codbusf
      AND a.codsub BETWEEN @codsubi AND @codsubf
      AND a.codfam BETWEEN @codfami AND @codfamf
      AND d.codbod BETWEEN @codbodi AND @codbodf
      AND d.item BETWEEN @itemini AND @itemfin
    ORDER BY d.codbus, e.fecdoc, e.numinv, d.numlin
END
GO

CREATE PROCEDURE sp_invListado_Articulos
    @codfami VARCHAR(10), @codfamf VARCHAR(10), @codsubi VARCHAR(10), @codsubf VARCHAR(10)
AS
BEGIN
    SET NOCOUNT ON
    SELECT a.nomart, a.codbus, a.coduni, ISNULL(u.abruni, '') AS abruni, a.precio,
           CONVERT(INT, a.stomin) AS stomin, CONVERT(INT, a.stomax) AS stomax, a.stogen, CONVERT(INT, a.costo) AS Costo_art,
           ISNULL(f.nomfam, '') AS nomfam, ISNULL(s.nomsub, '') AS nomsub, ISNULL(u.nomuni, '') AS nomuni,
           a.codfam, a.codsub, a.codart, a.codbar
    FROM InvArticulos a
    LEFT JOIN InvUnidadMedida u ON u.coduni = a.coduni
    LEFT JOIN InvFamilia f ON f.codfam = a.codfam
    LEFT JOIN InvSubFamilia s ON s.codfam = a.codfam AND s.codsub = a.codsub
    WHERE (@codfami = '*' OR a.codfam >= @codfami) AND (@codfamf = '*' OR a.codfam <= @codfamf)
      AND (@codsubi = '*' OR a.codsub >= @codsubi) AND (@codsubf = '*' OR a.codsub <= @codsubf)
    ORDER BY a.codfam, a.codsub, a.codbus
END
GO

-- Ledger of each article: an opening row dated 01-01-1900 (alias SIN ALIAS, which the reports print as INICIAL) with
-- the stock and value of the documents before @fechai, then the period's movements with the running stock and saldo
-- (previous + entrada - salida; value = quantity x cost). @bodega '0' takes every warehouse (a transfer is then both).
CREATE PROCEDURE sp_invAuxiliar_Existencia_Stim
    @fechai DATETIME, @fechaf DATETIME, @codbusi VARCHAR(30), @codbusf VARCHAR(30),
    @famini VARCHAR(10), @famfin VARCHAR(10), @subini VARCHAR(10), @subfin VARCHAR(10), @bodega VARCHAR(10) = '0'
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @bod INT
    SET @bod = CONVERT(INT, ISNULL(NULLIF(@bodega, ''), '0'))
    SELECT d.codbus, d.coddoc, d.fecdoc, d.numinv, d.numlin, d.preuni, d.costo, d.codbod, e.fecing, a.nomart, ISNULL(u.abruni, '') AS abruni,
           CASE WHEN d.coddoc IN (1, 4) OR (d.coddoc = 3 AND (@bod = 0 OR e.boddes = @bod)) THEN 1 ELSE 0 END AS ent,
           CASE WHEN d.coddoc = 2 OR (d.coddoc = 3 AND (@bod = 0 OR d.codbod = @bod)) THEN 1 ELSE 0 END AS sal,
           d.cantidad, d.cantidadalt
    INTO #mov
    FROM invDetalle d
    INNER JOIN invEncabezado e ON e.coddoc = d.coddoc AND e.numinv = d.numinv
    INNER JOIN InvArticulos a ON a.codbus = d.codbus
    LEFT JOIN InvUnidadMedida u ON u.coduni = a.coduni
    WHERE d.coddoc IN (1, 2, 3, 4) AND d.fecdoc < DATEADD(day, 1, @fechaf)
      AND d.codbus BETWEEN @codbusi AND @codbusf AND a.codfam BETWEEN @famini AND @famfin AND a.codsub BETWEEN @subini AND @subfin
      AND (@bod = 0 OR d.codbod = @bod OR (d.coddoc = 3 AND e.boddes = @bod))
    SELECT codbus, MAX(nomart) AS nomart, MAX(abruni) AS abruni, MAX(CASE WHEN fecdoc >= @fechai THEN 1 ELSE 0 END) AS conmov,
           SUM(CASE WHEN fecdoc < @fechai THEN (ent - sal) * cantidad ELSE 0 END) AS stock,
           SUM(CASE WHEN fecdoc < @fechai THEN (ent - sal) * cantidad * costo ELSE 0 END) AS saldo,
           SUM(CASE WHEN fecdoc < @fechai THEN (ent - sal) * cantidadalt ELSE 0 END) AS stockalt
    INTO #ini FROM #mov GROUP BY codbus
    SELECT r.coddoc, r.numinv, r.numlin, SUM((m.ent - m.sal) * m.cantidad) AS stock, SUM((m.ent - m.sal) * m.cantidad * m.costo) AS saldo,
           SUM((m.ent - m.sal) * m.cantidadalt) AS stockalt
    INTO #run
    FROM #mov r
    INNER JOIN #mov m ON m.codbus = r.codbus AND m.fecdoc >= @fechai
     AND (m.fecdoc < r.fecdoc OR (m.fecdoc = r.fecdoc AND (m.coddoc < r.coddoc OR (m.coddoc = r.coddoc
          AND (m.numinv < r.numinv OR (m.numinv = r.numinv AND m.numlin <= r.numlin))))))
    WHERE r.fecdoc >= @fechai
    GROUP BY r.coddoc, r.numinv, r.numlin
    SELECT m.codbus, 1 AS grudoc, m.coddoc, m.fecdoc, m.numinv, m.nomart, m.abruni, m.ent * m.cantidad AS entrada, m.sal * m.cantidad AS salida,
           m.preuni, m.costo, CONVERT(BIGINT, m.ent * m.cantidad * m.costo) AS debe, CONVERT(BIGINT, m.sal * m.cantidad * m.costo) AS haber,
           CASE m.coddoc WHEN 1 THEN 'ENT' WHEN 2 THEN 'CON' WHEN 3 THEN 'TRA' ELSE 'DEV' END AS alias_doc,
           CASE WHEN m.ent = 1 THEN '+' ELSE '-' END AS operac, i.stock + r.stock AS stock, CONVERT(BIGINT, i.saldo + r.saldo) AS saldo,
           m.fecing, CONVERT(BIGINT, m.coddoc) AS orden, 0 AS sistema, m.fecing AS horadoc, m.fecdoc AS fecha,
           CONVERT(BIGINT, m.numlin) AS linea, CONVERT(BIGINT, m.numinv) AS orden2, m.ent * m.cantidadalt AS entradaalt,
           CONVERT(BIGINT, m.numlin) AS num_linea, m.sal * m.cantidadalt AS salidaalt, i.stockalt + r.stockalt AS stockalt, m.codbod AS bodega
    FROM #mov m
    INNER JOIN #run r ON r.coddoc = m.coddoc AND r.numinv = m.numinv AND r.numlin = m.numlin
    INNER JOIN #ini i ON i.codbus = m.codbus
    UNION ALL
    SELECT codbus, 1, 0, CONVERT(DATETIME, '01-01-1900', 105), 0, nomart, abruni,
           CASE WHEN stock > 0 THEN stock ELSE 0 END, CASE WHEN stock < 0 THEN 0 - stock ELSE 0 END,
           0, CASE WHEN stock = 0 THEN 0 ELSE saldo * 1.0 / stock END,
           CONVERT(BIGINT, CASE WHEN saldo > 0 THEN saldo ELSE 0 END), CONVERT(BIGINT, CASE WHEN saldo < 0 THEN 0 - saldo ELSE 0 END),
           'SIN ALIAS', '+', stock, CONVERT(BIGINT, saldo), CONVERT(DATETIME, '01-01-1900', 105), CONVERT(BIGINT, 0), 0,
           CONVERT(DATETIME, '01-01-1900', 105), CONVERT(DATETIME, '01-01-1900', 105), CONVERT(BIGINT, 0), CONVERT(BIGINT, 0),
           CASE WHEN stockalt > 0 THEN stockalt ELSE 0 END, CONVERT(BIGINT, 0), CASE WHEN stockalt < 0 THEN 0 - stockalt ELSE 0 END, stockalt, @bod
    FROM #ini WHERE conmov = 1 OR stock <> 0 OR saldo <> 0
    ORDER BY codbus, fecdoc, orden, orden2, linea
    DROP TABLE #mov
    DROP TABLE #ini
    DROP TABLE #run
END
GO

CREATE PROCEDURE sp_invAuxiliar_Existencia
    @fechai DATETIME, @fechaf DATETIME, @codbusi VARCHAR(30), @codbusf VARCHAR(30),
    @famini VARCHAR(10), @famfin VARCHAR(10), @subini VARCHAR(10), @subfin VARCHAR(10), @bodega VARCHAR(10) = '0'
AS
BEGIN
    EXEC sp_invAuxiliar_Existencia_Stim @fechai, @fechaf, @codbusi, @codbusf, @famini, @famfin, @subini, @subfin, @bodega
END
GO

-- As sp_invAuxiliar_Existencia_Stim, by family and sub-family; the opening row's alias is INICIAL (the report sums
-- its stock as the opening stock). @stock 2 keeps only the articles whose stock at @fecfin is negative.
CREATE PROCEDURE sp_invAuxiliar_Existencia_Stim_StockValorizado
    @fecini DATETIME, @fecfin DATETIME, @codbusi VARCHAR(30), @codbusf VARCHAR(30),
    @famini VARCHAR(10), @famfin VARCHAR(10), @subini VARCHAR(10), @subfin VARCHAR(10),
    @bodega INT = 0, @tipo INT = 0, @fecha DATETIME = NULL, @resumen INT = 1, @StockCero INT = 0, @stock INT = 0
AS
BEGIN
    SET NOCOUNT ON
    SET @bodega = ISNULL(@bodega, 0)
    SELECT d.codbus, d.coddoc, d.fecdoc, d.numinv, d.numlin, d.preuni, d.costo, a.nomart, ISNULL(u.abruni, '') AS abruni,
           a.codfam, ISNULL(f.nomfam, '') AS nomfam, a.codsub, ISNULL(s.nomsub, '') AS nomsub,
           CASE WHEN d.coddoc IN (1, 4) OR (d.coddoc = 3 AND (@bodega = 0 OR e.boddes = @bodega)) THEN 1 ELSE 0 END AS ent,
           CASE WHEN d.coddoc = 2 OR (d.coddoc = 3 AND (@bodega = 0 OR d.codbod = @bodega)) THEN 1 ELSE 0 END AS sal, d.cantidad
    INTO #mov
    FROM invDetalle d
    INNER JOIN invEncabezado e ON e.coddoc = d.coddoc AND e.numinv = d.numinv
    INNER JOIN InvArticulos a ON a.codbus = d.codbus
    LEFT JOIN InvUnidadMedida u ON u.coduni = a.coduni
    LEFT JOIN InvFamilia f ON f.codfam = a.codfam
    LEFT JOIN InvSubFamilia s ON s.codfam = a.codfam AND s.codsub = a.codsub
    WHERE d.coddoc IN (1, 2, 3, 4) AND d.fecdoc < DATEADD(day, 1, @fecfin)
      AND d.codbus BETWEEN @codbusi AND @codbusf AND a.codfam BETWEEN @famini AND @famfin AND a.codsub BETWEEN @subini AND @subfin
      AND (@bodega = 0 OR d.codbod = @bodega OR (d.coddoc = 3 AND e.boddes = @bodega))
    SELECT codbus, MAX(nomart) AS nomart, MAX(abruni) AS abruni, MAX(codfam) AS codfam, MAX(nomfam) AS nomfam, MAX(codsub) AS codsub,
           MAX(nomsub) AS nomsub, MAX(CASE WHEN fecdoc >= @fecini THEN 1 ELSE 0 END) AS conmov, SUM((ent - sal) * cantidad) AS final,
           SUM(CASE WHEN fecdoc < @fecini THEN (ent - sal) * cantidad ELSE 0 END) AS stock,
           SUM(CASE WHEN fecdoc < @fecini THEN (ent - sal) * cantidad * costo ELSE 0 END) AS saldo
    INTO #ini FROM #mov GROUP BY codbus
    SELECT r.coddoc, r.numinv, r.numlin, SUM((m.ent - m.sal) * m.cantidad) AS stock, SUM((m.ent - m.sal) * m.cantidad * m.costo) AS saldo
    INTO #run
    FROM #mov r
    INNER JOIN #mov m ON m.codbus = r.codbus AND m.fecdoc >= @fecini
     AND (m.fecdoc < r.fecdoc OR (m.fecdoc = r.fecdoc AND (m.coddoc < r.coddoc OR (m.coddoc = r.coddoc
          AND (m.numinv < r.numinv OR (m.numinv = r.numinv AND m.numlin <= r.numlin))))))
    WHERE r.fecdoc >= @fecini
    GROUP BY r.coddoc, r.numinv, r.numlin
    SELECT m.codbus, 1 AS grudoc, m.coddoc, m.fecdoc, m.numinv, m.nomart, m.abruni, m.preuni, m.ent * m.cantidad AS entrada, m.cantidad,
           m.costo, m.sal * m.cantidad AS salida, i.saldo + r.saldo AS saldo, 0 AS estado,
           CASE m.coddoc WHEN 1 THEN 'ENT' WHEN 2 THEN 'CON' WHEN 3 THEN 'TRA' ELSE 'DEV' END AS alias_doc,
           CASE WHEN m.ent = 1 THEN '+' ELSE '-' END AS operac, i.stock + r.stock AS stock,
           m.ent * m.cantidad * m.costo AS debe, m.sal * m.cantidad * m.costo AS haber,
           m.codfam, m.nomfam, m.codsub, m.nomsub, m.numlin AS linea, m.fecdoc AS fecha, m.coddoc AS orden, m.numinv AS orden2
    FROM #mov m
    INNER JOIN #run r ON r.coddoc = m.coddoc AND r.numinv = m.numinv AND r.numlin = m.numlin
    INNER JOIN #ini i ON i.codbus = m.codbus
    WHERE @stock <> 2 OR i.final < 0
    UNION ALL
    SELECT codbus, 1, 0, CONVERT(DATETIME, '01-01-1900', 105), 0, nomart, abruni, 0, 0, stock,
           CASE WHEN stock = 0 THEN 0 ELSE saldo * 1.0 / stock END, 0, saldo, 0, 'INICIAL', '+', stock,
           CASE WHEN saldo > 0 THEN saldo ELSE 0 END, CASE WHEN saldo < 0 THEN 0 - saldo ELSE 0 END,
           codfam, nomfam, codsub, nomsub, 0, CONVERT(DATETIME, '01-01-1900', 105), 0, 0
    FROM #ini WHERE (conmov = 1 OR stock <> 0 OR saldo <> 0) AND (@stock <> 2 OR final < 0)
    ORDER BY codfam, codsub, codbus, fecdoc, orden, orden2, linea
    DROP TABLE #mov
    DROP TABLE #ini
    DROP TABLE #run
END
GO

-- @Documento 3 or 4: guides of that code (tipo between @tipoIni and @tipoFin); 1: consumptions (2) and returns (4)
-- for the Consumos_y_Devoluciones page. Rows come by business unit, then (page 3) by item. With 3 and guide type 1
-- (sales) in range, the sales dispatch guides (SII code 52) saved in venEncabezado come too, their code being 52.
CREATE PROCEDURE sp_invConsumos_Inf
    @numdoci BIGINT, @numdocf BIGINT, @coduninegi INT, @coduninegf INT, @emisioni DATETIME, @emisionf DATETIME,
    @codbusi VARCHAR(200), @codbusf VARCHAR(200), @codfami VARCHAR(200), @codfamf VARCHAR(200),
    @codsubi VARCHAR(200), @codsubf VARCHAR(200), @Documento INT = 2, @tipoIni INT = 0, @tipoFin INT = 999,
    @sucorigen INT = 0, @sucdestino INT = 0, @codigobodegainicial INT = 0, @codigobodegafinal INT = 9999
AS
BEGIN
    SET NOCOUNT ON
    SELECT e.coddoc AS coddoc, e.numinv AS numinv, e.fecdoc, d.codbus, a.nomart, d.preuni, d.pretot, e.codcen AS codcen,
           ISNULL(n.descripcion, '') AS descripcion, ISNULL(u.nomuni, '') AS nomuni, a.codsub, ISNULL(s.nomsub, '') AS nomsub,
           a.codfam, ISNULL(f.nomfam, '') AS nomfam, d.cantidad, d.costo, d.cantidad * d.costo AS costototal,
           d.item, ISNULL(i.descripcion, '') AS nombre_item, e.motivo,
           e.sucdestino AS codsuc_destino, ISNULL(sd.nomsuc, '') AS nomsuc_destino,
           e.sucorigen AS codsuc_origen, ISNULL(so.nomsuc, '') AS nomsuc_origen, ISNULL(u.abruni, '') AS abruni,
           CASE WHEN @Documento = 1 THEN d.item ELSE 0 END AS orden, d.numlin AS numlin
    FROM invDetalle d
    INNER JOIN invEncabezado e ON e.coddoc = d.coddoc AND e.numinv = d.numinv
    INNER JOIN InvArticulos a ON a.codbus = d.codbus
    LEFT JOIN conUnidadNegocio n ON n.idunineg = e.codcen
    LEFT JOIN InvUnidadMedida u ON u.coduni = a.coduni
    LEFT JOIN InvFamilia f ON f.codfam = a.codfam
    LEFT JOIN InvSubFamilia s ON s.codfam = a.codfam AND s.codsub = a.codsub
    LEFT JOIN ConItem i ON i.codigo = d.item
    LEFT JOIN priSucursales so ON so.codsuc = e.sucorigen
    LEFT JOIN priSucursales sd ON sd.codsuc = e.sucdestino
    WHERE ((@Documento = 1 AND e.coddoc IN (2, 4)) OR (@Documento <> 1 AND e.coddoc = @Documento AND e.tipo BETWEEN @tipoIni AND @tipoFin))
      AND e.numinv BETWEEN @numdoci AND @numdocf
      AND (@coduninegi = 0 OR e.codcen BETWEEN @coduninegi AND @coduninegf)
      AND e.fecdoc >= @emisioni AND e.fecdoc < DATEADD(day, 1, @emisionf)
      AND d.codbus BETWEEN @codbusi AND @codbusf
      AND a.codfam BETWEEN @codfami AND @codfamf
      AND a.codsub BETWEEN @codsubi AND @codsubf
      AND (@sucorigen = 0 OR e.sucorigen = @sucorigen)
      AND (@sucdestino = 0 OR e.sucdestino = @sucdestino)
      AND d.codbod BETWEEN @codigobodegainicial AND @codigobodegafinal
    UNION ALL
    SELECT v.codsii, v.numinv, v.fecdoc, d.codbus, a.nomart, d.preuni, d.pretot, d.codcen,
           ISNULL(n.descripcion, ''), ISNULL(u.nomuni, ''), a.codsub, ISNULL(s.nomsub, ''), a.codfam, ISNULL(f.nomfam, ''),
           d.cantidad, a.costo, d.cantidad * a.costo, 0, '', v.codmot, 0, '', v.codsuc, ISNULL(so.nomsuc, ''), ISNULL(u.abruni, ''),
           0, d.numlin
    FROM venDetalle d
    INNER JOIN venEncabezado v ON v.grudoc = d.grudoc AND v.coddoc = d.coddoc AND v.numinv = d.numinv
    INNER JOIN InvArticulos a ON a.codbus = d.codbus
    LEFT JOIN conUnidadNegocio n ON n.idunineg = d.codcen
    LEFT JOIN InvUnidadMedida u ON u.coduni = a.coduni
    LEFT JOIN InvFamilia f ON f.codfam = a.codfam
    LEFT JOIN InvSubFamilia s ON s.codfam = a.codfam AND s.codsub = a.codsub
    LEFT JOIN priSucursales so ON so.codsuc = v.codsuc
    WHERE @Documento = 3 AND 1 BETWEEN @tipoIni AND @tipoFin AND v.codsii = 52
      AND v.numinv BETWEEN @numdoci AND @numdocf
      AND (@coduninegi = 0 OR d.codcen BETWEEN @coduninegi AND @coduninegf)
      AND v.fecdoc >= @emisioni AND v.fecdoc < DATEADD(day, 1, @emisionf)
      AND d.codbus BETWEEN @codbusi AND @codbusf
      AND a.codfam BETWEEN @codfami AND @codfamf
      AND a.codsub BETWEEN @codsubi AND @codsubf
      AND (@sucorigen = 0 OR v.codsuc = @sucorigen) AND @sucdestino = 0
    ORDER BY codcen, orden, numinv, coddoc, numlin
END
GO

-- Monetary correction of the year: each article with stock at 31-12 gets its average cost at that date (value over
-- stock of its costed lines) and a factor (%) from the month-end rates of currency @codmon (venParidades, last day
-- with a rate): the annual variation (December before to December) when its last purchase is older than the year
-- (tipomov 1), the second-semester variation (June to December) when it falls in the first semester (2), none when
-- it falls in the second (3).
CREATE PROCEDURE sp_invCorreccion_Calculo
    @periodo INT, @codmon INT, @login VARCHAR(20) = ''
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @anterior INT, @dicant DECIMAL(18,4), @jun DECIMAL(18,4), @dic DECIMAL(18,4), @anual DECIMAL(18,4), @semestral DECIMAL(18,4)
    DECLARE @inicio DATETIME, @semestre DATETIME
    SET @anterior = @periodo - 1
    SET @dicant = (SELECT TOP 1 mes12 FROM venParidades WHERE codmon = @codmon AND [año] = @anterior AND mes12 <> 0 ORDER BY dia DESC)
    SET @jun = (SELECT TOP 1 mes06 FROM venParidades WHERE codmon = @codmon AND [año] = @periodo AND mes06 <> 0 ORDER BY dia DESC)
    SET @dic = (SELECT TOP 1 mes12 FROM venParidades WHERE codmon = @codmon AND [año] = @periodo AND mes12 <> 0 ORDER BY dia DESC)
    IF @dicant IS NULL OR @jun IS NULL OR @dic IS NULL
    BEGIN
        RAISERROR('Faltan paridades de la moneda: diciembre de %d, junio y diciembre de %d', 16, 1, @anterior, @periodo)
        RETURN
    END
    SET @anual = ROUND((@dic / @dicant - 1) * 100, 4)
    SET @semestral = ROUND((@dic / @jun - 1) * 100, 4)
    SET @inicio = CONVERT(DATETIME, '01-01-' + CONVERT(VARCHAR(4), @periodo), 105)
    SET @semestre = DATEADD(month, 6, @inicio)
    DELETE invCorreccion WHERE periodo = @periodo
    INSERT INTO invCorreccion (periodo, codbus, tipomov, factoranual, factorsemestral, factor, costo, ncosto, ultmov, loging, logmod, fecing, fecmod)
    SELECT @periodo, m.codbus, m.tipomov, @anual, @semestral, m.factor, m.costo, ROUND(m.costo * (100 + m.factor) / 100, 4),
           m.ultmov, @login, @login, GETDATE(), GETDATE()
    FROM (SELECT t.codbus, t.costo, t.ultmov, t.tipomov,
                 CASE t.tipomov WHEN 1 THEN @anual WHEN 2 THEN @semestral ELSE 0 END AS factor
          FROM (SELECT s.codbus, ROUND(s.saldo / s.stock, 4) AS costo, s.ultmov,
                       CASE WHEN s.ultmov < @inicio THEN 1 WHEN s.ultmov < @semestre THEN 2 ELSE 3 END AS tipomov
                FROM (SELECT d.codbus,
                             SUM(CASE WHEN d.coddoc IN (1, 4) THEN d.cantidad WHEN d.coddoc = 2 THEN 0 - d.cantidad ELSE 0 END) AS stock,
                             SUM(CASE WHEN d.coddoc IN (1, 4) THEN d.cantidad * d.costo WHEN d.coddoc = 2 THEN 0 - d.cantidad * d.costo ELSE 0 END) AS saldo,
                             ISNULL(MAX(CASE WHEN d.coddoc = 1 THEN d.fecdoc END), MAX(d.fecdoc)) AS ultmov
                      FROM invDetalle d
                      INNER JOIN InvArticulos a ON a.codbus = d.codbus
                      WHERE d.coddoc IN (1, 2, 3, 4) AND d.fecdoc < DATEADD(year, 1, @inicio)
                      GROUP BY d.codbus) s
                WHERE s.stock > 0) t) m
END
GO

CREATE PROCEDURE sp_invInformeCorrecion
    @periodo INT
AS
BEGIN
    SET NOCOUNT ON
    SELECT c.periodo, c.codbus, a.nomart, c.tipomov, c.factoranual, c.factorsemestral, c.ultmov, c.factor,
           c.costo, c.ncosto, c.loging, c.fecing, c.logmod, c.fecmod, a.codalt
    FROM invCorreccion c
    INNER JOIN InvArticulos a ON a.codbus = c.codbus
    WHERE c.periodo = @periodo
    ORDER BY c.codbus
END
GO

-- @tipo: 0 purchase receipts (coddoc 1), 1 internal receipts (coddoc 4), 4 (Todas) both. Rows come by warehouse, then supplier.
CREATE PROCEDURE sp_invEntradas_Inf
    @uninegi INT, @uninegf INT, @numdoci INT, @numdocf INT, @emisioni DATETIME, @emisionf DATETIME,
    @codbusi VARCHAR(100), @codbusf VARCHAR(100), @famini VARCHAR(10), @famfin VARCHAR(10),
    @subini VARCHAR(10), @subfin VARCHAR(10), @codbodi INT, @codbodf INT, @ctactei INT, @ctactef INT, @tipo INT = 4
AS
BEGIN
    SET NOCOUNT ON
    SELECT e.coddoc, e.numinv, e.fecdoc, d.codbus, a.nomart, d.cantidad, d.preuni, d.pretot, e.codcen,
           ISNULL(n.descripcion, '') AS descripcion,
           CASE e.coddoc WHEN 1 THEN 'ENTRADA' ELSE 'DEVOLUCION' END AS tipo,
           e.rutcte, ISNULL(c.digcte, '') AS digcte, ISNULL(c.nomcte, '') AS nomcte, d.codbod, ISNULL(b.nombod, '') AS nombod
    FROM invDetalle d
    INNER JOIN invEncabezado e ON e.coddoc = d.coddoc AND e.numinv = d.numinv
    INNER JOIN InvArticulos a ON a.codbus = d.codbus
    LEFT JOIN conUnidadNegocio n ON n.idunineg = e.codcen
    LEFT JOIN conCtacte c ON c.rutcte = e.rutcte
    LEFT JOIN InvBodega b ON b.codbod = d.codbod
    WHERE ((@tipo = 0 AND e.coddoc = 1) OR (@tipo = 1 AND e.coddoc = 4) OR (@tipo NOT IN (0, 1) AND e.coddoc IN (1, 4)))
      AND (@uninegi = 0 OR e.codcen BETWEEN @uninegi AND @uninegf)
      AND e.numinv BETWEEN @numdoci AND @numdocf
      AND e.fecdoc >= @emisioni AND e.fecdoc < DATEADD(day, 1, @emisionf)
      AND d.codbus BETWEEN @codbusi AND @codbusf
      AND a.codfam BETWEEN @famini AND @famfin
      AND a.codsub BETWEEN @subini AND @subfin
      AND d.codbod BETWEEN @codbodi AND @codbodf
      AND (@ctactei = 0 OR e.rutcte BETWEEN @ctactei AND @ctactef)
    ORDER BY d.codbod, e.rutcte, e.fecdoc, e.numinv, d.numlin
END
GO

CREATE PROCEDURE sp_invMatrizProveedores
    @fechai DATETIME, @fechaf DATETIME, @ctactei INT, @ctactef INT, @codsuci INT, @codsucf INT,
    @codbusi VARCHAR(100), @codbusf VARCHAR(100), @famini VARCHAR(10), @famfin VARCHAR(10),
    @subini VARCHAR(10), @subfin VARCHAR(10)
AS
BEGIN
    SET NOCOUNT ON
    SELECT e.rutcte, ISNULL(c.digcte, '') AS digcte, ISNULL(c.nomcte, '') AS nomcte, d.codbus, a.nomart,
           e.numinv, e.fecdoc, d.cantidad, d.preuni
    FROM invDetalle d
    INNER JOIN invEncabezado e ON e.coddoc = d.coddoc AND e.numinv = d.numinv
    INNER JOIN InvArticulos a ON a.codbus = d.codbus
    LEFT JOIN conCtacte c ON c.rutcte = e.rutcte
    WHERE e.coddoc = 1
      AND e.fecdoc >= @fechai AND e.fecdoc < DATEADD(day, 1, @fechaf)
      AND (@ctactei = 0 OR e.rutcte BETWEEN @ctactei AND @ctactef)
      AND (@codsuci = 0 OR e.codsuc BETWEEN @codsuci AND @codsucf)
      AND d.codbus BETWEEN @codbusi AND @codbusf
      AND a.codfam BETWEEN @famini AND @famfin
      AND a.codsub BETWEEN @subini AND @subfin
    ORDER BY e.rutcte, d.codbus, e.fecdoc
END
GO

-- @where is one of '<> 0', '= 0', '< 0', '< 1' (a filter on saltot); any other value keeps every row.
CREATE PROCEDURE sp_invStock_Valorizado
    @codbusi VARCHAR(100), @codbusf VARCHAR(100), @codbodi INT, @codbodf INT,
    @famini VARCHAR(10), @famfin VARCHAR(10), @subini VARCHAR(10), @subfin VARCHAR(10), @where VARCHAR(10) = ''
AS
BEGIN
    SET NOCOUNT ON
    SET @where = REPLACE(ISNULL(@where, ''), ' ', '')
    SELECT s.codbod, ISNULL(b.nombod, '') AS nombod, s.codbus, a.nomart, ISNULL(u.abruni, '') AS abruni,
           s.salini, s.saltot, s.stofis, a.codfam, a.codfam AS codfam1, a.ubiinv1, a.ubiinv2, a.ubiinv3, a.codalt
    FROM InvStock s
    INNER JOIN InvArticulos a ON a.codbus = s.codbus
    LEFT JOIN InvBodega b ON b.codbod = s.codbod
    LEFT JOIN InvUnidadMedida u ON u.coduni = a.coduni
    WHERE s.codbus BETWEEN @codbusi AND @codbusf
      AND s.codbod BETWEEN @codbodi AND @codbodf
      AND a.codfam BETWEEN @famini AND @famfin
      AND a.codsub BETWEEN @subini AND @subfin
      AND ((@where = '<>0' AND s.saltot <> 0) OR (@where = '=0' AND s.saltot = 0) OR (@where = '<0' AND s.saltot < 0)
           OR (@where = '<1' AND s.saltot < 1) OR @where NOT IN ('<>0', '=0', '<0', '<1'))
    ORDER BY s.codbod, a.codfam, s.codbus
END
GO

CREATE PROCEDURE sp_invStock_Critico
    @codbusi VARCHAR(100), @codbusf VARCHAR(100), @codbodi INT, @codbodf INT,
    @famini VARCHAR(10), @famfin VARCHAR(10), @subini VARCHAR(10), @subfin VARCHAR(10), @SoloSaldo INT = 0
AS
BEGIN
    SET NOCOUNT ON
    SELECT s.codbus AS CODBUS, a.nomart, s.codbod AS codbod, ISNULL(b.nombod, '') AS nombod, ISNULL(u.abruni, '') AS abruni,
           a.codfam, a.ubiinv1, a.ubiinv2, a.ubiinv3,
           ISNULL(c.minimo, a.stomin) AS minimo, ISNULL(c.maximo, a.stomax) AS maximo,
           ISNULL(c.minimo, a.stomin) AS stockminimo, ISNULL(c.maximo, a.stomax) AS stockmaximo, s.saltot
    FROM InvStock s
    INNER JOIN InvArticulos a ON a.codbus = s.codbus
    LEFT JOIN invCritico c ON c.codbus = s.codbus AND c.codbod = s.codbod
    LEFT JOIN InvBodega b ON b.codbod = s.codbod
    LEFT JOIN InvUnidadMedida u ON u.coduni = a.coduni
    WHERE s.codbus BETWEEN @codbusi AND @codbusf
      AND s.codbod BETWEEN @codbodi AND @codbodf
      AND a.codfam BETWEEN @famini AND @famfin
      AND a.codsub BETWEEN @subini AND @subfin
      AND s.saltot <= ISNULL(c.minimo, a.stomin)
      AND (@SoloSaldo = 0 OR s.saltot <> 0)
    UNION ALL
    -- A warehouse minimum without a stock row there (never received) counts as stock 0.
    SELECT c.codbus, a.nomart, c.codbod, ISNULL(b.nombod, ''), ISNULL(u.abruni, ''),
           a.codfam, a.ubiinv1, a.ubiinv2, a.ubiinv3,
           ISNULL(c.minimo, a.stomin), ISNULL(c.maximo, a.stomax), ISNULL(c.minimo, a.stomin), ISNULL(c.maximo, a.stomax), 0
    FROM invCritico c
    INNER JOIN InvArticulos a ON a.codbus = c.codbus
    LEFT JOIN InvBodega b ON b.codbod = c.codbod
    LEFT JOIN InvUnidadMedida u ON u.coduni = a.coduni
    WHERE NOT EXISTS (SELECT 1 FROM InvStock s WHERE s.codbus = c.codbus AND s.codbod = c.codbod)
      AND c.codbus BETWEEN @codbusi AND @codbusf
      AND c.codbod BETWEEN @codbodi AND @codbodf
      AND a.codfam BETWEEN @famini AND @famfin
      AND a.codsub BETWEEN @subini AND @subfin
      AND 0 <= ISNULL(c.minimo, a.stomin)
      AND @SoloSaldo = 0
    ORDER BY codbod, CODBUS
END
GO

CREATE PROCEDURE sp_invTrazaSOL_CON
    @numdoci BIGINT, @numdocf BIGINT, @coduninegi INT, @coduninegf INT, @emisioni DATETIME, @emisionf DATETIME,
    @codbusi VARCHAR(200), @codbusf VARCHAR(200), @codfami VARCHAR(200), @codfamf VARCHAR(200),
    @codsubi VARCHAR(200), @codsubf VARCHAR(200), @usuario VARCHAR(15) = '0', @solosaldo VARCHAR(5) = 'False'
AS
BEGIN
    SET NOCOUNT ON
    SELECT CONVERT(INT, s.numinv) AS numSOL, s.coddoc, s.fecdoc, s.numlin, s.codbus, a.nomart, s.cantidad, s.salcan,
           s.preuni, s.fecent, ISNULL(CONVERT(VARCHAR(20), c.numinv), '') AS numCON, c.fecdoc AS fecdocCON,
           c.numlin AS numlinCON, c.codbus AS codbusCON, c.nomart AS nomartCON, c.coddoc AS coddocCon,
           c.cantidad AS cantidadCON, c.preuni AS preuniCON, c.salcan AS salcanCON,
           ISNULL(n.descripcion, '') AS descripcion, e.codcen, e.loging, s.salcan AS Saldo
    FROM invDetalle s
    INNER JOIN invEncabezado e ON e.coddoc = s.coddoc AND e.numinv = s.numinv
    INNER JOIN InvArticulos a ON a.codbus = s.codbus
    LEFT JOIN invDetalle c ON c.coddoc = 2 AND c.numorden = s.numinv AND c.numlinorden = s.numlin
    LEFT JOIN conUnidadNegocio n ON n.idunineg = e.codcen
    WHERE s.coddoc = 8
      AND s.numinv BETWEEN @numdoci AND @numdocf
      AND (@coduninegi = 0 OR e.codcen BETWEEN @coduninegi AND @coduninegf)
      AND s.fecdoc >= @emisioni AND s.fecdoc < DATEADD(day, 1, @emisionf)
      AND s.codbus BETWEEN @codbusi AND @codbusf
      AND a.codfam BETWEEN @codfami AND @codfamf
      AND a.codsub BETWEEN @codsubi AND @codsubf
      AND (@usuario = '0' OR @usuario = '' OR e.loging = @usuario)
      AND (@solosaldo NOT IN ('True', '1') OR s.salcan > 0)
    ORDER BY e.codcen, s.numinv, s.numlin
END
GO

-- ===================== Reports invStockComponentes, InvInformeDeRecepciones, invConsumosItems =====================

-- Composite articles (compuesto = 1) in the ranges, each with its stock summed over the warehouses.
CREATE PROCEDURE sp_invStock_Componentes
    @codbusini VARCHAR(100), @codbusfin VARCHAR(100), @codfamini VARCHAR(50), @codfamfin VARCHAR(50),
    @codsubini VARCHAR(50), @codsubfin VARCHAR(50)
AS
BEGIN
    SET NOCOUNT ON
    SELECT a.codbus, a.nomart, ISNULL(u.abruni, '') AS abruni, a.codfam, a.codsub, ISNULL(SUM(s.saltot), 0) AS saltot
    FROM InvArticulos a
    LEFT JOIN InvStock s ON s.codbus = a.codbus
    LEFT JOIN InvUnidadMedida u ON u.coduni = a.coduni
    WHERE a.compuesto = 1
      AND a.codbus BETWEEN @codbusini AND @codbusfin
      AND a.codfam BETWEEN @codfamini AND @codfamfin
      AND a.codsub BETWEEN @codsubini AND @codsubfin
    GROUP BY a.codbus, a.nomart, u.abruni, a.codfam, a.codsub
    ORDER BY a.codbus
END
GO

-- Lines of the purchase receptions (coddoc 1), each with the quantity of the purchase-order line it
-- refers to (coddocorden 6, numorden, numlinorden); a line with no order counts as received as ordered.
-- @diferencias 1 keeps only the lines whose quantity differs from the order.
CREATE PROCEDURE sp_invInformeDeRecepciones
    @fecini DATETIME, @fecfin DATETIME, @codbusdesde VARCHAR(100), @codbushasta VARCHAR(100),
    @guiadesde BIGINT, @guiahasta BIGINT, @diferencias INT = 0
AS
BEGIN
    SET NOCOUNT ON
    SELECT 1 AS grudoc, e.coddoc, e.numinv, e.fecdoc, e.rutcte, ISNULL(c.nomcte, '') AS nomcte, d.codbus, a.nomart, d.cantidad,
           CASE WHEN o.numinv IS NULL THEN 0 ELSE o.numinv END AS numoc, ISNULL(o.cantidad, d.cantidad) AS pedido,
           d.cantidad - ISNULL(o.cantidad, d.cantidad) AS diferencia
    FROM invDetalle d
    INNER JOIN invEncabezado e ON e.coddoc = d.coddoc AND e.numinv = d.numinv
    INNER JOIN InvArticulos a ON a.codbus = d.codbus
    LEFT JOIN conCtacte c ON c.rutcte = e.rutcte
    LEFT JOIN invDetalle o ON d.coddocorden = 6 AND o.coddoc = 6 AND o.numinv = d.numorden AND o.numlin = d.numlinorden
    WHERE e.coddoc = 1
      AND e.fecdoc >= @fecini AND e.fecdoc < DATEADD(day, 1, @fecfin)
      AND d.codbus BETWEEN @codbusdesde AND @codbushasta
      AND e.numinv BETWEEN @guiadesde AND @guiahasta
      AND (@diferencias = 0 OR d.cantidad <> ISNULL(o.cantidad, d.cantidad))
    ORDER BY e.fecdoc, e.numinv, d.numlin
END
GO

-- Consumption lines ordered by expense item. @tipo is the document code Informe sends (2 consumos,
-- 4 devoluciones) or 0 for both; @marca 'TODAS' keeps every brand and '' the articles without one.
CREATE PROCEDURE sp_invConsumoItems
    @tipo INT = 0, @coduninegi INT = 0, @coduninegf INT = 999999, @fecini DATETIME, @fecfin DATETIME,
    @numdoci BIGINT = 0, @numdocf BIGINT = 999999999, @codbusi VARCHAR(100) = '', @codbusf VARCHAR(100) = 'ZZZZZZZZZZ',
    @codsubi VARCHAR(50) = '', @codsubf VARCHAR(50) = 'ZZZZZZZZZZ', @codfami VARCHAR(50) = '', @codfamf VARCHAR(50) = 'ZZZZZZZZZZ',
    @codbodi INT = 0, @codbodf INT = 9999, @itemini INT = 0, @itemfin INT = 999999, @marca VARCHAR(100) = 'TODAS'
AS
BEGIN
    SET NOCOUNT ON
    SELECT d.item, ISNULL(i.descripcion, '') AS desitem, 1 AS grudoc, e.coddoc, e.numinv, e.fecdoc,
           CASE e.coddoc WHEN 2 THEN 'CONSUMO' ELSE 'DEVOLUCION' END AS tipodoc,
           d.codbus, a.nomart, ISNULL(u.abruni, '') AS abruni, d.cantidad, d.costo, d.cantidad * d.costo AS total
    FROM invDetalle d
    INNER JOIN invEncabezado e ON e.coddoc = d.coddoc AND e.numinv = d.numinv
    INNER JOIN InvArticulos a ON a.codbus = d.codbus
    LEFT JOIN InvUnidadMedida u ON u.coduni = a.coduni
    LEFT JOIN ConItem i ON i.codigo = d.item
    WHERE ((@tipo = 0 AND e.coddoc IN (2, 4)) OR (@tipo <> 0 AND e.coddoc = @tipo))
      AND e.codcen BETWEEN @coduninegi AND @coduninegf
      AND e.fecdoc >= @fecini AND e.fecdoc < DATEADD(day, 1, @fecfin)
      AND e.numinv BETWEEN @numdoci AND @numdocf
      AND d.codbus BETWEEN @codbusi AND @codbusf
      AND a.codsub BETWEEN @codsubi AND @codsubf
      AND a.codfam BETWEEN @codfami AND @codfamf
      AND d.codbod BETWEEN @codbodi AND @codbodf
      AND d.item BETWEEN @itemini AND @itemfin
      AND (ISNULL(@marca, 'TODAS') = 'TODAS' OR ISNULL(a.marca, '') = @marca)
    ORDER BY d.item, e.fecdoc, e.numinv, d.numlin
END
GO

-- ===================== Reports TrazaOC_PE, TrazaOC_PE_Comparativo, InvRankProveedores, InvComprasMensuales, invOrdenCompra, InvToma =====================

-- Receipt lines (coddoc 1) against the purchase-order line they fill (coddocorden 6, numorden, numlinorden;
-- numlinorden 0 matches the order's lines of the same article). The filters apply to the order:
-- 0 in @numdoc, @proveedor, @unineg or @item keeps every one. @tipo 1 compares quantities, any
-- other value prices; @condif 1 keeps only the lines where they differ.
CREATE PROCEDURE sp_invTrazaOC_PE
    @numdoc BIGINT = 0, @fecini DATETIME, @fecfin DATETIME, @proveedor INT = 0,
    @codbusi VARCHAR(100) = '', @codbusf VARCHAR(100) = 'ZZZZZZZZZZ', @codfami VARCHAR(50) = '', @codfamf VARCHAR(50) = 'ZZZZZZZZZZ',
    @codsubi VARCHAR(50) = '', @codsubf VARCHAR(50) = 'ZZZZZZZZZZ', @unineg INT = 0, @item INT = 0, @tipo INT = 1, @condif INT = 0
AS
BEGIN
    SET NOCOUNT ON
    SELECT o.numinv AS numoc, o.fecdoc AS fecoc, e.rutcte, ISNULL(c.digcte, '') AS digcte, ISNULL(c.nomcte, '') AS nomcte,
           1 AS grudoc, p.coddoc, p.numinv, p.fecdoc, o.codbus, a.nomart, o.cantidad AS cantidadoc, o.preuni AS preunioc,
           p.cantidad, p.preuni,
           CASE WHEN @tipo = 1 THEN o.cantidad - p.cantidad ELSE o.preuni - p.preuni END AS diferencia
    FROM invDetalle o
    INNER JOIN invEncabezado e ON e.coddoc = o.coddoc AND e.numinv = o.numinv
    INNER JOIN invDetalle p ON p.coddoc = 1 AND p.coddocorden = 6 AND p.numorden = o.numinv AND p.codbus = o.codbus
                           AND (p.numlinorden = o.numlin OR ISNULL(p.numlinorden, 0) = 0)
    INNER JOIN InvArticulos a ON a.codbus = o.codbus
    LEFT JOIN conCtacte c ON c.rutcte = e.rutcte
    WHERE o.coddoc = 6
      AND (@numdoc = 0 OR o.numinv = @numdoc)
      AND o.fecdoc >= @fecini AND o.fecdoc < DATEADD(day, 1, @fecfin)
      AND (@proveedor = 0 OR e.rutcte = @proveedor)
      AND o.codbus BETWEEN @codbusi AND @codbusf
      AND a.codfam BETWEEN @codfami AND @codfamf
      AND a.codsub BETWEEN @codsubi AND @codsubf
      AND (@unineg = 0 OR e.codcen = @unineg)
      AND (@item = 0 OR o.item = @item)
      AND (@condif = 0 OR (@tipo = 1 AND o.cantidad <> p.cantidad) OR (@tipo <> 1 AND o.preuni <> p.preuni))
    ORDER BY o.numinv, o.numlin, p.numinv
END
GO

-- Purchase-order lines (coddoc 6) still pending (salcan > 0): ordered, received and pending
-- quantity and the pending amount. Same filters as sp_invTrazaOC_PE.
CREATE PROCEDURE sp_invTrazaOC_PE_Comparativo
    @numdoc BIGINT = 0, @fecini DATETIME, @fecfin DATETIME, @proveedor INT = 0,
    @codbusi VARCHAR(100) = '', @codbusf VARCHAR(100) = 'ZZZZZZZZZZ', @codfami VARCHAR(50) = '', @codfamf VARCHAR(50) = 'ZZZZZZZZZZ',
    @codsubi VARCHAR(50) = '', @codsubf VARCHAR(50) = 'ZZZZZZZZZZ', @unineg INT = 0, @item INT = 0
AS
BEGIN
    SET NOCOUNT ON
    SELECT 1 AS grudoc, o.coddoc, o.numinv, o.fecdoc, e.rutcte, ISNULL(c.digcte, '') AS digcte, ISNULL(c.nomcte, '') AS nomcte,
           o.codbus, a.nomart, o.cantidad, o.cantidad - o.salcan AS recibido, o.salcan, o.preuni, o.salcan * o.preuni AS pendiente
    FROM invDetalle o
    INNER JOIN invEncabezado e ON e.coddoc = o.coddoc AND e.numinv = o.numinv
    INNER JOIN InvArticulos a ON a.codbus = o.codbus
    LEFT JOIN conCtacte c ON c.rutcte = e.rutcte
    WHERE o.coddoc = 6 AND o.salcan > 0
      AND (@numdoc = 0 OR o.numinv = @numdoc)
      AND o.fecdoc >= @fecini AND o.fecdoc < DATEADD(day, 1, @fecfin)
      AND (@proveedor = 0 OR e.rutcte = @proveedor)
      AND o.codbus BETWEEN @codbusi AND @codbusf
      AND a.codfam BETWEEN @codfami AND @codfamf
      AND a.codsub BETWEEN @codsubi AND @codsubf
      AND (@unineg = 0 OR e.codcen = @unineg)
      AND (@item = 0 OR o.item = @item)
    ORDER BY o.numinv, o.numlin
END
GO

-- Suppliers by the amount of their purchase receipts (coddoc 1) in the dates, largest first.
CREATE PROCEDURE sp_invRankProveedores
    @fecini DATETIME, @fecfin DATETIME
AS
BEGIN
    SET NOCOUNT ON
    SELECT e.rutcte, ISNULL(c.digcte, '') AS digcte, ISNULL(c.nomcte, '') AS nomcte,
           COUNT(DISTINCT e.numinv) AS documentos, SUM(d.cantidad * d.preuni) AS total
    FROM invEncabezado e
    INNER JOIN invDetalle d ON d.coddoc = e.coddoc AND d.numinv = e.numinv
    LEFT JOIN conCtacte c ON c.rutcte = e.rutcte
    WHERE e.coddoc = 1
      AND e.fecdoc >= @fecini AND e.fecdoc < DATEADD(day, 1, @fecfin)
    GROUP BY e.rutcte, c.digcte, c.nomcte
    ORDER BY total DESC, e.rutcte
END
GO

-- Purchase receipts (coddoc 1) in the dates, summed by year and month.
CREATE PROCEDURE sp_invComprasMensuales
    @fecini DATETIME, @fecfin DATETIME
AS
BEGIN
    SET NOCOUNT ON
    SELECT YEAR(e.fecdoc) AS agno, MONTH(e.fecdoc) AS mes, COUNT(DISTINCT e.numinv) AS documentos,
           SUM(d.cantidad * d.preuni) AS total
    FROM invEncabezado e
    INNER JOIN invDetalle d ON d.coddoc = e.coddoc AND d.numinv = e.numinv
    WHERE e.coddoc = 1
      AND e.fecdoc >= @fecini AND e.fecdoc < DATEADD(day, 1, @fecfin)
    GROUP BY YEAR(e.fecdoc), MONTH(e.fecdoc)
    ORDER BY agno, mes
END
GO

-- Lines of one document (@numdoc 0: every document of the code), with its supplier.
CREATE PROCEDURE sp_invOrdenCompra
    @coddoc INT = 6, @numdoc BIGINT = 0
AS
BEGIN
    SET NOCOUNT ON
    SELECT 1 AS grudoc, e.coddoc, e.numinv, e.fecdoc, e.rutcte, ISNULL(c.digcte, '') AS digcte, ISNULL(c.nomcte, '') AS nomcte,
           d.numlin, d.codbus, ISNULL(a.nomart, d.nomart) AS nomart, ISNULL(u.abruni, '') AS abruni,
           d.cantidad, d.preuni, d.cantidad * d.preuni AS pretot, d.salcan
    FROM invEncabezado e
    INNER JOIN invDetalle d ON d.coddoc = e.coddoc AND d.numinv = e.numinv
    LEFT JOIN InvArticulos a ON a.codbus = d.codbus
    LEFT JOIN InvUnidadMedida u ON u.coduni = d.coduni
    LEFT JOIN conCtacte c ON c.rutcte = e.rutcte
    WHERE e.coddoc = @coddoc AND (@numdoc = 0 OR e.numinv = @numdoc)
    ORDER BY e.numinv, d.numlin
END
GO

-- Lines of a physical count: InvToma of the warehouse and date not yet in a document, or in
-- this count's (with @codtoma 0, every count of that warehouse and date, open or closed), with the
-- counted less the logical stock.
CREATE PROCEDURE sp_invToma
    @codtoma INT, @bodega INT, @fecha DATETIME
AS
BEGIN
    SET NOCOUNT ON
    SELECT t.codbus, ISNULL(a.nomart, '') AS nomart, ISNULL(u.abruni, '') AS abruni, ISNULL(b.nombod, '') AS nombod,
           t.stock_logico, t.stock_fisico, t.stock_fisico - t.stock_logico AS diferencia
    FROM InvToma t
    LEFT JOIN InvArticulos a ON a.codbus = t.codbus
    LEFT JOIN InvUnidadMedida u ON u.coduni = a.coduni
    LEFT JOIN InvBodega b ON b.codbod = t.bodega
    WHERE t.bodega = @bodega
      AND t.fecha_toma >= @fecha AND t.fecha_toma < DATEADD(day, 1, @fecha)
      AND (@codtoma = 0 OR ISNULL(t.documento, 0) = 0 OR t.documento = @codtoma)
    ORDER BY t.codbus
END
GO
