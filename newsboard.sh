#!/usr/bin/env bash
# Installs what NewsBoard needs on a Debian machine (as root), builds it, then
#   bash newsboard.sh test    runs the tests
#   bash newsboard.sh start   starts the stand-in news server on stubs/headlines.txt and the banner
# Both run under Xvfb where no display is set.
set -euo pipefail
cd "$(dirname "$0")"
packages="mono-complete xvfb xauth fonts-ipafont-gothic"
dpkg -s $packages >/dev/null 2>&1 || { apt-get update && DEBIAN_FRONTEND=noninteractive apt-get install -y $packages; }
display=()
[ -n "${DISPLAY:-}" ] || display=(xvfb-run -a)
case "${1:-}" in
test)
  dotnet build tests/Tests.vbproj
  http_proxy=http://localhost:18080/ "${display[@]}" mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" tests/bin/Debug/net48/Tests.dll -parallel none ;;
start)
  dotnet build src/NewsBoard.vbproj
  dotnet build stubs/NewsServer/NewsServer.vbproj
  mono stubs/NewsServer/bin/Debug/net48/NewsServer.exe stubs/headlines.txt 8080 &
  trap "kill $!" EXIT
  http_proxy=http://localhost:8080/ "${display[@]}" mono src/bin/Debug/net48/NewsBoard.exe ;;
*) echo "usage: bash newsboard.sh test|start" >&2; exit 2 ;;
esac
