-- Banco de dados `nss` do Launcher: tabelas e colunas que o sistema lê e grava.
CREATE DATABASE IF NOT EXISTS `nss` DEFAULT CHARACTER SET utf8;
USE `nss`;

CREATE TABLE IF NOT EXISTS `sistemas` (
  `id` INT NOT NULL AUTO_INCREMENT,
  `nome` VARCHAR(100) NOT NULL DEFAULT '',
  `descricao` VARCHAR(255) NOT NULL DEFAULT '',
  `caminho_exe` VARCHAR(255) NOT NULL DEFAULT '',
  `prefixo_tabelas` VARCHAR(50) NOT NULL DEFAULT '',
  `icone` LONGBLOB NULL,
  `sessao` INT NOT NULL DEFAULT 1,
  PRIMARY KEY (`id`)
);

CREATE TABLE IF NOT EXISTS `usuarios` (
  `id` INT NOT NULL AUTO_INCREMENT,
  `nome` VARCHAR(100) NOT NULL DEFAULT '',
  `login` VARCHAR(50) NOT NULL DEFAULT '',
  `senha` VARCHAR(100) NOT NULL DEFAULT '',
  `administrador` TINYINT(1) NOT NULL DEFAULT 0,
  `ultimo_acesso` DATETIME NULL,
  `perfil_menu` INT NOT NULL DEFAULT 0,
  PRIMARY KEY (`id`),
  UNIQUE KEY `login` (`login`)
);

CREATE TABLE IF NOT EXISTS `usuarios_empresas` (
  `id_usuario` INT NOT NULL,
  `empresa` VARCHAR(64) NOT NULL,
  `id_sistema` INT NOT NULL,
  `sistema` INT AS (`id_sistema`) VIRTUAL,
  `id_permissao` INT NOT NULL DEFAULT 0,
  `permissao` TINYINT(1) NOT NULL DEFAULT 1,
  PRIMARY KEY (`id_usuario`, `id_sistema`, `empresa`)
);

CREATE TABLE IF NOT EXISTS `permissao_menu` (
  `id_permissao` INT NOT NULL AUTO_INCREMENT,
  `descricao` VARCHAR(100) NOT NULL DEFAULT '',
  PRIMARY KEY (`id_permissao`)
);

CREATE TABLE IF NOT EXISTS `permissao_menu_det` (
  `id_sistema` INT NOT NULL,
  `id_detalhe` INT NOT NULL,
  `id_permissao` INT NOT NULL,
  `name` VARCHAR(100) NOT NULL DEFAULT '',
  `text` VARCHAR(255) NOT NULL DEFAULT '',
  `parent_id` INT NOT NULL DEFAULT -1,
  `habilitado` TINYINT(1) NOT NULL DEFAULT 0,
  PRIMARY KEY (`id_sistema`, `id_permissao`, `id_detalhe`)
);

CREATE TABLE IF NOT EXISTS `menu_sistema` (
  `id_sistema` INT NOT NULL,
  `id_parent` INT NOT NULL DEFAULT -1,
  `id_children` INT NOT NULL,
  `name` VARCHAR(100) NOT NULL DEFAULT '',
  `text` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`id_sistema`, `id_children`)
);

CREATE TABLE IF NOT EXISTS `configuracao` (
  `parametro` VARCHAR(100) NOT NULL,
  `valor` TEXT NULL,
  `descricao` VARCHAR(255) NOT NULL DEFAULT '',
  PRIMARY KEY (`parametro`)
);

CREATE TABLE IF NOT EXISTS `empresa` (
  `sigla` VARCHAR(20) NOT NULL,
  `logotipo` LONGBLOB NULL,
  PRIMARY KEY (`sigla`)
);

-- Usuário inicial: login `admin`, senha `admin` (gravada através de Crypt), código 0.
INSERT IGNORE INTO `usuarios` (`id`, `nome`, `login`, `senha`, `administrador`, `perfil_menu`) VALUES (1, 'Administrador', 'admin', '25>:?', 1, 0);
UPDATE `usuarios` SET `id` = 0 WHERE `login` = 'admin' AND `id` = 1;
