#!/usr/bin/env bash
# Builds the example host, starts the database (db/start.sh) and opens the module's screen under
# Mono on the display that DISPLAY names. Arguments, all optional: user, company, branch, menu
# description, tag.
set -euo pipefail
cd "$(dirname "$0")/.."
command -v mono >/dev/null || { apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete >/dev/null; }
bash db/start.sh
dotnet build example -c Release -o .work/example >/dev/null
exec mono .work/example/HMViewCProcHost.exe \
  "server=127.0.0.1;port=${HMDB_PORT:-3316};database=hmdb;uid=hmuser;pwd=hmpass" \
  "${1:-ADMIN}" "${2:-1}" "${3:-1}" "${4:-Consultants Receipts and Procedures}" "${5:-HMVIEWCPROC}"
