-- The tables of dalnovio_aplicador that NorviNo reads and writes.
CREATE DATABASE IF NOT EXISTS dalnovio_aplicador;
USE dalnovio_aplicador;

CREATE TABLE IF NOT EXISTS etiquetas (
  idEtiquetas INT AUTO_INCREMENT PRIMARY KEY,
  Nome VARCHAR(50),
  CodZPL LONGTEXT
);

CREATE TABLE IF NOT EXISTS etiquetasmov (
  idEtiquetasMov INT AUTO_INCREMENT PRIMARY KEY,
  idEtiquetas INT,
  Campo VARCHAR(50),
  Descrizione VARCHAR(255),
  CampoTipo VARCHAR(20),
  Formato VARCHAR(30),
  CampoZPL VARCHAR(30),
  Origem VARCHAR(50),
  CampoInterno VARCHAR(255),
  Expressao TEXT,
  idDadosAdd INT DEFAULT 0,
  ValorFixo VARCHAR(255)
);

CREATE TABLE IF NOT EXISTS printers (
  idPrinter INT AUTO_INCREMENT PRIMARY KEY,
  Nome VARCHAR(50),
  ip VARCHAR(50),
  Porta VARCHAR(10),
  PrinterWindows VARCHAR(255),
  TipoPrinter VARCHAR(20)
);

CREATE TABLE IF NOT EXISTS dadosadd (
  idDadosAdd INT AUTO_INCREMENT PRIMARY KEY,
  Tabella VARCHAR(50),
  NomeCampo VARCHAR(50),
  Descricao VARCHAR(255),
  idProduto INT
);

CREATE TABLE IF NOT EXISTS produtos (
  idProduto INT AUTO_INCREMENT PRIMARY KEY,
  Descricao3 VARCHAR(255)
);
