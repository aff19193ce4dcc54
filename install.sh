#!/usr/bin/env bash
# Installs what the build, the tests and the programs need and the machine lacks:
# Mono (to run the net48 programs and tests), Xvfb and xauth (a display for Windows Forms).
set -e
missing=()
command -v mono >/dev/null 2>&1 || missing+=(mono-complete)
command -v xvfb-run >/dev/null 2>&1 || missing+=(xvfb)
command -v xauth >/dev/null 2>&1 || missing+=(xauth)
if [ ${#missing[@]} -gt 0 ]; then
  export DEBIAN_FRONTEND=noninteractive
  apt-get update
  apt-get install -y "${missing[@]}"
fi
command -v dotnet >/dev/null 2>&1 || { echo "the dotnet SDK is needed to build" >&2; exit 1; }
