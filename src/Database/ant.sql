-- Schema of the database ant (SQL Server), with the rows that every company needs: the SAT
-- catalogs of the employee screen, the CFDI 3.2 namespaces of the receipt XML and the filter
-- fields of the receipt list (module 18). INSERT ... VALUES without a column list relies on the
-- column order of nomina_empleado, nomina_recibo, nomina_recibo_desglose and documento_codigo_bd.

CREATE TABLE usuario (
    usr_id nvarchar(20) NOT NULL PRIMARY KEY,
    usr_password nvarchar(50) NOT NULL,
    usr_activo bit NOT NULL
);

CREATE TABLE razon_social (
    rs_id int NOT NULL PRIMARY KEY,
    rs_rfc nvarchar(20) NOT NULL,
    rs_nombre nvarchar(250) NOT NULL
);

CREATE TABLE informacion_documento_fiscal_domiciliofiscal (
    rs_id int NOT NULL PRIMARY KEY,
    idedf_registro_patronal nvarchar(20) NOT NULL,
    idedf_calle nvarchar(100) NOT NULL,
    idedf_noexterior nvarchar(20) NOT NULL,
    idedf_nointerior nvarchar(20) NOT NULL,
    idedf_colonia nvarchar(100) NOT NULL,
    idedf_localidad nvarchar(100) NOT NULL,
    idedf_municipio nvarchar(100) NOT NULL,
    idedf_estado nvarchar(50) NOT NULL,
    idedf_pais nvarchar(50) NOT NULL,
    idedf_cp nvarchar(10) NOT NULL,
    idedf_regimen_fiscal nvarchar(100) NOT NULL
);

CREATE TABLE sucursal (
    suc_id nvarchar(10) NOT NULL PRIMARY KEY,
    suc_nombre_comercial nvarchar(100) NOT NULL
);

CREATE TABLE tipo_documento (
    tipdoc_id nvarchar(10) NOT NULL PRIMARY KEY,
    suc_id nvarchar(10) NOT NULL,
    tipdoc_nombre nvarchar(100) NOT NULL,
    tipdoc_clasificacion int NOT NULL,
    tipdoc_estatus bit NOT NULL,
    tipdoc_folio int NOT NULL,
    tipdoc_imprime_digital int NOT NULL,
    tipdoc_copias int NULL
);

CREATE TABLE tipo_documento_ide (
    tipdoc_id nvarchar(10) NOT NULL PRIMARY KEY,
    tipdocide_serie nvarchar(10) NULL,
    tipdocide_tipocomprobante nvarchar(20) NOT NULL,
    tipdocide_formato nvarchar(100) NOT NULL,
    tipdocide_nocertificado nvarchar(20) NOT NULL,
    tipdocide_certificado nvarchar(max) NOT NULL,
    tipdocide_ruta_certificado nvarchar(260) NOT NULL,
    tipdocide_ruta_clave nvarchar(260) NOT NULL,
    tipdocide_password_clave nvarchar(100) NOT NULL,
    tipdocide_certificado_sat nvarchar(20) NOT NULL,
    tipdocide_cfdi_prueba int NOT NULL
);

CREATE TABLE tipo_documento_directorio (
    tipdoc_id nvarchar(10) NOT NULL,
    tipdocdir_pc nvarchar(100) NOT NULL,
    tipdocdir_directorio nvarchar(260) NOT NULL,
    PRIMARY KEY (tipdoc_id, tipdocdir_pc)
);

CREATE TABLE impresora (
    tipdoc_id nvarchar(10) NOT NULL,
    imp_pc nvarchar(100) NOT NULL,
    imp_impresora nvarchar(260) NOT NULL,
    PRIMARY KEY (tipdoc_id, imp_pc)
);

CREATE TABLE cuenta_bancaria (
    cc_numero nvarchar(30) NOT NULL PRIMARY KEY,
    cb_clave_banco nvarchar(10) NOT NULL,
    cb_nombre_banco nvarchar(100) NOT NULL,
    cb_numero_clabe nvarchar(20) NULL
);

CREATE TABLE nomina_tipo_percepcion (
    ntp_clave nvarchar(3) NOT NULL PRIMARY KEY,
    ntp_clave_empresa nvarchar(15) NOT NULL,
    ntp_descripcion nvarchar(100) NOT NULL
);

