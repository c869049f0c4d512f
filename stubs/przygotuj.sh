#!/usr/bin/env bash
# Prepares a run of JK_Terminarz on this machine, on the stand-ins: unless a PostgreSQL server
# answers on 127.0.0.1:$PGPORT, starts a cluster of its own there (data in $PGDATA), creates the
# company database CDN_Firma from cdn.sql, and writes the registry values that the program reads
# (under $HOME/.mono/registry). Run it after the build: the passwords are stored through JK_Kr.
set -e
cd "$(dirname "$0")"
export PGHOST=127.0.0.1 PGPORT=${PGPORT:-55432} PGUSER=postgres PGDATA=${PGDATA:-/tmp/jk_terminarz_pg}
if ! pg_isready -q; then
  BIN=$(ls -d /usr/lib/postgresql/*/bin | tail -n 1)
  mkdir -p "$PGDATA" && chown postgres "$PGDATA"
  runuser -u postgres -- "$BIN/initdb" -D "$PGDATA" -A trust -U postgres --no-locale -E UTF8 > /dev/null
  runuser -u postgres -- "$BIN/pg_ctl" -D "$PGDATA" -l "$PGDATA/log" -w \
    -o "-p $PGPORT -k $PGDATA -c listen_addresses=127.0.0.1" start > /dev/null
fi
psql -q -d postgres -c 'DROP DATABASE IF EXISTS "CDN_Firma"' -c 'CREATE DATABASE "CDN_Firma"'
psql -q -d CDN_Firma -f cdn.sql
mkdir -p "$PGDATA/Optima"
csharp -r:../src/bin/Debug/net48/JK_Bibliotekax_4.dll -e "
  var k = JK_Bibliotekax_4.JK_Rejestry.Klucz_Rejestru;
  var haslo = JK_Bibliotekax_4.Module_JK_Funkcje.JK_Kr(\"\", true, \"\");
  Microsoft.Win32.Registry.SetValue(k, \"Serwer\", \"$PGHOST\");
  Microsoft.Win32.Registry.SetValue(k, \"Serwer_Port\", \"$PGPORT\");
  Microsoft.Win32.Registry.SetValue(k, \"Serwer_Baza\", \"CDN_Firma\");
  Microsoft.Win32.Registry.SetValue(k, \"Serwer_Uzytkownik\", \"$PGUSER\");
  Microsoft.Win32.Registry.SetValue(k, \"Serwer_Haslo\", haslo);
  Microsoft.Win32.Registry.SetValue(k, \"Nakladka_Operator\", \"ADMIN\");
  Microsoft.Win32.Registry.SetValue(k, \"Nakladka_Haslo\", haslo);
  Microsoft.Win32.Registry.SetValue(k, \"Sciezka_Optima\", \"$PGDATA/Optima\");"
