#!/usr/bin/env bash
# Builds TelnoRia, its stand-ins and tests, then runs every test under Mono and Xvfb.
# Installs what a new machine lacks first. Ends with the line "N passed, N failed".
set -euo pipefail
cd "$(dirname "$0")"
need=""
command -v mono >/dev/null || need="mono-complete"
command -v Xvfb >/dev/null || need="$need xvfb"
command -v xauth >/dev/null || need="$need xauth"
if [ -n "$need" ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null
fi
dotnet build TelnoRia.slnx -nologo -v q
# The SQL Server stand-in on a fresh data folder, at the port of tests/App.config; its login
# (sa, telnoria) is the stand-in's default.
data=$(mktemp -d)
dotnet stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll --port 14330 --data "$data" --schema src/Database >"$data/server.log" 2>&1 &
server=$!
trap 'kill $server 2>/dev/null; rm -rf "$data"' EXIT
for _ in $(seq 50); do (echo >/dev/tcp/127.0.0.1/14330) 2>/dev/null && break; sleep 0.2; done
runner="$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
export MONO_IOMAP=all
set +e
xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" tests/bin/Debug/net48/TelnoRia.Tests.dll -noshadow | tee /tmp/telnoria-tests.log
set -e
summary=$(grep -E "Total: [0-9]+" /tmp/telnoria-tests.log | tail -1)
total=$(sed -E 's/.*Total: ([0-9]+).*/\1/' <<<"$summary")
failed=$(sed -E 's/.*Failed: ([0-9]+).*/\1/' <<<"$summary")
errors=$(sed -E 's/.*Errors: ([0-9]+).*/\1/' <<<"$summary")
skipped=$(sed -E 's/.*Skipped: ([0-9]+).*/\1/' <<<"$summary")
failed=$((${failed:-1} + ${errors:-0}))
echo "$(( ${total:-0} - failed - ${skipped:-0} )) passed, $failed failed"
[ -n "$summary" ] && [ "$failed" -eq 0 ]
