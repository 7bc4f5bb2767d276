-- Schema of the logistics module: the tables the entities of modEntities use, and the rows the program needs to start.
SET NAMES utf8mb4;

CREATE TABLE empresa (id INT AUTO_INCREMENT PRIMARY KEY, razonsocial VARCHAR(150), marca VARCHAR(100), condicion_iva VARCHAR(50), cuit VARCHAR(20));
CREATE TABLE localidad (id INT AUTO_INCREMENT PRIMARY KEY, nombre VARCHAR(100));
CREATE TABLE sucursal (id INT AUTO_INCREMENT PRIMARY KEY, empresa_id INT NOT NULL DEFAULT 0, entidad_id INT NOT NULL DEFAULT 0, nro INT NOT NULL DEFAULT 1,
  nombre VARCHAR(100), direccion VARCHAR(200), localidad_id INT NOT NULL DEFAULT 0, latitud DOUBLE NOT NULL DEFAULT 0, longitud DOUBLE NOT NULL DEFAULT 0);
CREATE TABLE usuario (id INT AUTO_INCREMENT PRIMARY KEY, nombre VARCHAR(100), apellido VARCHAR(100), login VARCHAR(50), activo TINYINT(1) NOT NULL DEFAULT 1,
  superusuario TINYINT(1) NOT NULL DEFAULT 0, sucursal_id INT NOT NULL DEFAULT 0, roles VARCHAR(200) NOT NULL DEFAULT '');
CREATE TABLE usuario_permiso (id INT AUTO_INCREMENT PRIMARY KEY, usuario_id INT NOT NULL, permiso VARCHAR(100) NOT NULL);
CREATE TABLE permiso (id INT AUTO_INCREMENT PRIMARY KEY, nombre VARCHAR(100) NOT NULL UNIQUE, descripcion TEXT, grupo VARCHAR(100));
CREATE TABLE parametro (id INT AUTO_INCREMENT PRIMARY KEY, nombre VARCHAR(100) NOT NULL, valor TEXT, descripcion TEXT, acceso INT NOT NULL DEFAULT 0,
  grupos VARCHAR(100), sucursal_id INT NOT NULL DEFAULT 0, UNIQUE KEY (nombre, sucursal_id));

-- Area sections: each area adds its tables below its own heading.
-- == zonas ==

-- == hoja de ruta ==

-- == liquidacion ==

-- == ventas ==

-- == vehiculos ==
CREATE TABLE cliente (id INT AUTO_INCREMENT PRIMARY KEY, ApeyNom VARCHAR(150) NOT NULL DEFAULT '', nro_documento VARCHAR(20) NOT NULL DEFAULT '');
CREATE TABLE marca (id INT AUTO_INCREMENT PRIMARY KEY, descripcion VARCHAR(100) NOT NULL DEFAULT '', pertenece VARCHAR(200) NOT NULL DEFAULT '', activo TINYINT(1) NOT NULL DEFAULT 1);
CREATE TABLE modelo (id INT AUTO_INCREMENT PRIMARY KEY, nombre VARCHAR(100) NOT NULL DEFAULT '', marca_id INT NOT NULL DEFAULT 0, tipo VARCHAR(30) NOT NULL DEFAULT '', activo TINYINT(1) NOT NULL DEFAULT 1);
CREATE TABLE foto (id INT AUTO_INCREMENT PRIMARY KEY, modelo_id INT NOT NULL DEFAULT 0, orden_id INT NOT NULL DEFAULT 0, adicionales TEXT);
CREATE TABLE vehiculo (id INT AUTO_INCREMENT PRIMARY KEY, chapa VARCHAR(20) NOT NULL DEFAULT '', modelo_id INT NOT NULL DEFAULT 0, anio INT NOT NULL DEFAULT 0,
  descripcion VARCHAR(250) NOT NULL DEFAULT '', activo TINYINT(1) NOT NULL DEFAULT 1, pertenece VARCHAR(20) NOT NULL DEFAULT 'CLIENTE', adicionales TEXT);
CREATE TABLE cliente_vehiculo (id INT AUTO_INCREMENT PRIMARY KEY, cliente_id INT NOT NULL DEFAULT 0, vehiculo_id INT NOT NULL DEFAULT 0,
  alta DATETIME NOT NULL DEFAULT '1900-01-01', baja DATETIME NOT NULL DEFAULT '1900-01-01');
