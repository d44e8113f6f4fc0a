#!/usr/bin/env bash
# Installs what the tests need (Debian's mono-complete, xvfb, mariadb-server), starts the database
# (db/start.sh) and, when DISPLAY is unset, a virtual display; builds the module and its tests with
# the dotnet SDK and runs them under Mono with xunit's console runner.
set -euo pipefail
cd "$(dirname "$0")/.."
need=""
command -v mono >/dev/null || need="$need mono-complete"
command -v Xvfb >/dev/null || need="$need xvfb"
command -v mariadbd >/dev/null || need="$need mariadb-server"
[ -z "$need" ] || { apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null; }
bash db/start.sh
if [ -z "${DISPLAY:-}" ]; then
  n=90; while [ -e /tmp/.X$n-lock ]; do n=$((n + 1)); done
  Xvfb :$n -screen 0 1280x1024x24 >/dev/null 2>&1 &
  export DISPLAY=:$n; sleep 2
fi
dotnet build tests -c Release -nologo -v q
runner=${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
status=0
timeout 1200 mono "$runner" tests/bin/Release/net48/MODHMVIEWCPROC.Tests.dll -noappdomain -parallel none | tee .work/tests.log || status=$?
# The closing line in the plain form: N passed, N failed.
awk '/Total:/ { for (i = 1; i < NF; i++) v[$i] = $(i + 1) + 0
  print v["Total:"] - v["Errors:"] - v["Failed:"] - v["Skipped:"] " passed, " v["Errors:"] + v["Failed:"] " failed" }' .work/tests.log
exit $status
