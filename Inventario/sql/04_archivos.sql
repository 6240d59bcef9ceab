-- PELDAREX_76123456_ARCHIVOS (<bdempresa>_ARCHIVOS): article documents and images.
-- Batches end with a line GO.

USE PELDAREX_76123456_ARCHIVOS
GO

CREATE TABLE invArchivosArticulos (
    id BIGINT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    codigo VARCHAR(30) NULL DEFAULT '',
    nombre_archivo VARCHAR(100) NULL DEFAULT '',
    tipo_archivo VARCHAR(50) NULL DEFAULT '',
    glosa VARCHAR(255) NULL DEFAULT '',
    size BIGINT NULL DEFAULT 0,
    fecha_creacion DATETIME NULL,
    archivo VARBINARY(MAX) NULL,
    loging VARCHAR(20) NULL DEFAULT '',
    logmod VARCHAR(20) NULL DEFAULT '',
    fecing DATETIME NULL,
    fecmod DATETIME NULL
)
GO

CREATE TABLE invImagenesArticulo (
    id BIGINT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    codbus VARCHAR(30) NULL DEFAULT '',
    nombre_archivo VARCHAR(100) NULL DEFAULT '',
    tipo_archivo VARCHAR(50) NULL DEFAULT '',
    descripcion VARCHAR(255) NULL DEFAULT '',
    idorden INT NULL DEFAULT 0,
    principal INT NULL DEFAULT 0,
    size BIGINT NULL DEFAULT 0,
    fecha_creacion DATETIME NULL,
    archivo VARBINARY(MAX) NULL,
    loging VARCHAR(20) NULL DEFAULT '',
    logmod VARCHAR(20) NULL DEFAULT '',
    fecing DATETIME NULL,
    fecmod DATETIME NULL
)
GO
