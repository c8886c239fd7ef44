#!/usr/bin/env bash
# Compila y sirve firma.asmx en http://localhost:8080 (fastcgi-mono-server4 detras de nginx).
# ./start.sh         sirve en primer plano hasta que se detenga
# ./start.sh CMD...  sirve en segundo plano, ejecuta CMD, lo detiene todo y sale con el codigo de CMD
set -e
cd "$(dirname "$0")"
dotnet build src -v q -nologo
fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:9000 &
fcgi=$!
nginx -p "$PWD/src/" -c "$PWD/nginx.conf" &
web=$!
trap 'kill $fcgi $web 2>/dev/null; wait' EXIT
trap exit INT TERM
if [ $# -eq 0 ]; then wait; exit; fi
for i in $(seq 60); do curl -sf "http://localhost:8080/firma.asmx?wsdl" >/dev/null && break; sleep 1; done
set +e
"$@"
