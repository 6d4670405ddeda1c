-- Demo data for the stand-ins: documents of each type in both waiting states, one approved
-- document with its CDC, and one company. build_demo_db.py adds the web API stand-in's URL.
-- INUTILIZACIONES is the web API stand-in's own record of the voided numbers; CLIENTES is a table
-- for the lookup dialog's example.
INSERT INTO DOCUMENTOS_ELECTRONICOS (CODIGO, TIPOMOVIMIENTO, NUMERO, FECHA, NUMEROLOTE, ESTADOSET, CDC, DESCRIPCION_RESULTADO) VALUES
    (1, 'Factura', '001-001-0000001', '2026-12-01', NULL, NULL, NULL, NULL),
    (2, 'Factura', '001-001-0000002', '2026-12-02', NULL, NULL, NULL, NULL),
    (3, 'Factura', '001-001-0000003', '2099-01-01', NULL, NULL, NULL, NULL),
    (4, 'Factura', '001-001-0000004', '2026-11-28', '1001', NULL, NULL, NULL),
    (5, 'Factura', '001-001-0000005', '2099-01-02', '1001', NULL, NULL, NULL),
    (6, 'NotaCredito', '001-002-0000001', '2026-12-03', NULL, NULL, NULL, NULL),
    (7, 'NotaCredito', '001-002-0000002', '2026-11-29', '1002', NULL, NULL, NULL),
    (8, 'NotaRemision', '001-003-0000001', '2026-12-04', NULL, NULL, NULL, NULL),
    (9, 'NotaRemision', '001-003-0000002', '2026-11-30', '1003', NULL, NULL, NULL),
    (10, 'Factura', '001-001-0000010', '2026-11-20', '1000', 'Aprobado', '01800123456001001000001022026112017000000109', 'Aprobado');

INSERT INTO INTEGRADOR_CONFIG (CODEMPRESA) VALUES (1);

CREATE TABLE INUTILIZACIONES (
    TIMBRADO VARCHAR(8) NOT NULL,
    TIPO VARCHAR(1) NOT NULL,
    NUMERO VARCHAR(15) NOT NULL,
    PRIMARY KEY (TIMBRADO, TIPO, NUMERO)
);

CREATE TABLE CLIENTES (
    CODCLIENTE INT NOT NULL PRIMARY KEY,
    NUMCLIENTE VARCHAR(10) NOT NULL,
    NOMBRE VARCHAR(60) NOT NULL,
    RUC VARCHAR(15) NOT NULL,
    CODEMPRESA INT NOT NULL
);

INSERT INTO CLIENTES (CODCLIENTE, NUMCLIENTE, NOMBRE, RUC, CODEMPRESA) VALUES
    (1, '100', 'Comercial Asuncion', '80012345-6', 1),
    (2, '101', 'Ferreteria Gomez', '80023456-7', 1),
    (3, '102', 'Distribuidora del Este', '80034567-8', 1),
    (4, '110', 'Gomez Hermanos', '80045678-9', 1),
    (5, '200', 'Gomez y Cia', '80056789-0', 2);
