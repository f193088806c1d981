-- Tables read and written by the data classes (pCliente, pCosto, pCostoPena, pCostoRemito,
-- pCostoRemitoPena, pRemito, pRemitoPena). Text values default to '' because the code writes ""
-- for a missing value and reads columns without a DBNull check.

CREATE TABLE cliente (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  nombre VARCHAR(255) NOT NULL DEFAULT '',
  direccion VARCHAR(255) NOT NULL DEFAULT '',
  telefono VARCHAR(255) NOT NULL DEFAULT '',
  mail VARCHAR(255) NOT NULL DEFAULT '',
  mensaje_notificacion TEXT NOT NULL DEFAULT '',
  km VARCHAR(255) NOT NULL DEFAULT '',
  dir_doc VARCHAR(255) NOT NULL DEFAULT '',
  ciudad VARCHAR(255) NOT NULL DEFAULT '',
  codigo_almacenaje VARCHAR(255) NOT NULL DEFAULT '',
  almacenaje_cotizado VARCHAR(255) NOT NULL DEFAULT '',
  seguro_cotizado VARCHAR(255) NOT NULL DEFAULT '',
  importe_canon VARCHAR(255) NOT NULL DEFAULT '',
  almacenaje VARCHAR(255) NOT NULL DEFAULT '',
  canon VARCHAR(255) NOT NULL DEFAULT '',
  costos_personalizados_egreso TEXT NOT NULL DEFAULT '',
  costos_personalizados_ingreso TEXT NOT NULL DEFAULT ''
);

-- Freight quotes: pCliente.eliminarCliente refuses to delete a client that a row names.
CREATE TABLE presupuesto_flete (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_cliente INT NOT NULL
);

CREATE TABLE costos_adicionales (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  descripcion VARCHAR(255) NOT NULL DEFAULT '',
  costo VARCHAR(255) NOT NULL DEFAULT '',
  codigo VARCHAR(255) NOT NULL DEFAULT '',
  ordinal VARCHAR(255) NOT NULL DEFAULT ''
);

CREATE TABLE remito (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  numero INT NOT NULL DEFAULT 0,
  tipo VARCHAR(255) NOT NULL DEFAULT '',
  fecha DATE NOT NULL,
  sres VARCHAR(255) NOT NULL DEFAULT '',
  folio VARCHAR(255) NOT NULL DEFAULT '',
  domicilio VARCHAR(255) NOT NULL DEFAULT '',
  destino VARCHAR(255) NOT NULL DEFAULT '',
  bultos VARCHAR(255) NOT NULL DEFAULT '',
  unidades VARCHAR(255) NOT NULL DEFAULT '',
  descripcion TEXT NOT NULL DEFAULT '',
  dua VARCHAR(255) NOT NULL DEFAULT '',
  valor VARCHAR(255) NOT NULL DEFAULT '',
  cont VARCHAR(255) NOT NULL DEFAULT '',
  referencia VARCHAR(255) NOT NULL DEFAULT '',
  psto VARCHAR(255) NOT NULL DEFAULT '',
  hora_entrada VARCHAR(255) NOT NULL DEFAULT '',
  hora_salida VARCHAR(255) NOT NULL DEFAULT '',
  personal_carga VARCHAR(255) NOT NULL DEFAULT '',
  personal_piso VARCHAR(255) NOT NULL DEFAULT '',
  trasbordo VARCHAR(255) NOT NULL DEFAULT '',
  uso_elevador VARCHAR(255) NOT NULL DEFAULT '',
  tiempo_carga VARCHAR(255) NOT NULL DEFAULT '',
  horas_trabajadas VARCHAR(255) NOT NULL DEFAULT '',
  personal VARCHAR(255) NOT NULL DEFAULT '',
  tareas_realizadas TEXT NOT NULL DEFAULT '',
  materiales VARCHAR(255) NOT NULL DEFAULT '',
  detalle TEXT NOT NULL DEFAULT '',
  transporte VARCHAR(255) NOT NULL DEFAULT '',
  matricula VARCHAR(255) NOT NULL DEFAULT '',
  remolque VARCHAR(255) NOT NULL DEFAULT '',
  nombre VARCHAR(255) NOT NULL DEFAULT '',
  habilitacion VARCHAR(255) NOT NULL DEFAULT '',
  hora_habilitacion VARCHAR(255) NOT NULL DEFAULT '',
  factura VARCHAR(255) NOT NULL DEFAULT '',
  empresa VARCHAR(255) NOT NULL DEFAULT '',
  estado VARCHAR(255) NOT NULL DEFAULT '',
  estado_facturacion VARCHAR(255) NOT NULL DEFAULT '',
  sector VARCHAR(255) NOT NULL DEFAULT '',
  pap_ing VARCHAR(255) NOT NULL DEFAULT '',
  pap_frac_ing VARCHAR(255) NOT NULL DEFAULT '',
  pap_x_erro VARCHAR(255) NOT NULL DEFAULT '',
  proveedor VARCHAR(255) NOT NULL DEFAULT '',
  stock VARCHAR(255) NOT NULL DEFAULT '',
  cbm VARCHAR(255) NOT NULL DEFAULT '',
  tonelada VARCHAR(255) NOT NULL DEFAULT '',
  mes VARCHAR(255) NOT NULL DEFAULT '',
  kilos VARCHAR(255) NOT NULL DEFAULT '',
  comentario_acta TEXT NOT NULL DEFAULT ''
);

