#!/bin/bash
# Starts the stand-ins syreDex talks to here: the EXO database (stubs/exo) and the simPRO server
# (stubs/simpro), each on 127.0.0.1, then prints the values to enter on syreDex's Setup page.
# Their PIDs are written to $RUN/exo/pid and $RUN/simpro.pid (RUN defaults to /tmp/syredex).
set -e
here=$(cd "$(dirname "$0")" && pwd)
run=${RUN:-/tmp/syredex}
exo_port=${EXO_PORT:-13306}
simpro_port=${SIMPRO_PORT:-18080}
key=${SIMPRO_KEY:-syredex-key}
secret=${SIMPRO_SECRET:-syredex-secret}
mkdir -p "$run"

"$here/exo/start.sh" "$exo_port" "$run/exo"

[ -f "$run/simpro.pid" ] && kill "$(cat "$run/simpro.pid")" 2>/dev/null || true
dotnet build "$here/simpro/simpro.vbproj" -nologo -v q -o "$run/simpro-bin" > "$run/simpro-build.log"
mono "$run/simpro-bin/simpro.exe" "$simpro_port" "$key" "$secret" "$here/simpro/data.json" > "$run/simpro.log" 2>&1 &
echo $! > "$run/simpro.pid"
for i in $(seq 50); do grep -q "stand-in on" "$run/simpro.log" && break; sleep 0.2; done

cat <<TEXT
Stand-ins running. On syreDex's Setup page enter:
  simPRO Server: http://127.0.0.1:$simpro_port   OAuth Key: $key   OAuth Secret: $secret
  then Load simPRO Companies, and for each company:
  EXO SQL Server: 127.0.0.1,$exo_port   Database: EXO   User: exo   Password: exo   Branch: 0
TEXT