CREATE TABLE nomina_tipo_deduccion (
    ntd_clave nvarchar(3) NOT NULL PRIMARY KEY,
    ntd_clave_empresa nvarchar(15) NOT NULL,
    ntd_descripcion nvarchar(100) NOT NULL
);

CREATE TABLE nomina_regimen_contratacion_trabajador (
    nomrct_clave int NOT NULL PRIMARY KEY,
    nomrct_descripcion nvarchar(100) NOT NULL
);

CREATE TABLE nomina_periodicidad_pago (
    npp_descripcion nvarchar(50) NOT NULL PRIMARY KEY
);

CREATE TABLE nomina_riesgo_puesto (
    nrp_clave int NOT NULL PRIMARY KEY,
    nrp_descripcion nvarchar(100) NOT NULL
);

CREATE TABLE nomina_empleado (
    nemp_id int NOT NULL PRIMARY KEY,
    nemp_numero nvarchar(20) NOT NULL,
    nemp_nombre nvarchar(150) NOT NULL,
    nemp_rfc nvarchar(20) NOT NULL,
    nemp_curp nvarchar(20) NOT NULL,
    nemp_calle nvarchar(100) NOT NULL,
    nemp_no_exterior nvarchar(20) NOT NULL,
    nemp_no_interior nvarchar(20) NOT NULL,
    nemp_colonia nvarchar(100) NOT NULL,
    nemp_municipio nvarchar(100) NOT NULL,
    nemp_cp nvarchar(10) NOT NULL,
    nemp_pais nvarchar(50) NOT NULL,
    nemp_estado nvarchar(50) NOT NULL,
    nemp_ciudad nvarchar(100) NOT NULL,
    nemp_email nvarchar(100) NOT NULL,
    nomrct_clave int NOT NULL,
    nemp_numero_seguridad_social nvarchar(20) NOT NULL,
    nemp_departamento nvarchar(100) NOT NULL,
    nemp_fecha_inicio_relacion_laboral datetime NOT NULL,
    nemp_antiguedad int NOT NULL,
    nemp_puesto nvarchar(100) NOT NULL,
    nemp_tipo_contrato nvarchar(50) NOT NULL,
    nemp_tipo_jornada nvarchar(50) NOT NULL,
    nemp_periodicidad_pago nvarchar(50) NOT NULL,
    nemp_salario_base float NOT NULL,
    nrp_clave int NOT NULL,
    nemp_salario_diario_integrado float NOT NULL,
    nemp_estatus bit NOT NULL
);

CREATE TABLE nomina_recibo (
    tipdoc_id nvarchar(10) NOT NULL,
    nrec_folio int NOT NULL,
    nrec_fecha_emision datetime NOT NULL,
    nrec_hora_emision nvarchar(8) NOT NULL,
    nemp_id int NOT NULL,
    nrec_fecha_inicial_pago datetime NOT NULL,
    nrec_fecha_final_pago datetime NOT NULL,
    nrec_dias_pagados float NOT NULL,
    nrec_concepto nvarchar(250) NOT NULL,
    cc_numero nvarchar(30) NOT NULL,
    nrec_cadena_original nvarchar(max) NOT NULL,
    nrec_sello nvarchar(max) NOT NULL,
    nrec_sello_sat nvarchar(max) NOT NULL,
    nrec_folio_fiscal nvarchar(40) NOT NULL,
    nrec_cadena_cfdi nvarchar(max) NOT NULL,
    usr_id nvarchar(20) NOT NULL,
    nrec_observaciones nvarchar(250) NOT NULL,
    nrec_fecha_cancelacion datetime NULL,
    nrec_acuse_cancelacion nvarchar(max) NULL,
    nrec_estatus bit NOT NULL,
    nrec_iva_trasladado decimal(18,2) NOT NULL,
    nrec_iva_retenido decimal(18,2) NOT NULL,
    nrec_isr_retenido decimal(18,2) NOT NULL,
    nrec_importe_letra nvarchar(500) NOT NULL,
    PRIMARY KEY (tipdoc_id, nrec_folio)
);

CREATE TABLE nomina_recibo_desglose (
    tipdoc_id nvarchar(10) NOT NULL,
    nrec_folio int NOT NULL,
    nrecdes_linea int NOT NULL,
    ntp_clave nvarchar(3) NOT NULL,
    ntd_clave nvarchar(3) NOT NULL,
    nrecdes_concepto nvarchar(250) NOT NULL,
    nrecdes_monto_gavado float NOT NULL,
    nrecdes_monto_exento float NOT NULL,
    nrecdes_monto_total float NOT NULL,
    PRIMARY KEY (tipdoc_id, nrec_folio, nrecdes_linea)
);

