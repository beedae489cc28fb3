#!/usr/bin/env bash
# Builds TelnoRia and starts it under the current DISPLAY.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build src/TelnoRia.vbproj -nologo -v q
export MONO_IOMAP=all
exec mono src/bin/Debug/net48/TelnoRia.exe
