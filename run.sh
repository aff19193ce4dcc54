#!/usr/bin/env bash
# Starts one program: bash run.sh 001_AddPoints (builds it if needed, then runs its exe from its output folder).
set -e
cd "$(dirname "$0")/$1/src"
bash ../../install.sh >/dev/null
dotnet build -nologo -v q >/dev/null
cd bin/Debug/net48
exe=$(ls *.exe | head -n 1)
MONO_IOMAP=all exec mono "$exe"
