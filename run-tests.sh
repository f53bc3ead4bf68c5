#!/usr/bin/env bash
# Builds SytaVan and runs its tests on a clean machine: installs Mono, Xvfb, a window manager,
# CUPS with a PDF printer and PostgreSQL when missing, creates the database from src/db, then runs the NUnit tests under Xvfb.
set -euo pipefail
cd "$(dirname "$0")"

need=()
command -v mono >/dev/null || need+=(mono-devel)
command -v Xvfb >/dev/null || need+=(xvfb)
command -v openbox >/dev/null || need+=(openbox)
command -v xdotool >/dev/null || need+=(xdotool)
command -v pg_ctlcluster >/dev/null || need+=(postgresql)
command -v cupsd >/dev/null || need+=(cups)
[ -e /usr/lib/cups/backend/cups-pdf ] || need+=(printer-driver-cups-pdf)
if [ ${#need[@]} -gt 0 ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${need[@]}" >/dev/null
fi

# The database: role and password of the default connection string (My.Settings).
service postgresql start >/dev/null
su postgres -c "psql -q -tc \"SELECT 1 FROM pg_roles WHERE rolname = 'sytavan'\" | grep -q 1 || psql -q -c \"CREATE ROLE sytavan LOGIN PASSWORD 'sytavan'\""
su postgres -c "psql -q -c 'DROP DATABASE IF EXISTS sytavan' -c 'CREATE DATABASE sytavan OWNER sytavan'"
PGPASSWORD=sytavan psql -q -v ON_ERROR_STOP=1 -h localhost -U sytavan sytavan -f src/db/schema.sql -f src/db/demo.sql

# Two printers for the prints: PDF (the default) and Ufficio, both writing PDF files.
service cups start >/dev/null
for i in $(seq 40); do lpstat -r >/dev/null 2>&1 && break; sleep 0.5; done
ppd=$(lpinfo -m | grep -m1 -i 'CUPS-PDF' | cut -d' ' -f1)
for p in PDF Ufficio; do
  lpstat -p "$p" >/dev/null 2>&1 || lpadmin -p "$p" -v cups-pdf:/ -E -m "$ppd" 2>/dev/null
done
lpadmin -d PDF

dotnet build SytaVan.sln -v q -nologo

# A display with a window manager, so that windows are activated and keys reach them.
export DISPLAY=:91 MONO_IOMAP=all
Xvfb $DISPLAY -screen 0 1280x1024x24 >/dev/null 2>&1 &
xvfb=$!
trap 'kill $xvfb 2>/dev/null || true' EXIT
sleep 1
openbox >/dev/null 2>&1 &

runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/nunit.consolerunner/3.16.3/tools/nunit3-console.exe"
set +e
# In the console's own process: under Mono, the separate agent process at times drops the reply to
# the runner's final Stop call (Connection closed/refused), and the run's results are lost with it.
timeout 1500 mono "$runner" tests/bin/Debug/net48/SytaVan.Tests.dll --noresult --inprocess | tee /tmp/sytavan-tests.log
rc=${PIPESTATUS[0]}
set -e
summary=$(grep -m1 "Test Count:" /tmp/sytavan-tests.log || true)
passed=$(sed -n 's/.*Passed: \([0-9]*\).*/\1/p' <<<"$summary")
failed=$(sed -n 's/.*Failed: \([0-9]*\).*/\1/p' <<<"$summary")
echo "${passed:-0} passed, ${failed:-0} failed"
[ -n "$summary" ] || exit 1
exit $rc
