#!/usr/bin/env bash
# Starts the form-letter program (lorvoLia) as the README says: builds it, makes sure the SQL
# Server stand-in runs and the registry is seeded (env.sh), then runs lorvoLia.exe under Mono,
# under Xvfb when there is no display. Arguments are the program's own: none for the editor, or
# clients, projects or appointments for a print screen.
set -uo pipefail
cd "$(dirname "$0")"
. ./env.sh
dotnet build lorvoLia/src/lorvoLia.vbproj -nologo -v q -clp:ErrorsOnly || exit 1
cd lorvoLia/src/bin/Debug/net48
if [ -n "${DISPLAY:-}" ]; then
  exec mono lorvoLia.exe "$@"
else
  exec xvfb-run -a -s "-screen 0 1280x1024x24" mono lorvoLia.exe "$@"
fi