CREATE TABLE vehiculo_estado (id INT AUTO_INCREMENT PRIMARY KEY, vehiculo_id INT NOT NULL DEFAULT 0, fechahora DATETIME NOT NULL DEFAULT '1900-01-01',
  km_actual DECIMAL(12,2) NOT NULL DEFAULT 0, km_promedio DECIMAL(12,2) NOT NULL DEFAULT 0, adicionales TEXT);
CREATE TABLE caracteristica (id INT AUTO_INCREMENT PRIMARY KEY, tipo VARCHAR(100) NOT NULL DEFAULT '', descripcion VARCHAR(200) NOT NULL DEFAULT '',
  color VARCHAR(30) NOT NULL DEFAULT '', imagen MEDIUMBLOB, orden INT NOT NULL DEFAULT 0, baja TINYINT(1) NOT NULL DEFAULT 0);
CREATE TABLE salutacion_categoria (id INT AUTO_INCREMENT PRIMARY KEY, descripcion VARCHAR(100) NOT NULL DEFAULT '');
CREATE TABLE salutacion (id INT AUTO_INCREMENT PRIMARY KEY, empresa_id INT NOT NULL DEFAULT 0, usuario_id INT NOT NULL DEFAULT 0, salutacion_categoria_id INT NOT NULL DEFAULT 0,
  fecha_desde DATETIME NOT NULL DEFAULT '1900-01-01', fecha_hasta DATETIME NOT NULL DEFAULT '1900-01-01');
CREATE TABLE salutacion_linea (id INT AUTO_INCREMENT PRIMARY KEY, salutacion_id INT NOT NULL DEFAULT 0, cliente_id INT NOT NULL DEFAULT 0,
  fecha_salutacion DATETIME NOT NULL DEFAULT '1900-01-01', vehiculo_estado_id INT NOT NULL DEFAULT 0, equipo_estado_id INT NOT NULL DEFAULT 0, numero INT NOT NULL DEFAULT 0);
CREATE TABLE formulario_configuracion (id INT AUTO_INCREMENT PRIMARY KEY, nombre_form VARCHAR(100) NOT NULL DEFAULT '', json TEXT, adicionales TEXT);

-- == equipos ==
CREATE TABLE equipo (id INT AUTO_INCREMENT PRIMARY KEY, codigo VARCHAR(50) NOT NULL DEFAULT '', descripcion VARCHAR(250) NOT NULL DEFAULT '', capacidad VARCHAR(50) NOT NULL DEFAULT '',
  modelo_id INT NOT NULL DEFAULT 0, activo TINYINT(1) NOT NULL DEFAULT 1, adicionales TEXT);
CREATE TABLE cliente_equipo (id INT AUTO_INCREMENT PRIMARY KEY, cliente_id INT NOT NULL DEFAULT 0, equipo_id INT NOT NULL DEFAULT 0,
  alta DATETIME NOT NULL DEFAULT '1900-01-01', baja DATETIME NOT NULL DEFAULT '1900-01-01');
CREATE TABLE equipo_estado (id INT AUTO_INCREMENT PRIMARY KEY, equipo_id INT NOT NULL DEFAULT 0, fechahora DATETIME NOT NULL DEFAULT '1900-01-01',
  proximo_servicio DATETIME NOT NULL DEFAULT '1900-01-01', adicionales TEXT);
CREATE TABLE equipo_estado_operacion (id INT AUTO_INCREMENT PRIMARY KEY, equipo_estado_id INT NOT NULL DEFAULT 0, presupuesto_id INT NOT NULL DEFAULT 0, orden_id INT NOT NULL DEFAULT 0);

-- == ordenes ==

-- == presupuestos ==

-- == tramites y mapas ==

-- == comunicaciones ==

-- == start rows ==
INSERT INTO empresa (id, razonsocial, marca, condicion_iva, cuit) VALUES (1, 'Empresa de prueba S.A.', 'Prueba', 'RESPONSABLE INSCRIPTO', '30-00000000-0');
INSERT INTO localidad (id, nombre) VALUES (1, 'Córdoba');
INSERT INTO sucursal (id, empresa_id, entidad_id, nro, nombre, direccion, localidad_id, latitud, longitud) VALUES (1, 1, 0, 1, 'Casa central', 'Av. Colón 100', 1, -31.4135, -64.1811);
INSERT INTO usuario (id, nombre, apellido, login, activo, superusuario, sucursal_id, roles) VALUES (1, 'Admin', 'Sistema', 'admin', 1, 1, 1, 'ADMINISTRADOR');
