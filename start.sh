#!/usr/bin/env bash
# Builds SoltaRix and the stand-in installer, serves the stand-in site from stubs/site on
# 127.0.0.1, points the site setting at it and starts the setup window under Mono.
set -euo pipefail
cd "$(dirname "$0")"
PORT="${SITE_PORT:-8765}"
dotnet build stubs/ZDinstall -o stubs/site/SoltaRix -v q -nologo
dotnet build src -o out -v q -nologo
python3 -m http.server "$PORT" --bind 127.0.0.1 --directory stubs/site >/dev/null 2>&1 &
SITE=$!
trap 'kill $SITE' EXIT
if [ ! -f out/SoltaRix.xml ]; then
  key='Software_x005C_Contoso_x0020_Ltd_x005C_ValdaZo_x005C_Default_x0020_Values_x005C_SiteUrl'
  echo "<VelmeFen><$key>http://127.0.0.1:$PORT/SoltaRix/</$key></VelmeFen>" > out/SoltaRix.xml
fi
export MONO_IOMAP=all
if [ -n "${DISPLAY:-}" ]; then mono out/SoltaRix.exe; else xvfb-run -a mono out/SoltaRix.exe; fi
