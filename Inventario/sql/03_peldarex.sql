-- PELDAREX (sessions, users, companies) and PRIXUS (ObusToken).
-- Batches end with a line GO.

USE PELDAREX
GO

CREATE TABLE [Log] (
    id_log BIGINT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    empresa VARCHAR(100) NULL DEFAULT '',
    sistema VARCHAR(100) NULL DEFAULT '',
    hostname VARCHAR(100) NULL DEFAULT '',
    hostprocess INT NULL DEFAULT 0,
    login_id VARCHAR(20) NULL DEFAULT '',
    estado INT NULL DEFAULT 0,
    msg VARCHAR(255) NULL DEFAULT '',
    fecha DATETIME NULL
)
GO

CREATE TABLE LogSistema (
    id BIGINT IDENTITY(1,1) NOT NULL PRIMARY KEY,
    empresa VARCHAR(100) NULL DEFAULT '',
    sistema VARCHAR(100) NULL DEFAULT '',
    hostname VARCHAR(100) NULL DEFAULT '',
    hostprocess INT NULL DEFAULT 0,
    login_id VARCHAR(20) NULL DEFAULT '',
    fecha DATETIME NULL
)
GO

CREATE TABLE Usuarios (
    login VARCHAR(20) NOT NULL,
    nombre VARCHAR(100) NULL DEFAULT '',
    clave VARCHAR(50) NULL DEFAULT '',
    email VARCHAR(100) NULL DEFAULT '',
    CONSTRAINT PK_Usuarios PRIMARY KEY (login)
)
GO

CREATE TABLE Empresas (
    rut INT NOT NULL,
    dv VARCHAR(50) NULL DEFAULT '',
    empresa VARCHAR(100) NULL DEFAULT '',
    giro VARCHAR(100) NULL DEFAULT '',
    nomcom VARCHAR(100) NULL DEFAULT '',
    direccion VARCHAR(100) NULL DEFAULT '',
    numero_resol INT NULL DEFAULT 0,
    numero_resol_cer INT NULL DEFAULT 0,
    numero_resol_bol INT NULL DEFAULT 0,
    numero_resol_bol_cer INT NULL DEFAULT 0,
    fecha_resol DATETIME NULL,
    fecha_resol_cer DATETIME NULL,
    fecha_resol_bol DATETIME NULL,
    fecha_resol_bol_cer DATETIME NULL,
    bdempresa VARCHAR(100) NULL DEFAULT '',
    CONSTRAINT PK_Empresas PRIMARY KEY (rut)
)
GO

CREATE PROCEDURE sp_info_empresa
    @rut INT
AS
BEGIN
    SET NOCOUNT ON
    SELECT rut, dv, empresa, giro, nomcom, direccion,
           numero_resol, fecha_resol, numero_resol_cer, fecha_resol_cer,
           numero_resol_bol, fecha_resol_bol, numero_resol_bol_cer, fecha_resol_bol_cer
    FROM Empresas
    WHERE rut = @rut
END
GO

USE PRIXUS
GO

CREATE TABLE ObusToken (
    usuario VARCHAR(20) NOT NULL,
    contrato VARCHAR(50) NOT NULL,
    host VARCHAR(255) NULL DEFAULT '',
    token VARCHAR(255) NULL DEFAULT '',
    fecexpira DATETIME NULL,
    CONSTRAINT PK_ObusToken PRIMARY KEY (usuario, contrato)
)
GO
