#!/usr/bin/env bash
# Starts IxreLio under Mono the way its host does (IxreLio.exe "<connection string>" <userId> <schoolId>),
# after building it and bringing up the stand-ins in stubs/ on 127.0.0.1.
# Usage: ./run.sh <userId> <schoolId> ["<connection string>"]   (no connection string: the database stand-in)
#        ./run.sh --reset ...   starts the database stand-in again from its seed.
set -euo pipefail
cd "$(dirname "$0")"
reset=""; if [ "${1:-}" = "--reset" ]; then reset=--reset; shift; pkill -f ZalnevelDb.exe && sleep 1 || true; fi
dotnet build IxreLio.slnx -v q -nologo >/dev/null
export MONO_IOMAP=all
run=stubs/.run; mkdir -p "$run/app"
cp -r src/bin/Debug/net48/. "$run/app/"
db_port=14330
conn="${3:-Data Source=127.0.0.1,$db_port;Initial Catalog=Zalnevel;User ID=ixrelio;Password=ixrelio}"
if [ -z "${3:-}" ] && ! (exec 3<>/dev/tcp/127.0.0.1/$db_port) 2>/dev/null; then
  mono stubs/ZalnevelDb/bin/Debug/net48/ZalnevelDb.exe $db_port "$PWD/$run/zalnevel.json" $reset > "$run/db.log" 2>&1 &
  sleep 2
fi
if ! (exec 3<>/dev/tcp/127.0.0.1/18080) 2>/dev/null; then
  mono stubs/IxreLioWeb/bin/Debug/net48/IxreLioWeb.exe 18080 > "$run/web.log" 2>&1 &
fi
stubs/sftp/start.sh 2222
# The config used for runs points the upload server and the web service at the stand-ins on this machine.
sed -i -e "s|cisuploads.vendor.example|127.0.0.1|" -e "s|https://api.vendor.example|http://127.0.0.1:18080|" -e '/name="FTPPort"/,/<\/setting>/ s|<value>.*</value>|<value>2222</value>|' "$run/app/IxreLio.exe.config"
if [ -z "${DISPLAY:-}" ]; then exec xvfb-run -a -s "-screen 0 1280x1024x24" mono "$run/app/IxreLio.exe" "$conn" "${1:-}" "${2:-}"; fi
exec mono "$run/app/IxreLio.exe" "$conn" "${1:-}" "${2:-}"