CREATE TABLE documento_codigo_bd (
    suc_id nvarchar(10) NOT NULL,
    tipdoc_id nvarchar(10) NOT NULL,
    doc_folio int NOT NULL,
    doccbd_imagen image NULL,
    PRIMARY KEY (suc_id, tipdoc_id, doc_folio)
);

CREATE TABLE informacion_documento_electronico_namespace_nomina (
    idens_id int NOT NULL PRIMARY KEY,
    idens_prefix nvarchar(20) NOT NULL,
    idens_localname nvarchar(50) NOT NULL,
    idens_namespace nvarchar(250) NOT NULL,
    idens_value nvarchar(500) NOT NULL
);

CREATE TABLE campo_filtro (
    cf_modulo int NOT NULL,
    cf_nombre_campo nvarchar(50) NOT NULL,
    cf_campo_sql nvarchar(250) NOT NULL,
    cf_tipo_dato nvarchar(3) NOT NULL,
    PRIMARY KEY (cf_modulo, cf_nombre_campo)
);

-- Attributes of cfdi:Comprobante, written in idens_id order (prefix, local name, namespace, value).
INSERT INTO informacion_documento_electronico_namespace_nomina VALUES
    (1, 'xmlns', 'cfdi', '', 'http://www.sat.gob.mx/cfd/3'),
    (2, 'xmlns', 'xsi', '', 'http://www.w3.org/2001/XMLSchema-instance'),
    (3, 'xsi', 'schemaLocation', 'http://www.w3.org/2001/XMLSchema-instance', 'http://www.sat.gob.mx/cfd/3 http://www.sat.gob.mx/sitio_internet/cfd/3/cfdv32.xsd http://www.sat.gob.mx/nomina http://www.sat.gob.mx/sitio_internet/cfd/nomina/nomina11.xsd'),
    (4, 'xmlns', 'nomina', '', 'http://www.sat.gob.mx/nomina');

-- Filter fields of the receipt list: a = nomina_recibo, b = nomina_recibo_desglose, c = nomina_empleado.
INSERT INTO campo_filtro VALUES
    (18, 'Documento', 'a.tipdoc_id', 'STR'),
    (18, 'Folio', 'a.nrec_folio', 'INT'),
    (18, 'Empleado', 'c.nemp_nombre', 'STR'),
    (18, 'RFC del empleado', 'c.nemp_rfc', 'STR'),
    (18, 'Fecha de emisión', 'a.nrec_fecha_emision', 'DTT'),
    (18, 'Inicio del periodo', 'a.nrec_fecha_inicial_pago', 'DTT'),
    (18, 'Fin del periodo', 'a.nrec_fecha_final_pago', 'DTT'),
    (18, 'Días pagados', 'a.nrec_dias_pagados', 'DBL'),
    (18, 'Concepto', 'a.nrec_concepto', 'STR'),
    (18, 'ISR retenido', 'a.nrec_isr_retenido', 'DEC'),
    (18, 'Folio fiscal', 'a.nrec_folio_fiscal', 'STR'),
    (18, 'Vigente', 'a.nrec_estatus', 'BLN');

-- SAT catalogs of the employee screen (Nómina 1.1).
INSERT INTO nomina_regimen_contratacion_trabajador VALUES
    (2, 'Sueldos y salarios'),
    (3, 'Jubilados'),
    (4, 'Pensionados'),
    (5, 'Asimilados a salarios, miembros de sociedades cooperativas de producción'),
    (6, 'Asimilados a salarios, integrantes de sociedades y asociaciones civiles'),
    (7, 'Asimilados a salarios, miembros de consejos directivos'),
    (8, 'Asimilados a salarios, comisionistas'),
    (9, 'Asimilados a salarios, honorarios'),
    (10, 'Asimilados a salarios, ingresos por acciones');

INSERT INTO nomina_periodicidad_pago VALUES
    ('Diario'), ('Semanal'), ('Catorcenal'), ('Quincenal'), ('Mensual');

INSERT INTO nomina_riesgo_puesto VALUES
    (1, 'Clase I'), (2, 'Clase II'), (3, 'Clase III'), (4, 'Clase IV'), (5, 'Clase V');
