#!/usr/bin/env bash
# Stand-in for the institution's SQL Server database: starts MariaDB on this machine if it is not
# running, creates database IndicadoresPIFI and its user (the program's App.config setting), and
# loads the tables and procedures, then the sample.
set -e
cd "$(dirname "$0")"
if ! mariadb-admin ping >/dev/null 2>&1; then
  service mariadb start >/dev/null
fi
mariadb <<'SQL'
CREATE DATABASE IF NOT EXISTS IndicadoresPIFI CHARACTER SET utf8mb4;
CREATE USER IF NOT EXISTS 'pifi'@'localhost' IDENTIFIED BY 'pifi';
GRANT ALL ON IndicadoresPIFI.* TO 'pifi'@'localhost';
SQL
mariadb --default-character-set=utf8mb4 IndicadoresPIFI < IndicadoresPIFI.sql
mariadb --default-character-set=utf8mb4 IndicadoresPIFI < muestra.sql
