#!/bin/sh
# Startet den Terminplaner hier: MariaDB, Datenbank mit Demo-Mitarbeiter, Build, Programm unter Xvfb.
# Aufruf: ./start.sh [Anmeldename Passwort]
set -e
cd "$(dirname "$0")"
mariadb-admin ping >/dev/null 2>&1 || service mariadb start
mariadb -e "CREATE DATABASE IF NOT EXISTS terminplaner CHARACTER SET utf8mb4;
  CREATE USER IF NOT EXISTS 'terminplaner'@'localhost' IDENTIFIED BY 'terminplaner';
  GRANT ALL ON \`terminplaner%\`.* TO 'terminplaner'@'localhost';"
mariadb terminplaner < src/Datenbank/schema.sql
mariadb terminplaner -e "INSERT INTO mitarbeiter (mitarbeiter, anmeldename, passwort, vorname, NAME, \`e-mail\`, art, Sysop,
  \`Fremde Termine einsehen\`, \`Fremde Termine bearbeiten\`, Einstellungen)
  SELECT 1, 'admin', 'admin', 'Anna', 'Admin', 'admin@localhost', 0, 1, 1, 1, 1 FROM DUAL WHERE NOT EXISTS (SELECT 1 FROM mitarbeiter);"
dotnet build src -c Release
export PATH="$PWD/stubs/bin:$PATH" MONO_IOMAP=all
exec xvfb-run -a -s "-screen 0 1600x1000x24" mono src/bin/Release/net48/Terminplaner.exe "${1:-admin}" "${2:-admin}"
