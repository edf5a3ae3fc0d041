#!/usr/bin/env bash
# Starts a PostgreSQL server for the SAPbobsCOM stand-in (see Company.vb), with no TCP port: its
# socket folder, the first argument, is the server name to give rateClick. The operating system's
# user logs in with a trusted connection (peer); other logins need their password.
set -eu
dir=${1:-/tmp/rateclick-pg}
user=$(id -un)
mkdir -p "$dir"
chown postgres "$dir"
if [ ! -f "$dir/data/PG_VERSION" ]; then
  runuser -u postgres -- initdb -D "$dir/data" -U postgres --auth-local=scram-sha-256 --auth-host=reject >/dev/null
  printf 'local all postgres,%s peer\nlocal all all scram-sha-256\n' "$user" > "$dir/data/pg_hba.conf"
fi
runuser -u postgres -- pg_ctl -D "$dir/data" status >/dev/null ||
  runuser -u postgres -- pg_ctl -D "$dir/data" -o "-c listen_addresses='' -c unix_socket_directories=$dir" -l "$dir/log" -w start >/dev/null
runuser -u postgres -- psql -h "$dir" -d postgres -qtc "Select 1 From pg_roles Where rolname = '$user'" | grep -q 1 ||
  runuser -u postgres -- psql -h "$dir" -d postgres -qc "Create Role \"$user\" Superuser Login"
