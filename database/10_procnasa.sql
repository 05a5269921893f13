-- Tables of the framework's users and permissions (LORVAVEX.PROCNASA.Classes.CLS_USUARIO and CLS_PERMISOS),
-- in the passwords database (PassConnectionString of lorvavex.sys: Initial Catalog=Pass).
--
-- Demo user for trying the program:  login  demo   password  demo
--   e.g.  Zalrevik.exe demo demo GAI
-- Passwords are compared exactly as stored here (case-sensitive).
-- The other databases of lorvavex.sys: ZalrevikSys (SystemConnectionString: books, eBook metadata, gMaestra),
-- Estuder (EstuderConnectionString: system configuration), Minetra (DbMinetraConnectionString).

USE Pass;

CREATE TABLE USUARIOS (
    LOGIN nvarchar(50) NOT NULL PRIMARY KEY,
    PASSWORD nvarchar(100) NOT NULL,
    NOMBRE nvarchar(150) NULL,
    INICIALES nvarchar(10) NULL,
    GROUPID int NOT NULL DEFAULT 0,
    PUESTO int NOT NULL DEFAULT 0
);

-- Permission NUMERO of a user over a system (SISTEMA = the program's SystemName, e.g. Zalrevik, AuditaNET).
-- Zalrevik: 0 cancel vouchers, 1 validate against SAT, 2 clients, 3 suppliers, 4 payroll, 5 cancel at the certification provider;
-- AuditaNET: 2 queries.
CREATE TABLE PERMISOS (
    LOGIN nvarchar(50) NOT NULL,
    SISTEMA nvarchar(50) NOT NULL,
    NUMERO int NOT NULL,
    PERMITIDO bit NOT NULL DEFAULT 0,
    PRIMARY KEY (LOGIN, SISTEMA, NUMERO)
);

INSERT INTO USUARIOS (LOGIN, PASSWORD, NOMBRE, INICIALES, GROUPID, PUESTO)
VALUES ('demo', 'demo', 'Usuario de demostración', 'DEM', 2, 3);

INSERT INTO PERMISOS (LOGIN, SISTEMA, NUMERO, PERMITIDO) VALUES ('demo', 'Zalrevik', 0, 1);
INSERT INTO PERMISOS (LOGIN, SISTEMA, NUMERO, PERMITIDO) VALUES ('demo', 'Zalrevik', 1, 1);
INSERT INTO PERMISOS (LOGIN, SISTEMA, NUMERO, PERMITIDO) VALUES ('demo', 'Zalrevik', 2, 1);
INSERT INTO PERMISOS (LOGIN, SISTEMA, NUMERO, PERMITIDO) VALUES ('demo', 'Zalrevik', 3, 1);
INSERT INTO PERMISOS (LOGIN, SISTEMA, NUMERO, PERMITIDO) VALUES ('demo', 'Zalrevik', 4, 1);
INSERT INTO PERMISOS (LOGIN, SISTEMA, NUMERO, PERMITIDO) VALUES ('demo', 'Zalrevik', 5, 1);
INSERT INTO PERMISOS (LOGIN, SISTEMA, NUMERO, PERMITIDO) VALUES ('demo', 'AuditaNET', 1, 1);
INSERT INTO PERMISOS (LOGIN, SISTEMA, NUMERO, PERMITIDO) VALUES ('demo', 'AuditaNET', 2, 1);
