#!/usr/bin/env bash
# Builds and starts getitem with the stand-ins of stubs/: the auction site (stubs/site) on a free port
# of this machine, which the program reaches through http_proxy, and the browser engine (stubs/webkit).
# The site stops when the program ends. Options go to the site: --signed-out. DATA=FILE names other data.
set -euo pipefail
cd "$(dirname "$0")"
for project in src/getitem.vbproj stubs/webkit/mono-webkit.vbproj stubs/site/site.vbproj; do
    dotnet build -v q --nologo "$project" > /dev/null
done
coproc SITE { exec mono stubs/site/bin/Debug/net48/site.exe "${DATA:-stubs/site/items.tsv}" "$@"; }
trap 'kill $SITE_PID' EXIT
read -r port <&"${SITE[0]}"
MONO_BROWSER_ENGINE=webkit MONO_PATH=stubs/webkit/bin/Debug/net48 http_proxy="http://127.0.0.1:$port/" \
    mono src/bin/Debug/net48/getitem.exe