CREATE TABLE remito_pena (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  tipo VARCHAR(255) NOT NULL DEFAULT '',
  fecha DATE NOT NULL,
  sres VARCHAR(255) NOT NULL DEFAULT '',
  folio VARCHAR(255) NOT NULL DEFAULT '',
  domicilio VARCHAR(255) NOT NULL DEFAULT '',
  destino VARCHAR(255) NOT NULL DEFAULT '',
  bultos VARCHAR(255) NOT NULL DEFAULT '',
  unidades VARCHAR(255) NOT NULL DEFAULT '',
  descripcion TEXT NOT NULL DEFAULT '',
  dua VARCHAR(255) NOT NULL DEFAULT '',
  valor VARCHAR(255) NOT NULL DEFAULT '',
  cont VARCHAR(255) NOT NULL DEFAULT '',
  referencia VARCHAR(255) NOT NULL DEFAULT '',
  psto VARCHAR(255) NOT NULL DEFAULT '',
  hora_entrada VARCHAR(255) NOT NULL DEFAULT '',
  hora_salida VARCHAR(255) NOT NULL DEFAULT '',
  personal_carga VARCHAR(255) NOT NULL DEFAULT '',
  personal_piso VARCHAR(255) NOT NULL DEFAULT '',
  trasbordo VARCHAR(255) NOT NULL DEFAULT '',
  uso_elevador VARCHAR(255) NOT NULL DEFAULT '',
  tiempo_carga VARCHAR(255) NOT NULL DEFAULT '',
  horas_trabajadas VARCHAR(255) NOT NULL DEFAULT '',
  personal VARCHAR(255) NOT NULL DEFAULT '',
  tareas_realizadas TEXT NOT NULL DEFAULT '',
  materiales VARCHAR(255) NOT NULL DEFAULT '',
  detalle TEXT NOT NULL DEFAULT '',
  transporte VARCHAR(255) NOT NULL DEFAULT '',
  matricula VARCHAR(255) NOT NULL DEFAULT '',
  remolque VARCHAR(255) NOT NULL DEFAULT '',
  nombre VARCHAR(255) NOT NULL DEFAULT '',
  habilitacion VARCHAR(255) NOT NULL DEFAULT '',
  hora_habilitacion VARCHAR(255) NOT NULL DEFAULT '',
  factura VARCHAR(255) NOT NULL DEFAULT '',
  empresa VARCHAR(255) NOT NULL DEFAULT '',
  estado VARCHAR(255) NOT NULL DEFAULT '',
  estado_facturacion VARCHAR(255) NOT NULL DEFAULT '',
  sector VARCHAR(255) NOT NULL DEFAULT '',
  pap_ing VARCHAR(255) NOT NULL DEFAULT '',
  pap_frac_ing VARCHAR(255) NOT NULL DEFAULT '',
  pap_x_erro VARCHAR(255) NOT NULL DEFAULT '',
  proveedor VARCHAR(255) NOT NULL DEFAULT '',
  stock VARCHAR(255) NOT NULL DEFAULT '',
  cbm VARCHAR(255) NOT NULL DEFAULT '',
  tonelada VARCHAR(255) NOT NULL DEFAULT '',
  pedido VARCHAR(255) NOT NULL DEFAULT '',
  orden_compra VARCHAR(255) NOT NULL DEFAULT '',
  comentario_acta TEXT NOT NULL DEFAULT ''
);

-- id_remito holds the note's number (remito.numero), as pRemito joins on it.
CREATE TABLE costo_remito (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_remito INT NOT NULL,
  id_costo INT NOT NULL,
  monto_personalizado VARCHAR(255) NOT NULL DEFAULT '',
  FOREIGN KEY (id_costo) REFERENCES costos_adicionales (id)
);

CREATE TABLE costo_remito_pena (
  id INT NOT NULL AUTO_INCREMENT PRIMARY KEY,
  id_remito_pena INT NOT NULL,
  id_costo INT NOT NULL,
  monto_personalizado VARCHAR(255) NOT NULL DEFAULT '',
  FOREIGN KEY (id_costo) REFERENCES costos_adicionales (id)
);
