#!/usr/bin/env bash
# Builds everything, serves the sites on a free loopback port, runs both test assemblies against them
# (SITES_URL) with NUnit's console runner under mono, stops the sites; ends with 'N passed, N failed'.
set -uo pipefail
cd "$(dirname "$0")/.."
bash scripts/build.sh || { echo "build failed" >&2; exit 1; }
port=$(python3 -c 'import socket; s=socket.socket(); s.bind(("127.0.0.1", 0)); print(s.getsockname()[1])')
trap 'bash scripts/serve.sh stop' EXIT
trap 'exit 130' INT TERM
bash scripts/serve.sh start "$port" || exit 1
export SITES_URL=http://127.0.0.1:$port
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: *//')
console=${packages:-$HOME/.nuget/packages/}/nunit.consolerunner/3.22.0/tools/nunit3-console.exe
passed=0 failed=0 status=0
for name in VBTests CSharpTests; do
  rm -f ".run/$name.xml"
  mono "$console" "tests/$name/bin/Debug/net48/$name.dll" --inprocess --skipnontestassemblies --noheader \
    --work=.run --result="$name.xml" || status=1
  run=$(grep -o -m1 '<test-run [^>]*' ".run/$name.xml" 2>/dev/null) || { echo "$name: no result" >&2; status=1; continue; }
  passed=$((passed + $(echo "$run" | sed 's/.* passed="\([0-9]*\)".*/\1/')))
  failed=$((failed + $(echo "$run" | sed 's/.* failed="\([0-9]*\)".*/\1/')))
done
[ "$failed" -eq 0 ] || status=1
echo "$passed passed, $failed failed"
exit $status
